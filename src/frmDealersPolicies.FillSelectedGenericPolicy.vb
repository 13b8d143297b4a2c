' Fills the dealer generic-policy panel of frmDealersPolicies for one chosen policy. The method
' first empties the shared selected-policy table kept in mGeneral and resets the generic controls.
' It then marks the matching row in the generic-policies grid as current and counts how many
' Dealer and Department users in usersDictionary are on the policy, which builds the group header.
' If the policy object has no GMT offset, its details are requested from mServer instead of being
' shown. Otherwise the offset, the slide news and one table row per permission are filled in, each
' only when the logged-in dealer's own generic policy grants that permission.
Option Explicit On

Imports System.Windows.Forms
Imports CyteTro.General
Imports log4net
Imports System.Web
Imports Telerik.WinControls.UI

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' Shows vDealerGenPolicy in the generic-policy editor. Every step reads members of
    ''' vDealerGenPolicy without a Nothing check, so callers must pass an object. The work runs in a
    ''' fixed order: reset, grid selection, user counts and header, then either a server request or
    ''' the filling of the detail controls and permission rows. Each call rebuilds the panel from
    ''' scratch. Calling it twice for the same policy gives the same result, as long as
    ''' usersDictionary and the logged-in policy have not changed in between.
    ''' </summary>
    Public Sub FillSelectedGenericPolicy(ByVal vDealerGenPolicy As DealerGenericPolicy)
        ' The table is emptied before anything else so that permission rows from the previously
        ' shown policy never mix with this one. In the branch that only sends a server request,
        ' nothing is added afterwards, so the table stays empty until the details are shown later.
        mGeneral.vDealerGenericSelectedPolicyTable.Clear()
        ClearGenericControls()

        ' The query is lazy and runs only when the For Each below enumerates it. Cell values are
        ' Object, so the "=" against PolicyId is a late-bound comparison. A cell whose value
        ' compares equal after conversion still matches.
        Dim selectedRowQuery = From row As GridViewRowInfo In dgrdDealerGenericPolicies.Rows
                               Where row.Cells(PoliciesColumns.PolicyId).Value = vDealerGenPolicy.PolicyId
                               Select row

        ' set selected
        For Each row In selectedRowQuery
            ' Together with the Exit For below, the loop body runs at most once, so only the first
            ' grid row with this PolicyId becomes current, even if there are duplicates. When no
            ' row matches, the loop never runs and the grid's current row is left as it was.
            If row Is Nothing Then Exit For
            ' Setting IsCurrent moves the grid's current row to the policy being shown, so the
            ' list and the editor point at the same policy.
            row.IsCurrent = True
            Exit For
        Next

        'get total dealers
        Dim totalDealers As Long = 0
        ' Both counters start at zero on every call because the header is recomputed from the
        ' whole dictionary each time, not updated incrementally.
        Dim dealerUsingCurrentPolicy As Long = 0

        ' Every user in usersDictionary is visited once. The dictionary keys are not used, only
        ' the User values.
        For Each kvp In usersDictionary.Values
            Dim u As User = kvp
            ' Only Dealer and Department users count toward the total, and "Or" evaluates both
            ' comparisons. For example, with 5 dealers, 3 departments and 4 clients the total is
            ' 8, whatever policies the clients have.
            If (u.UserTypeId = UsersTypes_Enum.Dealer Or u.UserTypeId = UsersTypes_Enum.Department) Then
                totalDealers += 1
                ' This check is nested inside the type check, so a user of another type who has
                ' this GenericPolicyId is not counted. The nesting also keeps
                ' dealerUsingCurrentPolicy no larger than totalDealers, so the percentage in the
                ' header stays between 0 and 100.
                If (u.GenericPolicyId = vDealerGenPolicy.PolicyId) Then
                    dealerUsingCurrentPolicy += 1
                End If
            End If
        Next

        ' The share uses VB's "/" operator, which divides as Double even though both counters are
        ' Long, so the percentage keeps its fraction. For example, 3 of 8 dealers gives 3 / 8 =
        ' 0.375, and times 100 that is 37.5. Math.Round with one digit and no rounding mode rounds
        ' midpoints to the even digit. When no Dealer or Department user is in usersDictionary,
        ' the division is skipped and the header shows a share of 0.
        GroupSelectedGenericPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vDealerGenPolicy.PolicyName, dealerUsingCurrentPolicy, My.Resources.GeneralStrings.UsersAssignedToThisPolicy, If(totalDealers = 0, 0.0, Math.Round((dealerUsingCurrentPolicy / totalDealers) * 100, 1)), My.Resources.GeneralStrings.OfUsers)
        ' The group box keeps the shown policy's id in Tag next to its header text, so the id
        ' stays available with the panel after the method returns.
        GroupSelectedGenericPolicies.Tag = vDealerGenPolicy.PolicyId

        ' The name box is filled in both branches below, so the name shows even while the details
        ' are still being requested.
        txtGenericPolicyName.Text = vDealerGenPolicy.PolicyName

        'check on request object
        If vDealerGenPolicy.GmtOffset Is Nothing Then
            ' A GmtOffset of Nothing is treated as a sign that this policy's details are not
            ' loaded yet. The method then only sends a request for the policy id with the Dealer
            ' user type, 0 and False, passing the form itself. It leaves the GMT box, slide news
            ' and permission table unfilled, because none of the code after this call runs in this
            ' branch.
            mServer.RequestGetGenericPolicyDetails(vDealerGenPolicy.PolicyId, UsersTypes_Enum.Dealer, 0, False, Me)
        Else
            ' When the GMT drop-down has no items yet, no selection is attempted, and the box
            ' keeps whatever state the reset left it in.
            If DropDownGMTOffset.Items.Count > 0 Then
                DropDownGMTOffset.SelectedValue = vDealerGenPolicy.GmtOffset
            End If
            ' The slide-news text comes straight from the policy object, with no check or
            ' conversion.
            txtSlideNews.Text = vDealerGenPolicy.SlideNews
            ' Each line follows one rule. A row is added only if loggedDealerGenericPolicy has the
            ' permission, so the table lists only permissions the signed-in dealer holds, and the
            ' third argument is the chosen policy's own value. In this line IIf evaluates both
            ' resource strings and returns Object, and CommissionAsPremium only picks which label
            ' is shown. The key "canDeposit" is the same either way.
            If loggedDealerGenericPolicy.CanDeposit Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit), "canDeposit", vDealerGenPolicy.CanDeposit)
            ' CommissionAsPremium switches the label between Refund and Withdraw, and the key
            ' stays "canWithdraw".
            If loggedDealerGenericPolicy.CanWithdraw Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw), "canWithdraw", vDealerGenPolicy.CanWithdraw)
            If loggedDealerGenericPolicy.CanAdjustment Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.Adjustment, "canAdjustment", vDealerGenPolicy.CanAdjustment)
            ' The credit-in and credit-out rows switch to the TrustIn and TrustOut labels when
            ' CommissionAsPremium is set. The keys do not change.
            If loggedDealerGenericPolicy.CanCreditIn Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustIn, My.Resources.GeneralStrings.CreditIn), "canCreditIn", vDealerGenPolicy.CanCreditIn)
            If loggedDealerGenericPolicy.CanCreditOut Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustOut, My.Resources.GeneralStrings.CreditOut), "canCreditOut", vDealerGenPolicy.CanCreditOut)
            ' The dealer-management rows cover creating a dealer and the combined update-or-delete
            ' dealer permission.
            If loggedDealerGenericPolicy.CanCreateDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealer, "canCreateDealer", vDealerGenPolicy.CanCreateDealer)
            If loggedDealerGenericPolicy.CanUpdateDeleteDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealer, "canUpdateDeleteDealer", vDealerGenPolicy.CanUpdateDeleteDealer)
            ' The client rows split create, update and delete into three separate permissions,
            ' unlike the dealer rows above.
            If loggedDealerGenericPolicy.CanCreateClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClient, "canCreateClient", vDealerGenPolicy.CanCreateClient)
            If loggedDealerGenericPolicy.CanUpdateClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClient, "canUpdateClient", vDealerGenPolicy.CanUpdateClient)
            If loggedDealerGenericPolicy.CanDeleteClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DeleteClient, "canDeleteClient", vDealerGenPolicy.CanDeleteClient)
            If loggedDealerGenericPolicy.CanDisconnectClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DisconnectClient, "canDisconnectClient", vDealerGenPolicy.CanDisconnectClient)
            If loggedDealerGenericPolicy.CanDisconnectDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DisconnectDealer, "canDisconnectDealer", vDealerGenPolicy.CanDisconnectDealer)
            ' Seeing client names and transferring clients are gated like the others: they are
            ' hidden entirely if the logged-in dealer lacks them.
            If loggedDealerGenericPolicy.CanSeeClientNames Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeClientNames, "canSeeClientNames", vDealerGenPolicy.CanSeeClientNames)
            If loggedDealerGenericPolicy.CanTransferClients Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.TransferClients, "canTransferClients", vDealerGenPolicy.CanTransferClients)
            ' The four percentage rows need two conditions: the logged-in permission and
            ' mGeneral.EnablePercentageFeature. "And" evaluates both. With the feature off, none
            ' of the four rows appear, whatever either policy holds.
            If loggedDealerGenericPolicy.CanControlPercentage1 And mGeneral.EnablePercentageFeature Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage1, "canControlPercentage1", vDealerGenPolicy.CanControlPercentage1)
            If loggedDealerGenericPolicy.CanControlPercentage2 And mGeneral.EnablePercentageFeature Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage2, "canControlPercentage2", vDealerGenPolicy.CanControlPercentage2)
            If loggedDealerGenericPolicy.CanControlPercentage3 And mGeneral.EnablePercentageFeature Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage3, "canControlPercentage3", vDealerGenPolicy.CanControlPercentage3)
            If loggedDealerGenericPolicy.CanControlPercentage4 And mGeneral.EnablePercentageFeature Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage4, "canControlPercentage4", vDealerGenPolicy.CanControlPercentage4)
            ' The label resource here is ScriptManagerAccessibility, while the key passed is
            ' "canManageCurrencySetting". The key, not the label, is the string passed as the
            ' row's second argument.
            If loggedDealerGenericPolicy.CanManageCurrencySetting Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ScriptManagerAccessibility, "canManageCurrencySetting", vDealerGenPolicy.CanManageCurrencySetting)
            If loggedDealerGenericPolicy.CanDoSettlement Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CanDoSettlement, "canDoSettlement", vDealerGenPolicy.CanDoSettlement)
            ' The two Souk rows use the ESoukItems and ESoukBranches labels with the keys
            ' "canControlSoukItems" and "canControlBranches".
            If loggedDealerGenericPolicy.CanControlSoukItems Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ESoukItems, "canControlSoukItems", vDealerGenPolicy.CanControlSoukItems)
            If loggedDealerGenericPolicy.CanControlBranches Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ESoukBranches, "canControlBranches", vDealerGenPolicy.CanControlBranches)
            ' The position rows separate opening or closing market positions, manual positions,
            ' managing positions, and updating or deleting them.
            If loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenCloseMarketPosition, "canOpenCloseMarketPosition", vDealerGenPolicy.CanOpenCloseMarketPosition)
            If loggedDealerGenericPolicy.CanOpenCloseMannualPosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenCloseManualPosition, "canOpenCloseMannualPosition", vDealerGenPolicy.CanOpenCloseMannualPosition)
            If loggedDealerGenericPolicy.CanManagePosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ManagePosition, "canManagePosition", vDealerGenPolicy.CanManagePosition)
            If loggedDealerGenericPolicy.CanUpdateDeletePosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeletePosition, "canUpdateDeletePosition", vDealerGenPolicy.CanUpdateDeletePosition)
            ' The pending-order rows use OpenPendingOrder-style labels, while the keys say
            ' "EntryOrder".
            If loggedDealerGenericPolicy.CanOpenEntryOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenPendingOrder, "canOpenEntryOrder", vDealerGenPolicy.CanOpenEntryOrder)
            If loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeletePendingOrder, "canUpdateDeleteEntryOrder", vDealerGenPolicy.CanUpdateDeleteEntryOrder)
            ' Updating or deleting money transactions and showing or hiding history transactions
            ' are separate rows.
            If loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteMoneyTransaction, "canUpdateDeleteMoneyTransaction", vDealerGenPolicy.CanUpdateDeleteMoneyTransaction)
            If loggedDealerGenericPolicy.CanShowHideHistoryTransactions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ShowHideHistoryTransactions, "canShowHideHistoryTransactions", vDealerGenPolicy.CanShowHideHistoryTransactions)
            ' The label resource is SeeChattingScreen, while the key is
            ' "canSeeManualHandlingScreen".
            If loggedDealerGenericPolicy.CanSeeManualHandlingScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeChattingScreen, "canSeeManualHandlingScreen", vDealerGenPolicy.CanSeeManualHandlingScreen)
            ' The key passed is "canSeeOnlineSessionScreen", although both policy members are
            ' CanSeeLiveUsersScreen. Any edit must keep the key string as written here.
            If loggedDealerGenericPolicy.CanSeeLiveUsersScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeLiveUsersScreen, "canSeeOnlineSessionScreen", vDealerGenPolicy.CanSeeLiveUsersScreen)
            If loggedDealerGenericPolicy.CanSeeFloatingScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeFloatingScreen, "canSeeFloatingScreen", vDealerGenPolicy.CanSeeFloatingScreen)
            If loggedDealerGenericPolicy.CanSeeSettledScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeSettledScreen, "canSeeSettledScreen", vDealerGenPolicy.CanSeeSettledScreen)
            If loggedDealerGenericPolicy.CanSeeTransactionLogScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeTransactionLogScreen, "canSeeTransactionLogScreen", vDealerGenPolicy.CanSeeTransactionLogScreen)
            If loggedDealerGenericPolicy.CanSeeMarginCallScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeMarginCallScreen, "canSeeMarginCallScreen", vDealerGenPolicy.CanSeeMarginCallScreen)
            ' From here through the login-history row, each report permission uses the same name
            ' for the resource label, the key and the policy member.
            If loggedDealerGenericPolicy.CanSeeReportCreditLoans Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCreditLoans, "canSeeReportCreditLoans", vDealerGenPolicy.CanSeeReportCreditLoans)
            If loggedDealerGenericPolicy.CanChangeCreditLoanStatus Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canChangeCreditLoanStatus, "canChangeCreditLoanStatus", vDealerGenPolicy.CanChangeCreditLoanStatus)
            If loggedDealerGenericPolicy.CanSeeReportCashRequest Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCashRequest, "canSeeReportCashRequest", vDealerGenPolicy.CanSeeReportCashRequest)
            If loggedDealerGenericPolicy.CanChangeCashDeliveryStatus Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canChangeCashDeliveryStatus, "canChangeCashDeliveryStatus", vDealerGenPolicy.CanChangeCashDeliveryStatus)
            If loggedDealerGenericPolicy.CanSeeReportJournal Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportJournal, "canSeeReportJournal", vDealerGenPolicy.CanSeeReportJournal)
            ' VB names are case-insensitive, so the lower-case canSeeReportTransactionsLog refers
            ' to the same member whichever casing is used.
            If loggedDealerGenericPolicy.canSeeReportTransactionsLog Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportTransactionsLog, "canSeeReportTransactionsLog", vDealerGenPolicy.canSeeReportTransactionsLog)
            If loggedDealerGenericPolicy.canSeeReportUserDetails Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportUserDetails, "canSeeReportUserDetails", vDealerGenPolicy.canSeeReportUserDetails)
            If loggedDealerGenericPolicy.canSeeReportMoneyTransactions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportMoneyTransactions, "canSeeReportMoneyTransactions", vDealerGenPolicy.canSeeReportMoneyTransactions)
            If loggedDealerGenericPolicy.canSeeReportOpenPositions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenPositions, "canSeeReportOpenPositions", vDealerGenPolicy.canSeeReportOpenPositions)
            If loggedDealerGenericPolicy.canSeeReportOpenHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenHistory, "canSeeReportOpenHistory", vDealerGenPolicy.canSeeReportOpenHistory)
            If loggedDealerGenericPolicy.canSeeReportCloseHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCloseHistory, "canSeeReportCloseHistory", vDealerGenPolicy.canSeeReportCloseHistory)
            If loggedDealerGenericPolicy.canSeeReportOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOrders, "canSeeReportOrders", vDealerGenPolicy.canSeeReportOrders)
            If loggedDealerGenericPolicy.canSeeReportFinancialStandings Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportFinancialStandings, "canSeeReportFinancialStandings", vDealerGenPolicy.canSeeReportFinancialStandings)
            If loggedDealerGenericPolicy.canSeeReportLoginHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportLoginHistory, "canSeeReportLoginHistory", vDealerGenPolicy.canSeeReportLoginHistory)
            ' The two robo-order report rows come last among the report permissions.
            If loggedDealerGenericPolicy.canSeeReportOpenRoboOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenRoboOrders, "canSeeReportOpenRoboOrders", vDealerGenPolicy.canSeeReportOpenRoboOrders)
            If loggedDealerGenericPolicy.canSeeReportCloseRoboOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCloseRoboOrders, "canSeeReportCloseRoboOrders", vDealerGenPolicy.canSeeReportCloseRoboOrders)
            ' The policy-creation rows cover four kinds: client currency, dealer currency, client
            ' generic and dealer generic.
            If loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClientCurrencyPolicy, "canCreateClientCurrencyPolicy", vDealerGenPolicy.CanCreateClientCurrencyPolicy)
            If loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealerCurrencyPolicy, "canCreateDealerCurrencyPolicy", vDealerGenPolicy.CanCreateDealerCurrencyPolicy)
            If loggedDealerGenericPolicy.CanCreateClientGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClientGenericPolicy, "canCreateClientGenericPolicy", vDealerGenPolicy.CanCreateClientGenericPolicy)
            If loggedDealerGenericPolicy.CanCreateDealerGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealerGenericPolicy, "canCreateDealerGenericPolicy", vDealerGenPolicy.CanCreateDealerGenericPolicy)
            ' The update-or-delete rows for the same four policy kinds follow in the same order as
            ' the creation rows above.
            If loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteClientCurrencyPolicy, "canUpdateDeleteClientCurrencyPolicy", vDealerGenPolicy.CanUpdateDeleteClientCurrencyPolicy)
            If loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealerCurrencyPolicy, "canUpdateDeleteDealerCurrencyPolicy", vDealerGenPolicy.CanUpdateDeleteDealerCurrencyPolicy)
            If loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteClientGenericPolicy, "canUpdateDeleteClientGenericPolicy", vDealerGenPolicy.CanUpdateDeleteClientGenericPolicy)
            If loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealerGenericPolicy, "canUpdateDeleteDealerGenericPolicy", vDealerGenPolicy.CanUpdateDeleteDealerGenericPolicy)
            ' The robo, account-copier and agent-commission creation rows follow the same order as
            ' their update-or-delete rows below.
            If loggedDealerGenericPolicy.CanCreateRoboDealerPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateRoboPolicy, "canCreateRoboDealerPolicy", vDealerGenPolicy.CanCreateRoboDealerPolicy)
            ' The policy members say AccountCopier, but the label and the key
            ' "canCreateAccountMirroringPolicy" say AccountMirroring.
            If loggedDealerGenericPolicy.CanCreateAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateAccountMirroringPolicy, "canCreateAccountMirroringPolicy", vDealerGenPolicy.CanCreateAccountCopierPolicy)
            If loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateAgentCommissionPolicy, "canCreateAgentCommissionPolicy", vDealerGenPolicy.CanCreateAgentCommissionPolicy)
            If loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteRoboPolicy, "canUpdateDeleteRoboDealerPolicy", vDealerGenPolicy.CanUpdateDeleteRoboDealerPolicy)
            ' As with the creation row, the key is "canUpdateDeleteAccountMirroringPolicy" while
            ' the members are CanUpdateDeleteAccountCopierPolicy.
            If loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteAccountMirroringPolicy, "canUpdateDeleteAccountMirroringPolicy", vDealerGenPolicy.CanUpdateDeleteAccountCopierPolicy)
            If loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteAgentCommissionPolicy, "canUpdateDeleteAgentCommissionPolicy", vDealerGenPolicy.CanUpdateDeleteAgentCommissionPolicy)
            ' The visible, buy-only and sell-only update rows are always considered, independent
            ' of the commission mode that follows.
            If loggedDealerGenericPolicy.canUpdateVisible Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateVisible, "canUpdateVisible", vDealerGenPolicy.canUpdateVisible)
            If loggedDealerGenericPolicy.canUpdateBuyOnly Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCanBuy, "canUpdateBuyOnly", vDealerGenPolicy.canUpdateBuyOnly)
            If loggedDealerGenericPolicy.canUpdateSellOnly Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCanSell, "canUpdateSellOnly", vDealerGenPolicy.canUpdateSellOnly)
            ' This branch reads mGeneral.CommissionAsPremium. Exactly one of the two blocks runs,
            ' and both pass the same keys and values, so only the labels differ between Premium
            ' and Commission wording.
            If mGeneral.CommissionAsPremium Then
                If loggedDealerGenericPolicy.canUpdateCloseCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClosePremiumType, "canUpdateCloseCommissionType", vDealerGenPolicy.canUpdateCloseCommissionType)
                ' The key here is "closeCommissionValue", without the "canUpdate" prefix used by
                ' the type row above. The else branch passes the same key.
                If loggedDealerGenericPolicy.canUpdatecloseCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClosePremiumValue, "closeCommissionValue", vDealerGenPolicy.canUpdatecloseCommissionValue)
                If loggedDealerGenericPolicy.canUpdateIntradayCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayPremiumType, "canUpdateIntradayCommissionType", vDealerGenPolicy.canUpdateIntradayCommissionType)
                If loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayPremiumValue, "intradayCommissionValue", vDealerGenPolicy.canUpdateIntradayCommissionValue)
                ' The open-type and opened-value rows use the keys "openCommissionType" and
                ' "openedCommissionValue", which also lack the prefix.
                If loggedDealerGenericPolicy.canUpdateopenCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenPremiumType, "openCommissionType", vDealerGenPolicy.canUpdateopenCommissionType)
                If loggedDealerGenericPolicy.canUpdateopenedCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenedPremiumValue, "openedCommissionValue", vDealerGenPolicy.canUpdateopenedCommissionValue)
            Else
                ' This block is the Commission-labelled counterpart, with the same six permissions
                ' in the same order as the Premium block.
                If loggedDealerGenericPolicy.canUpdateCloseCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCloseCommissionType, "canUpdateCloseCommissionType", vDealerGenPolicy.canUpdateCloseCommissionType)
                If loggedDealerGenericPolicy.canUpdatecloseCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCloseCommissionValue, "closeCommissionValue", vDealerGenPolicy.canUpdatecloseCommissionValue)
                If loggedDealerGenericPolicy.canUpdateIntradayCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayCommissionType, "canUpdateIntradayCommissionType", vDealerGenPolicy.canUpdateIntradayCommissionType)
                If loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayCommissionValue, "intradayCommissionValue", vDealerGenPolicy.canUpdateIntradayCommissionValue)
                If loggedDealerGenericPolicy.canUpdateopenCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenCommissionType, "openCommissionType", vDealerGenPolicy.canUpdateopenCommissionType)
                If loggedDealerGenericPolicy.canUpdateopenedCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenedCommissionValue, "openedCommissionValue", vDealerGenPolicy.canUpdateopenedCommissionValue)
            End If
            ' After the commission rows, the remaining rows no longer depend on the commission
            ' mode.
            If loggedDealerGenericPolicy.canUpdateAutoOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateAutoOrder, "canUpdateAutoOrder", vDealerGenPolicy.canUpdateAutoOrder)
            If loggedDealerGenericPolicy.canUpdateAutoMarket Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateAutoMarket, "canUpdateAutoMarket", vDealerGenPolicy.canUpdateAutoMarket)
            If loggedDealerGenericPolicy.canUpdateLimitOffset Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateLimitOffset, "canUpdateLimitOffset", vDealerGenPolicy.canUpdateLimitOffset)
            ' Max deals, max quantity, max value and min deals are separate rows, each gated by
            ' the logged-in dealer's own permission.
            If loggedDealerGenericPolicy.canUpdateMaxDeals Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxDeals, "canUpdateMaxDeals", vDealerGenPolicy.canUpdateMaxDeals)
            If loggedDealerGenericPolicy.canUpdateMaxQuantity Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxQuantity, "canUpdateMaxQuantity", vDealerGenPolicy.canUpdateMaxQuantity)
            If loggedDealerGenericPolicy.canUpdateMaxValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxValue, "canUpdateMaxValue", vDealerGenPolicy.canUpdateMaxValue)
            If loggedDealerGenericPolicy.canUpdateMinDeals Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMinDeals, "canUpdateMinDeals", vDealerGenPolicy.canUpdateMinDeals)
            ' The margin and spread rows split type and value into distinct permissions. The
            ' spread rows add a balance row as well.
            If loggedDealerGenericPolicy.canUpdateRequiredMarginType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateRequiredMarginType, "canUpdateRequiredMarginType", vDealerGenPolicy.canUpdateRequiredMarginType)
            If loggedDealerGenericPolicy.canUpdateRequiredMarginValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateRequiredMarginValue, "canUpdateRequiredMarginValue", vDealerGenPolicy.canUpdateRequiredMarginValue)
            If loggedDealerGenericPolicy.canUpdateSpreadValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadValue, "canUpdateSpreadValue", vDealerGenPolicy.canUpdateSpreadValue)
            If loggedDealerGenericPolicy.canUpdateSpreadBalance Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadBalance, "canUpdateSpreadBalance", vDealerGenPolicy.canUpdateSpreadBalance)
            If loggedDealerGenericPolicy.canUpdateSpreadType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadType, "canUpdateSpreadType", vDealerGenPolicy.canUpdateSpreadType)
            ' Stop offset sits here, while its type row comes near the end, next to the
            ' limit-offset type row.
            If loggedDealerGenericPolicy.canUpdateStopOffset Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateStopOffset, "canUpdateStopOffset", vDealerGenPolicy.canUpdateStopOffset)
            ' The restart-services row is gated like the others; it gets no extra global flag,
            ' unlike the percentage rows.
            If loggedDealerGenericPolicy.canRestartServices Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.RestartServices, "canRestartServices", vDealerGenPolicy.canRestartServices)
            ' The assign rows match the robo, copier and agent-commission create rows above. The
            ' copier row again uses the "Mirroring" key.
            If loggedDealerGenericPolicy.canAssignRoboPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignRoboPolicy, "canAssignRoboPolicy", vDealerGenPolicy.canAssignRoboPolicy)
            If loggedDealerGenericPolicy.canAssignAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignAccountMirroringPolicy, "canAssignAccountMirroringPolicy", vDealerGenPolicy.canAssignAccountCopierPolicy)
            If loggedDealerGenericPolicy.canAssignAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignAgentCommissionPolicy, "canAssignAgentCommissionPolicy", vDealerGenPolicy.canAssignAgentCommissionPolicy)
            ' The office, demo and multisession rows use the same name for the label, the key and
            ' the member.
            If loggedDealerGenericPolicy.canCreateOffice Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateOffice, "canCreateOffice", vDealerGenPolicy.canCreateOffice)
            If loggedDealerGenericPolicy.canCreateUpdateDemo Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateUpdateDemo, "canCreateUpdateDemo", vDealerGenPolicy.canCreateUpdateDemo)
            If loggedDealerGenericPolicy.canCreateUpdateMultisession Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateUpdateMultisession, "canCreateUpdateMultisession", vDealerGenPolicy.canCreateUpdateMultisession)
            ' The label resource is CreateUpdateClientPriceExecution, while the key is
            ' "canUpdateClientPriceExecution".
            If loggedDealerGenericPolicy.canUpdateClientPriceExecution Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateUpdateClientPriceExecution, "canUpdateClientPriceExecution", vDealerGenPolicy.canUpdateClientPriceExecution)
            If loggedDealerGenericPolicy.canCreateManualPositionOutsideHighLow Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateManualPositionsOutsideHighLow, "canCreateManualPositionOutsideHighLow", vDealerGenPolicy.canCreateManualPositionOutsideHighLow)
            ' Server settings and updating all fields are each one row, shown only when the
            ' logged-in dealer holds them.
            If loggedDealerGenericPolicy.canControlServerSettings Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canControlServerSettings, "canControlServerSettings", vDealerGenPolicy.canControlServerSettings)
            If loggedDealerGenericPolicy.canUpdateAllFields Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canUpdateAllFields, "canUpdateAllFields", vDealerGenPolicy.canUpdateAllFields)
            ' The member is CanUpdateCanTransferMoney and the key is "canUpdateCanTransferMoney".
            ' Because VB ignores case, the lower-case member spelling on other lines would refer
            ' to the same member.
            If loggedDealerGenericPolicy.CanUpdateCanTransferMoney Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canUpdateCanTransferMoney, "canUpdateCanTransferMoney", vDealerGenPolicy.CanUpdateCanTransferMoney)
            ' The limit-offset and stop-offset type rows are separate from the offset value rows
            ' listed earlier.
            If loggedDealerGenericPolicy.canUpdateLimitOffsetType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateLimitOffsetType, "canUpdateLimitOffsetType", vDealerGenPolicy.canUpdateLimitOffsetType)
            If loggedDealerGenericPolicy.canUpdateStopOffsetType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateStopOffsetType, "canUpdateStopOffsetType", vDealerGenPolicy.canUpdateStopOffsetType)
            ' This is the last row. The method returns nothing, and its results are visible only
            ' in the controls and in mGeneral's selected-policy table.
            If loggedDealerGenericPolicy.canUpdatePercentage Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdatePercentage, "canUpdatePercentage", vDealerGenPolicy.canUpdatePercentage)
        End If
    End Sub

End Class
