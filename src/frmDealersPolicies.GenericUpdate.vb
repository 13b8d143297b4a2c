Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm
    ''' <summary>
    ''' Handles btnGenericUpdate clicks; ValidateGenericData turns that button on only when
    ''' txtGenericPolicyName and DropDownGMTOffset both hold text and the logged-in policy grants
    ''' CanUpdateDeleteDealerGenericPolicy. The handler first settles which ids to update, then asks
    ''' for confirmation. It reads one editor value per privilege and puts into the model only the
    ''' fields whose value differs from the policy under GroupSelectedGenericPolicies.Tag. Unchanged
    ''' fields stay Nothing, so the request carries only the edits and every checked id receives the
    ''' same set of changes.
    ''' </summary>
    Private Sub btnGenericUpdate_Click(sender As Object, e As EventArgs) Handles btnGenericUpdate.Click

        ' Ids of the checked generic policies. An empty list sends control to the Tag fallback
        ' below.
        Dim policyIds As List(Of Int64) = GetSelectedGenericPolicyIds()

        ' When no policy is checked, the request falls back to the id held in
        ' GroupSelectedGenericPolicies.Tag. A checked list always wins over the Tag.
        If policyIds.Count = 0 Then
            ' Only a Nothing Tag counts as no displayed policy. Any other Tag value goes through
            ' CLng in the Else branch, so it has to hold something that converts to a Long id.
            If GroupSelectedGenericPolicies.Tag Is Nothing Then
                ' There is neither a checked policy nor a Tag, so only a note is shown and no
                ' dialog or request follows.
                SetGenericNote(My.Resources.GeneralStrings.SelectPolicy, False)
                ' Leaving here skips FreezeUnFreezeGenericControls and ResetGenericMenus, which
                ' run only at the end of the Yes branch. The buttons, the select-all menu text and
                ' the Enabled? values therefore stay as the user left them.
                Exit Sub
            Else
                ' CLng matches the Int64 list element type. The list then holds exactly one id, so
                ' the policy name can be sent.
                policyIds.Add(CLng(GroupSelectedGenericPolicies.Tag))
            End If
        End If

        ' The names in the prompt come from permessionedDealerGenericPoliciesDicc, while the
        ' baseline below is read from dealerGenericPoliciesDicc. Answering anything but Yes sends
        ' nothing and leaves the controls untouched.
        If Message(My.Resources.GeneralStrings.DoYouWantToUpdate + " [" & GetPoliciesCheckedNodesConfirmationText(policyIds, permessionedDealerGenericPoliciesDicc) & "] ?", My.Resources.GeneralStrings.DealerGenericPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' Starting from Nothing lets the guard below catch both a Tag missing from
            ' dealerGenericPoliciesDicc and a Nothing Tag. Example: two rows are checked and Tag
            ' is Nothing. The prompt is shown, the lookup uses key 0, and unless 0 is a stored key
            ' the method stops after the user answered Yes.
            Dim policy As DealerGenericPolicy = Nothing

            ' The baseline for the comparison is always the policy under
            ' GroupSelectedGenericPolicies.Tag, even when several ids are checked. A value that
            ' matches this one policy is sent as Nothing for every checked id, so another checked
            ' policy keeps its own differing value for that field. Example: Tag policy CanWithdraw
            ' True, second policy False, editor True: nothing is sent and the second policy stays
            ' False. A Tag of Nothing converts to 0 in CType here.
            If dealerGenericPoliciesDicc.ContainsKey(CType(GroupSelectedGenericPolicies.Tag, Int64)) Then

                ' Every privilege below is read from this one object, both for the value handed to
                ' GetGenericPrivilegeValueByID and for the comparison in the model initializer.
                ' The diff therefore always runs against the same stored values. Nothing in this
                ' handler writes back to policy.
                policy = dealerGenericPoliciesDicc.Item(CType(GroupSelectedGenericPolicies.Tag, Int64))

            End If

            ' With no baseline policy nothing is built or sent. The editing controls and menus are
            ' left as they are, even after the user answered Yes.
            If policy Is Nothing Then Exit Sub

            ' Each line pairs a string key with the stored property of the same privilege, and
            ' that stored value is passed in as well. The local variable is then compared with the
            ' same property in the model below. If a key and a property on one line name different
            ' privileges, the diff compares against the wrong stored value and can send or drop
            ' the wrong field. Some keys and properties have different names on purpose and are
            ' paired as written: canCreateAccountMirroringPolicy with
            ' CanCreateAccountCopierPolicy, and canSeeOnlineSessionScreen with
            ' CanSeeLiveUsersScreen.
            Dim canAdjustment As Boolean = GetGenericPrivilegeValueByID("canAdjustment", policy.CanAdjustment)
            ' The four numbered percentage privileges are separate fields. Example: stored
            ' CanControlPercentage1 is False and the editor gives True, so the model sends
            ' CanControlPercentage1 True. An untouched CanControlPercentage2 is left Nothing and
            ' is not sent.
            Dim canControlPercentage1 As Boolean = GetGenericPrivilegeValueByID("canControlPercentage1", policy.CanControlPercentage1)
            Dim canControlPercentage2 As Boolean = GetGenericPrivilegeValueByID("canControlPercentage2", policy.CanControlPercentage2)
            Dim canControlPercentage3 As Boolean = GetGenericPrivilegeValueByID("canControlPercentage3", policy.CanControlPercentage3)
            Dim canControlPercentage4 As Boolean = GetGenericPrivilegeValueByID("canControlPercentage4", policy.CanControlPercentage4)
            ' Creating clients is separate from canUpdateClient and canDeleteClient further down,
            ' and each of the three is diffed on its own. Granting only creation sends a single
            ' True and leaves the other two Nothing while their stored values still match.
            Dim canCreateClient As Boolean = GetGenericPrivilegeValueByID("canCreateClient", policy.CanCreateClient)
            ' The robo-dealer, account-mirroring and agent-commission privileges come in three
            ' parallel groups: create here, update/delete starting at
            ' canUpdateDeleteRoboDealerPolicy, and assign starting at canAssignRoboPolicy. The
            ' model sets all nine after CanRestartServices.
            Dim canCreateRoboDealerPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateRoboDealerPolicy", policy.CanCreateRoboDealerPolicy)
            ' The later IIf in the model also compares against
            ' policy.CanCreateAccountCopierPolicy. The read here and the comparison there
            ' therefore look at the same stored value, even though the local and the model field
            ' carry the mirroring name.
            Dim canCreateAccountMirroringPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateAccountMirroringPolicy", policy.CanCreateAccountCopierPolicy)
            Dim canCreateAgentCommissionPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateAgentCommissionPolicy", policy.CanCreateAgentCommissionPolicy)
            ' The client currency and client generic policy privileges are separate from the
            ' dealer ones read just after. A change to CanCreateClientGenericPolicy leaves
            ' CanCreateDealerGenericPolicy Nothing in the model unless that field changed too.
            Dim canCreateClientCurrencyPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateClientCurrencyPolicy", policy.CanCreateClientCurrencyPolicy)
            Dim canCreateClientGenericPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateClientGenericPolicy", policy.CanCreateClientGenericPolicy)
            ' canCreateDealer pairs with canUpdateDeleteDealer and canDisconnectDealer below. The
            ' model sends each of them as its own Boolean?.
            Dim canCreateDealer As Boolean = GetGenericPrivilegeValueByID("canCreateDealer", policy.CanCreateDealer)
            ' This edits CanCreateDealerCurrencyPolicy of the Tag policy. The same property on
            ' mGeneral.loggedDealerGenericPolicy is what FreezeUnFreezeCurrenciesControls and
            ' ValidateCurrenciesData test before enabling btnCurrenciesAdd.
            Dim canCreateDealerCurrencyPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateDealerCurrencyPolicy", policy.CanCreateDealerCurrencyPolicy)
            ' On mGeneral.loggedDealerGenericPolicy, ValidateGenericData tests this same property
            ' before enabling btnGenericAdd. Here the value belongs to the policy read from
            ' dealerGenericPoliciesDicc.
            Dim canCreateDealerGenericPolicy As Boolean = GetGenericPrivilegeValueByID("canCreateDealerGenericPolicy", policy.CanCreateDealerGenericPolicy)
            ' Credit in and credit out are two fields. Example: both are stored True and the
            ' editor gives True and False. Only CanCreditOut = False is sent, and CanCreditIn
            ' stays Nothing.
            Dim canCreditIn As Boolean = GetGenericPrivilegeValueByID("canCreditIn", policy.CanCreditIn)
            Dim canCreditOut As Boolean = GetGenericPrivilegeValueByID("canCreditOut", policy.CanCreditOut)
            ' Deposit here and canWithdraw near the end of the Boolean list are separate keys, so
            ' each direction of money movement can be granted or removed on its own.
            Dim canDeposit As Boolean = GetGenericPrivilegeValueByID("canDeposit", policy.CanDeposit)
            ' Disconnecting clients and disconnecting dealers are independent flags. Changing one
            ' sends only that field.
            Dim canDisconnectClient As Boolean = GetGenericPrivilegeValueByID("canDisconnectClient", policy.CanDisconnectClient)
            Dim canDisconnectDealer As Boolean = GetGenericPrivilegeValueByID("canDisconnectDealer", policy.CanDisconnectDealer)
            Dim canManageCurrencySetting As Boolean = GetGenericPrivilegeValueByID("canManageCurrencySetting", policy.CanManageCurrencySetting)
            Dim canDoSettlement As Boolean = GetGenericPrivilegeValueByID("canDoSettlement", policy.CanDoSettlement)
            Dim canControlSoukItems As Boolean = GetGenericPrivilegeValueByID("canControlSoukItems", policy.CanControlSoukItems)
            Dim canControlBranches As Boolean = GetGenericPrivilegeValueByID("canControlBranches", policy.CanControlBranches)
            ' canManagePosition is separate from canOpenCloseMannualPosition,
            ' canOpenCloseMarketPosition and canUpdateDeletePosition. Each is compared against its
            ' own stored property.
            Dim canManagePosition As Boolean = GetGenericPrivilegeValueByID("canManagePosition", policy.CanManagePosition)
            Dim canOpenCloseMannualPosition As Boolean = GetGenericPrivilegeValueByID("canOpenCloseMannualPosition", policy.CanOpenCloseMannualPosition)
            Dim canOpenCloseMarketPosition As Boolean = GetGenericPrivilegeValueByID("canOpenCloseMarketPosition", policy.CanOpenCloseMarketPosition)
            ' canOpenEntryOrder pairs with canUpdateDeleteEntryOrder further down. Opening entry
            ' orders and later changing them are sent as two independent Boolean? fields.
            Dim canOpenEntryOrder As Boolean = GetGenericPrivilegeValueByID("canOpenEntryOrder", policy.CanOpenEntryOrder)
            Dim canSeeClientNames As Boolean = GetGenericPrivilegeValueByID("canSeeClientNames", policy.CanSeeClientNames)
            ' The screen privileges are not all read in one run. The report privileges sit between
            ' canSeeOnlineSessionScreen and canSeeSettledScreen, and the model initializer lists
            ' them in the same order.
            Dim canSeeFloatingScreen As Boolean = GetGenericPrivilegeValueByID("canSeeFloatingScreen", policy.CanSeeFloatingScreen)
            Dim canSeeManualHandlingScreen As Boolean = GetGenericPrivilegeValueByID("canSeeManualHandlingScreen", policy.CanSeeManualHandlingScreen)
            Dim canSeeOnlineSessionScreen As Boolean = GetGenericPrivilegeValueByID("canSeeOnlineSessionScreen", policy.CanSeeLiveUsersScreen)
            ' The report privileges down to canSeeReportCloseRoboOrders read lower-case properties
            ' such as policy.canSeeReportTransactionsLog. VB names are case-insensitive, so this
            ' is the same member as policy.CanSeeReportTransactionsLog in any other spelling.
            Dim canSeeReportTransactionsLog As Boolean = GetGenericPrivilegeValueByID("canSeeReportTransactionsLog", policy.canSeeReportTransactionsLog)
            Dim canSeeReportUserDetails As Boolean = GetGenericPrivilegeValueByID("canSeeReportUserDetails", policy.canSeeReportUserDetails)
            Dim canSeeReportMoneyTransactions As Boolean = GetGenericPrivilegeValueByID("canSeeReportMoneyTransactions", policy.canSeeReportMoneyTransactions)
            Dim canSeeReportOpenPositions As Boolean = GetGenericPrivilegeValueByID("canSeeReportOpenPositions", policy.canSeeReportOpenPositions)
            Dim canSeeReportOpenHistory As Boolean = GetGenericPrivilegeValueByID("canSeeReportOpenHistory", policy.canSeeReportOpenHistory)
            Dim canSeeReportCloseHistory As Boolean = GetGenericPrivilegeValueByID("canSeeReportCloseHistory", policy.canSeeReportCloseHistory)
            Dim canSeeReportOrders As Boolean = GetGenericPrivilegeValueByID("canSeeReportOrders", policy.canSeeReportOrders)
            Dim canSeeReportFinancialStandings As Boolean = GetGenericPrivilegeValueByID("canSeeReportFinancialStandings", policy.canSeeReportFinancialStandings)
            ' Login history is a report privilege like the others in this run. Its model field is
            ' CanSeeReportLoginHistory, compared against the same lower-case stored property read
            ' here.
            Dim canSeeReportLoginHistory As Boolean = GetGenericPrivilegeValueByID("canSeeReportLoginHistory", policy.canSeeReportLoginHistory)
            ' The open and closed robo-order reports are separate flags. Allowing one leaves the
            ' other Nothing in the model while it matches the stored value.
            Dim canSeeReportOpenRoboOrders As Boolean = GetGenericPrivilegeValueByID("canSeeReportOpenRoboOrders", policy.canSeeReportOpenRoboOrders)
            Dim canSeeReportCloseRoboOrders As Boolean = GetGenericPrivilegeValueByID("canSeeReportCloseRoboOrders", policy.canSeeReportCloseRoboOrders)
            ' These three screen privileges read PascalCase properties again. As with the
            ' lower-case report properties above, the casing does not change which member is read.
            Dim canSeeSettledScreen As Boolean = GetGenericPrivilegeValueByID("canSeeSettledScreen", policy.CanSeeSettledScreen)
            Dim canSeeTransactionLogScreen As Boolean = GetGenericPrivilegeValueByID("canSeeTransactionLogScreen", policy.CanSeeTransactionLogScreen)
            Dim canSeeMarginCallScreen As Boolean = GetGenericPrivilegeValueByID("canSeeMarginCallScreen", policy.CanSeeMarginCallScreen)
            ' Seeing the credit-loans report and changing a loan's status are separate privileges,
            ' read on their own lines. A policy can therefore be given the report without the
            ' status change.
            Dim canSeeReportCreditLoans As Boolean = GetGenericPrivilegeValueByID("canSeeReportCreditLoans", policy.CanSeeReportCreditLoans)
            Dim canChangeCreditLoanStatus As Boolean = GetGenericPrivilegeValueByID("canChangeCreditLoanStatus", policy.CanChangeCreditLoanStatus)
            ' The cash-request report and the cash delivery status change follow the same split as
            ' credit loans. Each is diffed and sent independently.
            Dim canSeeReportCashRequest As Boolean = GetGenericPrivilegeValueByID("canSeeReportCashRequest", policy.CanSeeReportCashRequest)
            Dim canChangeCashDeliveryStatus As Boolean = GetGenericPrivilegeValueByID("canChangeCashDeliveryStatus", policy.CanChangeCashDeliveryStatus)
            Dim canSeeReportJournal As Boolean = GetGenericPrivilegeValueByID("canSeeReportJournal", policy.CanSeeReportJournal)
            ' Showing and hiding history transactions is one Boolean, not a pair. The model sends
            ' it once as CanShowHideHistoryTransactions.
            Dim canShowHideHistoryTransactions As Boolean = GetGenericPrivilegeValueByID("canShowHideHistoryTransactions", policy.CanShowHideHistoryTransactions)
            Dim canTransferClients As Boolean = GetGenericPrivilegeValueByID("canTransferClients", policy.CanTransferClients)
            ' canUpdateClient and canDeleteClient are separate keys. CanDeleteClient is the last
            ' field set in the model initializer instead of sitting beside CanUpdateClient, and
            ' the order has no effect on the result.
            Dim canUpdateClient As Boolean = GetGenericPrivilegeValueByID("canUpdateClient", policy.CanUpdateClient)
            Dim canDeleteClient As Boolean = GetGenericPrivilegeValueByID("canDeleteClient", policy.CanDeleteClient)
            ' These are the update/delete counterparts of the three create privileges above. The
            ' mirroring one again reads the Copier property of the stored policy, as its create
            ' counterpart does.
            Dim canUpdateDeleteRoboDealerPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteRoboDealerPolicy", policy.CanUpdateDeleteRoboDealerPolicy)
            Dim canUpdateDeleteAccountMirroringPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteAccountMirroringPolicy", policy.CanUpdateDeleteAccountCopierPolicy)
            Dim canUpdateDeleteAgentCommissionPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteAgentCommissionPolicy", policy.CanUpdateDeleteAgentCommissionPolicy)
            Dim canUpdateDeleteClientCurrencyPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteClientCurrencyPolicy", policy.CanUpdateDeleteClientCurrencyPolicy)
            Dim canUpdateDeleteClientGenericPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteClientGenericPolicy", policy.CanUpdateDeleteClientGenericPolicy)
            ' canUpdateDeleteDealer covers both updating and deleting dealers in one flag, so the
            ' two actions cannot be granted apart through this handler.
            Dim canUpdateDeleteDealer As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteDealer", policy.CanUpdateDeleteDealer)
            ' On the logged-in policy, this property gates btnCurrenciesUpdate and
            ' btnCurrenciesDelete in FreezeUnFreezeCurrenciesControls, and btnCurrenciesUpdate in
            ' ValidateCurrenciesData.
            Dim canUpdateDeleteDealerCurrencyPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteDealerCurrencyPolicy", policy.CanUpdateDeleteDealerCurrencyPolicy)
            ' On the logged-in policy, ValidateGenericData tests this property before enabling
            ' btnGenericUpdate, the button that runs this handler. Here it is edited for the Tag
            ' policy and the checked ids.
            Dim canUpdateDeleteDealerGenericPolicy As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteDealerGenericPolicy", policy.CanUpdateDeleteDealerGenericPolicy)
            Dim canUpdateDeleteEntryOrder As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteEntryOrder", policy.CanUpdateDeleteEntryOrder)
            ' Money-transaction update/delete is separate from canDeposit, canWithdraw and the
            ' credit flags. Changing only this flag sends just CanUpdateDeleteMoneyTransaction.
            Dim canUpdateDeleteMoneyTransaction As Boolean = GetGenericPrivilegeValueByID("canUpdateDeleteMoneyTransaction", policy.CanUpdateDeleteMoneyTransaction)
            Dim canUpdateDeletePosition As Boolean = GetGenericPrivilegeValueByID("canUpdateDeletePosition", policy.CanUpdateDeletePosition)
            Dim canWithdraw As Boolean = GetGenericPrivilegeValueByID("canWithdraw", policy.CanWithdraw)
            ' From here to canUpdateStopOffset the privileges mostly read lower-case canUpdate
            ' properties. The commission keys are the exception in the middle, with keys that
            ' differ from their property names.
            Dim canUpdateVisible As Boolean = GetGenericPrivilegeValueByID("canUpdateVisible", policy.canUpdateVisible)
            ' Buy-only and sell-only are two flags. Example: both are stored False and the editor
            ' sets canUpdateBuyOnly True. The model sends CanUpdateBuyOnly True and leaves
            ' CanUpdateSellOnly Nothing.
            Dim canUpdateBuyOnly As Boolean = GetGenericPrivilegeValueByID("canUpdateBuyOnly", policy.canUpdateBuyOnly)
            Dim canUpdateSellOnly As Boolean = GetGenericPrivilegeValueByID("canUpdateSellOnly", policy.canUpdateSellOnly)
            ' Close, intraday and open commission each have a type privilege and a value
            ' privilege. The model sends the close value as CloseCommissionValue and the open pair
            ' as OpenCommissionType and OpenedCommissionValue, not under canUpdate-prefixed names.
            Dim canUpdateCloseCommissionType As Boolean = GetGenericPrivilegeValueByID("canUpdateCloseCommissionType", policy.canUpdateCloseCommissionType)
            ' The key here is "closeCommissionValue", without the canUpdate prefix. The same
            ' applies to "intradayCommissionValue", "openCommissionType" and
            ' "openedCommissionValue" below. The Boolean read here ends up in
            ' model.CloseCommissionValue as a Boolean?.
            Dim canUpdateCloseCommissionValue As Boolean = GetGenericPrivilegeValueByID("closeCommissionValue", policy.canUpdatecloseCommissionValue)
            ' The intraday type key keeps the canUpdate prefix, while the intraday value key on
            ' the next line does not. Both lines read canUpdate-prefixed properties of the stored
            ' policy.
            Dim canUpdateIntradayCommissionType As Boolean = GetGenericPrivilegeValueByID("canUpdateIntradayCommissionType", policy.canUpdateIntradayCommissionType)
            ' The model field is written canUpdateIntraDayCommissionValue, with a capital D. VB
            ' resolves initializer names case-insensitively, so only the letters have to match the
            ' model's member.
            Dim canUpdateIntradayCommissionValue As Boolean = GetGenericPrivilegeValueByID("intradayCommissionValue", policy.canUpdateIntradayCommissionValue)
            ' The stored property is canUpdateopenCommissionType, and the model field it feeds is
            ' OpenCommissionType, a Boolean? like the other privilege fields.
            Dim canUpdateopenCommissionType As Boolean = GetGenericPrivilegeValueByID("openCommissionType", policy.canUpdateopenCommissionType)
            Dim canUpdateopenedCommissionValue As Boolean = GetGenericPrivilegeValueByID("openedCommissionValue", policy.canUpdateopenedCommissionValue)
            ' Auto order and auto market are two independent flags. Changing one leaves the other
            ' Nothing in the model.
            Dim canUpdateAutoOrder As Boolean = GetGenericPrivilegeValueByID("canUpdateAutoOrder", policy.canUpdateAutoOrder)
            Dim canUpdateAutoMarket As Boolean = GetGenericPrivilegeValueByID("canUpdateAutoMarket", policy.canUpdateAutoMarket)
            ' canUpdateLimitOffset and canUpdateLimitOffsetType, read further down, are separate,
            ' and so are canUpdateStopOffset and canUpdateStopOffsetType. Granting the offset does
            ' not grant its type.
            Dim canUpdateLimitOffset As Boolean = GetGenericPrivilegeValueByID("canUpdateLimitOffset", policy.canUpdateLimitOffset)
            ' Max deals, max quantity, max value and min deals are four independent flags.
            ' Changing only canUpdateMaxQuantity sends just CanUpdateMaxQuantity.
            Dim canUpdateMaxDeals As Boolean = GetGenericPrivilegeValueByID("canUpdateMaxDeals", policy.canUpdateMaxDeals)
            Dim canUpdateMaxQuantity As Boolean = GetGenericPrivilegeValueByID("canUpdateMaxQuantity", policy.canUpdateMaxQuantity)
            Dim canUpdateMaxValue As Boolean = GetGenericPrivilegeValueByID("canUpdateMaxValue", policy.canUpdateMaxValue)
            Dim canUpdateMinDeals As Boolean = GetGenericPrivilegeValueByID("canUpdateMinDeals", policy.canUpdateMinDeals)
            ' The required margin type and value are separate privileges, each compared against
            ' its own stored lower-case property.
            Dim canUpdateRequiredMarginType As Boolean = GetGenericPrivilegeValueByID("canUpdateRequiredMarginType", policy.canUpdateRequiredMarginType)
            Dim canUpdateRequiredMarginValue As Boolean = GetGenericPrivilegeValueByID("canUpdateRequiredMarginValue", policy.canUpdateRequiredMarginValue)
            ' Spread value, balance and type are three flags read one per line. Each one maps to
            ' the model field of the same name.
            Dim canUpdateSpreadValue As Boolean = GetGenericPrivilegeValueByID("canUpdateSpreadValue", policy.canUpdateSpreadValue)
            Dim canUpdateSpreadBalance As Boolean = GetGenericPrivilegeValueByID("canUpdateSpreadBalance", policy.canUpdateSpreadBalance)
            Dim canUpdateSpreadType As Boolean = GetGenericPrivilegeValueByID("canUpdateSpreadType", policy.canUpdateSpreadType)
            Dim canUpdateStopOffset As Boolean = GetGenericPrivilegeValueByID("canUpdateStopOffset", policy.canUpdateStopOffset)
            ' canRestartServices and canControlServerSettings further down are separate
            ' privileges. Each is diffed on its own.
            Dim canRestartServices As Boolean = GetGenericPrivilegeValueByID("canRestartServices", policy.canRestartServices)
            ' These are the assign counterparts of the create and update/delete groups. Assigning
            ' the mirroring policy reads canAssignAccountCopierPolicy, just as its siblings read
            ' the Copier properties.
            Dim canAssignRoboPolicy As Boolean = GetGenericPrivilegeValueByID("canAssignRoboPolicy", policy.canAssignRoboPolicy)
            Dim canAssignAccountMirroringPolicy As Boolean = GetGenericPrivilegeValueByID("canAssignAccountMirroringPolicy", policy.canAssignAccountCopierPolicy)
            Dim canAssignAgentCommissionPolicy As Boolean = GetGenericPrivilegeValueByID("canAssignAgentCommissionPolicy", policy.canAssignAgentCommissionPolicy)
            ' Creating offices is a single flag. The model sends CanCreateOffice only when it
            ' differs from the stored value.
            Dim canCreateOffice As Boolean = GetGenericPrivilegeValueByID("canCreateOffice", policy.canCreateOffice)
            ' Demo accounts and multisession each have one combined create/update flag, so
            ' creation and update cannot be granted apart here.
            Dim canCreateUpdateDemo As Boolean = GetGenericPrivilegeValueByID("canCreateUpdateDemo", policy.canCreateUpdateDemo)
            Dim canCreateUpdateMultisession As Boolean = GetGenericPrivilegeValueByID("canCreateUpdateMultisession", policy.canCreateUpdateMultisession)
            ' Client price execution updates are a standalone flag. It sits among the server and
            ' office privileges but is diffed like any other.
            Dim canUpdateClientPriceExecution As Boolean = GetGenericPrivilegeValueByID("canUpdateClientPriceExecution", policy.canUpdateClientPriceExecution)
            ' Creating a manual position outside the high/low range is separate from
            ' canOpenCloseMannualPosition. Both are sent independently.
            Dim canCreateManualPositionOutsideHighLow As Boolean = GetGenericPrivilegeValueByID("canCreateManualPositionOutsideHighLow", policy.canCreateManualPositionOutsideHighLow)
            Dim canControlServerSettings As Boolean = GetGenericPrivilegeValueByID("canControlServerSettings", policy.canControlServerSettings)
            ' canUpdateCanTransferMoney is one Boolean, compared and sent like the rest of the
            ' flags.
            Dim canUpdateCanTransferMoney As Boolean = GetGenericPrivilegeValueByID("canUpdateCanTransferMoney", policy.CanUpdateCanTransferMoney)
            ' canUpdateAllFields is diffed like any other flag. Nothing in this handler uses it to
            ' set or skip the other canUpdate fields.
            Dim canUpdateAllFields As Boolean = GetGenericPrivilegeValueByID("canUpdateAllFields", policy.canUpdateAllFields)
            Dim canUpdateLimitOffsetType As Boolean = GetGenericPrivilegeValueByID("canUpdateLimitOffsetType", policy.canUpdateLimitOffsetType)
            Dim canUpdateStopOffsetType As Boolean = GetGenericPrivilegeValueByID("canUpdateStopOffsetType", policy.canUpdateStopOffsetType)
            ' canUpdatePercentage is separate from the four numbered canControlPercentage
            ' privileges read at the top. It is the last Boolean read before the GMT offset, name
            ' and news strings.
            Dim canUpdatePercentage As Boolean = GetGenericPrivilegeValueByID("canUpdatePercentage", policy.canUpdatePercentage)
            ' SelectedValue is Nothing when no offset is selected. VB's = treats Nothing and "" as
            ' equal, so a stored Nothing or "" offset with no selection sends Nothing. A stored
            ' non-empty offset with no selection sends Nothing instead of a change.
            Dim selectedGmtOffset As String = CType(DropDownGMTOffset.SelectedValue, String)
            ' With more than one id the name is Nothing, and both IIf branches in the model then
            ' give Nothing. Several policies are therefore never sent one shared name. With a
            ' single id the typed name is compared against the stored one as usual.
            Dim genericPolicyName As String = CType(IIf(policyIds.Count > 1, Nothing, txtGenericPolicyName.Text), String)
            ' Because of the same Nothing/"" equality, clearing news that was stored as Nothing
            ' sends Nothing. Clearing stored text such as "abc" sends "".
            Dim slideNews As String = txtSlideNews.Text

            ' IIf returns Object, so the Nothing branch stays a null Boolean? after CType and the
            ' field is left out of the update. Rewriting these as If(cond, Nothing, value) would
            ' type the result as Boolean, turn Nothing into False, and send False for every
            ' unchanged privilege. Keep the IIf form or cast explicitly to Boolean?. Example:
            ' stored CanDeposit True and editor True gives Nothing; editor False gives False.
            Dim model As New DealerGenericPolicyModel With {
            .PolicyIds = policyIds,
            .CanAdjustment = CType(IIf(policy.CanAdjustment = canAdjustment, Nothing, canAdjustment), Boolean?),
            .CanControlPercentage1 = CType(IIf(policy.CanControlPercentage1 = canControlPercentage1, Nothing, canControlPercentage1), Boolean?),
            .CanControlPercentage2 = CType(IIf(policy.CanControlPercentage2 = canControlPercentage2, Nothing, canControlPercentage2), Boolean?),
            .CanControlPercentage3 = CType(IIf(policy.CanControlPercentage3 = canControlPercentage3, Nothing, canControlPercentage3), Boolean?),
            .CanControlPercentage4 = CType(IIf(policy.CanControlPercentage4 = canControlPercentage4, Nothing, canControlPercentage4), Boolean?),
            .CanCreateClient = CType(IIf(policy.CanCreateClient = canCreateClient, Nothing, canCreateClient), Boolean?),
            .CanCreateClientCurrencyPolicy = CType(IIf(policy.CanCreateClientCurrencyPolicy = canCreateClientCurrencyPolicy, Nothing, canCreateClientCurrencyPolicy), Boolean?),
            .CanCreateClientGenericPolicy = CType(IIf(policy.CanCreateClientGenericPolicy = canCreateClientGenericPolicy, Nothing, canCreateClientGenericPolicy), Boolean?),
            .CanCreateDealer = CType(IIf(policy.CanCreateDealer = canCreateDealer, Nothing, canCreateDealer), Boolean?),
            .CanCreateDealerCurrencyPolicy = CType(IIf(policy.CanCreateDealerCurrencyPolicy = canCreateDealerCurrencyPolicy, Nothing, canCreateDealerCurrencyPolicy), Boolean?),
            .CanCreateDealerGenericPolicy = CType(IIf(policy.CanCreateDealerGenericPolicy = canCreateDealerGenericPolicy, Nothing, canCreateDealerGenericPolicy), Boolean?),
            .CanCreditIn = CType(IIf(policy.CanCreditIn = canCreditIn, Nothing, canCreditIn), Boolean?),
            .CanCreditOut = CType(IIf(policy.CanCreditOut = canCreditOut, Nothing, canCreditOut), Boolean?),
            .CanDeposit = CType(IIf(policy.CanDeposit = canDeposit, Nothing, canDeposit), Boolean?),
            .CanDisconnectClient = CType(IIf(policy.CanDisconnectClient = canDisconnectClient, Nothing, canDisconnectClient), Boolean?),
            .CanDisconnectDealer = CType(IIf(policy.CanDisconnectDealer = canDisconnectDealer, Nothing, canDisconnectDealer), Boolean?),
            .CanManageCurrencySetting = CType(IIf(policy.CanManageCurrencySetting = canManageCurrencySetting, Nothing, canManageCurrencySetting), Boolean?),
            .CanDoSettlement = CType(IIf(policy.CanDoSettlement = canDoSettlement, Nothing, canDoSettlement), Boolean?),
            .CanControlSoukItems = CType(IIf(policy.CanControlSoukItems = canControlSoukItems, Nothing, canControlSoukItems), Boolean?),
            .CanControlBranches = CType(IIf(policy.CanControlBranches = canControlBranches, Nothing, canControlBranches), Boolean?),
            .CanManagePosition = CType(IIf(policy.CanManagePosition = canManagePosition, Nothing, canManagePosition), Boolean?),
            .CanOpenCloseMannualPosition = CType(IIf(policy.CanOpenCloseMannualPosition = canOpenCloseMannualPosition, Nothing, canOpenCloseMannualPosition), Boolean?),
            .CanOpenCloseMarketPosition = CType(IIf(policy.CanOpenCloseMarketPosition = canOpenCloseMarketPosition, Nothing, canOpenCloseMarketPosition), Boolean?),
            .CanOpenEntryOrder = CType(IIf(policy.CanOpenEntryOrder = canOpenEntryOrder, Nothing, canOpenEntryOrder), Boolean?),
            .CanSeeClientNames = CType(IIf(policy.CanSeeClientNames = canSeeClientNames, Nothing, canSeeClientNames), Boolean?),
            .CanSeeFloatingScreen = CType(IIf(policy.CanSeeFloatingScreen = canSeeFloatingScreen, Nothing, canSeeFloatingScreen), Boolean?),
            .CanSeeManualHandlingScreen = CType(IIf(policy.CanSeeManualHandlingScreen = canSeeManualHandlingScreen, Nothing, canSeeManualHandlingScreen), Boolean?),
            .CanSeeOnlineSessionScreen = CType(IIf(policy.CanSeeLiveUsersScreen = canSeeOnlineSessionScreen, Nothing, canSeeOnlineSessionScreen), Boolean?),
            .CanSeeReportTransactionsLog = CType(IIf(policy.canSeeReportTransactionsLog = canSeeReportTransactionsLog, Nothing, canSeeReportTransactionsLog), Boolean?),
            .CanSeeReportUserDetails = CType(IIf(policy.canSeeReportUserDetails = canSeeReportUserDetails, Nothing, canSeeReportUserDetails), Boolean?),
            .CanSeeReportMoneyTransactions = CType(IIf(policy.canSeeReportMoneyTransactions = canSeeReportMoneyTransactions, Nothing, canSeeReportMoneyTransactions), Boolean?),
            .CanSeeReportOpenPositions = CType(IIf(policy.canSeeReportOpenPositions = canSeeReportOpenPositions, Nothing, canSeeReportOpenPositions), Boolean?),
            .CanSeeReportOpenHistory = CType(IIf(policy.canSeeReportOpenHistory = canSeeReportOpenHistory, Nothing, canSeeReportOpenHistory), Boolean?),
            .CanSeeReportCloseHistory = CType(IIf(policy.canSeeReportCloseHistory = canSeeReportCloseHistory, Nothing, canSeeReportCloseHistory), Boolean?),
            .CanSeeReportOrders = CType(IIf(policy.canSeeReportOrders = canSeeReportOrders, Nothing, canSeeReportOrders), Boolean?),
            .CanSeeReportFinancialStandings = CType(IIf(policy.canSeeReportFinancialStandings = canSeeReportFinancialStandings, Nothing, canSeeReportFinancialStandings), Boolean?),
            .CanSeeReportLoginHistory = CType(IIf(policy.canSeeReportLoginHistory = canSeeReportLoginHistory, Nothing, canSeeReportLoginHistory), Boolean?),
            .CanSeeReportOpenRoboOrders = CType(IIf(policy.canSeeReportOpenRoboOrders = canSeeReportOpenRoboOrders, Nothing, canSeeReportOpenRoboOrders), Boolean?),
            .CanSeeReportCloseRoboOrders = CType(IIf(policy.canSeeReportCloseRoboOrders = canSeeReportCloseRoboOrders, Nothing, canSeeReportCloseRoboOrders), Boolean?),
            .CanSeeSettledScreen = CType(IIf(policy.CanSeeSettledScreen = canSeeSettledScreen, Nothing, canSeeSettledScreen), Boolean?),
            .CanSeeTransactionLogScreen = CType(IIf(policy.CanSeeTransactionLogScreen = canSeeTransactionLogScreen, Nothing, canSeeTransactionLogScreen), Boolean?),
            .CanSeeMarginCallScreen = CType(IIf(policy.CanSeeMarginCallScreen = canSeeMarginCallScreen, Nothing, canSeeMarginCallScreen), Boolean?),
            .CanSeeReportCreditLoans = CType(IIf(policy.CanSeeReportCreditLoans = canSeeReportCreditLoans, Nothing, canSeeReportCreditLoans), Boolean?),
            .CanChangeCreditLoanStatus = CType(IIf(policy.CanChangeCreditLoanStatus = canChangeCreditLoanStatus, Nothing, canChangeCreditLoanStatus), Boolean?),
            .CanSeeReportCashRequest = CType(IIf(policy.CanSeeReportCashRequest = canSeeReportCashRequest, Nothing, canSeeReportCashRequest), Boolean?),
            .CanChangeCashDeliveryStatus = CType(IIf(policy.CanChangeCashDeliveryStatus = canChangeCashDeliveryStatus, Nothing, canChangeCashDeliveryStatus), Boolean?),
            .CanSeeReportJournal = CType(IIf(policy.CanSeeReportJournal = canSeeReportJournal, Nothing, canSeeReportJournal), Boolean?),
            .CanShowHideHistoryTransactions = CType(IIf(policy.CanShowHideHistoryTransactions = canShowHideHistoryTransactions, Nothing, canShowHideHistoryTransactions), Boolean?),
            .CanTransferClients = CType(IIf(policy.CanTransferClients = canTransferClients, Nothing, canTransferClients), Boolean?),
            .CanUpdateClient = CType(IIf(policy.CanUpdateClient = canUpdateClient, Nothing, canUpdateClient), Boolean?),
            .CanUpdateDeleteClientCurrencyPolicy = CType(IIf(policy.CanUpdateDeleteClientCurrencyPolicy = canUpdateDeleteClientCurrencyPolicy, Nothing, canUpdateDeleteClientCurrencyPolicy), Boolean?),
            .CanUpdateDeleteClientGenericPolicy = CType(IIf(policy.CanUpdateDeleteClientGenericPolicy = canUpdateDeleteClientGenericPolicy, Nothing, canUpdateDeleteClientGenericPolicy), Boolean?),
            .CanUpdateDeleteDealer = CType(IIf(policy.CanUpdateDeleteDealer = canUpdateDeleteDealer, Nothing, canUpdateDeleteDealer), Boolean?),
            .CanUpdateDeleteDealerCurrencyPolicy = CType(IIf(policy.CanUpdateDeleteDealerCurrencyPolicy = canUpdateDeleteDealerCurrencyPolicy, Nothing, canUpdateDeleteDealerCurrencyPolicy), Boolean?),
            .CanUpdateDeleteDealerGenericPolicy = CType(IIf(policy.CanUpdateDeleteDealerGenericPolicy = canUpdateDeleteDealerGenericPolicy, Nothing, canUpdateDeleteDealerGenericPolicy), Boolean?),
            .CanUpdateDeleteEntryOrder = CType(IIf(policy.CanUpdateDeleteEntryOrder = canUpdateDeleteEntryOrder, Nothing, canUpdateDeleteEntryOrder), Boolean?),
            .CanUpdateDeleteMoneyTransaction = CType(IIf(policy.CanUpdateDeleteMoneyTransaction = canUpdateDeleteMoneyTransaction, Nothing, canUpdateDeleteMoneyTransaction), Boolean?),
            .CanUpdateDeletePosition = CType(IIf(policy.CanUpdateDeletePosition = canUpdateDeletePosition, Nothing, canUpdateDeletePosition), Boolean?),
            .CanWithdraw = CType(IIf(policy.CanWithdraw = canWithdraw, Nothing, canWithdraw), Boolean?),
            .GmtOffset = CType(IIf(policy.GmtOffset = selectedGmtOffset, Nothing, selectedGmtOffset), String),
            .PolicyName = CType(IIf(policy.PolicyName = genericPolicyName, Nothing, genericPolicyName), String),
            .SlideNews = CType(IIf(policy.SlideNews = slideNews, Nothing, slideNews), String),
            .CanUpdateVisible = CType(IIf(policy.canUpdateVisible = canUpdateVisible, Nothing, canUpdateVisible), Boolean?),
            .CanUpdateBuyOnly = CType(IIf(policy.canUpdateBuyOnly = canUpdateBuyOnly, Nothing, canUpdateBuyOnly), Boolean?),
            .CanUpdateSellOnly = CType(IIf(policy.canUpdateSellOnly = canUpdateSellOnly, Nothing, canUpdateSellOnly), Boolean?),
            .CanUpdateCloseCommissionType = CType(IIf(policy.canUpdateCloseCommissionType = canUpdateCloseCommissionType, Nothing, canUpdateCloseCommissionType), Boolean?),
            .CanUpdateIntradayCommissionType = CType(IIf(policy.canUpdateIntradayCommissionType = canUpdateIntradayCommissionType, Nothing, canUpdateIntradayCommissionType), Boolean?),
            .CanUpdateLimitOffsetType = CType(IIf(policy.canUpdateLimitOffsetType = canUpdateLimitOffsetType, Nothing, canUpdateLimitOffsetType), Boolean?),
            .CanUpdateStopOffsetType = CType(IIf(policy.canUpdateStopOffsetType = canUpdateStopOffsetType, Nothing, canUpdateStopOffsetType), Boolean?),
            .CanUpdatePercentage = CType(IIf(policy.canUpdatePercentage = canUpdatePercentage, Nothing, canUpdatePercentage), Boolean?),
            .CloseCommissionValue = CType(IIf(policy.canUpdatecloseCommissionValue = canUpdateCloseCommissionValue, Nothing, canUpdateCloseCommissionValue), Boolean?),
            .canUpdateIntraDayCommissionValue = CType(IIf(policy.canUpdateIntradayCommissionValue = canUpdateIntradayCommissionValue, Nothing, canUpdateIntradayCommissionValue), Boolean?),
            .OpenCommissionType = CType(IIf(policy.canUpdateopenCommissionType = canUpdateopenCommissionType, Nothing, canUpdateopenCommissionType), Boolean?),
            .OpenedCommissionValue = CType(IIf(policy.canUpdateopenedCommissionValue = canUpdateopenedCommissionValue, Nothing, canUpdateopenedCommissionValue), Boolean?),
            .CanUpdateAutoOrder = CType(IIf(policy.canUpdateAutoOrder = canUpdateAutoOrder, Nothing, canUpdateAutoOrder), Boolean?),
            .CanUpdateAutoMarket = CType(IIf(policy.canUpdateAutoMarket = canUpdateAutoMarket, Nothing, canUpdateAutoMarket), Boolean?),
            .CanUpdateLimitOffset = CType(IIf(policy.canUpdateLimitOffset = canUpdateLimitOffset, Nothing, canUpdateLimitOffset), Boolean?),
            .CanUpdateMaxDeals = CType(IIf(policy.canUpdateMaxDeals = canUpdateMaxDeals, Nothing, canUpdateMaxDeals), Boolean?),
            .CanUpdateMaxQuantity = CType(IIf(policy.canUpdateMaxQuantity = canUpdateMaxQuantity, Nothing, canUpdateMaxQuantity), Boolean?),
            .CanUpdateMaxValue = CType(IIf(policy.canUpdateMaxValue = canUpdateMaxValue, Nothing, canUpdateMaxValue), Boolean?),
            .CanUpdateMinDeals = CType(IIf(policy.canUpdateMinDeals = canUpdateMinDeals, Nothing, canUpdateMinDeals), Boolean?),
            .CanUpdateRequiredMarginType = CType(IIf(policy.canUpdateRequiredMarginType = canUpdateRequiredMarginType, Nothing, canUpdateRequiredMarginType), Boolean?),
            .CanUpdateRequiredMarginValue = CType(IIf(policy.canUpdateRequiredMarginValue = canUpdateRequiredMarginValue, Nothing, canUpdateRequiredMarginValue), Boolean?),
            .CanUpdateSpreadValue = CType(IIf(policy.canUpdateSpreadValue = canUpdateSpreadValue, Nothing, canUpdateSpreadValue), Boolean?),
            .CanUpdateSpreadBalance = CType(IIf(policy.canUpdateSpreadBalance = canUpdateSpreadBalance, Nothing, canUpdateSpreadBalance), Boolean?),
            .CanUpdateSpreadType = CType(IIf(policy.canUpdateSpreadType = canUpdateSpreadType, Nothing, canUpdateSpreadType), Boolean?),
            .CanUpdateStopOffset = CType(IIf(policy.canUpdateStopOffset = canUpdateStopOffset, Nothing, canUpdateStopOffset), Boolean?),
            .CanRestartServices = CType(IIf(policy.canRestartServices = canRestartServices, Nothing, canRestartServices), Boolean?),
            .CanCreateRoboDealerPolicy = CType(IIf(policy.CanCreateRoboDealerPolicy = canCreateRoboDealerPolicy, Nothing, canCreateRoboDealerPolicy), Boolean?),
            .CanCreateAccountMirroringPolicy = CType(IIf(policy.CanCreateAccountCopierPolicy = canCreateAccountMirroringPolicy, Nothing, canCreateAccountMirroringPolicy), Boolean?),
            .CanCreateAgentCommissionPolicy = CType(IIf(policy.CanCreateAgentCommissionPolicy = canCreateAgentCommissionPolicy, Nothing, canCreateAgentCommissionPolicy), Boolean?),
            .CanUpdateDeleteRoboDealerPolicy = CType(IIf(policy.CanUpdateDeleteRoboDealerPolicy = canUpdateDeleteRoboDealerPolicy, Nothing, canUpdateDeleteRoboDealerPolicy), Boolean?),
            .CanUpdateDeleteAccountMirroringPolicy = CType(IIf(policy.CanUpdateDeleteAccountCopierPolicy = canUpdateDeleteAccountMirroringPolicy, Nothing, canUpdateDeleteAccountMirroringPolicy), Boolean?),
            .CanUpdateDeleteAgentCommissionPolicy = CType(IIf(policy.CanUpdateDeleteAgentCommissionPolicy = canUpdateDeleteAgentCommissionPolicy, Nothing, canUpdateDeleteAgentCommissionPolicy), Boolean?),
            .CanAssignRoboPolicy = CType(IIf(policy.canAssignRoboPolicy = canAssignRoboPolicy, Nothing, canAssignRoboPolicy), Boolean?),
            .CanAssignAccountMirroringPolicy = CType(IIf(policy.canAssignAccountCopierPolicy = canAssignAccountMirroringPolicy, Nothing, canAssignAccountMirroringPolicy), Boolean?),
            .CanAssignAgentCommissionPolicy = CType(IIf(policy.canAssignAgentCommissionPolicy = canAssignAgentCommissionPolicy, Nothing, canAssignAgentCommissionPolicy), Boolean?),
            .CanCreateOffice = CType(IIf(policy.canCreateOffice = canCreateOffice, Nothing, canCreateOffice), Boolean?),
            .CanCreateUpdateDemo = CType(IIf(policy.canCreateUpdateDemo = canCreateUpdateDemo, Nothing, canCreateUpdateDemo), Boolean?),
            .CanCreateUpdateMultisession = CType(IIf(policy.canCreateUpdateMultisession = canCreateUpdateMultisession, Nothing, canCreateUpdateMultisession), Boolean?),
            .CanControlServerSettings = CType(IIf(policy.canControlServerSettings = canControlServerSettings, Nothing, canControlServerSettings), Boolean?),
            .CanUpdateCanTransferMoney = CType(IIf(policy.CanUpdateCanTransferMoney = canUpdateCanTransferMoney, Nothing, canUpdateCanTransferMoney), Boolean?),
            .CanUpdateAllFields = CType(IIf(policy.canUpdateAllFields = canUpdateAllFields, Nothing, canUpdateAllFields), Boolean?),
            .CanUpdateClientPriceExecution = CType(IIf(policy.canUpdateClientPriceExecution = canUpdateClientPriceExecution, Nothing, canUpdateClientPriceExecution), Boolean?),
            .CanCreateManualPositionOutsideHighLow = CType(IIf(policy.canCreateManualPositionOutsideHighLow = canCreateManualPositionOutsideHighLow, Nothing, canCreateManualPositionOutsideHighLow), Boolean?),
            .CanDeleteClient = CType(IIf(policy.CanDeleteClient = canDeleteClient, Nothing, canDeleteClient), Boolean?)
        }

            ' The form itself is passed along with the model.
            mServer.RequestUpdateDealerGenericPolicy(model, Me)

            ' Dispose runs as soon as the request call returns. Any code that keeps a reference to
            ' the model past this point will see a disposed object.
            model.Dispose()
            ' These run after the request call whatever its outcome, because no result is checked
            ' here. The menus are reset only after the controls call.
            Call FreezeUnFreezeGenericControls(True)
            ' Through SelectUnSelectAllGenericPrivRows, this also clears the search row of
            ' dgrdSelectedGenericPolicy. Any filter typed there is gone after an update, and rows
            ' that the filter had hidden are reset too.
            Call ResetGenericMenus()

        End If

    End Sub
End Class
