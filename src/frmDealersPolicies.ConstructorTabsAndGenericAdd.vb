' The partial form class controls which dealer policy tabs are shown and handles the
' generic-policy tab's grid, Add and Cancel buttons. The Show methods check the logged-in dealer's
' policy in mGeneral before making a tab visible. The Hide methods collapse a tab and move the
' selection to the other tab if that tab is visible. Double-clicking a grid row looks the policy
' up by id in mGeneral.dealerGenericPoliciesDicc and loads it into the editor. The Add button
' builds a DealerGenericPolicyModel from the privilege lookups and text fields, sends it through
' mServer, disposes it, then freezes the controls and resets the menus.
Imports Telerik.WinControls.UI

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' InitializeComponent must run first because it creates every control the other methods touch.
    ''' AllowAero is set after it, so this value wins over anything the designer code assigns to the
    ''' same property.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AllowAero = False

    End Sub

    ''' <summary>
    ''' Collapses the generic tab's header item. Selection moves to the currency tab only when that
    ''' tab is visible. If both tabs end up collapsed, SelectedTab is left unchanged.
    ''' </summary>
    Sub HideGenericTab()

        ' Collapsed takes the header out of layout, so the remaining tab header takes its place
        ' rather than leaving a gap.
        Me.TabDealerGenericPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

        ' Checking visibility first avoids selecting a tab that is itself collapsed, for example
        ' when the dealer lacks currency permissions and ShowCurrenciesTab returned early.
        If Me.TabDealerCurrenciesPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible Then

            Me.TabbedFormControl.SelectedTab = TabDealerCurrenciesPolicies

        End If

    End Sub

    ''' <summary>
    ''' Makes the generic tab visible unless the logged dealer's policy grants neither create nor
    ''' update/delete rights on client generic policies. Either right on its own is enough. When no
    ''' logged policy is loaded, the check is skipped and the tab is shown. The selected tab is not
    ''' changed here.
    ''' </summary>
    Sub ShowGenericTab()

        ' AndAlso short-circuits, so the permission properties are read only when
        ' loggedDealerGenericPolicy is not Nothing. Example: create False and update/delete True
        ' makes the whole condition False, so the tab is shown.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanCreateClientGenericPolicy AndAlso Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then

            Exit Sub

        End If

        ' Reached either when a permission allows it or when there is no logged policy at all.
        Me.TabDealerGenericPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible

    End Sub

    ''' <summary>
    ''' Mirror of HideGenericTab for the currency tab: it collapses the currency header and moves
    ''' selection to the generic tab only if that tab is visible.
    ''' </summary>
    Sub HideCurrenciesTab()

        Me.TabDealerCurrenciesPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

        ' If the generic tab is collapsed too, no tab is reselected and the current selection
        ' stays as it was.
        If Me.TabDealerGenericPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible Then

            Me.TabbedFormControl.SelectedTab = TabDealerGenericPolicies

        End If

    End Sub

    ''' <summary>
    ''' Same gate as ShowGenericTab, but it tests the client currency policy create and
    ''' update/delete rights. The tab stays hidden only when a logged policy exists and both rights
    ''' are False.
    ''' </summary>
    Sub ShowCurrenciesTab()

        ' Both Not tests must hold for the early exit, so one granted right is enough to show the
        ' tab.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy AndAlso Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then

            Exit Sub

        End If

        ' Only sets visibility; it does not select the tab, so the user stays on whatever tab was
        ' active.
        Me.TabDealerCurrenciesPolicies.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible

    End Sub

    ''' <summary>
    ''' Loads the double-clicked row's policy into the editing controls via
    ''' FillSelectedGenericPolicy. The policy comes from the shared dictionary, not from the grid
    ''' cells, so the editor shows the stored object even if the grid displays formatted values.
    ''' </summary>
    Private Sub dgrdDealerGenericPolicies_CellDoubleClick(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdDealerGenericPolicies.CellDoubleClick
        ' Header and other non-data rows report a RowIndex of -1, so double-clicks on them are
        ' ignored.
        If e.RowIndex > -1 Then
            ' Stays Nothing when the id is not in the dictionary, which makes the fill step below
            ' a no-op.
            Dim genericpolicy As DealerGenericPolicy = Nothing

            ' The PolicyId cell is converted with CLng and used as the dictionary key. Checking
            ' ContainsKey before calling Item avoids the exception Item raises for a missing key.
            ' A cell value that CLng cannot convert would still throw here.
            If mGeneral.dealerGenericPoliciesDicc.ContainsKey(CLng(dgrdDealerGenericPolicies.Rows(e.RowIndex).Cells(PoliciesColumns.PolicyId).Value)) Then
                ' The id is converted a second time with the same expression, so both lookups use
                ' the same Long key.
                genericpolicy = mGeneral.dealerGenericPoliciesDicc.Item(CLng(dgrdDealerGenericPolicies.Rows(e.RowIndex).Cells(PoliciesColumns.PolicyId).Value))
            End If

            ' A policy missing from the dictionary leaves the editor untouched and shows no
            ' message to the user.
            If genericpolicy IsNot Nothing Then
                FillSelectedGenericPolicy(genericpolicy)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel simply closes the form; unsaved edits in the generic controls are discarded without a
    ''' prompt.
    ''' </summary>
    Private Sub btnGenericCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenericCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates a new dealer generic policy from the current editor state. The request is sent and
    ''' the model disposed before the controls are frozen and the menus reset, so the form is locked
    ''' while the server handles the request.
    ''' </summary>
    Private Sub btnGenericAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenericAdd.Click
        ' Each privilege is read by a string key through GetGenericPrivilegeValueByID, with False
        ' passed as the second argument. Most keys are the property name with a lowercase first
        ' letter. The exceptions are that CloseCommissionValue, OpenCommissionType and
        ' OpenedCommissionValue use keys without a "can" prefix, and
        ' canUpdateIntraDayCommissionValue reads the key "intradayCommissionValue". When adding a
        ' privilege, both the property and its key must be added. GmtOffset is taken from the
        ' drop-down's SelectedValue as a string, and the name and slide-news text come straight
        ' from their text boxes without trimming or validation here.
        Dim policy = New DealerGenericPolicyModel() With {.CanAdjustment = GetGenericPrivilegeValueByID("canAdjustment", False), _
                                                          .CanControlPercentage1 = GetGenericPrivilegeValueByID("canControlPercentage1", False), _
                                                          .CanControlPercentage2 = GetGenericPrivilegeValueByID("canControlPercentage2", False), _
                                                          .CanControlPercentage3 = GetGenericPrivilegeValueByID("canControlPercentage3", False), _
                                                          .CanControlPercentage4 = GetGenericPrivilegeValueByID("canControlPercentage4", False), _
                                                          .CanCreateClient = GetGenericPrivilegeValueByID("canCreateClient", False), _
                                                          .CanCreateRoboDealerPolicy = GetGenericPrivilegeValueByID("canCreateRoboDealerPolicy", False), _
                                                          .CanCreateAccountMirroringPolicy = GetGenericPrivilegeValueByID("canCreateAccountMirroringPolicy", False), _
                                                          .CanCreateAgentCommissionPolicy = GetGenericPrivilegeValueByID("canCreateAgentCommissionPolicy", False), _
                                                          .CanCreateClientCurrencyPolicy = GetGenericPrivilegeValueByID("canCreateClientCurrencyPolicy", False), _
                                                          .CanCreateClientGenericPolicy = GetGenericPrivilegeValueByID("canCreateClientGenericPolicy", False), _
                                                          .CanCreateDealer = GetGenericPrivilegeValueByID("canCreateDealer", False), _
                                                          .CanCreateDealerCurrencyPolicy = GetGenericPrivilegeValueByID("canCreateDealerCurrencyPolicy", False), _
                                                          .CanCreateDealerGenericPolicy = GetGenericPrivilegeValueByID("canCreateDealerGenericPolicy", False), _
                                                          .CanCreditIn = GetGenericPrivilegeValueByID("canCreditIn", False), _
                                                          .CanCreditOut = GetGenericPrivilegeValueByID("canCreditOut", False), _
                                                          .CanDeposit = GetGenericPrivilegeValueByID("canDeposit", False), _
                                                          .CanDisconnectClient = GetGenericPrivilegeValueByID("canDisconnectClient", False), _
                                                          .CanDisconnectDealer = GetGenericPrivilegeValueByID("canDisconnectDealer", False), _
                                                          .CanManageCurrencySetting = GetGenericPrivilegeValueByID("canManageCurrencySetting", False), _
                                                          .CanDoSettlement = GetGenericPrivilegeValueByID("canDoSettlement", False), _
                                                          .CanControlSoukItems = GetGenericPrivilegeValueByID("canControlSoukItems", False), _
                                                          .CanControlBranches = GetGenericPrivilegeValueByID("canControlBranches", False), _
                                                          .CanManagePosition = GetGenericPrivilegeValueByID("canManagePosition", False), _
                                                          .CanOpenCloseMannualPosition = GetGenericPrivilegeValueByID("canOpenCloseMannualPosition", False), _
                                                          .CanOpenCloseMarketPosition = GetGenericPrivilegeValueByID("canOpenCloseMarketPosition", False), _
                                                          .CanOpenEntryOrder = GetGenericPrivilegeValueByID("canOpenEntryOrder", False), _
                                                          .CanSeeClientNames = GetGenericPrivilegeValueByID("canSeeClientNames", False), _
                                                          .CanSeeFloatingScreen = GetGenericPrivilegeValueByID("canSeeFloatingScreen", False), _
                                                          .CanSeeManualHandlingScreen = GetGenericPrivilegeValueByID("canSeeManualHandlingScreen", False), _
                                                          .CanSeeOnlineSessionScreen = GetGenericPrivilegeValueByID("canSeeOnlineSessionScreen", False), _
                                                          .CanSeeReportTransactionsLog = GetGenericPrivilegeValueByID("canSeeReportTransactionsLog", False), _
                                                          .CanSeeReportUserDetails = GetGenericPrivilegeValueByID("canSeeReportUserDetails", False), _
                                                          .CanSeeReportMoneyTransactions = GetGenericPrivilegeValueByID("canSeeReportMoneyTransactions", False), _
                                                          .CanSeeReportOpenPositions = GetGenericPrivilegeValueByID("canSeeReportOpenPositions", False), _
                                                          .CanSeeReportOpenHistory = GetGenericPrivilegeValueByID("canSeeReportOpenHistory", False), _
                                                          .CanSeeReportCloseHistory = GetGenericPrivilegeValueByID("canSeeReportCloseHistory", False), _
                                                          .CanSeeReportOrders = GetGenericPrivilegeValueByID("canSeeReportOrders", False), _
                                                          .CanSeeReportFinancialStandings = GetGenericPrivilegeValueByID("canSeeReportFinancialStandings", False), _
                                                          .CanSeeReportLoginHistory = GetGenericPrivilegeValueByID("canSeeReportLoginHistory", False), _
                                                          .CanSeeReportOpenRoboOrders = GetGenericPrivilegeValueByID("canSeeReportOpenRoboOrders", False), _
                                                          .CanSeeReportCloseRoboOrders = GetGenericPrivilegeValueByID("canSeeReportCloseRoboOrders", False), _
                                                          .CanSeeSettledScreen = GetGenericPrivilegeValueByID("canSeeSettledScreen", False), _
                                                          .CanSeeTransactionLogScreen = GetGenericPrivilegeValueByID("canSeeTransactionLogScreen", False), _
                                                          .CanSeeMarginCallScreen = GetGenericPrivilegeValueByID("canSeeMarginCallScreen", False), _
                                                          .CanSeeReportCreditLoans = GetGenericPrivilegeValueByID("canSeeReportCreditLoans", False), _
                                                          .CanChangeCreditLoanStatus = GetGenericPrivilegeValueByID("canChangeCreditLoanStatus", False), _
                                                          .CanSeeReportCashRequest = GetGenericPrivilegeValueByID("canSeeReportCashRequest", False), _
                                                          .CanChangeCashDeliveryStatus = GetGenericPrivilegeValueByID("canChangeCashDeliveryStatus", False), _
                                                          .CanSeeReportJournal = GetGenericPrivilegeValueByID("canSeeReportJournal", False), _
                                                          .CanShowHideHistoryTransactions = GetGenericPrivilegeValueByID("canShowHideHistoryTransactions", False), _
                                                          .CanTransferClients = GetGenericPrivilegeValueByID("canTransferClients", False), _
                                                          .CanUpdateClient = GetGenericPrivilegeValueByID("canUpdateClient", False), _
                                                          .CanDeleteClient = GetGenericPrivilegeValueByID("canDeleteClient", False), _
                                                          .CanUpdateDeleteRoboDealerPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteRoboDealerPolicy", False), _
                                                          .CanUpdateDeleteAccountMirroringPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteAccountMirroringPolicy", False), _
                                                          .CanUpdateDeleteAgentCommissionPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteAgentCommissionPolicy", False), _
                                                          .CanUpdateDeleteClientCurrencyPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteClientCurrencyPolicy", False), _
                                                          .CanUpdateDeleteClientGenericPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteClientGenericPolicy", False), _
                                                          .CanUpdateDeleteDealer = GetGenericPrivilegeValueByID("canUpdateDeleteDealer", False), _
                                                          .CanUpdateDeleteDealerCurrencyPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteDealerCurrencyPolicy", False), _
                                                          .CanUpdateDeleteDealerGenericPolicy = GetGenericPrivilegeValueByID("canUpdateDeleteDealerGenericPolicy", False), _
                                                          .CanUpdateDeleteEntryOrder = GetGenericPrivilegeValueByID("canUpdateDeleteEntryOrder", False), _
                                                          .CanUpdateDeleteMoneyTransaction = GetGenericPrivilegeValueByID("canUpdateDeleteMoneyTransaction", False), _
                                                          .CanUpdateDeletePosition = GetGenericPrivilegeValueByID("canUpdateDeletePosition", False), _
                                                          .CanWithdraw = GetGenericPrivilegeValueByID("canWithdraw", False), _
                                                          .CanUpdateVisible = GetGenericPrivilegeValueByID("canUpdateVisible", False), _
                                                          .CanUpdateBuyOnly = GetGenericPrivilegeValueByID("canUpdateBuyOnly", False), _
                                                          .CanUpdateSellOnly = GetGenericPrivilegeValueByID("canUpdateSellOnly", False), _
                                                          .CanUpdateCloseCommissionType = GetGenericPrivilegeValueByID("canUpdateCloseCommissionType", False), _
                                                          .CanUpdateIntradayCommissionType = GetGenericPrivilegeValueByID("canUpdateIntradayCommissionType", False), _
                                                          .CanUpdateLimitOffsetType = GetGenericPrivilegeValueByID("canUpdateLimitOffsetType", False), _
                                                          .CanUpdateStopOffsetType = GetGenericPrivilegeValueByID("canUpdateStopOffsetType", False), _
                                                          .CanUpdatePercentage = GetGenericPrivilegeValueByID("canUpdatePercentage", False), _
                                                          .CloseCommissionValue = GetGenericPrivilegeValueByID("closeCommissionValue", False), _
                                                          .canUpdateIntraDayCommissionValue = GetGenericPrivilegeValueByID("intradayCommissionValue", False), _
                                                          .OpenCommissionType = GetGenericPrivilegeValueByID("openCommissionType", False), _
                                                          .OpenedCommissionValue = GetGenericPrivilegeValueByID("openedCommissionValue", False), _
                                                          .CanUpdateAutoOrder = GetGenericPrivilegeValueByID("canUpdateAutoOrder", False), _
                                                          .CanUpdateAutoMarket = GetGenericPrivilegeValueByID("canUpdateAutoMarket", False), _
                                                          .CanUpdateLimitOffset = GetGenericPrivilegeValueByID("canUpdateLimitOffset", False), _
                                                          .CanUpdateMaxDeals = GetGenericPrivilegeValueByID("canUpdateMaxDeals", False), _
                                                          .CanUpdateMaxQuantity = GetGenericPrivilegeValueByID("canUpdateMaxQuantity", False), _
                                                          .CanUpdateMaxValue = GetGenericPrivilegeValueByID("canUpdateMaxValue", False), _
                                                          .CanUpdateMinDeals = GetGenericPrivilegeValueByID("canUpdateMinDeals", False), _
                                                          .CanUpdateRequiredMarginType = GetGenericPrivilegeValueByID("canUpdateRequiredMarginType", False), _
                                                          .CanUpdateRequiredMarginValue = GetGenericPrivilegeValueByID("canUpdateRequiredMarginValue", False), _
                                                          .CanUpdateSpreadValue = GetGenericPrivilegeValueByID("canUpdateSpreadValue", False), _
                                                          .CanUpdateSpreadBalance = GetGenericPrivilegeValueByID("canUpdateSpreadBalance", False), _
                                                          .CanUpdateSpreadType = GetGenericPrivilegeValueByID("canUpdateSpreadType", False), _
                                                          .CanUpdateStopOffset = GetGenericPrivilegeValueByID("canUpdateStopOffset", False), _
                                                          .CanRestartServices = GetGenericPrivilegeValueByID("canRestartServices", False), _
                                                          .CanAssignRoboPolicy = GetGenericPrivilegeValueByID("canAssignRoboPolicy", False), _
                                                          .CanAssignAccountMirroringPolicy = GetGenericPrivilegeValueByID("canAssignAccountMirroringPolicy", False), _
                                                          .CanAssignAgentCommissionPolicy = GetGenericPrivilegeValueByID("canAssignAgentCommissionPolicy", False), _
                                                          .CanCreateOffice = GetGenericPrivilegeValueByID("canCreateOffice", False), _
                                                          .CanCreateUpdateDemo = GetGenericPrivilegeValueByID("canCreateUpdateDemo", False), _
                                                          .CanCreateUpdateMultisession = GetGenericPrivilegeValueByID("canCreateUpdateMultisession", False), _
                                                          .CanUpdateClientPriceExecution = GetGenericPrivilegeValueByID("canUpdateClientPriceExecution", False), _
                                                          .CanCreateManualPositionOutsideHighLow = GetGenericPrivilegeValueByID("canCreateManualPositionOutsideHighLow", False), _
                                                          .CanControlServerSettings = GetGenericPrivilegeValueByID("canControlServerSettings", False), _
                                                          .CanUpdateCanTransferMoney = GetGenericPrivilegeValueByID("canUpdateCanTransferMoney", False), _
                                                          .CanUpdateAllFields = GetGenericPrivilegeValueByID("canUpdateAllFields", False), _
                                                          .GmtOffset = CStr(DropDownGMTOffset.SelectedValue), _
                                                          .PolicyName = txtGenericPolicyName.Text, .SlideNews = txtSlideNews.Text}

        ' The model is handed to the server layer together with this form. No result is checked
        ' here, so success or failure is not handled in this method.
        mServer.RequestCreateDealerGenericPolicy(policy, Me)

        ' The model is disposed as soon as the request call returns, so nothing may use it after
        ' that point. Anything the request needs later must be taken from it during the call.
        policy.Dispose()

        ' disabled all controls
        Me.FreezeUnFreezeGenericControls(True)

        ' reset all menus
        Me.ResetGenericMenus()


    End Sub


    ''' <summary>
    ''' Empties only the policy name and slide-news text boxes. Privilege values and the GMT
    ''' drop-down keep their current values.
    ''' </summary>
    Private Sub ClearGenericControls()
        txtGenericPolicyName.Text = String.Empty
        txtSlideNews.Text = String.Empty

    End Sub

End Class
