' Switches the main window between three layouts (None, PriroVel and ArkSilverView) and applies
' broker and user-type rules to grid columns, summary totals and buttons. DoPriroVelProcess
' records the requested view in systemSettings.PriroVelType, removes any placeholder chart host
' left by an earlier silver layout, and builds the target layout. It then runs a common tail that
' reloads the layout mode, caption visibility and the view toggle buttons through
' BoldSelectedView. DummyChartHost is shared state: only the silver branch creates it, and
' DestroyDummyChartHost releases it. ConfigureBrokerSettings relies on MustHideTotalCommissions,
' while IsDownloadFileExist and AutoSizeColumns stand apart as helpers.
Imports System.IO
Imports System.Net
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking

Partial Module mGeneral

    'prirovel definition

    Public Sub DoPriroVelProcess(ByVal viewType As General.PriroVelEnum, ByVal isInitialize As Boolean)
        ' With no settings loaded there is no recorded view to compare or update, so nothing
        ' changes.
        If systemSettings Is Nothing Then Return

        ' The previous view is read before it is overwritten below, so the branches can tell which
        ' layout is being left; for example, going from None to PriroVel with a state file present
        ' saves the current layout first.
        Dim lastAppliedPriroVel As General.PriroVelEnum = systemSettings.PriroVelType

        ' Choosing the view that is already applied is refused with a message, unless isInitialize
        ' is set, which lets startup apply the stored view even though it matches the current
        ' value.
        If (lastAppliedPriroVel = viewType) And Not isInitialize Then
            ShowGeneralMessage("Selected view is already applied.")
            Return
        End If

        ' The new value is stored before any layout work so that BoldSelectedView, run at the end,
        ' checks the matching toggle.
        systemSettings.PriroVelType = viewType
        ' The placeholder host is removed on every call, including a switch into the silver view,
        ' whose branch then creates a fresh one.
        DestroyDummyChartHost()

        If viewType = General.PriroVelEnum.PriroVel Then

            ' The dock manager stays hidden while charts are closed and the tool hosts below are
            ' hidden, and it is shown again afterwards.
            frmMDI.DockManager.Visible = False

            frmMDI.CloseAllCharts()

            ' The layout is saved only when the view being left is None and a state file already
            ' exists, so leaving PriroVel or silver never overwrites the stored None layout.
            If (File.Exists(frmMDI.StatePath)) And (lastAppliedPriroVel = General.PriroVelEnum.None) Then
                frmMDI.SaveUIState("")
            End If

            ' marketWatchHost is not in this list, so it keeps whatever state it had.
            frmMDI.closedSummaryHost.Hide()
            frmMDI.openedSummaryHost.Hide()
            frmMDI.liveUsersHost.Hide()

            frmMDI.transactionsLogHost.Hide()
            frmMDI.marginCallHost.Hide()
            frmMDI.pendingCashRequestsHost.Hide()
            frmMDI.pendingCreditLoansHost.Hide()
            frmMDI.chattingHost.Hide()
            frmMDI.pendingRoboOrdersHost.Hide()
            frmMDI.reportsHost.Hide()

            frmMDI.navigatorHost.Hide()
            frmMDI.mailBoxHost.Hide()

            frmMDI.historyHost.Hide()
            frmMDI.tradeHost.Hide()
            frmMDI.netTradeHost.Hide()

            frmMDI.entryOrdersHost.Hide()
            frmMDI.newsHost.Hide()
            frmMDI.alertsHost.Hide()
            frmMDI.cashrequestsHost.Hide()
            frmMDI.creditLoansHost.Hide()

            frmMDI.DockManager.Visible = True

            ' The buy and sell buttons are shown when no dealer policy is loaded or when the
            ' policy allows opening and closing market positions, and they are collapsed only when
            ' a loaded policy denies it.
            If loggedDealerGenericPolicy IsNot Nothing Then
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then
                    frmMDI.btnElementPriroVelBuyOrder.Visibility = ElementVisibility.Collapsed
                    frmMDI.btnElementPriroVelSellOrder.Visibility = ElementVisibility.Collapsed
                Else
                    frmMDI.btnElementPriroVelBuyOrder.Visibility = ElementVisibility.Visible
                    frmMDI.btnElementPriroVelSellOrder.Visibility = ElementVisibility.Visible
                End If
            Else
                frmMDI.btnElementPriroVelBuyOrder.Visibility = ElementVisibility.Visible
                frmMDI.btnElementPriroVelSellOrder.Visibility = ElementVisibility.Visible
            End If

        ElseIf viewType = General.PriroVelEnum.ArkSilverView Then
            ' The steps here mirror the PriroVel branch: the dock is hidden, charts are closed and
            ' the None layout is saved under the same condition before the fixed silver layout is
            ' built.
            frmMDI.DockManager.Visible = False

            frmMDI.CloseAllCharts()

            ' This uses the same rule as the PriroVel branch: only a layout left from view None is
            ' written to the state file.
            If (File.Exists(frmMDI.StatePath)) And (lastAppliedPriroVel = General.PriroVelEnum.None) Then
                frmMDI.SaveUIState("")
            End If

            frmMDI.ProcessNewTheme(General.Current_Theme_Enum.Fluent, True)

            ' A chart form with a blank title, docked at the top, serves as the anchor that the
            ' other hosts dock around. It is locked to Docked, its tab is collapsed, and its width
            ' is capped at half the working area; a 1920-pixel-wide working area gives a maximum
            ' of 960.
            DummyChartHost = frmMDI.DockManager.DockControl(New frmChart() With {.Text = " "}, DockPosition.Top)
            DummyChartHost.AllowedDockState = AllowedDockState.Docked
            DummyChartHost.TabStripItem.Visibility = ElementVisibility.Collapsed
            DummyChartHost.TabStrip.SizeInfo.MaximumSize = New Size(CInt(My.Computer.Screen.WorkingArea.Width / 2), My.Computer.Screen.WorkingArea.Height)

            ' The navigator goes left of the anchor, with market watch above the navigator. The
            ' mailbox goes below the anchor, and the remaining hosts share the mailbox's area
            ' through Fill.
            frmMDI.navigatorHost.DockTo(DummyChartHost, DockPosition.Left)
            frmMDI.marketWatchHost.DockTo(frmMDI.navigatorHost, DockPosition.Top)

            frmMDI.mailBoxHost.DockTo(DummyChartHost, DockPosition.Bottom)
            frmMDI.alertsHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            frmMDI.cashrequestsHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            frmMDI.creditLoansHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            frmMDI.newsHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            ' Only Dealer and Department users get these extra hosts docked into the mailbox area.
            If loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department Then
                frmMDI.transactionsLogHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.marginCallHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.pendingCashRequestsHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.pendingCreditLoansHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.chattingHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.pendingRoboOrdersHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)

                frmMDI.liveUsersHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.closedSummaryHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.openedSummaryHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
                frmMDI.reportsHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            End If

            frmMDI.historyHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            frmMDI.entryOrdersHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)

            frmMDI.netTradeHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)
            frmMDI.tradeHost.DockTo(frmMDI.mailBoxHost, DockPosition.Fill)

            ' These three toggles are checked to match the navigator, market watch and mailbox
            ' that were just docked.
            frmMDI.btnElementNavigatorShowHide.IsChecked = True
            frmMDI.btnElementMarketWatchShowHide.IsChecked = True
            frmMDI.btnElementMailboxShowHide.IsChecked = True

            ' Each docked host is then hidden when its toggle is unchecked or the toggle is not
            ' Visible. The silver layout therefore keeps the user's toggle choices and leaves out
            ' windows whose toggle is not shown.
            If Not (frmMDI.btnElementNewsShowHide.IsChecked) Or (frmMDI.btnElementNewsShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.newsHost.Hide()
            If Not frmMDI.btnElementTransactionsLogShowHide.IsChecked Or (frmMDI.btnElementTransactionsLogShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.transactionsLogHost.Hide()
            If Not frmMDI.btnElementMarginCallShowHide.IsChecked Or (frmMDI.btnElementMarginCallShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.marginCallHost.Hide()
            If Not frmMDI.btnElementPendingCashRequestsShowHide.IsChecked Or (frmMDI.btnElementPendingCashRequestsShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.pendingCashRequestsHost.Hide()
            If Not frmMDI.btnElementPendingCreditLoansShowHide.IsChecked Or (frmMDI.btnElementPendingCreditLoansShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.pendingCreditLoansHost.Hide()
            If Not frmMDI.btnElementChattingScreenShowHide.IsChecked Or (frmMDI.btnElementChattingScreenShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.chattingHost.Hide()
            If Not frmMDI.btnElementPendingRoboOrdersShowHide.IsChecked Or (frmMDI.btnElementPendingRoboOrdersShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.pendingRoboOrdersHost.Hide()
            If Not frmMDI.btnElementLiveUsersShowHide.IsChecked Or (frmMDI.btnElementLiveUsersShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.liveUsersHost.Hide()
            If Not frmMDI.btnElementClosedSummaryShowHide.IsChecked Or (frmMDI.btnElementClosedSummaryShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.closedSummaryHost.Hide()
            If Not frmMDI.btnElementOpenedSummaryShowHide.IsChecked Or (frmMDI.btnElementOpenedSummaryShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.openedSummaryHost.Hide()
            If Not frmMDI.btnElementReportsShowHide.IsChecked Or (frmMDI.btnElementReportsShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.reportsHost.Hide()
            If Not frmMDI.btnElementHistoryShowHide.IsChecked Or (frmMDI.btnElementHistoryShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.historyHost.Hide()
            If Not frmMDI.btnElementEntryOrdersShowHide.IsChecked Or (frmMDI.btnElementEntryOrdersShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.entryOrdersHost.Hide()
            If Not frmMDI.btnElementNetTradeShowHide.IsChecked Or (frmMDI.btnElementNetTradeShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.netTradeHost.Hide()
            If Not frmMDI.btnElementTradeShowHide.IsChecked Or (frmMDI.btnElementTradeShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.tradeHost.Hide()
            If Not frmMDI.btnElementAlertsShowHide.IsChecked Or (frmMDI.btnElementAlertsShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.alertsHost.Hide()
            If Not frmMDI.btnElementCashRequestsShowHide.IsChecked Or (frmMDI.btnElementCashRequestsShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.cashrequestsHost.Hide()
            If Not frmMDI.btnElementCreditLoansShowHide.IsChecked Or (frmMDI.btnElementCreditLoansShowHide.Visibility <> ElementVisibility.Visible) Then frmMDI.creditLoansHost.Hide()
            SelectTradeTab()

            frmMDI.NewChartWindow(False, "")

            ' In the silver view the buy and sell buttons are collapsed whatever the dealer policy
            ' says.
            frmMDI.btnElementPriroVelBuyOrder.Visibility = ElementVisibility.Collapsed
            frmMDI.btnElementPriroVelSellOrder.Visibility = ElementVisibility.Collapsed

            frmMDI.DockManager.Visible = True

        Else
            ' When initializing, the current layout is left untouched. Otherwise the saved state
            ' file is restored, or the default interface is used when no file exists, which is the
            ' case when nothing was ever saved on leaving None.
            If Not isInitialize Then
                'if user state was saved, load state
                If File.Exists(frmMDI.StatePath) Then
                    frmMDI.LoadUIStatus("")
                Else ' reset interface
                    frmMDI.ResetInterface()
                End If
            End If

            ' The buy and sell buttons appear only in PriroVel.
            frmMDI.btnElementPriroVelBuyOrder.Visibility = ElementVisibility.Collapsed
            frmMDI.btnElementPriroVelSellOrder.Visibility = ElementVisibility.Collapsed
        End If
        ' The steps from here on run after every branch.
        frmMDI.LoadLayoutMode()
        ApplyWindowsCaptionVisiblity()

        BoldSelectedView()
    End Sub

    ''' <summary>
    ''' Exactly one of the three view toggles ends up checked, matching the stored view.
    ''' PriroVelTooglesEnabled is True only while these assignments run. For a value outside the
    ''' three cases the flag is still set and reset, but no button changes.
    ''' </summary>
    Public Sub BoldSelectedView()
        If systemSettings Is Nothing Then Return
        PriroVelTooglesEnabled = True
        Select Case systemSettings.PriroVelType
            Case General.PriroVelEnum.None
                frmMDI.btnElementPriroVel.IsChecked = False
                frmMDI.btnElementArkSilverView.IsChecked = False
                frmMDI.btnElementArkProView.IsChecked = True
            Case General.PriroVelEnum.PriroVel
                frmMDI.btnElementArkProView.IsChecked = False
                frmMDI.btnElementArkSilverView.IsChecked = False
                frmMDI.btnElementPriroVel.IsChecked = True
            Case General.PriroVelEnum.ArkSilverView
                frmMDI.btnElementArkProView.IsChecked = False
                frmMDI.btnElementPriroVel.IsChecked = False
                frmMDI.btnElementArkSilverView.IsChecked = True
        End Select
        PriroVelTooglesEnabled = False
    End Sub

    ''' <summary>
    ''' The dock state is widened back to All before Close, undoing the Docked-only restriction set
    ''' by the silver branch. Clearing the reference makes later calls do nothing until a new
    ''' placeholder is created.
    ''' </summary>
    Public Sub DestroyDummyChartHost()
        If DummyChartHost IsNot Nothing Then
            DummyChartHost.AllowedDockState = AllowedDockState.All
            DummyChartHost.Close()
            DummyChartHost = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The result is True only when GetResponse succeeds. Any failure, including an HTTP error
    ''' status that surfaces as a WebException, yields False. WebRequest.Create runs before the Try,
    ''' so a malformed URL or an unsupported scheme raises to the caller instead.
    ''' </summary>
    Public Function IsDownloadFileExist(ByVal vURL As String) As Boolean
        Dim vRequest As WebRequest = WebRequest.Create(vURL)
        Dim vResponse As WebResponse

        Try
            vResponse = vRequest.GetResponse

        Catch wex As WebException
            ' The error response is closed so that its connection is released before False is
            ' returned.
            If wex.Response IsNot Nothing Then wex.Response.Close()
            Return False
        Catch ex As Exception
            Return False
        End Try

        ' Only the existence check matters, so the successful response is closed without being
        ' read.
        vResponse.Close()
        Return True

    End Function

    ''' <summary>
    ''' SL and TP are hidden only for Client or Office users of a selected broker whose HideSLTP is
    ''' set. For them the columns are hidden and removed from the chooser in three grids, and the
    ''' exit-order menu item is collapsed. The other branch restores only the chooser entries and
    ''' the menu item and leaves IsVisible as it is, so a hidden column returns through the column
    ''' chooser.
    ''' </summary>
    Public Sub ConfigureBrokerSettings()
        If SelectedBroker IsNot Nothing AndAlso SelectedBroker.HideSLTP AndAlso (loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office) Then
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosSl).IsVisible = False
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosTp).IsVisible = False
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosSl).VisibleInColumnChooser = False
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosTp).VisibleInColumnChooser = False

            frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).VisibleInColumnChooser = False

            frmOrders.dgrdOrders.Columns(frmOrdersColumns.SL).IsVisible = False
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.TP).IsVisible = False
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.SL).VisibleInColumnChooser = False
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.TP).VisibleInColumnChooser = False

            frmTrade.RadMenuItemPlaceExitOrder.Visibility = ElementVisibility.Collapsed
        Else
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosSl).VisibleInColumnChooser = True
            frmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PosTp).VisibleInColumnChooser = True
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).VisibleInColumnChooser = True
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).VisibleInColumnChooser = True
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.SL).VisibleInColumnChooser = True
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.TP).VisibleInColumnChooser = True

            frmTrade.RadMenuItemPlaceExitOrder.Visibility = ElementVisibility.Visible
        End If

        ' The cockpit button is collapsed only when a broker is selected, that broker has cockpit
        ' disabled, and the user is neither super root nor root. With no broker selected it is
        ' shown.
        If SelectedBroker IsNot Nothing AndAlso Not SelectedBroker.EnableCockpit AndAlso Not (IsSuperRootUser() OrElse IsRootUser()) Then
            frmMDI.btnElementLiquidationCockpit.Visibility = ElementVisibility.Collapsed
        Else
            frmMDI.btnElementLiquidationCockpit.Visibility = ElementVisibility.Visible
        End If

        ' Unlike SL and TP, the net amount column is both shown and restored to the chooser when
        ' hiding is not required.
        If SelectedBroker IsNot Nothing AndAlso SelectedBroker.HideClosedSummaryNetAmount Then
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetAmount).IsVisible = False
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetAmount).VisibleInColumnChooser = False
        Else
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetAmount).IsVisible = True
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetAmount).VisibleInColumnChooser = True
        End If

        ' Setting the aggregate to None removes the commission totals, and Sum puts them back.
        ' Each call targets the first bottom summary row and the first summary item stored under
        ' that column name.
        If MustHideTotalCommissions() Then
            frmHistory.dgrdHistory.SummaryRowsBottom(0)("Commission")(0).Aggregate = GridAggregateFunction.None
            frmHistory.dgrdHistory.SummaryRowsBottom(0)("OpenCommission")(0).Aggregate = GridAggregateFunction.None
            frmTrade.dgrdOpenPositions.SummaryRowsBottom(0)("PosOpenCommission")(0).Aggregate = GridAggregateFunction.None
        Else
            frmHistory.dgrdHistory.SummaryRowsBottom(0)("Commission")(0).Aggregate = GridAggregateFunction.Sum
            frmHistory.dgrdHistory.SummaryRowsBottom(0)("OpenCommission")(0).Aggregate = GridAggregateFunction.Sum
            frmTrade.dgrdOpenPositions.SummaryRowsBottom(0)("PosOpenCommission")(0).Aggregate = GridAggregateFunction.Sum
        End If
    End Sub

    ''' <summary>
    ''' This is True only when the HideTotalCommissions flag is set and the user is a Client or
    ''' Office user; Dealer, Department and any other user type keep the totals.
    ''' </summary>
    Public Function MustHideTotalCommissions() As Boolean
        If HideTotalCommissions AndAlso (loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Each call flips the grid between Fill and None. Passing Nothing for e toggles
    ''' unconditionally, while a key event toggles only for the A key. KeyCode excludes modifiers,
    ''' so Ctrl+A or Shift+A also toggles.
    ''' </summary>
    Public Sub AutoSizeColumns(ByVal dgrd As RadGridView, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e Is Nothing OrElse e.KeyCode = Keys.A Then
            If dgrd.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.None Then
                dgrd.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
            Else
                dgrd.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.None
            End If
        End If
    End Sub
End Module
