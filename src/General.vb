''' <summary>
''' Holds shared definitions with no behaviour: General nests numbered enums, two structures of
''' string constants and two shared strings, and SystemColors holds shared Color values. No method
''' here reads or writes any of them. Every enum numbers its members explicitly from 1, apart from
''' the few noted below. So an unset enum variable holds 0 and matches no member unless its enum
''' names a zero. Renumbering a member changes what any stored integer maps to, while renaming keeps
''' the number. The shared fields are plain mutable statics, so an assignment anywhere is seen by
''' all later reads in the process.
''' </summary>
Public Class General

    ''' <summary>
    ''' Starts at 1, so the default 0 of an unset variable matches neither member. The brackets
    ''' around Greater_Than only escape the identifier; they change neither its name nor its value.
    ''' </summary>
    Public Enum AlertConditionType_Enum
        [Greater_Than] = 1
        Less_Than = 2
    End Enum

    ''' <summary>
    ''' Bid and Ask carry the same numbers, 1 and 2, as the first two members of
    ''' FeedRefreshType_Enum. For example, CType(AlertPriceType_Enum.Ask, FeedRefreshType_Enum)
    ''' passes through the integer 2 and yields FeedRefreshType_Enum.Ask, but only because the
    ''' numbers match.
    ''' </summary>
    Public Enum AlertPriceType_Enum
        Bid = 1
        Ask = 2
    End Enum

    ''' <summary>
    ''' The System.ComponentModel.DescriptionAttribute on each member stores display text without
    ''' affecting the numeric value. The text is reached by reflection on the member's field, so
    ''' code reading it must use the field name, such as "Market".
    ''' </summary>
    Public Enum PriroVelPositionType_Enum
        <ComponentModel.Description("Market Execution")> Market = 1
        <ComponentModel.Description("Pending Order")> Pending = 2
    End Enum

    Public Enum PriroVelEnum
        ''' <summary>
        ''' None is 0, the default of any unset PriroVelEnum variable, so an uninitialised field
        ''' reads as None.
        ''' </summary>
        None = 0
        ''' <summary>
        ''' This member has the same name as its enum, so it is written as PriroVelEnum.PriroVel
        ''' wherever the type name alone would be ambiguous.
        ''' </summary>
        PriroVel = 1
        ArkSilverView = 2
    End Enum

    Public Enum CashRequestCreditLoanStatus_Enum
        Pending = 1
        Accepted = 2
        Rejected = 3
        Conditional = 4
    End Enum

    ''' <summary>
    ''' Declared as a Structure rather than an Enum because the values are strings, which an Enum
    ''' cannot hold. The members are compile-time constants read through the type name, such as
    ''' ChartDataPeriod_Enum._5MIN. An instance of the structure carries no data.
    ''' </summary>
    Public Structure ChartDataPeriod_Enum
        ''' <summary>
        ''' The leading underscore is required because a Visual Basic identifier cannot begin with a
        ''' digit. The string value itself has no underscore, so _1MIN is the text "1MIN".
        ''' </summary>
        Public Const _1MIN As String = "1MIN"
        Public Const _5MIN As String = "5MIN"
        Public Const _15MIN As String = "15MIN"
        Public Const _30MIN As String = "30MIN"
        Public Const _1HR As String = "1HR"
        Public Const _4HR As String = "4HR"
        Public Const _1DAY As String = "1DAY"
        Public Const _1WEEK As String = "1WEEK"
        Public Const _1MON As String = "1MON"
    End Structure

    Public Structure ChartDataType_Enum
        ''' <summary>
        ''' The values are lower case. With the default Option Compare Binary, "=" on strings is
        ''' case-sensitive, so "Ask" compared with Ask here is False.
        ''' </summary>
        Public Const Ask As String = "ask"
        Public Const Bid As String = "bid"
    End Structure

    ''' <summary>
    ''' Numbered 1 to 5 with no gaps. PolicyTypeEnum is a separate type whose 1 and 2 name different
    ''' things, so the two should not be cast into each other.
    ''' </summary>
    Public Enum ClientPoliciesEnum
        CurrenciesPolicy = 1
        GenericPolicy = 2
        RoboPolicy = 3
        AccountCopierPolicy = 4
        AgentCommissionPolicy = 5
    End Enum

    Public Enum ColoringType_Enum
        <ComponentModel.Description("Background Coloring")> Background = 1
        <ComponentModel.Description("Font Coloring")> Font = 2
    End Enum

    Public Enum CommissionType_Enum
        <ComponentModel.Description("Fixed")> Fixed = 1
        <ComponentModel.Description("Percentage")> Percentage = 2
        <ComponentModel.Description("Points")> Points = 3
        <ComponentModel.Description("Share From Open")> ShareFromOpen = 4
        <ComponentModel.Description("Share From Close")> ShareFromClose = 5
    End Enum

    Public Enum CoveringDirection_Enum
        Same = 1
        Opposite = 2
    End Enum

    Public Enum CurrencyType_Enum
        Currency = 1
        Group = 2
        PriceCreator = 3
        Portfolio = 4
    End Enum

    ''' <summary>
    ''' The member names are lower case. Enum.ToString returns them exactly as written, and
    ''' Enum.Parse without the ignoreCase argument matches only that exact casing.
    ''' </summary>
    Public Enum CurrentLanguage_Enum
        en = 1
        ar = 2
    End Enum

    ''' <summary>
    ''' Only Dark and Light have explicit values. Each following member takes the previous value
    ''' plus one, so Blue is 3, Silver 4, Black 5 and Fluent 6. Inserting a member before Blue would
    ''' shift all four.
    ''' </summary>
    Public Enum Current_Theme_Enum
        Dark = 1
        Light = 2
        ''' <summary>
        ''' Implicitly 3, one more than Light.
        ''' </summary>
        Blue
        Silver
        Black
        Fluent
    End Enum

    Public Enum DateTimeFormat_Enum
        DateOnly = 1
        TimeOnly = 2
        DateTime = 3
    End Enum

    Public Enum DistributionType_Enum
        <ComponentModel.Description("Exact Distribution")> ExactDistribution = 1
        <ComponentModel.Description("Equal Distribution")> EqualDistribution = 2
        <ComponentModel.Description("Equity Distribution")> EquityDistribution = 3
    End Enum

    Public Enum GaldarixPaymentTypes_Enum
        FreeMargin = 1
        OpenPositions = 2
    End Enum

    Public Enum GaldarixTotalCategory_Enum
        ''' <summary>
        ''' Charges has the description "Goods Charges", which differs from its member name, so code
        ''' reading descriptions and code reading names see different text.
        ''' </summary>
        <ComponentModel.Description("Goods")> Goods = 1
        <ComponentModel.Description("Goods Charges")> Charges = 2
        ''' <summary>
        ''' The description is a single space, not an empty string. Code that shows it gets a
        ''' blank-looking label, while a check for an empty string still finds text.
        ''' </summary>
        <ComponentModel.Description(" ")> Total = 3
    End Enum

    Public Enum FeedRefreshType_Enum
        Bid = 1
        Ask = 2
        High = 3
        Low = 4
        Last = 5
    End Enum

    Public Enum Format_Enum
        FromServer = 1
        ToServer = 2
        Same = 3
    End Enum

    ''' <summary>
    ''' Three modes numbered 1 to 3. The member names use underscores as word separators and are
    ''' what Enum.ToString returns.
    ''' </summary>
    Public Enum HedgeCalculationType_Enum
        Dont_Compute_Hedge_Positions = 1
        Compute_One_of_Two_Hedge_Positions = 2
        Compute_Both_Hedge_Positions = 3
    End Enum

    Public Enum HistoryMode_Enum
        Classic = 1
        Positions = 2
        Deals = 3
        Orders = 4
        OrdersAndDeals = 5
        Simple = 6
    End Enum

    ''' <summary>
    ''' The members and values line up with neither HistoryMode_Enum nor TicketType_Enum, even where
    ''' the words overlap, such as Open and Close.
    ''' </summary>
    Public Enum History_Enum
        Open = 1
        Close = 2
        Money = 3
        Entry = 4
        SLTP = 5
    End Enum

    ''' <summary>
    ''' Several descriptions use different words from their member names. For example, newCurrency
    ''' is described as "Create Script" and newSoukItem as "Create Souq Item", so lookups by
    ''' description must use the description text.
    ''' </summary>
    Public Enum JournalEnum
        <ComponentModel.Description("Create Amount Unit")> newAmountUnit = 1
        <ComponentModel.Description("Update Amount Unit")> updateAmountUnit = 2
        <ComponentModel.Description("Delete Amount Unit")> deleteAmountUnit = 3
        <ComponentModel.Description("Create Script")> newCurrency = 4
        <ComponentModel.Description("Update Script")> updateCurrency = 5
        <ComponentModel.Description("Delete Script")> deleteCurrency = 6
        <ComponentModel.Description("Copy Script")> copyCurrency = 7
        <ComponentModel.Description("Transfer Script")> transferCurrency = 8
        <ComponentModel.Description("Create Branch")> newBranch = 9
        <ComponentModel.Description("Update Branch")> updateBranch = 10
        <ComponentModel.Description("Delete Branch")> deleteBranch = 11
        <ComponentModel.Description("Checkout")> checkout = 12
        <ComponentModel.Description("Create Souq Item")> newSoukItem = 13
        <ComponentModel.Description("Update Souq Item")> updateSoukItem = 14
        <ComponentModel.Description("Delete Souq Item")> deleteSoukItem = 15
        <ComponentModel.Description("Announce Note")> sendAnnounceNote = 16
        <ComponentModel.Description("Create Account Copier Policy")> newAccountMirroringPolicy = 17
        <ComponentModel.Description("Update Account Copier Policy")> updateAccountMirroringPolicy = 18
        <ComponentModel.Description("Delete Account Copier Policy")> deleteAccountMirroringPolicy = 19
        <ComponentModel.Description("Override Account Copier Policy")> overrideAccountMirroringPolicy = 20
        <ComponentModel.Description("Transfer Account Copier Policy")> transferAccountMirroringPolicy = 21
        <ComponentModel.Description("Create Agent Commission Policy")> newAgentCommissionPolicy = 22
        <ComponentModel.Description("Update Agent Commission Policy")> updateAgentCommissionPolicy = 23
        <ComponentModel.Description("Delete Agent Commission Policy")> deleteAgentCommissionPolicy = 24
        <ComponentModel.Description("Override Agent Commission Policy")> overrideAgentCommissionPolicy = 25
        <ComponentModel.Description("Transfer Agent Commission Policy")> transferAgentCommissionPolicy = 26
        <ComponentModel.Description("Create Client Scripts Policy")> newClientCurrencyPolicy = 27
        <ComponentModel.Description("Update Client Scripts Policy")> updateClientCurrencyPolicy = 28
        <ComponentModel.Description("Delete Client Scripts Policy")> deleteClientCurrencyPolicy = 29
        <ComponentModel.Description("Override Client Scripts Policy")> overrideClientCurrencyPolicy = 30
        <ComponentModel.Description("Transfer Client Scripts Policy")> transferClientCurrencyPolicy = 31
        <ComponentModel.Description("Create Client Generic Policy")> newClientGenericPolicy = 32
        <ComponentModel.Description("Update Client Generic Policy")> updateClientGenericPolicy = 33
        <ComponentModel.Description("Delete Client Generic Policy")> deleteClientGenericPolicy = 34
        <ComponentModel.Description("Override Client Generic Policy")> overrideClientGenericPolicy = 35
        <ComponentModel.Description("Create Dealer Scripts Policy")> newDealerCurrencyPolicy = 36
        <ComponentModel.Description("Update Dealer Scripts Policy")> updateDealerCurrencyPolicy = 37
        <ComponentModel.Description("Override Dealer Scripts Policy")> overrideDealerCurrencyPolicy = 38
        <ComponentModel.Description("Transfer Dealer Scripts Policy")> transferDealerCurrencyPolicy = 39
        <ComponentModel.Description("Create Dealer Generic Policy")> newDealerGenericPolicy = 40
        <ComponentModel.Description("Update Dealer Generic Policy")> updateDealerGenericPolicy = 41
        <ComponentModel.Description("Override Dealer Generic Policy")> overrideDealerGenericPolicy = 42
        <ComponentModel.Description("Create Robo Policy")> newRoboDealerPolicy = 43
        <ComponentModel.Description("Update Robo Policy")> updateRoboDealerPolicy = 44
        <ComponentModel.Description("Delete Robo Policy")> deleteRoboDealerPolicy = 45
        <ComponentModel.Description("Override Robo Policy")> overrideRoboDealerPolicy = 46
        <ComponentModel.Description("Transfer Robo Policy")> transferRoboDealerPolicy = 47

        ''' <summary>
        ''' Numbering jumps from 47 to 72. No member takes 48 to 71, so casting one of those
        ''' integers gives a JournalEnum value that ToString prints as the bare number.
        ''' </summary>
        <ComponentModel.Description("Create User")> newUser = 72
        <ComponentModel.Description("Update User")> updateUser = 73
        <ComponentModel.Description("Delete User")> deleteUser = 74
        <ComponentModel.Description("Hard Delete User")> hardDeleteUser = 75
        <ComponentModel.Description("Transfer User")> transferUser = 76
        <ComponentModel.Description("Disconnect User")> disconnectUser = 77
        <ComponentModel.Description("Disconnec Users Inside")> disconnectUserInside = 78
        <ComponentModel.Description("Accept Terms and Conditions")> acceptTermsAndCondition = 79
        <ComponentModel.Description("Update User Profile")> updateUserProfile = 80
        <ComponentModel.Description("Reset Password")> resetPassword = 81
        <ComponentModel.Description("Send Mail")> sendMail = 82
        <ComponentModel.Description("Update Mail")> updateMail = 83
        <ComponentModel.Description("Delete Mail")> deleteMail = 84
        <ComponentModel.Description("Public Send Mail")> publicSendMail = 85
        <ComponentModel.Description("Public Create User")> publicCreateUser = 86
        <ComponentModel.Description("Public Update User")> publicUpdateUser = 87
        <ComponentModel.Description("Public Create Client Scripts Policy")> publicCreateClientCurrencyPolicy = 88
        <ComponentModel.Description("Public Update Client Scripts Policy")> publicUpdateClientCurrencyPolicy = 89
        <ComponentModel.Description("Public Create Robo Policy")> publicCreateRoboDealerPolicy = 90
        <ComponentModel.Description("Public Update Robo Policy")> publicUpdateRoboDealerPolicy = 91
        <ComponentModel.Description("Public Delete Robo Policy")> publicDeleteRoboDealerPolicy = 92
        <ComponentModel.Description("Create Public Setting")> createPublicSetting = 93
        <ComponentModel.Description("Update Public Setting")> updatePublicSetting = 94
        <ComponentModel.Description("Delete Public Setting")> deletePublicSetting = 95
        <ComponentModel.Description("Reset Financial Standings")> resetFinancialStanding = 96
        <ComponentModel.Description("Create Frequent Alert")> createFrequentAlert = 97
        <ComponentModel.Description("Update Frequent Alert")> updateFrequentAlert = 98
        <ComponentModel.Description("Delete Frequent Alert")> deleteFrequentAlert = 99
        <ComponentModel.Description("Create Price Alert")> createPriceAlert = 100
        <ComponentModel.Description("Update Price Alert")> updatePriceAlert = 101
        <ComponentModel.Description("Delete Price Alert")> deletePriceAlert = 102
    End Enum

    Public Enum LiquidationCockpitAction_Enum
        ClosePositions = 1
        CoverPositions = 2
    End Enum

    ''' <summary>
    ''' MoreThan and LessThan carry the same numbers, 1 and 2, as Greater_Than and Less_Than in
    ''' AlertConditionType_Enum. They remain separate types.
    ''' </summary>
    Public Enum LiquidationRuleOperation_Enum
        <ComponentModel.Description("More Than (>)")> MoreThan = 1
        <ComponentModel.Description("Less Than (<)")> LessThan = 2
    End Enum

    ''' <summary>
    ''' MarginLevel is 3 here but 2 in LiquidationType_Enum and MarginCallType_Enum. Casting
    ''' LiquidationType_Enum.MarginLevel through its integer 2 into this type gives Total_Pnl, so
    ''' convert by name rather than by number between these enums.
    ''' </summary>
    Public Enum LiquidationRuleParam_Enum
        <ComponentModel.Description("Equity")> Equity = 1
        <ComponentModel.Description("Total Pnl")> Total_Pnl = 2
        <ComponentModel.Description("Margin Level")> MarginLevel = 3
    End Enum

    Public Enum LiquidationType_Enum
        ''' <summary>
        ''' Shares member names and numbers with MarginCallType_Enum: Equity 1 and MarginLevel 2.
        ''' </summary>
        Equity = 1
        MarginLevel = 2
    End Enum

    ''' <summary>
    ''' The underscores keep the three names uniform. Error is a Visual Basic keyword, so _Error
    ''' avoids bracket escaping, and ToString returns the names with the underscore.
    ''' </summary>
    Public Enum LogType_Enum
        _Fatal = 1
        _Error = 2
        _Info = 3
    End Enum

    Public Enum MWSortProperty
        CurrencyName = 1
        ExpiryDate = 2
    End Enum

    Public Enum MarginCallType_Enum
        Equity = 1
        MarginLevel = 2
    End Enum

    Public Enum MoneySettlementBase_Enum
        ''' <summary>
        ''' Same members and numbers as SettlementType_Enum, Balance 1 and Assets 2, though the two
        ''' types are distinct.
        ''' </summary>
        Balance = 1
        Assets = 2
    End Enum

    Public Enum MoneyTransaction_Enum
        <ComponentModel.Description("Deposit")> Deposit = 1
        <ComponentModel.Description("Withdrawal")> Withdrawal = 2
        <ComponentModel.Description("CreditIn")> Credit_In = 3
        <ComponentModel.Description("CreditOut")> Credit_Out = 4
        <ComponentModel.Description("Adjustment")> Adjustment = 5
    End Enum

    Public Enum NewOrClose_Enum
        ''' <summary>
        ''' New is a reserved word, so the member is named _New. Its description "New" gives the
        ''' text without the underscore.
        ''' </summary>
        <ComponentModel.Description("New")> _New = 1
        <ComponentModel.Description("Close")> _Close = 2
        <ComponentModel.Description("Entry")> _Entry = 3
    End Enum

    Public Enum NewPosition_Enum
        Buy = 1
        Sell = 2
    End Enum

    Public Enum NewVersion_Enum
        ''' <summary>
        ''' Three states numbered 1 to 3. An unset variable holds 0, which is none of them.
        ''' </summary>
        NoNewVersion = 1
        NewVersionNeedDownload = 2
        NewVersionReadyToInstall = 3
    End Enum

    Public Enum New_Update_Enum
        ''' <summary>
        ''' _New here is 1, as in NewOrClose_Enum, TrxLogAction_Enum, TrxLogTransTypes_Enum and
        ''' TypesToMirror. Each is still its own type.
        ''' </summary>
        _New = 1
        _Update = 2
        _MultiUpdate = 3
    End Enum

    Public Enum OffsetType_Enum
        <ComponentModel.Description("Fixed")> Fixed = 1
        <ComponentModel.Description("High/Low")> HighLow = 2
    End Enum

    Public Enum OrderExpirationType_Enum
        <ComponentModel.Description("Good Till Cancel")> GoodTillCancel = 1
        <ComponentModel.Description("Good Till Date")> GoodTillDate = 2
    End Enum

    Public Enum OrdersToMirror
        ''' <summary>
        ''' The descriptions equal the member names, so the description text and ToString give the
        ''' same words.
        ''' </summary>
        <ComponentModel.Description("Buy")> Buy = 1
        <ComponentModel.Description("Sell")> Sell = 2
        <ComponentModel.Description("Both")> Both = 3
    End Enum

    ''' <summary>
    ''' Numbered 1 to 6. The four buy and sell order kinds take 1 to 4, and SLTP and Robo follow as
    ''' 5 and 6.
    ''' </summary>
    Public Enum OrderType_Enum
        <ComponentModel.Description("Buy Limit")> BuyLimit = 1
        <ComponentModel.Description("Buy Stop")> BuyStop = 2
        <ComponentModel.Description("Sell Limit")> SellLimit = 3
        <ComponentModel.Description("Sell Stop")> SellStop = 4
        <ComponentModel.Description("SL/TP")> SLTP = 5
        <ComponentModel.Description("Robo")> Robo = 6
    End Enum

    ''' <summary>
    ''' Runs Monday 1 to Sunday 7. System.DayOfWeek runs Sunday 0 to Saturday 6, so Monday to
    ''' Saturday share numbers with it, but CInt(DayOfWeek.Sunday) is 0, which is no member of this
    ''' enum.
    ''' </summary>
    Public Enum OurDayOfWeek
        Monday = 1
        Tuesday = 2
        Wednesday = 3
        Thursday = 4
        Friday = 5
        Saturday = 6
        ''' <summary>
        ''' Sunday is 7 here and 0 in System.DayOfWeek, so it is the one day that does not survive
        ''' an integer cast between the two.
        ''' </summary>
        Sunday = 7
    End Enum

    ''' <summary>
    ''' Numbered 1 to 16 in an order unrelated to the alphabetical description text. Combined
    ''' entries such as MaxMinMaxQ have descriptions joining several other members' texts.
    ''' </summary>
    Public Enum ParametersTypes_Enum
        <ComponentModel.Description("Visibility")> Visibility = 1
        <ComponentModel.Description("Close Commission")> CloseCommission = 2
        <ComponentModel.Description("Auto Orders")> AutoOrder = 3
        <ComponentModel.Description("Auto Market")> AutoMarket = 4
        <ComponentModel.Description("Limit Offset")> LimitOffset = 5
        <ComponentModel.Description("Maximum Amount Per Deal")> MaximumAmountPerDeal = 6
        <ComponentModel.Description("Minimum Amount Per Deal")> MinimumAmountPerDeal = 7
        <ComponentModel.Description("Maximum Quantity")> MaximumQuantity = 8
        <ComponentModel.Description("Open Commission")> OpenCommission = 9
        <ComponentModel.Description("Required Margin")> RequiredMargin = 10
        <ComponentModel.Description("Spread")> Spread = 11
        <ComponentModel.Description("Stop Offset")> StopOffset = 12
        <ComponentModel.Description("Commission")> Commission = 13
        <ComponentModel.Description("Min/Max Per Deal - Max Quantity")> MaxMinMaxQ = 14
        <ComponentModel.Description("Limit/Stop Offset")> LimitStopOffset = 15
        <ComponentModel.Description("Can Buy/Can Sell")> CanBuySell = 16
    End Enum

    Public Enum Periods_Enum
        LastDay = 1
        Last2Days = 2
        Last4Days = 3
        LastWeek = 4
        Last2Weeks = 5
        LastMonth = 6
        Last2Months = 7
        AllHistory = 8
        ''' <summary>
        ''' Member names are used exactly as written, since ToString and Enum.Parse depend on the
        ''' spelling.
        ''' </summary>
        SpeceifecPeriod = 9
    End Enum

    Public Enum PhysicalAfterTradeAction_Enum
        NewTrade = 1
        CloseTrade = 2
        Delivery = 3
        TransferMoney = 4
        TransferPosition = 5
        CloseFromOutside = 6
    End Enum

    Public Enum PolicyTypeEnum
        Policy = 1
        Group = 2
    End Enum

    Public Enum PriceAlertType_Enum
        PriceAlert = 1
        FrequentPriceAlert = 2
    End Enum

    ''' <summary>
    ''' The only enum here with a zero and a negative member: AlwaysOn is 1000000, AlwaysOff 0 and
    ''' MinusOne -1. All three fit the default Integer base type.
    ''' </summary>
    Public Enum PublicValues_Enum
        AlwaysOn = 1000000
        ''' <summary>
        ''' Being 0, this is the value an unset PublicValues_Enum variable already holds.
        ''' </summary>
        AlwaysOff = 0
        MinusOne = -1
    End Enum

    ''' <summary>
    ''' Numbered consecutively from 1 to 105 in declaration order, then continues at 108. Casting
    ''' 106 or 107 gives an unnamed value.
    ''' </summary>
    Public Enum Reflections_Enum
        Create_Client_Office = 1
        Create_Dealer_Department = 2
        Update_Client_Office = 3
        Update_Dealer_Department = 4
        Delete_Client_Office = 5
        Delete_Dealer_Department = 6
        Login_Client_Office = 7
        Login_Dealer_Department = 8
        Logout_Client_Office = 9
        Logout_Dealer_Department = 10
        New_MoneyTransaction = 11
        Update_MoneyTransaction = 12
        Delete_MoneyTransaction = 13
        Disconnect_Client_Office = 14
        Disconnect_Dealer_Department = 15
        Disconnect_Inside_Client_Office = 16
        Disconnect_Inside_Dealer_Department = 17
        Transfer_Client_Office = 18
        Transfer_Dealer_Department = 19
        New_Client_Currencies_Policy = 20
        Update_Client_Currencies_Policy = 21
        Delete_Currencies_Policy = 22
        New_Client_Generic_Policy = 23
        Update_Client_Generic_Policy = 24
        Delete_Generic_Policy = 25
        New_Dealer_Currencies_Policy = 26
        Update_Dealer_Currencies_Policy = 27
        New_Dealer_Generic_Policy = 28
        Update_Dealer_Generic_Policy = 29
        New_Currency = 30
        Update_Currency = 31
        Delete_Currency = 32
        Transfer_Currency = 33
        Announce_Note = 34
        Manual_Open_Position = 35
        Update_Open_Position = 36
        Delete_Open_Position = 37
        Manual_Close_Position = 38
        Update_Close_Position = 39
        Delete_Close_Position = 40
        New_Market = 41
        Close_Market = 42
        Close_Market_By_Hedge = 43
        New_Amount_Unit = 44
        Update_Amount_Unit = 45
        Delete_Amount_Unit = 46
        New_Entry = 47
        Update_Entry = 48
        Delete_Entry = 49
        New_SLTP = 50
        Update_SLTP = 51
        Delete_SLTP = 52
        Copy_Currency = 53
        New_Robo_Dealer_Policy = 54
        Update_Robo_Dealer_Policy = 55
        Delete_Robo_Dealer_Policy = 56
        Entry_Order_Hit = 57
        SLTP_Order_Hit = 58
        User_Liquidated = 59
        New_Mail = 60
        Delete_Mail = 61
        Update_Mail = 62
        Update_SpaceStation_Setting = 63
        New_AccountCopier_Policy = 64
        Update_AccountCopier_Policy = 65
        Delete_AccountCopier_Policy = 66
        New_AgentCommission_Policy = 67
        Update_AgentCommission_Policy = 68
        Delete_AgentCommission_Policy = 69
        FS_Progress = 70
        FS_Finished = 71
        HardDelete_Progress = 72
        HardDelete_Finished = 73
        Transfer_Client_Currency_Policy = 74
        Transfer_Dealer_Currency_Policy = 75
        Transfer_Robo_Policy = 76
        Transfer_Copier_Policy = 77
        Transfer_Agent_Policy = 78
        New_Price_Alert = 79
        Update_Price_Alert = 80
        Delete_Price_Alert = 81
        Price_Alert_Hit = 82
        New_Souq_Branch = 83
        Delete_Souq_Branch = 84
        Update_Souq_Branch = 85
        New_Souq_Item = 86
        Delete_Souq_Item = 87
        Update_Souq_Item = 88
        New_Frequent_Price_Alert = 89
        Update_Frequent_Price_Alert = 90
        Delete_Frequent_Price_Alert = 91
        Reached_Margin_Call = 92
        UNReached_Margin_Call = 93
        New_Cash_Request = 94
        Update_Cash_Request = 95
        Delete_Cash_Request = 96
        Cash_Request_StatusChanged = 97
        New_Credit_Loan = 98
        Update_Credit_Loan = 99
        Delete_Credit_Loan = 100
        Credit_Loan_Accepted = 101
        Credit_Loan_Rejected = 102
        Credit_Loan_Partially_Accepted = 103
        Pending_Position_Before_Handling = 104
        Pending_Position_After_Handling = 105
        ''' <summary>
        ''' Numbering resumes at 108 after 105, and the two upper-case names follow at 108 and 109.
        ''' </summary>
        SETTLEMENT_PROGRESS = 108
        SETTLEMENT_COMPLETED = 109
    End Enum

    Public Enum ReportType_Enum
        FinancialStandingsReport = 1
        MoneyTransactionReport = 2
        UsersDetailsReport = 3
        OpenPositionsReport = 4
        OrdersReport = 5
        LiveTransactionsReport = 6
        NetFinancialStandingsReport = 7
        NetOpenPositionsReport = 8
        LoginHistoryReport = 9
        Settlement = 10
        ClosedPositionsReport = 11
        NetClosedPositionsReport = 12
        OpenMarketHistoryReport = 13
        CloseMarketHistoryReport = 14
        OpenHistoryReport = 15
        NetOpenHistoryReport = 16
        FinancialStandingsHistoryReport = 17
        CashRequestsReport = 18
        CreditLoansReport = 19
        TradeBookReport = 20
        JournalReport = 21
    End Enum

    Public Enum RequiredMarginType_Enum
        <ComponentModel.Description("Fixed")> Fixed = 1
        <ComponentModel.Description("Percentage")> Percentage = 2
    End Enum

    Public Enum RoboDealerParametersTypes_Enum
        ''' <summary>
        ''' The three descriptions end in "Handling". Their numbers, 1 to 3, are separate from the
        ''' five RoboHandling_Enum values.
        ''' </summary>
        <ComponentModel.Description("Market Handling")> MarketHandling = 1
        <ComponentModel.Description("Limit Handling")> LimitHandling = 2
        <ComponentModel.Description("Stop Handling")> StopHandling = 3
    End Enum

    Public Enum RoboHandling_Enum
        <ComponentModel.Description("Best Price")> BestPrice = 1
        <ComponentModel.Description("Time Acceptance")> TimeAcceptance = 2
        <ComponentModel.Description("Tick Acceptance")> TickAcceptance = 3
        <ComponentModel.Description("Accept Always")> AcceptAlways = 4
        <ComponentModel.Description("Manual")> Manual = 5
    End Enum

    Public Enum SLTPOneClickTypeEnum
        SL = 1
        TP = 2
    End Enum

    Public Enum SameDayCloseCalculationType_Enum
        ''' <summary>
        ''' Full, Half and Zero are numbered 1 to 3, so Zero is 3 and not the integer 0.
        ''' </summary>
        Full = 1
        Half = 2
        Zero = 3
    End Enum

    Public Enum ServiceTypes_Enum
        ''' <summary>
        ''' Numbered 1 to 3. An unset variable is 0, which names no service type.
        ''' </summary>
        Login = 1
        Admin = 2
        Trading = 3
    End Enum

    Public Enum SessionMonitorAction_Enum
        <ComponentModel.Description("Announce Message")> AnnounceMessage = 1
        <ComponentModel.Description("Disconnect Session")> DisconnectSession = 2
        <ComponentModel.Description("Both")> Both = 3
    End Enum

    Public Enum SettlementProcessTypeEnum
        FullSettlement = 1
        ExpirySettlement = 2
        MoneySettlement = 3
        PositionsSettlement = 4
    End Enum

    Public Enum SettlementType_Enum
        Balance = 1
        Assets = 2
    End Enum

    ''' <summary>
    ''' Twenty-eight members numbered 1 to 28 without gaps, in an order that is not alphabetical.
    ''' </summary>
    Public Enum Sounds_Enum
        AddDeal = 1
        CloseDeal = 2
        NewMoney = 3
        AddEntrySLTP = 4
        CreateUser = 5
        DeleteEntry = 6
        DeleteMoney = 7
        DeletePolicy = 8
        DeleteScript = 9
        Failed = 10
        Land = 11
        LiveNew = 12
        LiveUpdate = 13
        LiveDelete = 14
        Liquidate = 15
        NewScript = 16
        NewsReceived = 17
        TakeOff = 18
        UpdateDealEntrySLTP = 19
        UpdateEntry = 20
        UpdateMoney = 21
        UpdateScript = 22
        UpdateUser = 23
        UpdatePolicy = 24
        SelectUser = 25
        NewPolicyAmountUnit = 26
        Popup = 27
        MarginCall = 28
    End Enum

    Public Enum SpecificPeriodType_Enum
        History = 1
        ClosedSummary = 2
        Statement = 3
    End Enum

    Public Enum SpreadType_Enum
        <ComponentModel.Description("Fixed")> Fixed = 1
        <ComponentModel.Description("Source+")> SourcePlus = 2
    End Enum

    Public Enum StatementTableType
        ClosedTransactions = 1
        OpenPositions = 2
        PendingOrders = 3
        ''' <summary>
        ''' FloatingOpenPositions is 4, after PendingOrders, rather than next to OpenPositions at 2.
        ''' </summary>
        FloatingOpenPositions = 4
    End Enum

    Public Enum TicketType_Enum
        OpenPosition = 1
        ClosePosition = 2
        MoneyTransaction = 3
        EntryOrder = 4
        ExitOrder = 5
    End Enum

    Public Enum TradingType_Enum
        <ComponentModel.Description("Margin Trading")> Margin_Trading = 1
        <ComponentModel.Description("Physical Trading")> Physical_Trading = 2
    End Enum

    Public Enum TransferMoneyType_Enum
        Balance = 1
        Credit = 2
    End Enum

    ''' <summary>
    ''' _New, _Update and _Delete use underscores because New is reserved and for uniformity. The
    ''' descriptions give the plain words.
    ''' </summary>
    Public Enum TrxLogAction_Enum
        <ComponentModel.Description("New")> _New = 1
        <ComponentModel.Description("Update")> _Update = 2
        <ComponentModel.Description("Delete")> _Delete = 3
    End Enum

    Public Enum TrxLogTransTypes_Enum
        <ComponentModel.Description("New")> _New = 1
        ''' <summary>
        ''' The description "Close" differs from the member name _Liquidate, and _Entry is described
        ''' as "Pending". Code matching on description text must use those words.
        ''' </summary>
        <ComponentModel.Description("Close")> _Liquidate = 2
        <ComponentModel.Description("Pending")> _Entry = 3
        <ComponentModel.Description("SLTP")> _SLTP = 4
        <ComponentModel.Description("Money")> _Money = 5
        ''' <summary>
        ''' _Cash is described as "Withdraw Request" and _Loan, next, as "Loan Request", so the
        ''' labels read by description differ from the names.
        ''' </summary>
        <ComponentModel.Description("Withdraw Request")> _Cash = 6
        <ComponentModel.Description("Loan Request")> _Loan = 7
    End Enum

    Public Enum TypesToMirror
        <ComponentModel.Description("New")> _New = 1
        ''' <summary>
        ''' Close needs no underscore because it is not a reserved word, unlike New, which is why
        ''' only the first member is prefixed.
        ''' </summary>
        <ComponentModel.Description("Close")> Close = 2
        <ComponentModel.Description("Both")> Both = 3
    End Enum

    Public Enum Up_Down_Enum
        UP = 1
        Down = 2
    End Enum

    Public Enum UsersTypes_Enum
        Client = 1
        Office = 2
        Dealer = 3
        Department = 4
        Agent = 5
    End Enum

    ''' <summary>
    ''' The only enum here whose name begins with a lower-case letter. Its members Close, Hedge and
    ''' Duplicate are numbered 1 to 3.
    ''' </summary>
    Public Enum closeOrHedgeOrDuplicate_Enum
        Close = 1
        Hedge = 2
        Duplicate = 3
    End Enum

    ''' <summary>
    ''' These are shared fields, not constants, so any code can reassign them and every later read
    ''' in the process sees the new text.
    ''' </summary>
    Public Shared ApproveString As String = "Yes"
    Public Shared DeclineString As String = "No"

