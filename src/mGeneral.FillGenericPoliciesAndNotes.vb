' Updates cached dealer and client generic policies in place from a newly received policy object,
' and shows or hides a status note label on a form. FillDealerGenericPolicy and
' FillClientGenericPolicy find the existing entry in dealerGenericPoliciesDicc or
' clientGenericPoliciesDicc by the affected policy id and copy the incoming values onto that
' stored object, rather than putting a new object into the dictionary. Code that already holds the
' stored object therefore sees the new values. When the dictionary is Nothing, the key is absent
' or the incoming policy is Nothing, nothing changes, and no entry is ever added. SetNote and
' HideNoteLabel switch a RadLabel between a success style, a failure style and hidden, logging
' errors through AddLog instead of throwing them.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json
Imports System.Web

Partial Module mGeneral

    ''' <summary>
    ''' Overwrites every dealer-policy setting of the cached entry under affectedPolicyId with the
    ''' values of policy, property by property. The key and policy.PolicyId are separate inputs:
    ''' with affectedPolicyId 5 and policy.PolicyId 7, the entry stays under key 5 but afterwards
    ''' reports PolicyId 7.
    ''' </summary>
    Public Sub FillDealerGenericPolicy(affectedPolicyId As Long, policy As DealerGenericPolicy)
        ' AndAlso short-circuits from left to right, so ContainsKey is never called on a Nothing
        ' dictionary. An unknown id is skipped silently instead of raising KeyNotFoundException
        ' from the indexer below.
        If dealerGenericPoliciesDicc IsNot Nothing AndAlso dealerGenericPoliciesDicc.ContainsKey(affectedPolicyId) AndAlso policy IsNot Nothing Then

            ' Each line looks the entry up again and assigns one property. A property that exists
            ' on DealerGenericPolicy but has no line here keeps its old cached value, so new
            ' policy fields need a matching assignment added to this list.
            dealerGenericPoliciesDicc(affectedPolicyId).CanAdjustment = policy.CanAdjustment
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlPercentage1 = policy.CanControlPercentage1
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlPercentage2 = policy.CanControlPercentage2
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlPercentage3 = policy.CanControlPercentage3
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlPercentage4 = policy.CanControlPercentage4
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateClient = policy.CanCreateClient
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateRoboDealerPolicy = policy.CanCreateRoboDealerPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateAccountCopierPolicy = policy.CanCreateAccountCopierPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateAgentCommissionPolicy = policy.CanCreateAgentCommissionPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateClientCurrencyPolicy = policy.CanCreateClientCurrencyPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateClientGenericPolicy = policy.CanCreateClientGenericPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateDealer = policy.CanCreateDealer
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateDealerCurrencyPolicy = policy.CanCreateDealerCurrencyPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreateDealerGenericPolicy = policy.CanCreateDealerGenericPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreditIn = policy.CanCreditIn
            dealerGenericPoliciesDicc(affectedPolicyId).CanCreditOut = policy.CanCreditOut
            dealerGenericPoliciesDicc(affectedPolicyId).CanDeposit = policy.CanDeposit
            dealerGenericPoliciesDicc(affectedPolicyId).CanDisconnectClient = policy.CanDisconnectClient
            dealerGenericPoliciesDicc(affectedPolicyId).CanDisconnectDealer = policy.CanDisconnectDealer
            dealerGenericPoliciesDicc(affectedPolicyId).CanManageCurrencySetting = policy.CanManageCurrencySetting
            dealerGenericPoliciesDicc(affectedPolicyId).CanDoSettlement = policy.CanDoSettlement
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlSoukItems = policy.CanControlSoukItems
            dealerGenericPoliciesDicc(affectedPolicyId).CanControlBranches = policy.CanControlBranches
            dealerGenericPoliciesDicc(affectedPolicyId).CanManagePosition = policy.CanManagePosition
            dealerGenericPoliciesDicc(affectedPolicyId).CanOpenCloseMannualPosition = policy.CanOpenCloseMannualPosition
            dealerGenericPoliciesDicc(affectedPolicyId).CanOpenCloseMarketPosition = policy.CanOpenCloseMarketPosition
            dealerGenericPoliciesDicc(affectedPolicyId).CanOpenEntryOrder = policy.CanOpenEntryOrder
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeClientNames = policy.CanSeeClientNames
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeFloatingScreen = policy.CanSeeFloatingScreen
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeLiveUsersScreen = policy.CanSeeLiveUsersScreen
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeManualHandlingScreen = policy.CanSeeManualHandlingScreen
            ' Visual Basic identifiers are case-insensitive, so the lower-case "canSee..." and
            ' "canUpdate..." spellings bind to the same members whatever casing the declarations
            ' use.
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportTransactionsLog = policy.canSeeReportTransactionsLog
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportUserDetails = policy.canSeeReportUserDetails
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportMoneyTransactions = policy.canSeeReportMoneyTransactions
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportOpenPositions = policy.canSeeReportOpenPositions
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportOpenHistory = policy.canSeeReportOpenHistory
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportCloseHistory = policy.canSeeReportCloseHistory
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportOrders = policy.canSeeReportOrders
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportFinancialStandings = policy.canSeeReportFinancialStandings
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportLoginHistory = policy.canSeeReportLoginHistory
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportOpenRoboOrders = policy.canSeeReportOpenRoboOrders
            dealerGenericPoliciesDicc(affectedPolicyId).canSeeReportCloseRoboOrders = policy.canSeeReportCloseRoboOrders
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeSettledScreen = policy.CanSeeSettledScreen
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeTransactionLogScreen = policy.CanSeeTransactionLogScreen
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeMarginCallScreen = policy.CanSeeMarginCallScreen
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeReportCreditLoans = policy.CanSeeReportCreditLoans
            dealerGenericPoliciesDicc(affectedPolicyId).CanChangeCreditLoanStatus = policy.CanChangeCreditLoanStatus
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeReportCashRequest = policy.CanSeeReportCashRequest
            dealerGenericPoliciesDicc(affectedPolicyId).CanChangeCashDeliveryStatus = policy.CanChangeCashDeliveryStatus
            dealerGenericPoliciesDicc(affectedPolicyId).CanSeeReportJournal = policy.CanSeeReportJournal
            dealerGenericPoliciesDicc(affectedPolicyId).CanShowHideHistoryTransactions = policy.CanShowHideHistoryTransactions
            dealerGenericPoliciesDicc(affectedPolicyId).CanTransferClients = policy.CanTransferClients
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateClient = policy.CanUpdateClient
            dealerGenericPoliciesDicc(affectedPolicyId).CanDeleteClient = policy.CanDeleteClient
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteRoboDealerPolicy = policy.CanUpdateDeleteRoboDealerPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteAccountCopierPolicy = policy.CanUpdateDeleteAccountCopierPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteAgentCommissionPolicy = policy.CanUpdateDeleteAgentCommissionPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteClientCurrencyPolicy = policy.CanUpdateDeleteClientCurrencyPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteClientGenericPolicy = policy.CanUpdateDeleteClientGenericPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteDealer = policy.CanUpdateDeleteDealer
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteDealerCurrencyPolicy = policy.CanUpdateDeleteDealerCurrencyPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteDealerGenericPolicy = policy.CanUpdateDeleteDealerGenericPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteEntryOrder = policy.CanUpdateDeleteEntryOrder
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeleteMoneyTransaction = policy.CanUpdateDeleteMoneyTransaction
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateDeletePosition = policy.CanUpdateDeletePosition
            dealerGenericPoliciesDicc(affectedPolicyId).CanWithdraw = policy.CanWithdraw

            ' Setting-specific update flags, copied the same way as the permission flags above.
            ' The order of the assignments has no effect, because each one touches a different
            ' property.
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateVisible = policy.canUpdateVisible
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateBuyOnly = policy.canUpdateBuyOnly
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateSellOnly = policy.canUpdateSellOnly
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateCloseCommissionType = policy.canUpdateCloseCommissionType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateIntradayCommissionType = policy.canUpdateIntradayCommissionType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateIntradayCommissionValue = policy.canUpdateIntradayCommissionValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateLimitOffsetType = policy.canUpdateLimitOffsetType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateStopOffsetType = policy.canUpdateStopOffsetType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdatePercentage = policy.canUpdatePercentage
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdatecloseCommissionValue = policy.canUpdatecloseCommissionValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateopenCommissionType = policy.canUpdateopenCommissionType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateopenedCommissionValue = policy.canUpdateopenedCommissionValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateAutoOrder = policy.canUpdateAutoOrder
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateAutoMarket = policy.canUpdateAutoMarket
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateLimitOffset = policy.canUpdateLimitOffset
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateMaxDeals = policy.canUpdateMaxDeals
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateMaxQuantity = policy.canUpdateMaxQuantity
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateMaxValue = policy.canUpdateMaxValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateMinDeals = policy.canUpdateMinDeals
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateRequiredMarginType = policy.canUpdateRequiredMarginType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateRequiredMarginValue = policy.canUpdateRequiredMarginValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateSpreadValue = policy.canUpdateSpreadValue
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateSpreadBalance = policy.canUpdateSpreadBalance
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateSpreadType = policy.canUpdateSpreadType
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateStopOffset = policy.canUpdateStopOffset
            ' Flags for service, assignment, office, demo, multisession and server-setting
            ' operations, each copied as-is with no check against the other flags.
            dealerGenericPoliciesDicc(affectedPolicyId).canRestartServices = policy.canRestartServices
            dealerGenericPoliciesDicc(affectedPolicyId).canAssignRoboPolicy = policy.canAssignRoboPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).canAssignAccountCopierPolicy = policy.canAssignAccountCopierPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).canAssignAgentCommissionPolicy = policy.canAssignAgentCommissionPolicy
            dealerGenericPoliciesDicc(affectedPolicyId).canCreateOffice = policy.canCreateOffice
            dealerGenericPoliciesDicc(affectedPolicyId).canCreateUpdateDemo = policy.canCreateUpdateDemo
            dealerGenericPoliciesDicc(affectedPolicyId).canCreateUpdateMultisession = policy.canCreateUpdateMultisession
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateClientPriceExecution = policy.canUpdateClientPriceExecution
            dealerGenericPoliciesDicc(affectedPolicyId).canCreateManualPositionOutsideHighLow = policy.canCreateManualPositionOutsideHighLow
            dealerGenericPoliciesDicc(affectedPolicyId).canControlServerSettings = policy.canControlServerSettings
            dealerGenericPoliciesDicc(affectedPolicyId).CanUpdateCanTransferMoney = policy.CanUpdateCanTransferMoney
            ' canUpdateAllFields is copied like any other flag and is not derived here from the
            ' individual canUpdate values, so it can disagree with them if the incoming policy
            ' says so.
            dealerGenericPoliciesDicc(affectedPolicyId).canUpdateAllFields = policy.canUpdateAllFields
            ' The non-permission settings come last. PolicyId is overwritten too, so the stored
            ' object takes the incoming id even when it differs from its dictionary key.
            dealerGenericPoliciesDicc(affectedPolicyId).GmtOffset = policy.GmtOffset
            dealerGenericPoliciesDicc(affectedPolicyId).PolicyId = policy.PolicyId
            dealerGenericPoliciesDicc(affectedPolicyId).PolicyName = policy.PolicyName
            dealerGenericPoliciesDicc(affectedPolicyId).SlideNews = policy.SlideNews

        End If
    End Sub

    ''' <summary>
    ''' Client counterpart of FillDealerGenericPolicy, with the same contract. It copies each listed
    ''' setting of policy onto the cached entry under affectedPolicyId and does nothing when the
    ''' dictionary, the key or the policy is missing.
    ''' </summary>
    Public Sub FillClientGenericPolicy(affectedPolicyId As Long, policy As ClientGenericPolicy)
        ' Same short-circuit guard as in the dealer version, so an id that is not cached is
        ' ignored instead of being added.
        If clientGenericPoliciesDicc IsNot Nothing AndAlso clientGenericPoliciesDicc.ContainsKey(affectedPolicyId) AndAlso policy IsNot Nothing Then
            ' Liquidation, margin-call, hedging and statement switches are copied as plain values.
            ' Settings added to ClientGenericPolicy later are not carried over unless an
            ' assignment is added here.
            clientGenericPoliciesDicc(affectedPolicyId).AutoLiquidation = policy.AutoLiquidation
            clientGenericPoliciesDicc(affectedPolicyId).EnableGaldaRix = policy.EnableGaldaRix
            clientGenericPoliciesDicc(affectedPolicyId).SendMarginCallEmail = policy.SendMarginCallEmail
            clientGenericPoliciesDicc(affectedPolicyId).HedgeOnMarginCall = policy.HedgeOnMarginCall
            clientGenericPoliciesDicc(affectedPolicyId).PartialLiquidation = policy.PartialLiquidation
            clientGenericPoliciesDicc(affectedPolicyId).DailyStatement = policy.DailyStatement
            clientGenericPoliciesDicc(affectedPolicyId).EnableHedging = policy.EnableHedging
            clientGenericPoliciesDicc(affectedPolicyId).GmtOffset = policy.GmtOffset
            ' The calculation-type and same-day-close commission identifiers are copied without
            ' validation, so whatever the incoming policy carries becomes the cached value.
            clientGenericPoliciesDicc(affectedPolicyId).HedgeCalculationType = policy.HedgeCalculationType
            clientGenericPoliciesDicc(affectedPolicyId).OpenCalculationType = policy.OpenCalculationType
            clientGenericPoliciesDicc(affectedPolicyId).CloseCalculationType = policy.CloseCalculationType
            clientGenericPoliciesDicc(affectedPolicyId).OpenCommissionOnSameDayCloseId = policy.OpenCommissionOnSameDayCloseId
            clientGenericPoliciesDicc(affectedPolicyId).CloseCommissionOnSameDayCloseId = policy.CloseCommissionOnSameDayCloseId
            clientGenericPoliciesDicc(affectedPolicyId).LiquidationPoint = policy.LiquidationPoint
            clientGenericPoliciesDicc(affectedPolicyId).LiquidationType = policy.LiquidationType
            clientGenericPoliciesDicc(affectedPolicyId).MarginCallType = policy.MarginCallType
            clientGenericPoliciesDicc(affectedPolicyId).MarginCallValue = policy.MarginCallValue
            clientGenericPoliciesDicc(affectedPolicyId).MaxQuantityAllCurrencies = policy.MaxQuantityAllCurrencies
            clientGenericPoliciesDicc(affectedPolicyId).MonthlyStatement = policy.MonthlyStatement
            ' As in the dealer version, the stored PolicyId follows the incoming object, not
            ' affectedPolicyId.
            clientGenericPoliciesDicc(affectedPolicyId).PolicyId = policy.PolicyId
            clientGenericPoliciesDicc(affectedPolicyId).PolicyName = policy.PolicyName
            clientGenericPoliciesDicc(affectedPolicyId).SlideNews = policy.SlideNews
            ' Statement header and footer text replace the cached text in full. A Nothing value in
            ' the incoming policy clears them.
            clientGenericPoliciesDicc(affectedPolicyId).StatementFooter = policy.StatementFooter
            clientGenericPoliciesDicc(affectedPolicyId).StatementHeader = policy.StatementHeader
            clientGenericPoliciesDicc(affectedPolicyId).WeeklyStatement = policy.WeeklyStatement
        End If
    End Sub

    ''' <summary>
    ''' Shows Text on lblNote and styles the label as success or failure. IsSuccess defaults to
    ''' False, so a call with two arguments, such as SetNote(lbl, "Saved"), gets the failure colours
    ''' and the warning image.
    ''' </summary>
    Public Sub SetNote(lblNote As RadLabel, Text As String, Optional IsSuccess As Boolean = False)
        Try
            ' A missing label is not an error. The method just returns, so callers can pass an
            ' optional label without checking it first.
            If lblNote Is Nothing Then Exit Sub

            ' The text is set and the label made visible before styling. If a styling step throws,
            ' the message is still shown, possibly with the previous colours.
            lblNote.Text = Text
            lblNote.Visible = True
            ' One flag picks the background, foreground and image together, so the label never
            ' mixes success and failure styling after a complete call.
            If IsSuccess Then
                lblNote.BackColor = SystemColors.SuccessBackcolor
                lblNote.ForeColor = SystemColors.SuccessForecolor
                ' The image comes from the project's resources and is reassigned on every call,
                ' replacing whichever image an earlier call set.
                lblNote.Image = My.Resources.Success
            Else
                lblNote.BackColor = SystemColors.FailureBackcolor
                lblNote.ForeColor = SystemColors.FailureForecolor
                lblNote.Image = My.Resources.Warning
            End If
        Catch ex As Exception
            ' Builds a message such as "Error in SetNote: <exception message>" from the running
            ' method's name and logs it as an error. The exception is not rethrown, so the caller
            ' carries on as if the note had been shown.
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the label without clearing its text, colours or image. A later SetNote call overwrites
    ''' all of them, so nothing stale shows once the label is visible again.
    ''' </summary>
    Public Sub HideNoteLabel(lblNote As RadLabel)
        Try
            ' Like SetNote, a Nothing label makes this a no-op, so callers may pass a label that a
            ' form does not have.
            If lblNote Is Nothing Then Exit Sub

            lblNote.Visible = False
        Catch ex As Exception
            ' Errors are logged under this method's own name and swallowed, matching SetNote, so
            ' hiding a note never interrupts the calling code.
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Module
