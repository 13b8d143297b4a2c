' Sets up and tears down the client's in-memory session state and drives the header strip that
' shows the selected user's financial standing. InitializeSystem gives every lookup dictionary,
' report list, totals object, binding source and selection table a fresh empty instance. It then
' clears the finalizing and settlement flags, starts the news refresh and session-check timers,
' and rebinds the grid views. FinalizeSystem reverses this: it raises IsFinalizing, sets the same
' state to Nothing, resets the readiness flags and stops the timers. SetIsSelectingUserValue ties
' the selecting-user flag to ShowHideFSLabels and the waiting bar, and the small user lookups
' return a fixed fallback when GetUserById finds nobody.
Imports CyteTro.General
Imports System.Reflection
Imports Telerik.WinControls.UI.Export
Imports CyteTro.HelperClasses

Partial Module mGeneral


#Region "Functions"
#Region "System Activities Functions"
    ''' <summary>
    ''' Each field gets a new empty instance. Called after FinalizeSystem, this replaces every
    ''' Nothing left there with a usable object. Called again while a session is running, it drops
    ''' whatever the previous instances held. Grids are bound only after all collections and binding
    ''' sources below exist.
    ''' </summary>
    Public Sub InitializeSystem()

        NewsDic = New Dictionary(Of String, News)
        usersDictionary = New Dictionary(Of Long, User)
        liveUsersDictionary = New Dictionary(Of String, LiveUser)
        dealerGenericPoliciesDicc = New Dictionary(Of Long, DealerGenericPolicy)
        dealerCurrenciesPoliciesDicc = New Dictionary(Of Long, DealerCurrenciesPolicy)
        clientGenericPoliciesDicc = New Dictionary(Of Long, ClientGenericPolicy)
        clientCurrenciesPoliciesDicc = New Dictionary(Of Long, ClientCurrenciesPolicy)
        roboDealerPoliciesDicc = New Dictionary(Of Long, RoboDealerPolicy)
        AccountCopierPoliciesDicc = New Dictionary(Of Long, AccountCopierPolicy)
        AgentCommissionPoliciesDicc = New Dictionary(Of Long, AgentCommissionPolicy)
        ' The permessioned dictionaries hold the same value types as the policy dictionaries above
        ' but are separate instances, so filling one set leaves the other untouched.
        permessionedDealerGenericPoliciesDicc = New Dictionary(Of Long, DealerGenericPolicy)
        permessionedDealerCurrenciesPoliciesDicc = New Dictionary(Of Long, DealerCurrenciesPolicy)
        permessionedClientGenericPoliciesDicc = New Dictionary(Of Long, ClientGenericPolicy)
        permessionedClientCurrenciesPoliciesDicc = New Dictionary(Of Long, ClientCurrenciesPolicy)
        permessionedRoboDealerPoliciesDicc = New Dictionary(Of Long, RoboDealerPolicy)
        permessionedAccountCopierPoliciesDicc = New Dictionary(Of Long, AccountCopierPolicy)
        permessionedAgentCommissionPoliciesDicc = New Dictionary(Of Long, AgentCommissionPolicy)
        symbolsDic = New Dictionary(Of Long, Currency)
        amountUnitsDic = New Dictionary(Of Long, AmountUnit)
        souqItemsDic = New Dictionary(Of Long, GaldaRixItem)
        souqBranchesDic = New Dictionary(Of Long, GaldaRixBranch)
        mailsDic = New Dictionary(Of Long, Mail)
        SpacestationSettingsDic = New Dictionary(Of String, SpacestationSetting)

        ' Despite the Dic suffix, these two are Lists, while netFinancialStandingsReportDic is a
        ' Dictionary keyed by Long. The lists accept duplicates and are read by position or
        ' enumeration, not by key.
        financialStandingsHistoryReportDic = New List(Of FinancialStandingsHistoryReportItem)
        financialStandingsReportDic = New List(Of FinancialStandingsReportItem)
        netFinancialStandingsReportDic = New Dictionary(Of Long, NetFinancialStandingsReportItem)

        ' The report containers here mix Lists with Dictionaries keyed by String. Only the net,
        ' settled and summary collections can be looked up by key.
        liveTransactionsReportDic = New List(Of LiveTransaction)
        openPositionsReportDic = New List(Of OpenPositionsReportItem)
        openHistoryReportDic = New List(Of OpenHistoryReportItem)
        netOpenPositionsReportDic = New Dictionary(Of String, NetOpenPositionsReportItem)
        netOpenHistoryReportDic = New Dictionary(Of String, NetOpenHistoryReportItem)
        netClosedPositionsReportDic = New Dictionary(Of String, NetClosedPositionsReportItem)
        closedPositionsReportDic = New List(Of ClosedPositionsReportItem)
        tradeBookReportDic = New List(Of TradeBookReportItem)
        ordersReportDic = New List(Of OrdersReportItem)
        OpenMarketHistoryReportDic = New List(Of OpenMarketHistoryReportItem)
        CloseMarketHistoryReportDic = New List(Of CloseMarketHistoryReportItem)
        settledReportDic = New Dictionary(Of String, Settlement)
        loginHistoryReportDic = New List(Of LoginHistoryReportItem)
        moneyTransactionsReportDic = New List(Of MoneyTransactionsReportItem)
        cashRequestsReportDic = New List(Of CashRequestReportItem)

        JournalReportDic = New List(Of JournalReportItem)
        creditLoansReportDic = New List(Of CreditLoanReportItem)


        openedSummaryDic = New Dictionary(Of String, OpenSummaryRecord)
        ' The two MoneyTotals objects differ only in the Boolean passed to the constructor.
        ' FinalizeSystem releases both together with liveTransactionsTotals.
        HistoryTotals = New MoneyTotals(True)
        MoneyReportTotals = New MoneyTotals(False)
        liveTransactionsTotals = New LiveTransactionsTotals
        closedSummaryDic = New Dictionary(Of String, CloseSummaryRecord)
        pendingCashRequestsDic = New Dictionary(Of Long, CashRequest)
        pendingCreditLoansDic = New Dictionary(Of Long, CreditLoan)
        chattingDic = New Dictionary(Of String, PendingPositionItem)
        pendingRoboOrdersDic = New Dictionary(Of String, PendingPositionItem)
        liveTransactionsDic = New Dictionary(Of String, LiveTransaction)
        marginCallDic = New Dictionary(Of Long, MarginCall)
        usersDetailsReportDic = New List(Of UsersDetailsReportItem)
        ' Each binding source starts empty here; the Bind routines called further down run only
        ' after all of them exist.
        clientGenericPoliciesBindingSource = New SafeBindingSource
        dealerGenericPoliciesBindingSource = New SafeBindingSource
        amountUnitsBindingSource = New SafeBindingSource
        mailsBindingSource = New SafeBindingSource

        LiquidationRulesBindingSource = New SafeBindingSource

        reportsBindingSource = New SafeBindingSource
        openedSummaryBindingSource = New SafeBindingSource
        closedSummaryBindingSource = New SafeBindingSource
        pendingCashRequestsBindingSource = New SafeBindingSource
        pendingCreditLoansBindingSource = New SafeBindingSource
        ChattingBindingSource = New SafeBindingSource
        PendingRoboOrdersBindingSource = New SafeBindingSource
        LiveTransactionsBindingSource = New SafeBindingSource
        MarginCallBindingSource = New SafeBindingSource
        LiquidationCockpitLogsBindingSource = New SafeBindingSource
        LiveUsersBindingSource = New SafeBindingSource
        NewsBindingSource = New SafeBindingSource
        MarketWatchBindingSource = New SafeBindingSource
        SessionMonitorAddressesBindingSource = New SafeBindingSource
        ' The totals record is created on its own and is not added to openedSummaryDic here, so it
        ' stays outside that dictionary's keyed entries.
        openSummaryTotalsObject = New OpenSummaryRecord() With {.CurrencyId = -1}
        visibleMWCurrencies = New List(Of Long)
        visibleDeals = New List(Of String)
        visibleOrders = New List(Of String)
        visibleOpenSummaries = New List(Of String)
        ' Once vSelectedUser is a real object, GetSelectedUserTradingType returns its TradingType
        ' instead of the Margin_Trading fallback it uses when the field is Nothing.
        vSelectedUser = New SelectedUser

        ' Three in-memory DataTables back the selected-policy and selected-symbol views.
        ' FinalizeSystem sets each of them to Nothing.
        vDealerGenericSelectedPolicyTable = New DataTable("vDealerGenericSelectedPolicyTable")
        vClientGenericSelectedPolicyTable = New DataTable("vClientGenericSelectedPolicyTable")
        vSelectedSymbolTable = New DataTable("vSelectedSymbolTable")

        ' The same array is refilled with each table's own "Privilege ID" column before being
        ' assigned as that table's PrimaryKey.
        Dim pk(1) As DataColumn

        vDealerGenericSelectedPolicyTable.Columns.Add(cPrivilege, GetType(String))
        vDealerGenericSelectedPolicyTable.Columns.Add(cEnabled, GetType(Boolean))
        ' Columns.Add returns the new DataColumn, which is captured as the key. With a primary
        ' key, adding a second row with the same Privilege ID raises a ConstraintException, and
        ' rows can be located with Rows.Find.
        pk(0) = vDealerGenericSelectedPolicyTable.Columns.Add("Privilege ID", GetType(String))
        vDealerGenericSelectedPolicyTable.PrimaryKey = pk

        vClientGenericSelectedPolicyTable.Columns.Add(cPrivilege, GetType(String))
        vClientGenericSelectedPolicyTable.Columns.Add(cEnabled, GetType(Boolean))
        pk(0) = vClientGenericSelectedPolicyTable.Columns.Add("Privilege ID", GetType(String))
        vClientGenericSelectedPolicyTable.PrimaryKey = pk

        ' The first column's name is the literal check-mark character, so any code that addresses
        ' this column by name must use exactly that character.
        vSelectedSymbolTable.Columns.Add("✓", GetType(Boolean))
        vSelectedSymbolTable.Columns.Add(cProperty, GetType(String))
        vSelectedSymbolTable.Columns.Add(cValue, GetType(String))
        vSelectedSymbolTable.Columns.Add(cCategory, GetType(String))
        pk(0) = vSelectedSymbolTable.Columns.Add("Privilege ID", GetType(String))
        vSelectedSymbolTable.PrimaryKey = pk


        ' IsFinalizing is the counterpart of the True set at the start of FinalizeSystem. It is
        ' lowered only after all state above has been rebuilt.
        IsFinalizing = False

        ' Both settlement flags are reset so a new session never starts with a settlement marked
        ' as in progress.
        ReOpenSettlementInProcess = False
        CloseSettlementInProcess = False

        ' News is refreshed once immediately and then the timer takes over. FinalizeSystem
        ' disables this timer and the session checker, so the two methods keep them paired.
        FrmNews.CallRefreshNews()
        FrmNews.RefreshTimer.Enabled = True
        frmMDI.TimerSessionChecker.Enabled = True

        BindTradeGridView()
        ' systemSettings is read here without a null check, unlike in ShowHideFSLabels, so it must
        ' already be assigned before InitializeSystem runs.
        BindHistoryGridView(systemSettings.SelectedHistoryMode, True)
        BindOrdersGridView()
        BindOpenedSummaryGridView()
        BindClosedSummaryGridView()
        BindPendingCashRequestsGridView()
        BindPendingCreditLoansGridView()
        BindChattingGridView()
        BindPendingRoboOrdersGridView()
        BindLiveTransactionsGridView()
        BindMarginCallGridView()
        BindLiveUsersGridView()
        BindNewsGridView()
        BindMarketWatchGridView(False, Nothing, Windows.Forms.SortOrder.None, General.MWSortProperty.CurrencyName)
        BindMailsGridView()
        BindPriceAlertsGridView()
        BindCashRequestsGridView()
        BindCreditLoansGridView()
        SetNavigatorText()

        ' The method ends by clearing the report grid and calling SetIsSelectingUserValue(False).
        ' That call shows the value labels through ShowHideFSLabels(True) and stops the waiting
        ' bar.
        FrmReports.ClearDgrd()
        SetIsSelectingUserValue(False)
    End Sub
    ''' <summary>
    ''' While a user is being selected, the value labels are hidden and the waiting bar runs. When
    ''' selection ends, both are reversed. For example, True sets isSelectingUser, calls
    ''' ShowHideFSLabels(False) and then StartWaitingBar.
    ''' </summary>
    Public Sub SetIsSelectingUserValue(ByVal value As Boolean, Optional ByVal text As String = "")
        isSelectingUser = value
        ShowHideFSLabels(Not value)
        ' Colon-separated single-line If: exactly one of StartWaitingBar or StopWaitingBar runs
        ' per call.
        If (value) Then : StartWaitingBar() : Else : StopWaitingBar() : End If
    End Sub

    ''' <summary>
    ''' The show argument governs only the value labels. Captions and separators are chosen by
    ''' trading type, the selected user's credit and the systemSettings flags, whatever show is.
    ''' </summary>
    Public Sub ShowHideFSLabels(ByVal show As Boolean)

        ' With no selected user, GetSelectedUserTradingType falls back to Margin_Trading, so this
        ' Physical_Trading branch runs only for a selected physical-trading user. It shows just
        ' the fund-balance caption and separator and collapses every margin-style caption,
        ' separator and value.
        If GetSelectedUserTradingType() = TradingType_Enum.Physical_Trading Then
            frmMDI.lblFundBalanceDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.CommandBarSeparatorFundBalance.Visibility = Telerik.WinControls.ElementVisibility.Visible

            frmMDI.lblAssetsValueValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblCreditValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblEquityValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblFreeMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblMarginLevelValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblPnlValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblTotalValuesValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblUsedMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            frmMDI.lblAssetsValueDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblBalanceDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblCreditDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblEquityDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblFreeMarginDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblMarginLevelDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblPnlDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblTotalValuesDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblUsedMarginDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            frmMDI.AssetsSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorBalance.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorCredit.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorEquity.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorFreeMargin.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorMarginLevel.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorPnl.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.TotalValuesSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorUsedMargin.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            ' In the physical branch, the fund-balance value is the only label that depends on
            ' show.
            If show Then
                frmMDI.lblFundBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.lblFundBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

        Else

            ' Margin-style layout: the fund-balance caption, value and separator are always
            ' collapsed here, whatever show is.
            frmMDI.lblFundBalanceDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.lblFundBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorFundBalance.Visibility = Telerik.WinControls.ElementVisibility.Collapsed


            ' Credit is read through null-conditional access, so with no selected user or no
            ' FinancialStandings the comparison gives Nothing, which If treats as False and the
            ' credit caption is collapsed.
            If vSelectedUser?.FinancialStandings?.Credit <> 0 Then
                frmMDI.lblCreditDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.CommandBarSeparatorCredit.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.lblCreditDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.CommandBarSeparatorCredit.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' If systemSettings is Nothing, the flag evaluates to Nothing, which If treats as
            ' False, so the assets caption and separator collapse. The margin-level and
            ' total-values checks below behave the same way.
            If systemSettings?.ShowAssetsValue Then
                frmMDI.lblAssetsValueDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.AssetsSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.lblAssetsValueDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.AssetsSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            If systemSettings?.ShowMarginLevel Then
                frmMDI.lblMarginLevelDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.CommandBarSeparatorMarginLevel.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.lblMarginLevelDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.CommandBarSeparatorMarginLevel.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            If systemSettings?.ShowTotalValues Then
                frmMDI.lblTotalValuesDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.TotalValuesSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.lblTotalValuesDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.TotalValuesSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' These five captions and their separators are always visible in the margin layout, so
            ' the strip keeps the same core fields for every non-physical user.
            frmMDI.lblBalanceDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.lblEquityDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.lblFreeMarginDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.lblPnlDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.lblUsedMarginDesc.Visibility = Telerik.WinControls.ElementVisibility.Visible

            frmMDI.CommandBarSeparatorBalance.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.CommandBarSeparatorEquity.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.CommandBarSeparatorFreeMargin.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.CommandBarSeparatorPnl.Visibility = Telerik.WinControls.ElementVisibility.Visible
            frmMDI.CommandBarSeparatorUsedMargin.Visibility = Telerik.WinControls.ElementVisibility.Visible

            ' With show True, the optional values (assets, credit, margin level, total values) are
            ' only switched on when their condition holds. They are never collapsed in this block,
            ' so an optional value whose condition is false keeps the visibility set by an earlier
            ' call, such as Collapsed from a show False call or from the physical branch.
            If show Then

                If systemSettings?.ShowAssetsValue Then
                    frmMDI.lblAssetsValueValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If

                frmMDI.lblBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                If vSelectedUser?.FinancialStandings?.Credit <> 0 Then
                    frmMDI.lblCreditValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If
                frmMDI.lblEquityValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.lblFreeMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                If systemSettings?.ShowMarginLevel Then
                    frmMDI.lblMarginLevelValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If
                frmMDI.lblPnlValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                If systemSettings?.ShowTotalValues Then
                    frmMDI.lblTotalValuesValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If
                frmMDI.lblUsedMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else

                ' With show False, all nine value labels collapse, including the optional ones.
                ' Captions keep the state set above, so during user selection the strip shows
                ' captions without values.
                frmMDI.lblAssetsValueValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblCreditValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblEquityValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblFreeMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblMarginLevelValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblPnlValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblTotalValuesValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.lblUsedMarginValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns Margin_Trading when vSelectedUser is Nothing. After InitializeSystem, vSelectedUser
    ''' is a new SelectedUser, so its own TradingType is returned instead.
    ''' </summary>
    Public Function GetSelectedUserTradingType() As TradingType_Enum
        If vSelectedUser IsNot Nothing Then Return vSelectedUser.TradingType
        Return TradingType_Enum.Margin_Trading
    End Function
    ''' <summary>
    ''' Same Margin_Trading fallback when GetUserById returns Nothing. Setting mUser to Nothing
    ''' after reading only clears the local variable.
    ''' </summary>
    Public Function GetSpecificUserTradingType(ByVal userId As Long) As TradingType_Enum
        Dim mUser As User = GetUserById(userId)
        Dim tradingType As TradingType_Enum = TradingType_Enum.Margin_Trading
        If mUser IsNot Nothing Then tradingType = mUser.TradingType : mUser = Nothing
        Return tradingType
    End Function
    ''' <summary>
    ''' When no user is found, assigning Nothing to the enum variable gives the enum's zero value.
    ''' Callers therefore get the member numbered 0, or the bare value 0 if no member has it, rather
    ''' than a null.
    ''' </summary>
    Public Function GetUserType(ByVal userId As Long) As UsersTypes_Enum
        Dim mUser As User = GetUserById(userId)
        Dim userType As UsersTypes_Enum
        If mUser IsNot Nothing Then
            userType = mUser.UserTypeId
        Else
            userType = Nothing
        End If
        Return userType
    End Function
    ''' <summary>
    ''' Returns String.Empty when GetUserById finds no user; otherwise returns the result of the
    ''' user's GetUsername.
    ''' </summary>
    Public Function GetUserUsername(ByVal userId As Long) As String
        Dim mUser As User = GetUserById(userId)
        If mUser IsNot Nothing Then Return mUser.GetUsername() Else Return String.Empty
    End Function
    ''' <summary>
    ''' Returns 0 when no user is found, so callers cannot tell a missing user from one whose
    ''' AccountId is 0.
    ''' </summary>
    Public Function GetUserAccountId(ByVal userId As Long) As Long
        Dim mUser As User = GetUserById(userId)
        If mUser IsNot Nothing Then Return mUser.AccountId Else Return 0
    End Function
    ''' <summary>
    ''' Teardown mirror of InitializeSystem: shared collections, tables, binding sources and
    ''' selection state are set to Nothing, readiness flags are reset, channels are unsubscribed,
    ''' and the timers and the scheduled chart task are stopped. Until InitializeSystem runs again,
    ''' those fields are Nothing.
    ''' </summary>
    Public Sub FinalizeSystem()


        ' IsFinalizing is raised before anything is released and stays True until InitializeSystem
        ' lowers it.
        IsFinalizing = True
        NewsDic = Nothing
        usersDictionary = Nothing
        liveUsersDictionary = Nothing
        dealerGenericPoliciesDicc = Nothing
        dealerCurrenciesPoliciesDicc = Nothing
        clientGenericPoliciesDicc = Nothing
        clientCurrenciesPoliciesDicc = Nothing
        roboDealerPoliciesDicc = Nothing
        AccountCopierPoliciesDicc = Nothing
        AgentCommissionPoliciesDicc = Nothing

        permessionedDealerGenericPoliciesDicc = Nothing
        permessionedDealerCurrenciesPoliciesDicc = Nothing
        permessionedClientGenericPoliciesDicc = Nothing
        permessionedClientCurrenciesPoliciesDicc = Nothing
        permessionedRoboDealerPoliciesDicc = Nothing
        permessionedAccountCopierPoliciesDicc = Nothing
        permessionedAgentCommissionPoliciesDicc = Nothing

        symbolsDic = Nothing
        amountUnitsDic = Nothing
        souqItemsDic = Nothing
        souqBranchesDic = Nothing
        mailsDic = Nothing
        SpacestationSettingsDic = Nothing

        ' These report containers, both Lists and Dictionaries, are released the same way;
        ' InitializeSystem recreates each one.
        financialStandingsHistoryReportDic = Nothing
        financialStandingsReportDic = Nothing
        netFinancialStandingsReportDic = Nothing


        liveTransactionsReportDic = Nothing
        openPositionsReportDic = Nothing
        openHistoryReportDic = Nothing
        netOpenPositionsReportDic = Nothing
        netOpenHistoryReportDic = Nothing
        closedPositionsReportDic = Nothing
        tradeBookReportDic = Nothing
        netClosedPositionsReportDic = Nothing
        ordersReportDic = Nothing
        OpenMarketHistoryReportDic = Nothing
        CloseMarketHistoryReportDic = Nothing
        settledReportDic = Nothing
        loginHistoryReportDic = Nothing
        moneyTransactionsReportDic = Nothing
        cashRequestsReportDic = Nothing


        JournalReportDic = Nothing
        creditLoansReportDic = Nothing

        openedSummaryDic = Nothing
        ' openSummaryTotalsObject is released together with the open-summary dictionary it was
        ' created alongside.
        openSummaryTotalsObject = Nothing
        HistoryTotals = Nothing
        MoneyReportTotals = Nothing
        liveTransactionsTotals = Nothing
        closedSummaryDic = Nothing
        pendingCashRequestsDic = Nothing
        pendingCreditLoansDic = Nothing
        chattingDic = Nothing
        pendingRoboOrdersDic = Nothing
        liveTransactionsDic = Nothing
        marginCallDic = Nothing
        usersDetailsReportDic = Nothing

        vDealerGenericSelectedPolicyTable = Nothing
        vClientGenericSelectedPolicyTable = Nothing
        vSelectedSymbolTable = Nothing

        ' The logged-in policies, the spreads policy and, further down, the
        ' loggedUser...PoliciesIds fields are cleared here but are not created by
        ' InitializeSystem.
        loggedDealerGenericPolicy = Nothing
        loggedClientGenericPolicy = Nothing
        spreadsPolicy = Nothing

        clientGenericPoliciesBindingSource = Nothing
        dealerGenericPoliciesBindingSource = Nothing
        amountUnitsBindingSource = Nothing
        mailsBindingSource = Nothing

        LiquidationRulesBindingSource = Nothing

        reportsBindingSource = Nothing
        openedSummaryBindingSource = Nothing
        closedSummaryBindingSource = Nothing
        pendingCashRequestsBindingSource = Nothing
        pendingCreditLoansBindingSource = Nothing
        ChattingBindingSource = Nothing
        PendingRoboOrdersBindingSource = Nothing
        LiveTransactionsBindingSource = Nothing
        MarginCallBindingSource = Nothing
        LiquidationCockpitLogsBindingSource = Nothing
        LiveUsersBindingSource = Nothing
        NewsBindingSource = Nothing
        MarketWatchBindingSource = Nothing
        SessionMonitorAddressesBindingSource = Nothing
        vSelectedUser = Nothing
        visibleMWCurrencies = Nothing
        visibleDeals = Nothing
        visibleOrders = Nothing
        visibleOpenSummaries = Nothing
        loggedUserDealerGenericPoliciesIds = Nothing
        loggedUserDealerCurrenciesPoliciesIds = Nothing
        loggedUserClientGenericPoliciesIds = Nothing
        loggedUserClientCurrenciesPoliciesIds = Nothing
        loggedUserRoboDealerPoliciesIds = Nothing
        loggedUserAccountCopierPoliciesIds = Nothing
        loggedUserAgentCommissionPoliciesIds = Nothing
        ' Readiness flags are reset so a later session starts with every list marked not ready.
        ' InitializeSystem does not set them.
        usersIsReady = False
        currenciesIsReady = False
        BranchIsReady = False
        SouqItemIsReady = False
        clientCurrneiesPoliciesIsReady = False
        clientGenericPoliciesIsReady = False
        ' SettlementLockerEnabled is turned off here. InitializeSystem resets only the two
        ' settlement in-process flags, not this one.
        SettlementLockerEnabled = False
        FrmNews.LastNewTime = ""
        ' The state fields are released before the server channels are unsubscribed, the
        ' logged-user info is cleared and the navigator tree is emptied.
        mServer.RequestUnsubscribeChannels()
        ClearLoggedUserInfo()
        frmNavigator.ClearTreeNodes()
        ' Both timers that InitializeSystem enables are disabled here, and the scheduled
        ' financial-standing chart task is stopped with them.
        FrmNews.RefreshTimer.Enabled = False
        frmMDI.TimerSessionChecker.Enabled = False
        frmMDI.StopFSChartScheduledTask()
        ' lastReportedIds is emptied with Clear instead of being set to Nothing, so the same
        ' instance survives into the next session; InitializeSystem does not recreate it.
        lastReportedIds.Clear()
    End Sub

#End Region

#End Region

End Module
