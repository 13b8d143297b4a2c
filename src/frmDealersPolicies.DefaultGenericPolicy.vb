' Fills the dealer generic-policy editor on the form, either from a stored policy or with a blank
' default. When the grid has a current row and the chosen id is found in
' dealerGenericPoliciesDicc, the work goes to FillSelectedGenericPolicy. Otherwise the editor is
' reset and the permission table is rebuilt from the rights of loggedDealerGenericPolicy. Two
' form-wide flags shape that list: CommissionAsPremium picks the wording of several labels, and
' EnablePercentageFeature decides whether the four percentage rights can appear. The method relies
' on shared form state: the grid, the dictionary, the selected-policy table and the group box.
Imports Telerik.WinControls.UI


Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' A selectedPolicyId above zero takes priority over the grid's current row. Zero, the default,
    ''' or any negative value means the id is read from the row instead. For example, a call with 15
    ''' looks up "15" even when the highlighted row holds another policy.
    ''' </summary>
    Public Sub FillDefaultSelectedGenericPolicy(Optional selectedPolicyId As Long = 0)
        ' The whole lookup depends on a current row. With no row selected, even a positive
        ' selectedPolicyId is ignored and the method goes straight to the blank default below.
        If dgrdDealerGenericPolicies.CurrentRow IsNot Nothing Then
            Dim policyId As String
            ' policyId is a String, so both branches turn the id into text before the dictionary
            ' lookup. A Long of 15 and a cell value of 15 both end up as the key "15".
            If selectedPolicyId > 0 Then
                policyId = selectedPolicyId
            Else
                ' The cell value comes from the PolicyId column and is converted to String when
                ' assigned. A row whose id is not in the dictionary does not raise an error here;
                ' it falls through to the default fill.
                policyId = dgrdDealerGenericPolicies.CurrentRow.Cells(PoliciesColumns.PolicyId).Value
            End If

            ' Only a known id takes the stored-policy path. An id missing from the dictionary is
            ' handled the same way as having no selection at all.
            If dealerGenericPoliciesDicc.ContainsKey(policyId) Then
                Dim sPolicy As DealerGenericPolicy
                sPolicy = dealerGenericPoliciesDicc(policyId)

                ' FillSelectedGenericPolicy does all the filling for a stored policy. The Exit Sub
                ' that follows is what keeps the reset and the default permission rows below from
                ' running over what it has just shown.
                FillSelectedGenericPolicy(sPolicy)
                Exit Sub
            End If
        End If


        ' Clearing first matters because every Add call below appends to
        ' vDealerGenericSelectedPolicyTable. Without it, a second default fill would duplicate
        ' each permission row, and rows left by an earlier stored-policy fill would stay mixed in.
        vDealerGenericSelectedPolicyTable.Clear()
        ' "[]" is written as the group caption for the default state, in place of whatever caption
        ' an earlier fill left behind.
        GroupSelectedGenericPolicies.Text = "[]"
        ' The Tag is cleared so the group no longer carries whatever an earlier fill stored in it.
        GroupSelectedGenericPolicies.Tag = Nothing
        txtGenericPolicyName.Text = ""
        ' Setting SelectedIndex to 0 on an empty list would be out of range, so the reset is
        ' guarded by the item count. An empty list simply keeps its current state.
        If DropDownGMTOffset.Items.Count > 0 Then DropDownGMTOffset.SelectedIndex = 0
        txtSlideNews.Text = ""


        ' From here on, every row is gated by a right the logged-in dealer holds, so the default
        ' list never offers a permission that dealer lacks. Each row is added with a display
        ' label, a key string and False as the third argument, in the order of these lines. The
        ' display order of the table follows this order. For deposit, withdraw, credit-in and
        ' credit-out, IIf swaps the wording (Advance, Refund, TrustIn, TrustOut) when
        ' CommissionAsPremium is set, but the key string stays the same.
        If loggedDealerGenericPolicy.CanDeposit Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit), "canDeposit", False)
        If loggedDealerGenericPolicy.CanWithdraw Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw), "canWithdraw", False)
        ' Adjustment and the dealer and client rights that follow have a single label each, so
        ' CommissionAsPremium does not affect them.
        If loggedDealerGenericPolicy.CanAdjustment Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.Adjustment, "canAdjustment", False)
        If loggedDealerGenericPolicy.CanCreditIn Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustIn, My.Resources.GeneralStrings.CreditIn), "canCreditIn", False)
        If loggedDealerGenericPolicy.CanCreditOut Then AddSelectedDealerGenericPolicyToDataTable(IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustOut, My.Resources.GeneralStrings.CreditOut), "canCreditOut", False)
        ' The dealer rights come before the client rights, so a maintainer who adds a right here
        ' should place it by where it needs to appear in the table, not alphabetically.
        If loggedDealerGenericPolicy.CanCreateDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealer, "canCreateDealer", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealer, "canUpdateDeleteDealer", False)
        If loggedDealerGenericPolicy.CanCreateClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClient, "canCreateClient", False)
        If loggedDealerGenericPolicy.CanUpdateClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClient, "canUpdateClient", False)
        If loggedDealerGenericPolicy.CanDeleteClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DeleteClient, "canDeleteClient", False)
        If loggedDealerGenericPolicy.CanDisconnectClient Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DisconnectClient, "canDisconnectClient", False)
        If loggedDealerGenericPolicy.CanDisconnectDealer Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.DisconnectDealer, "canDisconnectDealer", False)
        If loggedDealerGenericPolicy.CanSeeClientNames Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeClientNames, "canSeeClientNames", False)
        If loggedDealerGenericPolicy.CanTransferClients Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.TransferClients, "canTransferClients", False)

        ' Each percentage right needs both the dealer's own flag and EnablePercentageFeature. With
        ' the feature off, none of the four rows is added, whatever the dealer holds. The Boolean
        ' And evaluates both sides, which has no side effects here.
        If (loggedDealerGenericPolicy.CanControlPercentage1 And EnablePercentageFeature) Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage1, "canControlPercentage1", False)
        If (loggedDealerGenericPolicy.CanControlPercentage2 And EnablePercentageFeature) Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage2, "canControlPercentage2", False)
        If (loggedDealerGenericPolicy.CanControlPercentage3 And EnablePercentageFeature) Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage3, "canControlPercentage3", False)
        If (loggedDealerGenericPolicy.CanControlPercentage4 And EnablePercentageFeature) Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ControlPercentage4, "canControlPercentage4", False)

        ' Some labels come from resource names that differ from the flag or key, for example
        ' ScriptManagerAccessibility for the currency-setting right and ESoukItems for the souk
        ' items right. The text shown is whatever those resources hold.
        If loggedDealerGenericPolicy.CanManageCurrencySetting Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ScriptManagerAccessibility, "canManageCurrencySetting", False)
        If loggedDealerGenericPolicy.CanDoSettlement Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CanDoSettlement, "canDoSettlement", False)
        If loggedDealerGenericPolicy.CanControlSoukItems Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ESoukItems, "canControlSoukItems", False)
        If loggedDealerGenericPolicy.CanControlBranches Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ESoukBranches, "canControlBranches", False)
        ' The key strings are passed exactly as written, including the spelling
        ' "canOpenCloseMannualPosition". Anything that later matches rows by key has to use these
        ' same strings.
        If loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenCloseMarketPosition, "canOpenCloseMarketPosition", False)
        If loggedDealerGenericPolicy.CanOpenCloseMannualPosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenCloseManualPosition, "canOpenCloseMannualPosition", False)

        ' Position and entry-order rights use the Pending Order labels for the keys
        ' canOpenEntryOrder and canUpdateDeleteEntryOrder. The label and the key may name the same
        ' right in different words.
        If loggedDealerGenericPolicy.CanManagePosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ManagePosition, "canManagePosition", False)
        If loggedDealerGenericPolicy.CanUpdateDeletePosition Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeletePosition, "canUpdateDeletePosition", False)
        If loggedDealerGenericPolicy.CanOpenEntryOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.OpenPendingOrder, "canOpenEntryOrder", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeletePendingOrder, "canUpdateDeleteEntryOrder", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteMoneyTransaction, "canUpdateDeleteMoneyTransaction", False)
        If loggedDealerGenericPolicy.CanShowHideHistoryTransactions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.ShowHideHistoryTransactions, "canShowHideHistoryTransactions", False)

        ' The manual-handling right is shown with the SeeChattingScreen label, so the label alone
        ' does not tell which flag produced the row.
        If loggedDealerGenericPolicy.CanSeeManualHandlingScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeChattingScreen, "canSeeManualHandlingScreen", False)
        ' The key here is "canSeeOnlineSessionScreen" even though the flag read is
        ' CanSeeLiveUsersScreen. The stored key follows the string argument, not the property
        ' name.
        If loggedDealerGenericPolicy.CanSeeLiveUsersScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeLiveUsersScreen, "canSeeOnlineSessionScreen", False)
        If loggedDealerGenericPolicy.CanSeeFloatingScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeFloatingScreen, "canSeeFloatingScreen", False)
        If loggedDealerGenericPolicy.CanSeeSettledScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeSettledScreen, "canSeeSettledScreen", False)
        If loggedDealerGenericPolicy.CanSeeTransactionLogScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeTransactionLogScreen, "canSeeTransactionLogScreen", False)
        If loggedDealerGenericPolicy.CanSeeMarginCallScreen Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.SeeMarginCallScreen, "canSeeMarginCallScreen", False)

        ' The report rights mix property casing, with CanSee... in the first lines and canSee...
        ' after them. The key strings consistently start with lowercase "can" and match the
        ' resource names one for one.
        If loggedDealerGenericPolicy.CanSeeReportCreditLoans Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCreditLoans, "canSeeReportCreditLoans", False)
        If loggedDealerGenericPolicy.CanChangeCreditLoanStatus Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canChangeCreditLoanStatus, "canChangeCreditLoanStatus", False)
        If loggedDealerGenericPolicy.CanSeeReportCashRequest Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCashRequest, "canSeeReportCashRequest", False)
        If loggedDealerGenericPolicy.CanChangeCashDeliveryStatus Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canChangeCashDeliveryStatus, "canChangeCashDeliveryStatus", False)
        If loggedDealerGenericPolicy.CanSeeReportJournal Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportJournal, "canSeeReportJournal", False)
        If loggedDealerGenericPolicy.canSeeReportTransactionsLog Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportTransactionsLog, "canSeeReportTransactionsLog", False)
        If loggedDealerGenericPolicy.canSeeReportUserDetails Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportUserDetails, "canSeeReportUserDetails", False)
        If loggedDealerGenericPolicy.canSeeReportMoneyTransactions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportMoneyTransactions, "canSeeReportMoneyTransactions", False)
        If loggedDealerGenericPolicy.canSeeReportOpenPositions Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenPositions, "canSeeReportOpenPositions", False)
        If loggedDealerGenericPolicy.canSeeReportOpenHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenHistory, "canSeeReportOpenHistory", False)
        If loggedDealerGenericPolicy.canSeeReportCloseHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCloseHistory, "canSeeReportCloseHistory", False)
        If loggedDealerGenericPolicy.canSeeReportOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOrders, "canSeeReportOrders", False)
        If loggedDealerGenericPolicy.canSeeReportFinancialStandings Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportFinancialStandings, "canSeeReportFinancialStandings", False)
        If loggedDealerGenericPolicy.canSeeReportLoginHistory Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportLoginHistory, "canSeeReportLoginHistory", False)
        If loggedDealerGenericPolicy.canSeeReportOpenRoboOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportOpenRoboOrders, "canSeeReportOpenRoboOrders", False)
        If loggedDealerGenericPolicy.canSeeReportCloseRoboOrders Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canSeeReportCloseRoboOrders, "canSeeReportCloseRoboOrders", False)

        ' The create rights for currency and generic policies come first, and the matching
        ' update/delete rights follow in a separate block in the same client-then-dealer order.
        If loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClientCurrencyPolicy, "canCreateClientCurrencyPolicy", False)
        If loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealerCurrencyPolicy, "canCreateDealerCurrencyPolicy", False)
        If loggedDealerGenericPolicy.CanCreateClientGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateClientGenericPolicy, "canCreateClientGenericPolicy", False)
        If loggedDealerGenericPolicy.CanCreateDealerGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateDealerGenericPolicy, "canCreateDealerGenericPolicy", False)

        ' These four rows reuse the client/dealer and currency/generic split of the create block
        ' above, so the two blocks line up in the table.
        If loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteClientCurrencyPolicy, "canUpdateDeleteClientCurrencyPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealerCurrencyPolicy, "canUpdateDeleteDealerCurrencyPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteClientGenericPolicy, "canUpdateDeleteClientGenericPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteDealerGenericPolicy, "canUpdateDeleteDealerGenericPolicy", False)

        ' Robo, account-copier and agent-commission rights are listed as three creates followed by
        ' three update/deletes, not grouped by policy type.
        If loggedDealerGenericPolicy.CanCreateRoboDealerPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateRoboPolicy, "canCreateRoboDealerPolicy", False)
        ' The flag says AccountCopier, but the label and key say AccountMirroring
        ' ("canCreateAccountMirroringPolicy"). The same pairing appears for the update/delete and
        ' assign rights further down.
        If loggedDealerGenericPolicy.CanCreateAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateAccountMirroringPolicy, "canCreateAccountMirroringPolicy", False)
        If loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateAgentCommissionPolicy, "canCreateAgentCommissionPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteRoboPolicy, "canUpdateDeleteRoboDealerPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteAccountMirroringPolicy, "canUpdateDeleteAccountMirroringPolicy", False)
        If loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateDeleteAgentCommissionPolicy, "canUpdateDeleteAgentCommissionPolicy", False)

        ' The visible, buy-only and sell-only rights read lowercase properties, and their labels
        ' UpdateCanBuy and UpdateCanSell differ from the key text.
        If loggedDealerGenericPolicy.canUpdateVisible Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateVisible, "canUpdateVisible", False)
        If loggedDealerGenericPolicy.canUpdateBuyOnly Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCanBuy, "canUpdateBuyOnly", False)
        If loggedDealerGenericPolicy.canUpdateSellOnly Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCanSell, "canUpdateSellOnly", False)

        ' Both branches check the same six flags and pass the same six keys; only the resource
        ' label changes between Premium and Commission wording. A right added to one branch
        ' therefore needs a matching line in the other, or it will show up in only one mode.
        If CommissionAsPremium Then
            If loggedDealerGenericPolicy.canUpdateCloseCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClosePremiumType, "canUpdateCloseCommissionType", False)
            ' Some keys in this block drop the "can" prefix ("closeCommissionValue",
            ' "intradayCommissionValue", "openCommissionType", "openedCommissionValue"), while the
            ' type rights for close and intraday keep it. These exact strings are what the table
            ' stores.
            If loggedDealerGenericPolicy.canUpdatecloseCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateClosePremiumValue, "closeCommissionValue", False)
            If loggedDealerGenericPolicy.canUpdateIntradayCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayPremiumType, "canUpdateIntradayCommissionType", False)
            If loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayPremiumValue, "intradayCommissionValue", False)
            If loggedDealerGenericPolicy.canUpdateopenCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenPremiumType, "openCommissionType", False)
            If loggedDealerGenericPolicy.canUpdateopenedCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenedPremiumValue, "openedCommissionValue", False)
        Else
            ' The non-premium branch is the same as the premium one except for its labels, for
            ' example UpdateCloseCommissionType in place of UpdateClosePremiumType.
            If loggedDealerGenericPolicy.canUpdateCloseCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCloseCommissionType, "canUpdateCloseCommissionType", False)
            If loggedDealerGenericPolicy.canUpdatecloseCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateCloseCommissionValue, "closeCommissionValue", False)
            If loggedDealerGenericPolicy.canUpdateIntradayCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayCommissionType, "canUpdateIntradayCommissionType", False)
            If loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateIntradayCommissionValue, "intradayCommissionValue", False)
            If loggedDealerGenericPolicy.canUpdateopenCommissionType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenCommissionType, "openCommissionType", False)
            If loggedDealerGenericPolicy.canUpdateopenedCommissionValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateOpenedCommissionValue, "openedCommissionValue", False)
        End If

        ' The order and market field rights from here on are added whatever the value of
        ' CommissionAsPremium, and each needs only the dealer's own flag.
        If loggedDealerGenericPolicy.canUpdateAutoOrder Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateAutoOrder, "canUpdateAutoOrder", False)
        If loggedDealerGenericPolicy.canUpdateAutoMarket Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateAutoMarket, "canUpdateAutoMarket", False)
        If loggedDealerGenericPolicy.canUpdateLimitOffset Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateLimitOffset, "canUpdateLimitOffset", False)
        If loggedDealerGenericPolicy.canUpdateMaxDeals Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxDeals, "canUpdateMaxDeals", False)
        If loggedDealerGenericPolicy.canUpdateMaxQuantity Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxQuantity, "canUpdateMaxQuantity", False)
        If loggedDealerGenericPolicy.canUpdateMaxValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMaxValue, "canUpdateMaxValue", False)
        If loggedDealerGenericPolicy.canUpdateMinDeals Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateMinDeals, "canUpdateMinDeals", False)
        If loggedDealerGenericPolicy.canUpdateRequiredMarginType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateRequiredMarginType, "canUpdateRequiredMarginType", False)
        If loggedDealerGenericPolicy.canUpdateRequiredMarginValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateRequiredMarginValue, "canUpdateRequiredMarginValue", False)
        If loggedDealerGenericPolicy.canUpdateSpreadValue Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadValue, "canUpdateSpreadValue", False)
        If loggedDealerGenericPolicy.canUpdateSpreadBalance Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadBalance, "canUpdateSpreadBalance", False)
        If loggedDealerGenericPolicy.canUpdateSpreadType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateSpreadType, "canUpdateSpreadType", False)
        If loggedDealerGenericPolicy.canUpdateStopOffset Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateStopOffset, "canUpdateStopOffset", False)
        ' The rights from here on cover service, assignment, office, demo and server control. The
        ' three assign rights follow the same copier-to-mirroring naming as the create rights
        ' above.
        If loggedDealerGenericPolicy.canRestartServices Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.RestartServices, "canRestartServices", False)
        If loggedDealerGenericPolicy.canAssignRoboPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignRoboPolicy, "canAssignRoboPolicy", False)
        If loggedDealerGenericPolicy.canAssignAccountCopierPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignAccountMirroringPolicy, "canAssignAccountMirroringPolicy", False)
        If loggedDealerGenericPolicy.canAssignAgentCommissionPolicy Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canAssignAgentCommissionPolicy, "canAssignAgentCommissionPolicy", False)
        If loggedDealerGenericPolicy.canCreateOffice Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateOffice, "canCreateOffice", False)
        If loggedDealerGenericPolicy.canCreateUpdateDemo Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateUpdateDemo, "canCreateUpdateDemo", False)
        If loggedDealerGenericPolicy.canCreateUpdateMultisession Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canCreateUpdateMultisession, "canCreateUpdateMultisession", False)
        If loggedDealerGenericPolicy.canUpdateClientPriceExecution Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateUpdateClientPriceExecution, "canUpdateClientPriceExecution", False)
        If loggedDealerGenericPolicy.canCreateManualPositionOutsideHighLow Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.CreateManualPositionsOutsideHighLow, "canCreateManualPositionOutsideHighLow", False)
        If loggedDealerGenericPolicy.canControlServerSettings Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canControlServerSettings, "canControlServerSettings", False)
        ' canUpdateAllFields is added as one more row alongside the per-field update rights.
        ' Nothing in this method links it to those rows or changes them.
        If loggedDealerGenericPolicy.canUpdateAllFields Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canUpdateAllFields, "canUpdateAllFields", False)
        If loggedDealerGenericPolicy.CanUpdateCanTransferMoney Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.canUpdateCanTransferMoney, "canUpdateCanTransferMoney", False)
        If loggedDealerGenericPolicy.canUpdateLimitOffsetType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateLimitOffsetType, "canUpdateLimitOffsetType", False)
        If loggedDealerGenericPolicy.canUpdateStopOffsetType Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdateStopOffsetType, "canUpdateStopOffsetType", False)
        ' canUpdatePercentage is the last row. Unlike the four ControlPercentage rights, it is not
        ' gated by EnablePercentageFeature, so it can appear even when those four are hidden.
        If loggedDealerGenericPolicy.canUpdatePercentage Then AddSelectedDealerGenericPolicyToDataTable(My.Resources.GeneralStrings.UpdatePercentage, "canUpdatePercentage", False)

    End Sub


End Class