End Class

''' <summary>
''' Inside namespace CyteTro, the name SystemColors resolves to this class before an imported
''' System.Drawing.SystemColors. Reaching the framework class from here needs the fully qualified
''' name.
''' </summary>
Public Class SystemColors
    ''' <summary>
    ''' The four-argument FromArgb takes alpha first, and 255 makes the color fully opaque.
    ''' </summary>
    Public Shared Blue As Color = Color.FromArgb(255, 0, 52, 102)
    ''' <summary>
    ''' Paired with Blue above; the 255 alpha again makes it opaque.
    ''' </summary>
    Public Shared OppositeBlue As Color = Color.FromArgb(255, 186, 245, 209)
    ''' <summary>
    ''' Takes the predefined Color.Aqua value rather than building one from components.
    ''' </summary>
    Public Shared SelectedNodeColor As Color = Color.Aqua
    Public Shared Red As Color = Color.FromArgb(255, 64, 0, 0)
    Public Shared OppositeRed As Color = Color.FromArgb(255, 247, 116, 116)
    ''' <summary>
    ''' The three-argument FromArgb sets alpha to 255, so this is opaque like the four-argument
    ''' colors with an explicit 255.
    ''' </summary>
    Public Shared LabelsBlue As Color = Color.FromArgb(27, 107, 216)
    ''' <summary>
    ''' The Success and Failure fields come in background and foreground pairs, so each back color
    ''' has a matching fore color.
    ''' </summary>
    Public Shared SuccessBackcolor = Color.FromArgb(212, 237, 218)
    Public Shared SuccessForecolor = Color.FromArgb(63, 87, 74)
    Public Shared FailureBackcolor = Color.FromArgb(248, 215, 218)
    Public Shared FailureForecolor = Color.FromArgb(114, 28, 36)
    Public Shared LegacyRed = Color.FromArgb(227, 139, 139)
    Public Shared LegacyBlue = Color.FromArgb(151, 173, 217)
    Public Shared LegacyOrange = Color.FromArgb(217, 217, 151)
    ''' <summary>
    ''' The LiveTrx colors follow, one for each name in the series, all built with the opaque
    ''' three-argument FromArgb.
    ''' </summary>
    Public Shared LiveTrxNew = Color.FromArgb(204, 204, 255)
    Public Shared LiveTrxClose = Color.FromArgb(255, 204, 204)
    Public Shared LiveTrxMoney = Color.FromArgb(192, 255, 192)
    Public Shared LiveTrxEntry = Color.FromArgb(210, 180, 222)
    Public Shared LiveTrxSLTP = Color.FromArgb(247, 220, 111)
    Public Shared LiveTrxCash = Color.FromArgb(238, 232, 170)
    Public Shared LiveTrxLoan = Color.FromArgb(240, 230, 140)
    ''' <summary>
    ''' The leading underscore is required because an identifier cannot begin with the digit in
    ''' "2FA".
    ''' </summary>
    Public Shared _2FAGreen = Color.FromArgb(49, 163, 75)
    Public Shared _2FARed = Color.FromArgb(219, 61, 68)
End Class
