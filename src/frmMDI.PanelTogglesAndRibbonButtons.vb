' Handles the main form's ribbon and menu clicks: one group of handlers shows or hides the docked
' tool panels, others open dialogs, switch views and themes, and ResetInterface rebuilds the
' layout. Each show/hide handler follows the same path. A checked button hides its host after
' raising mGeneral.closeFromViewFlag; otherwise the host may be forced to float in the PriroVel
' view, and is then shown and selected. Six of the panel handlers first stop unless the user
' passes the Dealer or Department check. State is shared through mGeneral, whose systemSettings,
' selected user and flags are read and written here. ResetInterface loads the layout file before
' it refreshes captions, syncs the ribbon buttons through CheckVisibilityControls, resets the view
' and saves the state.
Imports System.IO
Imports System.Reflection
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking

Partial Public Class frmMDI
    Inherits RadRibbonForm
    Implements IMessageFilter

#Region "Elements Events"

    ''' <summary>
    ''' Toggle for the pending credit loans panel, limited to dealer and department users; one click
    ''' either hides the host or shows it, never both.
    ''' </summary>
    Private Sub btnElementPendingCreditLoansShowHide_Click(sender As Object, e As System.EventArgs) Handles btnElementPendingCreditLoansShowHide.Click
        ' Both checks always run because And does not short-circuit; the handler exits only when
        ' the user fails both, so passing either the Dealer or the Department check is enough.
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        ' A checked button means the click hides the panel: the flag is raised, the host is hidden
        ' and the handler returns, so the PriroVel floating rule below only ever applies when
        ' showing.
        If btnElementPendingCreditLoansShowHide.IsChecked Then
            ' The flag is only ever set to True in this file; nothing here clears it.
            mGeneral.closeFromViewFlag = True
            pendingCreditLoansHost.Hide()
            Exit Sub
        End If

        ' In PriroVel the panel is forced to float every time it is shown. Without settings it
        ' reappears in its previous dock state.
        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then pendingCreditLoansHost.DockState = DockState.Floating
        End If

        ' Select follows Show so that the reopened panel is also the one that gets focus.
        pendingCreditLoansHost.Show()
        pendingCreditLoansHost.Select()
    End Sub

    ''' <summary>
    ''' Same user-type gate and hide/show toggle as the pending credit loans handler, applied to the
    ''' chatting host.
    ''' </summary>
    Private Sub btnElementChattingScreenShowHide_Click(sender As Object, e As System.EventArgs) Handles btnElementChattingScreenShowHide.Click
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        If btnElementChattingScreenShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            chattingHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then chattingHost.DockState = DockState.Floating
        End If

        chattingHost.Show()
        chattingHost.Select()
    End Sub

    ''' <summary>
    ''' Same gate and toggle, applied to the pending robo orders host.
    ''' </summary>
    Private Sub btnElementPendingRoboOrdersShowHide_Click(sender As Object, e As EventArgs) Handles btnElementPendingRoboOrdersShowHide.Click
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        If btnElementPendingRoboOrdersShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            pendingRoboOrdersHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then pendingRoboOrdersHost.DockState = DockState.Floating
        End If

        pendingRoboOrdersHost.Show()
        pendingRoboOrdersHost.Select()
    End Sub

    ''' <summary>
    ''' Reports panel toggle with the dealer/department gate; the floating rule and the
    ''' Show-then-Select order match the other panels.
    ''' </summary>
    Private Sub BtnElementReportsShowHide_Click(sender As Object, e As EventArgs) Handles btnElementReportsShowHide.Click
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        If btnElementReportsShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            reportsHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then reportsHost.DockState = DockState.Floating
        End If

        reportsHost.Show()

        reportsHost.Select()
    End Sub

    ''' <summary>
    ''' The mailbox handler and every handler down to navigator have no user-type gate, so any user
    ''' type can toggle these panels from the ribbon.
    ''' </summary>
    Private Sub BtnElementMailboxShowHide_Click(sender As Object, e As EventArgs) Handles btnElementMailboxShowHide.Click
        If btnElementMailboxShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            mailBoxHost.Hide()
            Exit Sub
        End If

        ' Unlike the gated handlers, this one and the ones below use a block If, but the rule is
        ' the same: floating is forced only when settings exist and the view is PriroVel.
        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                mailBoxHost.DockState = DockState.Floating
            End If
        End If

        mailBoxHost.Show()
        mailBoxHost.Select()
    End Sub

    ''' <summary>
    ''' Trade panel toggle, ungated, same hide/show pattern.
    ''' </summary>
    Private Sub BtnElementTradeShowHide_Click(sender As Object, e As EventArgs) Handles btnElementTradeShowHide.Click
        If btnElementTradeShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            tradeHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                tradeHost.DockState = DockState.Floating
            End If
        End If

        tradeHost.Show()
        tradeHost.Select()
    End Sub

    ''' <summary>
    ''' Alerts panel toggle, ungated.
    ''' </summary>
    Private Sub btnElementAlertsShowHide_Click(sender As Object, e As EventArgs) Handles btnElementAlertsShowHide.Click
        If btnElementAlertsShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            alertsHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                alertsHost.DockState = DockState.Floating
            End If
        End If

        alertsHost.Show()
        alertsHost.Select()
    End Sub

    ''' <summary>
    ''' Works on cashrequestsHost, which is distinct from pendingCashRequestsHost;
    ''' CheckVisibilityControls syncs both, each to its own button.
    ''' </summary>
    Private Sub btnElementCashRequestsShowHide_Click(sender As Object, e As EventArgs) Handles btnElementCashRequestsShowHide.Click
        If btnElementCashRequestsShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            cashrequestsHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                cashrequestsHost.DockState = DockState.Floating
            End If
        End If

        cashrequestsHost.Show()
        cashrequestsHost.Select()
    End Sub

    ''' <summary>
    ''' Works on creditLoansHost; the separate pendingCreditLoansHost has its own gated handler at
    ''' the top of this region.
    ''' </summary>
    Private Sub btnElementCreditLoansShowHide_Click(sender As Object, e As EventArgs) Handles btnElementCreditLoansShowHide.Click
        If btnElementCreditLoansShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            creditLoansHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                creditLoansHost.DockState = DockState.Floating
            End If
        End If

        creditLoansHost.Show()
        creditLoansHost.Select()
    End Sub

    ''' <summary>
    ''' Net trade panel toggle, ungated.
    ''' </summary>
    Private Sub BtnElementNetTradeShowHide_Click(sender As Object, e As EventArgs) Handles btnElementNetTradeShowHide.Click
        If btnElementNetTradeShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            netTradeHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                netTradeHost.DockState = DockState.Floating
            End If
        End If

        netTradeHost.Show()
        netTradeHost.Select()
    End Sub

    ''' <summary>
    ''' Entry orders panel toggle, ungated.
    ''' </summary>
    Private Sub btnElementEntryOrdersShowHide_Click(sender As Object, e As EventArgs) Handles btnElementEntryOrdersShowHide.Click
        If btnElementEntryOrdersShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            entryOrdersHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                entryOrdersHost.DockState = DockState.Floating
            End If
        End If

        entryOrdersHost.Show()
        entryOrdersHost.Select()
    End Sub

    ''' <summary>
    ''' History panel toggle, ungated.
    ''' </summary>
    Private Sub BtnElementHistoryShowHide_Click(sender As Object, e As EventArgs) Handles btnElementHistoryShowHide.Click
        If btnElementHistoryShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            historyHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                historyHost.DockState = DockState.Floating
            End If
        End If

        historyHost.Show()
        historyHost.Select()
    End Sub

    ''' <summary>
    ''' News panel toggle, ungated.
    ''' </summary>
    Private Sub BtnElementNewsShowHide_Click(sender As Object, e As EventArgs) Handles btnElementNewsShowHide.Click
        If btnElementNewsShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            newsHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                newsHost.DockState = DockState.Floating
            End If
        End If

        newsHost.Show()
        newsHost.Select()
    End Sub

    ''' <summary>
    ''' Unlike the other panels, market watch is never forced to float in PriroVel. It is shown in
    ''' its previous dock state in every view.
    ''' </summary>
    Private Sub BtnElementMarketWatchShowHide_Click(sender As Object, e As EventArgs) Handles btnElementMarketWatchShowHide.Click
        If btnElementMarketWatchShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            marketWatchHost.Hide()
            Exit Sub
        End If

        marketWatchHost.Show()
        marketWatchHost.Select()
    End Sub

    ''' <summary>
    ''' Navigator toggle, ungated; unlike market watch it does follow the PriroVel floating rule.
    ''' </summary>
    Private Sub BtnElementNavigatorShowHide_Click(sender As Object, e As EventArgs) Handles btnElementNavigatorShowHide.Click
        If btnElementNavigatorShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            navigatorHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                navigatorHost.DockState = DockState.Floating
            End If
        End If

        navigatorHost.Show()
        navigatorHost.Select()
    End Sub

    Private Sub BtnElementResetInterface_Click(sender As Object, e As EventArgs) Handles btnElementResetInterface.Click
        ' The ribbon button only delegates; ResetInterface is Public, so the same rebuild is
        ' reachable from outside this handler.
        ResetInterface()
    End Sub

    Private Sub btnElementSaveInterface_Click(sender As Object, e As System.EventArgs) Handles btnElementSaveInterface.Click
        ' Saving is left wholly to mGeneral; nothing on this form is refreshed or re-synced
        ' afterwards.
        mGeneral.SaveCurrentAsDefaultUI()
    End Sub

    ''' <summary>
    ''' Restores the default layout for the logged user type and then brings captions, ribbon
    ''' buttons, view, theme and saved state in line with it. The order matters, because each later
    ''' step reads what the layout load produced.
    ''' </summary>
    Public Sub ResetInterface()
        ' The dummy chart host is torn down before any layout is loaded, so it is gone even when
        ' the layout file is missing and the method returns early.
        mGeneral.DestroyDummyChartHost()

        ' Client and Office users share the clients default layout; Dealer and Department users
        ' share the dealers one. Any other user type loads no file and continues with the steps
        ' below on the current layout.
        If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Office Then
            If File.Exists(cLayoutsURLS.clientsDefaultInterfacePath) Then
                LoadUIStatus(cLayoutsURLS.clientsDefaultInterfacePath)
            Else
                ' A missing file shows an info message and returns, skipping every later step, so
                ' captions, ribbon buttons, view and saved state stay as they were.
                mGeneral.Message("Couldn't find the UI file.", "Reset Interface", MessageBoxButtons.OK, RadMessageIcon.Info)
                Exit Sub
            End If
        ElseIf mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
            ' Dealer and Department users load the dealers default layout, with the same
            ' missing-file handling as the client branch.
            If File.Exists(cLayoutsURLS.dealersDefaultInterfacePath) Then
                LoadUIStatus(cLayoutsURLS.dealersDefaultInterfacePath)
            Else
                mGeneral.Message("Couldn't find the UI file.", "Reset Interface", MessageBoxButtons.OK, RadMessageIcon.Info)
                Exit Sub
            End If
        End If

        ' Runs after the layout load, so for client and office users the dealer hosts are hidden
        ' and the cash delivery and credit loan UI are adjusted on top of whatever the file
        ' restored.
        If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Office Then
            mGeneral.HideDealerHosts()
            mGeneral.ManageLoggedUserCashDeliveryUI()
            mGeneral.ManageLoggedUserCreditLoanUI()
        End If

        ' The generic user policy is applied for every user type once the layout is in place.
        mGeneral.ConfigureSystemAccordingToLoggedGenericUserPolicy()

        ' Every panel caption is set again after the load; SetReportsText is the only caption
        ' setter given an argument, here 0.
        mGeneral.SetTradeText()
        mGeneral.SetLiveUsersText()
        mGeneral.SetReportsText(0)
        mGeneral.SetOrdersText()
        mGeneral.SetHistoryText()
        mGeneral.SetMWText()
        mGeneral.SetNavigatorText()
        mGeneral.SetOpenedSummaryText()
        mGeneral.SetNetTradeText()
        mGeneral.SetClosedSummaryText()
        mGeneral.SetPendingCashRequestsText()
        mGeneral.SetPendingCreditLoansText()
        mGeneral.SetChattingText()
        mGeneral.SetPendingRoboOrdersText()
        mGeneral.SetLiveTransactionsText()
        mGeneral.SetMarginCallText()
        mGeneral.SetAlertsText()
        mGeneral.SetNewsText()
        mGeneral.SetMailboxText()
        mGeneral.SetCashRequestsText()
        mGeneral.SetCreditLoansText()

        ' Syncs the ribbon toggles with the dock states just loaded; it has to run after the load
        ' to see them.
        CheckVisibilityControls()

        ' The stored view goes back to None, the same value the pro view button requests, before
        ' LoadLayoutMode runs.
        If mGeneral.systemSettings IsNot Nothing Then
            mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.None
        End If

        LoadLayoutMode()

        mGeneral.ApplyWindowsCaptionVisiblity()

        ' The current theme is reapplied from the stored value cast to Current_Theme_Enum, with
        ' False as the second argument, as in every theme call in this file.
        ProcessNewTheme(CType(mGeneral.systemSettings.vCurrentTheme, General.Current_Theme_Enum), False)

        ' The state is saved only after layout, view and theme are settled, so what is saved
        ' reflects all of them.
        SaveUIState("")

        ' Bolding the selected view comes last, after the view was reset to None above.
        mGeneral.BoldSelectedView()
    End Sub

    ''' <summary>
    ''' Checks each ribbon toggle whose host is not Hidden. Buttons are only ever set to True, never
    ''' cleared, so a button that is already checked stays checked even when its host is hidden.
    ''' </summary>
    Public Sub CheckVisibilityControls()
        If liveUsersHost.DockState <> DockState.Hidden Then
            btnElementLiveUsersShowHide.IsChecked = True
        End If

        If openedSummaryHost.DockState <> DockState.Hidden Then
            btnElementOpenedSummaryShowHide.IsChecked = True
        End If

        If closedSummaryHost.DockState <> DockState.Hidden Then
            btnElementClosedSummaryShowHide.IsChecked = True
        End If

        If transactionsLogHost.DockState <> DockState.Hidden Then
            btnElementTransactionsLogShowHide.IsChecked = True
        End If

        If marginCallHost.DockState <> DockState.Hidden Then
            btnElementMarginCallShowHide.IsChecked = True
        End If

        ' pendingCashRequestsHost and cashrequestsHost are separate hosts, each mapped to its own
        ' button.
        If pendingCashRequestsHost.DockState <> DockState.Hidden Then
            btnElementPendingCashRequestsShowHide.IsChecked = True
        End If

        If pendingCreditLoansHost.DockState <> DockState.Hidden Then
            btnElementPendingCreditLoansShowHide.IsChecked = True
        End If

        If chattingHost.DockState <> DockState.Hidden Then
            btnElementChattingScreenShowHide.IsChecked = True
        End If

        If pendingRoboOrdersHost.DockState <> DockState.Hidden Then
            btnElementPendingRoboOrdersShowHide.IsChecked = True
        End If

        If reportsHost.DockState <> DockState.Hidden Then
            btnElementReportsShowHide.IsChecked = True
        End If

        If mailBoxHost.DockState <> DockState.Hidden Then
            btnElementMailboxShowHide.IsChecked = True
        End If

        If tradeHost.DockState <> DockState.Hidden Then
            btnElementTradeShowHide.IsChecked = True
        End If

        If netTradeHost.DockState <> DockState.Hidden Then
            btnElementNetTradeShowHide.IsChecked = True
        End If

        If entryOrdersHost.DockState <> DockState.Hidden Then
            btnElementEntryOrdersShowHide.IsChecked = True
        End If

        If historyHost.DockState <> DockState.Hidden Then
            btnElementHistoryShowHide.IsChecked = True
        End If

        If newsHost.DockState <> DockState.Hidden Then
            btnElementNewsShowHide.IsChecked = True
        End If

        If marketWatchHost.DockState <> DockState.Hidden Then
            btnElementMarketWatchShowHide.IsChecked = True
        End If

        If navigatorHost.DockState <> DockState.Hidden Then
            btnElementNavigatorShowHide.IsChecked = True
        End If

        If alertsHost.DockState <> DockState.Hidden Then
            btnElementAlertsShowHide.IsChecked = True
        End If

        If cashrequestsHost.DockState <> DockState.Hidden Then
            btnElementCashRequestsShowHide.IsChecked = True
        End If

        If creditLoansHost.DockState <> DockState.Hidden Then
            btnElementCreditLoansShowHide.IsChecked = True
        End If

        ' The sound toggle is checked when IsMute is False; like the panel buttons, it is never
        ' unchecked here.
        If mGeneral.systemSettings.IsMute = False Then
            btnElementSound.IsChecked = True
        End If

        ' The heaven sound toggle follows HeavenModeEnabled under the same only-set-to-True rule.
        If mGeneral.systemSettings.HeavenModeEnabled Then
            btnElementHeavenSound.IsChecked = True
        End If
    End Sub

    Private Sub BtnElementExitSystem_Click(sender As Object, e As EventArgs) Handles btnElementExitSystem.Click
        ' Goes through the form's normal Close path, so the usual closing events run.
        Me.Close()
    End Sub

    Private Sub btnElementDealersPolicies_Click(sender As Object, e As System.EventArgs) Handles btnElementDealersPolicies.Click
        ' Any exception raised while opening the dealer policies form is logged with this method's
        ' name and message and is not rethrown.
        Try
            frmDealersPolicies.ShowForm(Me, 0L, 0L, False)
        Catch ex As Exception
            mGeneral.AddLog(String.Format("{0}: {1}", MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnElementClientsPolicies_Click(sender As Object, e As EventArgs) Handles btnElementClientsPolicies.Click
        ' Opens client policies with zero ids, no object argument, and CurrenciesPolicy as the
        ' policy to open with.
        frmClientsPolicies.ShowForm(Me, 0L, 0L, 0L, 0L, Nothing, General.ClientPoliciesEnum.CurrenciesPolicy)
    End Sub

    Private Sub BtnElementSymbolsManager_Click(sender As Object, e As EventArgs) Handles btnElementSymbolsManager.Click
        frmSymbolsManager.ShowForm()
    End Sub

    Private Sub btnElementeSouqManager_Click(sender As System.Object, e As System.EventArgs) Handles btnElementeSouqManager.Click
        FrmGaldaRixManager.ShowForm()
    End Sub

    Private Sub btnElementeSouq_Click(sender As System.Object, e As System.EventArgs) Handles btnElementeSouq.Click
        frmGaldaRix.ShowForm()
    End Sub

    Private Sub btnElementeDeposit_Click(sender As System.Object, e As System.EventArgs) Handles btnElementeDeposit.Click

        ' When the deposit URL is null or empty, the click does nothing.
        If Not String.IsNullOrEmpty(mGeneral.OnlineDepositURL) Then
            ' Removes exactly one trailing slash: "abc/" becomes "abc" and "abc//" becomes "abc/".
            ' IIf evaluates both branches, so Remove always runs; it cannot fail here because the
            ' URL is known to be non-empty.
            Dim url As String = IIf(mGeneral.OnlineDepositURL.EndsWith("/"), mGeneral.OnlineDepositURL.Remove(mGeneral.OnlineDepositURL.Length - 1, 1), mGeneral.OnlineDepositURL)
            Dim urlNavigate As String

            ' The user query is added only when a user is selected and its UserId is positive.
            If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.UserId > 0 Then
                ' Example: url "abc", username "u1" and account 7 give "abc?username=u1&id=7".
                ' The username is escaped for the query string; the account id is inserted as returned.
                urlNavigate = String.Format("{0}?username={1}&id={2}", url, Uri.EscapeDataString(mGeneral.GetUserUsername(mGeneral.vSelectedUser.UserId)), mGeneral.vSelectedUser.AccountId)
            Else
                ' With no selected user, or an id of zero or below, the trimmed base URL is used
                ' as it is.
                urlNavigate = url
            End If

            ' isExternalDeposit sends the URL to an external process; otherwise it opens in the
            ' in-app browser, titled with the Deposit resource string.
            If mGeneral.isExternalDeposit Then
                mGeneral.StartProcess(urlNavigate)
            Else
                frmBrowser.ShowForm(Me, urlNavigate, My.Resources.GeneralStrings.Deposit)
            End If
        End If
    End Sub

    Private Sub BtnElementManualNewPos_Click(sender As Object, e As EventArgs) Handles btnElementManualNewPos.Click
        ' UserId 0 is treated as "no user selected", so the user is asked to pick one and no form
        ' opens.
        If mGeneral.vSelectedUser.UserId = 0 Then
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
            Exit Sub
        End If

        Dim vCurrencyId As Long

        ' Membership in usersDictionary serves as the privilege check; a selected user who is not
        ' in it gets the no-privilege message instead.
        If mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
            ' The currency comes from the market watch grid's current row; with no current row,
            ' vCurrencyId keeps its default of 0.
            If FrmMarketWatch.dgrdSymbols.CurrentRow IsNot Nothing Then vCurrencyId = FrmMarketWatch.dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value

            ' The user id is passed as a string, together with the last selected user name and a
            ' New mode.
            frmManualNewPosition.ShowForm(CStr(mGeneral.vSelectedUser.UserId), vCurrencyId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, "")
        Else
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
        End If
    End Sub

    ''' <summary>
    ''' Closed summary toggle, gated to dealer and department users like the other summary and
    ''' pending panels.
    ''' </summary>
    Private Sub btnElementClosedSummaryShowHide_Click(sender As Object, e As EventArgs) Handles btnElementClosedSummaryShowHide.Click
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        If btnElementClosedSummaryShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            closedSummaryHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then closedSummaryHost.DockState = DockState.Floating
        End If

        closedSummaryHost.Show()
        closedSummaryHost.Select()
    End Sub

    ''' <summary>
    ''' Opened summary toggle, with the same gate and pattern.
    ''' </summary>
    Private Sub btnElementOpenedSummaryShowHide_Click(sender As Object, e As EventArgs) Handles btnElementOpenedSummaryShowHide.Click
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Exit Sub
        End If

        If btnElementOpenedSummaryShowHide.IsChecked Then
            mGeneral.closeFromViewFlag = True
            openedSummaryHost.Hide()
            Exit Sub
        End If

        If mGeneral.systemSettings IsNot Nothing Then
            If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then openedSummaryHost.DockState = DockState.Floating
        End If

        openedSummaryHost.Show()
        openedSummaryHost.Select()
    End Sub

    Private Sub lblNote_DoubleClick(sender As Object, e As EventArgs) Handles lblNote.DoubleClick
        mGeneral.ShowGeneralMessage(String.Empty)
    End Sub

    Private Sub BtnElementNewPosition_Click(sender As Object, e As EventArgs) Handles btnElementNewPosition.Click
        ' Opens a new market trade with Nothing for the new-or-close argument; the new entry order
        ' button passes _Entry there instead.
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 0L)
    End Sub

    Private Sub BtnElementAmountUnits_Click(sender As Object, e As EventArgs) Handles btnElementAmountUnits.Click
        frmAmountUnits.ShowForm()
    End Sub

    Private Sub BtnElementSound_Click(sender As Object, e As EventArgs) Handles btnElementSound.Click
        ' Sound on/off is delegated; the button's checked state is set from IsMute in
        ' CheckVisibilityControls.
        mGeneral.ChangeSoundStatus()
    End Sub

    Private Sub btnElementPriroVel_Click(sender As System.Object, e As EventArgs) Handles btnElementPriroVel.Click
        ' Requests the PriroVel view; every view button in this file passes False as the second
        ' argument.
        mGeneral.DoPriroVelProcess(General.PriroVelEnum.PriroVel, False)
    End Sub

    ''' <summary>
    ''' The PriroVel buy and sell buttons do what F1 and F2 do in that view.
    ''' </summary>
    Private Sub btnElementPriroVelBuyOrder_Click(sender As System.Object, e As EventArgs) Handles btnElementPriroVelBuyOrder.Click
        mGeneral.ShowPriroVelTradingForm(General.NewPosition_Enum.Buy, 0, 0)
    End Sub

    Private Sub btnElementPriroVelSellOrder_Click(sender As System.Object, e As EventArgs) Handles btnElementPriroVelSellOrder.Click
        mGeneral.ShowPriroVelTradingForm(General.NewPosition_Enum.Sell, 0, 0)
    End Sub

    Private Sub btnElementArkSilverView_Click(sender As System.Object, e As EventArgs) Handles btnElementArkSilverView.Click
        ' Requests the ArkSilverView view through the same DoPriroVelProcess call.
        mGeneral.DoPriroVelProcess(General.PriroVelEnum.ArkSilverView, False)
    End Sub

    ''' <summary>
    ''' The pro view is requested as PriroVelEnum.None, the same value ResetInterface stores.
    ''' </summary>
    Private Sub btnElementArkProView_Click(sender As System.Object, e As EventArgs) Handles btnElementArkProView.Click
        mGeneral.DoPriroVelProcess(General.PriroVelEnum.None, False)
    End Sub

    Private Sub lblFreeMarginValue_TextChanged(sender As Object, e As System.EventArgs) Handles lblFreeMarginValue.TextChanged
        ' Runs on every text change, so the status bar color always follows the free margin label.
        ColorBar()
    End Sub

    ''' <summary>
    ''' Colors the status bar from the free margin text. "150.25" gives blue, "0" or "-3" gives red,
    ''' and non-numeric text such as "N/A" leaves the color unchanged.
    ''' </summary>
    Public Sub ColorBar()
        If IsNumeric(lblFreeMarginValue.Text) Then
            If CDec(lblFreeMarginValue.Text) > 0 Then
                StatusBarMain.BackColor = SystemColors.Blue
            Else
                StatusBarMain.BackColor = SystemColors.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dark gives AliceBlue and every other theme gives black, applied to the same set of status
    ''' bar labels in both branches.
    ''' </summary>
    Public Sub ChangeStatusBarForeColor(theme As General.Current_Theme_Enum)
        Select Case theme
            Case General.Current_Theme_Enum.Dark
                lblBalanceValue.ForeColor = Color.AliceBlue
                lblBalanceDesc.ForeColor = Color.AliceBlue

                lblFundBalanceValue.ForeColor = Color.AliceBlue
                lblFundBalanceDesc.ForeColor = Color.AliceBlue

                lblPnlValue.ForeColor = Color.AliceBlue
                lblPnlDesc.ForeColor = Color.AliceBlue

                lblCreditValue.ForeColor = Color.AliceBlue
                lblCreditDesc.ForeColor = Color.AliceBlue

                lblEquityValue.ForeColor = Color.AliceBlue
                lblEquityDesc.ForeColor = Color.AliceBlue

                lblUsedMarginValue.ForeColor = Color.AliceBlue
                lblUsedMarginDesc.ForeColor = Color.AliceBlue

                lblFreeMarginValue.ForeColor = Color.AliceBlue
                lblFreeMarginDesc.ForeColor = Color.AliceBlue

                lblMarginLevelValue.ForeColor = Color.AliceBlue
                lblMarginLevelDesc.ForeColor = Color.AliceBlue

                lblTotalValuesValue.ForeColor = Color.AliceBlue
                lblTotalValuesDesc.ForeColor = Color.AliceBlue

                lblAssetsValueValue.ForeColor = Color.AliceBlue
                lblAssetsValueDesc.ForeColor = Color.AliceBlue

                lblGMTOffset.ForeColor = Color.AliceBlue

                lblNote.ForeColor = Color.AliceBlue

                lblServerTime.ForeColor = Color.AliceBlue

            Case Else
                lblBalanceValue.ForeColor = Color.Black
                lblBalanceDesc.ForeColor = Color.Black

                lblFundBalanceValue.ForeColor = Color.Black
                lblFundBalanceDesc.ForeColor = Color.Black

                lblPnlValue.ForeColor = Color.Black
                lblPnlDesc.ForeColor = Color.Black

                lblCreditValue.ForeColor = Color.Black
                lblCreditDesc.ForeColor = Color.Black

                lblEquityValue.ForeColor = Color.Black
                lblEquityDesc.ForeColor = Color.Black

                lblUsedMarginValue.ForeColor = Color.Black
                lblUsedMarginDesc.ForeColor = Color.Black

                lblFreeMarginValue.ForeColor = Color.Black
                lblFreeMarginDesc.ForeColor = Color.Black

                lblMarginLevelValue.ForeColor = Color.Black
                lblMarginLevelDesc.ForeColor = Color.Black

                lblTotalValuesValue.ForeColor = Color.Black
                lblTotalValuesDesc.ForeColor = Color.Black

                lblAssetsValueValue.ForeColor = Color.Black
                lblAssetsValueDesc.ForeColor = Color.Black

                lblGMTOffset.ForeColor = Color.Black

                lblNote.ForeColor = Color.Black

                lblServerTime.ForeColor = Color.Black
        End Select
    End Sub

    Private Sub MenuItemLightMode_Click(sender As Object, e As EventArgs) Handles MenuItemLightMode.Click
        ' Light and Fluent are chosen from here; the new theme is applied through ProcessNewTheme
        ' with False, as in ResetInterface.
        ProcessNewTheme(General.Current_Theme_Enum.Light, False)
    End Sub

    Private Sub MenuItemFluentMode_Click(sender As Object, e As EventArgs) Handles MenuItemFluentMode.Click
        ProcessNewTheme(General.Current_Theme_Enum.Fluent, False)
    End Sub

    ''' <summary>
    ''' Checks exactly one of the six theme menu items and unchecks the other five. A theme value
    ''' outside these six cases leaves every item as it was.
    ''' </summary>
    Public Sub CheckUnCheckThemesItems(itemTheme As General.Current_Theme_Enum)
        Select Case itemTheme

            Case General.Current_Theme_Enum.Dark
                MenuItemLightMode.IsChecked = False
                MenuItemDarkMode.IsChecked = True
                MenuItemBlueMode.IsChecked = False
                MenuItemSilverMode.IsChecked = False
                MenuItemBlackMode.IsChecked = False
                MenuItemFluentMode.IsChecked = False

            Case General.Current_Theme_Enum.Light
                MenuItemLightMode.IsChecked = True
                MenuItemDarkMode.IsChecked = False
                MenuItemBlueMode.IsChecked = False
                MenuItemSilverMode.IsChecked = False
                MenuItemBlackMode.IsChecked = False
                MenuItemFluentMode.IsChecked = False

            Case General.Current_Theme_Enum.Blue
                MenuItemLightMode.IsChecked = False
                MenuItemDarkMode.IsChecked = False
                MenuItemBlueMode.IsChecked = True
                MenuItemSilverMode.IsChecked = False
                MenuItemBlackMode.IsChecked = False
                MenuItemFluentMode.IsChecked = False

            Case General.Current_Theme_Enum.Silver
                MenuItemLightMode.IsChecked = False
                MenuItemDarkMode.IsChecked = False
                MenuItemBlueMode.IsChecked = False
                MenuItemSilverMode.IsChecked = True
                MenuItemBlackMode.IsChecked = False
                MenuItemFluentMode.IsChecked = False

            Case General.Current_Theme_Enum.Black
                MenuItemLightMode.IsChecked = False
                MenuItemDarkMode.IsChecked = False
                MenuItemBlueMode.IsChecked = False
                MenuItemSilverMode.IsChecked = False
                MenuItemBlackMode.IsChecked = True
                MenuItemFluentMode.IsChecked = False

            Case General.Current_Theme_Enum.Fluent
                MenuItemLightMode.IsChecked = False
                MenuItemDarkMode.IsChecked = False
                MenuItemBlueMode.IsChecked = False
                MenuItemSilverMode.IsChecked = False
                MenuItemBlackMode.IsChecked = False
                MenuItemFluentMode.IsChecked = True

        End Select
    End Sub
    Private Sub btnElementHeavenSound_Click(sender As Object, e As EventArgs) Handles btnElementHeavenSound.Click
        ' Heaven sound on/off is delegated; its button state follows HeavenModeEnabled in
        ' CheckVisibilityControls.
        mGeneral.ChangeHeavenStatus()
    End Sub


    ''' <summary>
    ''' Gives mGeneral two new SoundPlayer instances, replacing any players it already held.
    ''' </summary>
    Public Sub InitializePlayers()
        mGeneral.heavenPlayer = New System.Media.SoundPlayer()
        mGeneral.generalSoundsPlayer = New System.Media.SoundPlayer()
    End Sub

    Private Sub btnElementNewEntryOrder_Click(sender As Object, e As EventArgs) Handles btnElementNewEntryOrder.Click
        ' Same call as the new position button, except that _Entry is passed as the new-or-close
        ' argument.
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", General.NewOrClose_Enum._Entry, 0L)
    End Sub

    Private Sub RadMenuItemFinancialStandingHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemFinancialStandingHistory.Click
        frmFinancialStandingsHistoryReport.ShowForm(Me)
    End Sub

    Private Sub RadMenuItemDetailedFinancialStanding_Click(sender As Object, e As EventArgs) Handles RadMenuItemDetailedFinancialStanding.Click
        ' The shared flag is set before the form is shown; the detailed and net menu items differ
        ' only in this value.
        mGeneral.IsNetFinancialStanding = False
        frmFinancialStandingsReport.ShowForm(Me)
    End Sub

    Private Sub RadMenuItemNetFinancialStanding_Click(sender As Object, e As EventArgs) Handles RadMenuItemNetFinancialStanding.Click
        ' Net mode: the same report form, opened with the shared flag set to True.
        mGeneral.IsNetFinancialStanding = True
        frmFinancialStandingsReport.ShowForm(Me)
    End Sub

    Private Sub RadMenuItemUsersDetailsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemUsersDetailsReport.Click
        frmUsersDetailsReport.ShowForm(Me)
    End Sub

    Private Sub RadMenuItemMoneyTransactionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemMoneyTransactionsReport.Click
        frmMoneyTransactionsReport.ShowForm(Me)
    End Sub

    Private Sub RadMenuItemCashRequestsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemCashRequestsReport.Click
        frmCashRequestsReport.ShowForm(Me)
    End Sub

#End Region

End Class
