' Hosts the open-positions (deals) grid of a trading client, colours price and PnL cells as they
' update, and lets a dealer act on single or checked positions through a context menu, status-bar
' links and double-clicks. Actions on one position open a dedicated form for the current row's
' ticket, after checking that the ticket is still in the selected user's OpenPositionsDic. Bulk
' close, hedge and duplicate collect the checked rows on the UI thread, then build and send one
' server request from a background thread. Refreshing live values is deferred: resize, scroll and
' scroll-timer events only set DoRefreshVisiblePositions, and the grid's Paint handler consumes
' the flag. Layout, grouping, column sizing, search and export are delegated to helpers in
' mGeneral.
Imports System.ComponentModel
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI

Public Class FrmTrade
    ''' <summary>
    ''' Pending-refresh flag. Setting it does no work by itself; the next dgrdOpenPositions Paint
    ''' clears it and runs RefreshVisiblePositions once, so several triggers between two paints cost
    ''' a single refresh.
    ''' </summary>
    Public DoRefreshVisiblePositions As Boolean
#Region "Initialization"

    ''' <summary>
    ''' Initialize components and variables
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'Load the default/custom layout
        LoadLayout()

        'Disable auto select last added row
        mGeneral.DisableSelectLastAddedRow(dgrdOpenPositions)

        'Set Scroll Timer Interval
        scrollTimer.Interval = 200

        'Set Pinned Rows to fixed
        dgrdOpenPositions.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
        ' With the summary row pinned at the bottom in Fixed mode, it stays in view while the rows
        ' scroll.
        dgrdOpenPositions.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
        'Perform grouping
        PerformGrouping()

        'Translate strings
        RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
        ' These texts double as toggle state for the select menu items, so they must start at the
        ' "select" wording that the click handlers compare against.
        RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
        ' The scrollbar is assigned last; because dgrdVScroll is declared WithEvents, its
        ' ValueChanged and Scroll handlers are attached only from this assignment onward.
        RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable

        'Get Grid VScroll control
        dgrdVScroll = dgrdOpenPositions.TableElement.VScrollBar
    End Sub

#End Region

#Region "Deals Tab (Trade)"

    ''' <summary>
    ''' Disable default menu for row header
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgrdOpenPositions_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdOpenPositions.ContextMenuOpening
        ' Every context menu request from the grid, whatever element was clicked, is answered with
        ' the trade menu instead of the grid's built-in menu.
        e.ContextMenu = RadContextMenuTrade.DropDown
    End Sub


    ''' <summary>
    ''' Update current client position
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadMenuItemUpdatePosition_Click(sender As Object, e As EventArgs) Handles RadMenuItemUpdatePosition.Click
        ' Only Dealer or Department users may edit a position; other users get no response.
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) Or mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            If dgrdOpenPositions.CurrentRow Is Nothing Then Exit Sub
            Dim vTicketId As String = CStr(dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.TicketID).Value)
            ' A row whose ticket is blank or no longer open for the selected user is ignored, so a
            ' stale row cannot open the form.
            If vTicketId Is Nothing OrElse Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vTicketId) Then Exit Sub

            ' Stays 0 when no symbol is selected in the market watch grid.
            Dim vCurrencyId As Long
            If FrmMarketWatch.dgrdSymbols.CurrentRow IsNot Nothing Then
                vCurrencyId = CLng(FrmMarketWatch.dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value)
            End If
            ' The form opens in update mode for this ticket, taking the currency from the market
            ' watch selection rather than from the position row.
            frmManualNewPosition.ShowForm(CStr(mGeneral.vSelectedUser.UserId), vCurrencyId, mGeneral.lastSelectedUserName, General.New_Update_Enum._Update, vTicketId)
        End If
    End Sub

    ''' <summary>
    ''' Close current client position manually
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadMenuItemManualClose_Click(sender As Object, e As EventArgs) Handles RadMenuItemManualClose.Click
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) Or mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            If dgrdOpenPositions.CurrentRow Is Nothing Then Exit Sub
            Dim vTicketId As String = CStr(dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.TicketID).Value)
            ' Unlike the update handler, the currency comes from the position row itself.
            Dim vCurrencyId As Long = CLng(dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.CurrencyId).Value)

            If vTicketId Is Nothing OrElse Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vTicketId) Then Exit Sub
            ' The close form is opened in new mode with an empty final argument.
            frmManualClosePosition.ShowForm(vTicketId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, vCurrencyId, "")
        End If
    End Sub

    ''' <summary>
    ''' Place exit order SL/TP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadMenuItemPlaceExitOrder_Click(sender As Object, e As EventArgs) Handles RadMenuItemPlaceExitOrder.Click
        ' No user type check is made here; the only condition is that the current row's ticket is
        ' open for the selected user.
        If dgrdOpenPositions.CurrentRow Is Nothing Then Exit Sub
        Dim vTicketId As String = CStr(dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.TicketID).Value)
        If vTicketId Is Nothing OrElse Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vTicketId) Then Exit Sub
        frmExitOrder.ShowForm(vTicketId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, "")
    End Sub

    ''' <summary>
    ''' Show new transfer money form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadMenuItemTransferPosition_Click(sender As Object, e As EventArgs) Handles RadMenuItemTransferPosition.Click
        If dgrdOpenPositions.CurrentRow Is Nothing Then Exit Sub
        ' The item key joins currency id and side with an underscore; for example currency 12 and
        ' a BuySell value of 1 give "12_1".
        Dim vItemString = String.Format("{0}_{1}", dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.CurrencyId).Value, dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.BuySell).Value)
        ' The null-conditional passes Nothing as the user id when no user is selected; 0 is passed
        ' as the second argument.
        frmTransferMoney.ShowForm(mGeneral.vSelectedUser?.UserId, 0, vItemString)
    End Sub

    ''' <summary>
    ''' Toggle between grouped and ungrouped view
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RadMenuItemGroupedDeals_Click(sender As Object, e As EventArgs) Handles RadMenuItemGroupedDeals.Click
        ' The setting is flipped first because PerformGrouping reads it to sync the menu check and
        ' decide whether to clear grouping.
        mGeneral.systemSettings.IsGroupedDeals = Not mGeneral.systemSettings.IsGroupedDeals
        PerformGrouping()
    End Sub

    ''' <summary>
    ''' Toggle between grouped and ungrouped view, then setup the user interface
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PerformGrouping()
        'Mark current view into menu
        RadMenuItemGroupedDeals.IsChecked = mGeneral.systemSettings.IsGroupedDeals
        ' Only the off state acts on the grid: existing group descriptors are cleared. When
        ' grouping is on, nothing is added here and any current descriptors stay.
        If Not mGeneral.systemSettings.IsGroupedDeals Then
            'Clear any existing grouping
            mGeneral.ClearGroupDescriptor(dgrdOpenPositions)
        End If
    End Sub

    ''' <summary>
    ''' Refresh visible deals when scrolled vertically
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgrdVScroll_ValueChanged(sender As Object, e As EventArgs) Handles dgrdVScroll.ValueChanged
        ' A scroll value change only marks the refresh as pending; the work is done in the next
        ' Paint.
        DoRefreshVisiblePositions = True
    End Sub

    ''' <summary>
    ''' Provide format in grid (Coloring cells for bad/good and prices change)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CellFormatting(sender As Object, e As CellFormattingEventArgs)
        ' Formatting is skipped entirely while the system is finalizing or when PnL and price
        ' colouring is turned off in settings.
        If mGeneral.finalizingSystem Then Exit Sub
        If Not mGeneral.systemSettings.EnablePnlPricesColoring Then Exit Sub

        ' Only the current price and PnL cells of data rows are coloured. Grid cell elements are
        ' reused while scrolling, so every other cell has its local fill, gradient, back and fore
        ' colour reset.
        If e.Row IsNot Nothing AndAlso e.RowIndex > -1 AndAlso (e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.CurrentPrice).Index Or e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.PnL).Index) Then
            'Get status
            Dim vTicketId As Object = dgrdOpenPositions.Rows(e.RowIndex).Cells(frmTradeColumns.TicketID).Value
            ' The colour depends on the live position object looked up by ticket, not on the cell
            ' text; when the ticket is not open for the selected user, the cell is left as it is.
            Dim vOpenPosition As OpenPosition = Nothing
            If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(CStr(vTicketId)) Then
                'Open Position
                vOpenPosition = mGeneral.vSelectedUser.OpenPositionsDic(CStr(vTicketId))
            End If
            If vOpenPosition IsNot Nothing Then
                If e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.CurrentPrice).Index Then
                    ' A last price of 0 or less means no earlier price to compare with, so the
                    ' cell is reset. Any rise colours it with the blue pair; an equal or lower
                    ' price uses the red pair. Example: last 1.1050 and current 1.1052 give blue,
                    ' while 1.1052 to 1.1052 gives red.
                    If vOpenPosition.PosLastCurrentPrice > 0 Then
                        e.CellElement.DrawFill = True
                        e.CellElement.GradientStyle = GradientStyles.Solid
                        If vOpenPosition.PosCurrentPrice > vOpenPosition.PosLastCurrentPrice Then
                            ' IsBackgroundColoring picks between filling the cell background and
                            ' colouring only its text.
                            If mGeneral.systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Blue
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeBlue
                            End If
                        Else
                            If mGeneral.systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Red
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeRed
                            End If
                        End If
                    Else
                        'Reset
                        e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                        ' Local values are cleared so a recycled cell element drops colours set
                        ' for another row.
                        e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                    End If
                ElseIf e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.PnL).Index Then
                    e.CellElement.DrawFill = True
                    e.CellElement.GradientStyle = GradientStyles.Solid
                    'Red/blue
                    If vOpenPosition.PosPnL >= 0 Then
                        If mGeneral.systemSettings.IsBackgroundColoring Then
                            e.CellElement.BackColor = SystemColors.Blue
                        Else
                            e.CellElement.ForeColor = SystemColors.OppositeBlue
                        End If
                    Else
                        If mGeneral.systemSettings.IsBackgroundColoring Then
                            e.CellElement.BackColor = SystemColors.Red
                        Else
                            e.CellElement.ForeColor = SystemColors.OppositeRed
                        End If
                    End If
                Else
                    'Reset
                    e.CellElement.ResetValue((LightVisualElement.DrawFillProperty), ValueResetFlags.Local)
                    e.CellElement.ResetValue((LightVisualElement.GradientStyleProperty), ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                End If
                vOpenPosition = Nothing
            End If

        Else
            'Reset
            e.CellElement.ResetValue((LightVisualElement.DrawFillProperty), ValueResetFlags.Local)
            e.CellElement.ResetValue((LightVisualElement.GradientStyleProperty), ValueResetFlags.Local)
            e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
        End If

    End Sub

    ''' <summary>
    ''' Provide format in grid (Coloring cells for bad/good and prices change)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgrdOpenPositions_CellFormatting(sender As Object, e As CellFormattingEventArgs) Handles dgrdOpenPositions.CellFormatting
        ' The grid event is routed through the public CellFormatting.
        CellFormatting(sender, e)
    End Sub

    ''' <summary>
    ''' Refresh visible deals only
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshVisiblePositions()
        '****************
        '*** Important ***
        '****************
        'Do not access dgrdOpenPositions.Rows(y).Cells() try accessing the .Cells() from .RowInfo.Cells()

        If mGeneral.vSelectedUser Is Nothing Or mGeneral.visibleDeals Is Nothing Then Exit Sub
        ' The shared visibleDeals set is rebuilt from scratch on each call, so it lists only
        ' tickets on screen at this moment.
        mGeneral.visibleDeals.Clear()
        ' VisualRows holds only the row elements currently realized on screen, which keeps the
        ' push limited to what the user can see.
        For Each vRowInfo As GridRowElement In dgrdOpenPositions.TableElement.VisualRows
            Dim vTicketId As String = CStr(vRowInfo.RowInfo.Cells(frmTradeColumns.TicketID).Value)
            ' Rows without a ticket and tickets already counted in this pass are skipped, so each
            ' visible position is pushed at most once.
            If vTicketId Is Nothing OrElse vTicketId.Trim = "" OrElse mGeneral.visibleDeals.Contains(vTicketId) Then Continue For
            mGeneral.visibleDeals.Add(vTicketId)
            If mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vTicketId) Then
                'Refresh only visible instruments for selected User
                mGeneral.vSelectedUser.OpenPositionsDic(vTicketId).PushVisualPositions()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resizing changes which rows are visible, so a refresh is queued for the next paint.
    ''' </summary>
    Private Sub frmTrade_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DoRefreshVisiblePositions = True
    End Sub

    Private Sub dgrdOpenPositions_Paint(sender As Object, e As PaintEventArgs) Handles dgrdOpenPositions.Paint
        If DoRefreshVisiblePositions Then
            ' The flag is cleared before refreshing, so a paint raised during the refresh does not
            ' start another one.
            DoRefreshVisiblePositions = False
            RefreshVisiblePositions()
        End If
    End Sub

    ''' <summary>
    ''' Select/Unselect all the rows in the Symbols Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectUnSelectAllRows(ByVal IsSelect As Boolean)
        ' Every row in Rows is written, not only the ones currently on screen.
        For Each vRow As GridViewRowInfo In dgrdOpenPositions.Rows
            vRow.Cells(frmTradeColumns.IsSelected).Value = IsSelect
        Next
    End Sub

    ''' <summary>
    ''' Select/Unselect profitable rows in the Symbols Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectUnSelectProfitableRows(ByVal IsSelect As Boolean)
        For Each vRow As GridViewRowInfo In dgrdOpenPositions.Rows
            If IsSelect = True Then
                ' Val reads the leading numeric text and yields 0 for empty or non-numeric cells,
                ' so "12.5" is selected while "", "0" and "-3" are not. The unselect path clears
                ' the check on every row, including rows that are not profitable.
                vRow.Cells(frmTradeColumns.IsSelected).Value = (Val(vRow.Cells(frmTradeColumns.PnL).Value) > 0)
            Else
                vRow.Cells(frmTradeColumns.IsSelected).Value = False
            End If

        Next
    End Sub

    ''' <summary>
    ''' Select/Unselect unprofitable rows in the Symbols Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectUnSelectUNProfitableRows(ByVal IsSelect As Boolean)
        For Each vRow As GridViewRowInfo In dgrdOpenPositions.Rows
            If IsSelect = True Then
                ' Mirrors the profitable case with a strict below-zero test, so a PnL of exactly 0
                ' is never selected.
                vRow.Cells(frmTradeColumns.IsSelected).Value = (Val(vRow.Cells(frmTradeColumns.PnL).Value) < 0)
            Else
                vRow.Cells(frmTradeColumns.IsSelected).Value = False
            End If

        Next
    End Sub

    Private Sub RadMenuItemCloseChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseChecked.Click
        CloseChecked()
    End Sub

    ''' <summary>
    ''' The close, hedge or duplicate mode is fixed for the whole call, so only one of the two
    ''' models is ever filled and at most one server request is sent.
    ''' </summary>
    Private Sub CloseHedgeDuplicateChecked(ByVal closeOrHedgeOrDuplicate As General.closeOrHedgeOrDuplicate_Enum)
        Dim vChecked As New List(Of GridViewRowInfo)
        Dim vCloseModel As New CloseMarketModel With {.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)}
        Dim vNewModel As New NewMarketModel With {.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)}

        ' The checked rows are captured on the UI thread before the worker starts; later changes
        ' to the checkboxes do not affect this batch.
        vChecked = (From T In dgrdOpenPositions.Rows Where T.Cells(frmTradeColumns.IsSelected).Value = True).ToList()

        Dim vThread As New Threading.Thread(
            Sub()
                For Each vRow As GridViewRowInfo In vChecked
                    If closeOrHedgeOrDuplicate = General.closeOrHedgeOrDuplicate_Enum.Close Then
                        Dim vPosition As New MultiCloseOpenPosition
                        ' Closes use the full amount shown in the row, so each checked position is
                        ' closed entirely, with an empty comment.
                        vPosition.OpenTicketId = CLng(vRow.Cells(frmTradeColumns.TicketID).Value)
                        vPosition.CloseAmount = CDec(vRow.Cells(frmTradeColumns.Amount).Value)
                        vPosition.CloseComment = ""
                        If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vPosition.OpenTicketId) Then
                            ' The close price comes from the position's own type and currency with
                            ' the third argument True, while hedge and duplicate pass False. Price
                            ' and timestamp are left unset when the ticket is no longer open.
                            vPosition.ClientPrice = mGeneral.GetClientExecutionPrice(mGeneral.vSelectedUser.OpenPositionsDic(vPosition.OpenTicketId).PosType, mGeneral.vSelectedUser.OpenPositionsDic(vPosition.OpenTicketId).PosCurrencyId, True)
                            vPosition.LastPriceDateTime = mGeneral.GetClientExecutionPriceLastRefresh(mGeneral.vSelectedUser.OpenPositionsDic(vPosition.OpenTicketId).PosCurrencyId)
                        End If
                        vCloseModel.MultiCloseMarket.Add(vPosition)
                        vPosition = Nothing
                    ElseIf closeOrHedgeOrDuplicate = General.closeOrHedgeOrDuplicate_Enum.Hedge Then
                        Dim vPosition As New MultiNewOpenPosition
                        vPosition.UserId = mGeneral.vSelectedUser.UserId
                        vPosition.PosCurrencyId = CLng(vRow.Cells(frmTradeColumns.CurrencyId).Value)
                        vPosition.PosAmount = CDec(vRow.Cells(frmTradeColumns.Amount).Value)
                        ' The comment carries the source ticket; for example ticket 1001 gives
                        ' "Deal Hedge-1001".
                        vPosition.PosComment = "Deal Hedge-" & vRow.Cells(frmTradeColumns.TicketID).Value
                        ' A hedge opens the same amount on the opposite side: a Buy row becomes
                        ' Sell, and any other value becomes Buy.
                        vPosition.PosType = IIf(vRow.Cells(frmTradeColumns.BuySell).Value = General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell, General.NewPosition_Enum.Buy)
                        vPosition.ClientPrice = mGeneral.GetClientExecutionPrice(vPosition.PosType, vPosition.PosCurrencyId, False)
                        vPosition.LastPriceDateTime = mGeneral.GetClientExecutionPriceLastRefresh(vPosition.PosCurrencyId)
                        vNewModel.MultiNewMarketForm.Add(vPosition)
                        vPosition = Nothing
                    ElseIf closeOrHedgeOrDuplicate = General.closeOrHedgeOrDuplicate_Enum.Duplicate Then
                        Dim vPosition As New MultiNewOpenPosition
                        vPosition.UserId = mGeneral.vSelectedUser.UserId
                        vPosition.PosCurrencyId = CLng(vRow.Cells(frmTradeColumns.CurrencyId).Value)
                        vPosition.PosAmount = CDec(vRow.Cells(frmTradeColumns.Amount).Value)
                        vPosition.PosComment = "Deal Duplicate-" & vRow.Cells(frmTradeColumns.TicketID).Value
                        ' A duplicate keeps the row's own side and amount, and its comment is
                        ' "Deal Duplicate-" plus the ticket.
                        vPosition.PosType = vRow.Cells(frmTradeColumns.BuySell).Value
                        vPosition.ClientPrice = mGeneral.GetClientExecutionPrice(vPosition.PosType, vPosition.PosCurrencyId, False)
                        vPosition.LastPriceDateTime = mGeneral.GetClientExecutionPriceLastRefresh(vPosition.PosCurrencyId)
                        vNewModel.MultiNewMarketForm.Add(vPosition)
                        vPosition = Nothing
                    End If
                Next

                ' Empty lists are not sent, so a run with no checked rows makes no server call.
                If vCloseModel.MultiCloseMarket.Count > 0 Then
                    mServer.RequestCreateMarketClosePosition(vCloseModel, Nothing, Me, Nothing)
                End If

                If vNewModel.MultiNewMarketForm.Count > 0 Then
                    mServer.RequestCreateNewMarketPosition(vNewModel, Nothing, Me, Nothing, Nothing)
                End If
                ' Both models are disposed only after the request calls have returned.
                vCloseModel.Dispose()
                vNewModel.Dispose()
            End Sub)
        ' As a background thread it does not keep the process alive if the application exits
        ' during the request.
        vThread.IsBackground = True
        vThread.Start()

        ' The select menu texts return to their "select" wording at once, without waiting for the
        ' worker; the row checkboxes are left as they are.
        RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
        RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
        RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable
    End Sub

    Private Sub RadMenuItemSelectAll_Click(sender As Object, e As EventArgs) Handles RadMenuItemSelectAll.Click
        ' The menu text is the toggle state. Choosing "select all" also puts the other two items
        ' back to their "select" wording, so at most one item offers an unselect at any time.
        If RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll Then
            RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.UnselectAll
            RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
            RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable
            SelectUnSelectAllRows(True)
        Else
            RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
            SelectUnSelectAllRows(False)
        End If
    End Sub

    Private Sub RadMenuItemSelectProfitable_Click(sender As Object, e As EventArgs) Handles RadMenuItemSelectProfitable.Click
        ' Selecting profitable rows overwrites every row's check, so any earlier selection is
        ' replaced rather than added to.
        If RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable Then
            RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.UnselectProfitable
            RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
            RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable
            SelectUnSelectProfitableRows(True)
        Else
            RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
            SelectUnSelectProfitableRows(False)
        End If
    End Sub

    Private Sub RadMenuItemSelectUnprofitable_Click(sender As Object, e As EventArgs) Handles RadMenuItemSelectUnprofitable.Click
        ' Same toggle pattern as the profitable item, using the below-zero test.
        If RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable Then
            RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.UnselectUnprofitable
            RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
            RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
            SelectUnSelectUNProfitableRows(True)
        Else
            RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable
            SelectUnSelectUNProfitableRows(False)
        End If
    End Sub

    Private Sub RadMenuItemDuplicateChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemDuplicateChecked.Click
        DuplicateChecked()
    End Sub

    Private Sub RadMenuItemHedgeChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemHedgeChecked.Click
        HedgeChecked()
    End Sub

    Private Sub dgrdOpenPositions_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdOpenPositions.CellDoubleClick
        ' Header and other non-data rows have an index of -1 or less and are ignored.
        If e.RowIndex <= -1 Then Exit Sub
        If e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.PosSl).Index Or e.ColumnIndex = dgrdOpenPositions.Columns(frmTradeColumns.PosTp).Index Then
            ' The check applies only when a dealer policy is loaded; without one, SL/TP editing is
            ' allowed.
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanManagePosition Then
                Exit Sub
            End If
            Dim vTicketId As String = CStr(e.Row.Cells(frmTradeColumns.TicketID).Value)
            ' An existing SL/TP order on this ticket is opened for update (the first match if
            ' there are several); otherwise a new exit order is offered, provided the ticket is
            ' still open.
            Dim vOrder = mGeneral.vSelectedUser.OrdersDic.Values.Where(Function(vOrderItem As Order) vOrderItem.OrderType = General.OrderType_Enum.SLTP And vOrderItem.OpenTicketId = vTicketId)
            If vOrder.Count > 0 Then
                frmExitOrder.ShowForm(vTicketId, mGeneral.lastSelectedUserName, General.New_Update_Enum._Update, vOrder.First().OrderId)
            ElseIf vTicketId IsNot Nothing AndAlso mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(vTicketId) Then
                frmExitOrder.ShowForm(vTicketId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, "")
            End If
        Else
            ' Any other cell opens a trade for closing. In PriroVel mode this is a trading form on
            ' the opposite side; otherwise it is a market close for the ticket.
            If mGeneral.systemSettings IsNot Nothing AndAlso mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                ' The trading form opens on the side opposite to the position, for example Sell
                ' for a Buy deal, with the row's currency.
                Dim vBuySell As General.NewPosition_Enum = IIf(e.Row.Cells(frmTradeColumns.BuySell).Value = General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell, General.NewPosition_Enum.Buy)
                mGeneral.ShowPriroVelTradingForm(vBuySell, e.Row.Cells(frmTradeColumns.CurrencyId).Value, 0)
            Else
                ' In other modes, a market close instance is created for the row's ticket with 0
                ' as the final argument.
                mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, CStr(e.Row.Cells(frmTradeColumns.TicketID).Value), General.NewOrClose_Enum._Close, 0)
            End If
        End If

    End Sub

#End Region

#Region "Visual Layout"

    ''' <summary>
    ''' Save the grid view layout
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveLayout()
        ' Errors while saving are caught and ignored, so a layout that cannot be saved never
        ' interrupts the caller.
        Try
            Dim vLayoutUrl As String = cLayoutsURLS.DealsLayout
            With dgrdOpenPositions
                .SaveLayout(vLayoutUrl)
            End With
        Catch ex As Exception
            'Reserved for future purposes.
        End Try
    End Sub

    ''' <summary>
    ''' Load the grid view layout
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadLayout()
        Try
            Dim vLayoutUrl As String = cLayoutsURLS.DealsLayout
            ' The saved layout is applied only if its file exists, so the first run keeps the
            ' designer layout. Since the constructor calls this before pinning and grouping, those
            ' later settings override whatever the file restored.
            If System.IO.File.Exists(vLayoutUrl) Then
                '' Set grid layout
                dgrdOpenPositions.LoadLayout(vLayoutUrl)
            End If
        Catch ex As Exception
            'Reserved for future purposes.
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        ' The font dialog is opened with the MDI form as owner and applies to this grid, under the
        ' Deals title.
        frmFontSettings.ShowForm(frmMDI, dgrdOpenPositions, My.Resources.GeneralStrings.Deals)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    ''' <summary>
    ''' Display the grid column chooser
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowColumnChooser()
        ' Position and title are set on every call; Show runs only when the chooser is hidden, so
        ' repeated clicks do not reopen it.
        dgrdOpenPositions.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdOpenPositions.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser + " - " + My.Resources.GeneralStrings.Deals
        If Not (dgrdOpenPositions.ColumnChooser.Visible) Then
            dgrdOpenPositions.ColumnChooser.Show(Me)
        End If
    End Sub

    Private Sub dgrdOpenPositions_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdOpenPositions.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-clicks open the trade menu at the click point relative to the grid, in
            ' addition to the ContextMenuOpening replacement.
            RadContextMenuTrade.Show(dgrdOpenPositions, e.X, e.Y)
        End If
    End Sub


#End Region

#Region "Status Bar Link"

    ''' <summary>
    ''' The two fonts are created once and swapped on hover, so no new Font object is made on each
    ''' mouse event.
    ''' </summary>
    Private ReadOnly statusHoverFont As New Font("Tahoma", 8, FontStyle.Bold Or FontStyle.Underline)
    Private ReadOnly statusNormalFont As New Font("Tahoma", 8, FontStyle.Bold)

    ''' <summary>
    ''' Remove hover effect on status bar control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HoverCloseAll(ByVal isHover As Boolean)
        ' The label is underlined while the pointer is over it, so it looks like a link.
        If isHover Then
            lblCloseChecked.Font = statusHoverFont
        Else
            lblCloseChecked.Font = statusNormalFont
        End If
    End Sub

    ''' <summary>
    ''' Remove hover effect on status bar control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HoverDuplicateAll(ByVal isHover As Boolean)
        If isHover Then
            lblDuplicateChecked.Font = statusHoverFont
        Else
            lblDuplicateChecked.Font = statusNormalFont
        End If
    End Sub

    ''' <summary>
    ''' Remove hover effect on status bar control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HoverHedgeAll(ByVal isHover As Boolean)
        If isHover Then
            lblHedgeChecked.Font = statusHoverFont
        Else
            lblHedgeChecked.Font = statusNormalFont
        End If
    End Sub


    ''' <summary>
    ''' The enter and leave handlers toggle the hover font for the close link.
    ''' </summary>
    Private Sub lblCloseChecked_MouseEnter(sender As Object, e As EventArgs) Handles lblCloseChecked.MouseEnter
        HoverCloseAll(True)
    End Sub

    Private Sub lblCloseChecked_MouseLeave(sender As Object, e As EventArgs) Handles lblCloseChecked.MouseLeave
        HoverCloseAll(False)
    End Sub

    Private Sub lblDuplicateChecked_MouseEnter(sender As Object, e As EventArgs) Handles lblDuplicateChecked.MouseEnter
        HoverDuplicateAll(True)
    End Sub

    Private Sub lblDuplicateChecked_MouseLeave(sender As Object, e As EventArgs) Handles lblDuplicateChecked.MouseLeave
        HoverDuplicateAll(False)
    End Sub

    Private Sub lblHedgeChecked_MouseEnter(sender As Object, e As EventArgs) Handles lblHedgeChecked.MouseEnter
        HoverHedgeAll(True)
    End Sub

    Private Sub lblHedgeChecked_MouseLeave(sender As Object, e As EventArgs) Handles lblHedgeChecked.MouseLeave
        HoverHedgeAll(False)
    End Sub

    Private Sub LblCloseChecked_Click(sender As Object, e As EventArgs) Handles lblCloseChecked.Click
        CloseChecked()
    End Sub

    ''' <summary>
    ''' Public entry point used by both the menu item and the status-bar link; nothing happens
    ''' unless the user answers Yes.
    ''' </summary>
    Public Sub CloseChecked()
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToCloseChecked, My.Resources.GeneralStrings.Deals, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            CloseHedgeDuplicateChecked(General.closeOrHedgeOrDuplicate_Enum.Close)
        End If

    End Sub

    ''' <summary>
    ''' Needs a Yes confirmation before duplicating the checked rows.
    ''' </summary>
    Public Sub DuplicateChecked()
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDuplicateChecked, My.Resources.GeneralStrings.Deals, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            CloseHedgeDuplicateChecked(General.closeOrHedgeOrDuplicate_Enum.Duplicate)
        End If

    End Sub

    ''' <summary>
    ''' Needs a Yes confirmation before hedging the checked rows.
    ''' </summary>
    Public Sub HedgeChecked()
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToHedgeChecked, My.Resources.GeneralStrings.Deals, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            CloseHedgeDuplicateChecked(General.closeOrHedgeOrDuplicate_Enum.Hedge)
        End If
    End Sub

    Private Sub LblDuplicateChecked_Click(sender As Object, e As EventArgs) Handles lblDuplicateChecked.Click
        DuplicateChecked()
    End Sub


    Private Sub LblHedgeChecked_Click(sender As Object, e As EventArgs) Handles lblHedgeChecked.Click
        HedgeChecked()
    End Sub

#End Region

#Region "Export Actions"

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ' All four export items pass this grid and an empty third argument, and differ only in the
        ' format.
        mGeneral.ExportGridView(dgrdOpenPositions, SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        mGeneral.ExportGridView(dgrdOpenPositions, SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        mGeneral.ExportGridView(dgrdOpenPositions, SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        mGeneral.ExportGridView(dgrdOpenPositions, SpreadExportFormat.Csv, "")
    End Sub

#End Region


    ''' <summary>
    ''' Holds the characters typed so far for the grid search helper; searchTimer's tick empties it,
    ''' so a pause in typing starts a new search.
    ''' </summary>
    Private typedChars As String = ""
    Private Sub dgrdOpenPositions_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdOpenPositions.KeyDown
        'Perform search if needed
        mGeneral.SearchIntoGridViewWhenKeyDown(dgrdOpenPositions, searchTimer, typedChars, sender, e, frmTradeColumns.CurrencyName)
        ' Space moves focus to the IsSelected checkbox cell of the current row.
        If (e.KeyCode = Keys.Space) Then
            mGeneral.FocusOnCheckBoxCell(dgrdOpenPositions, frmTradeColumns.IsSelected)
        End If

        mGeneral.AutoSizeColumns(dgrdOpenPositions, e)
        ' The Auto Arrange menu check is synced to the column mode after the helper has handled
        ' the key, since the key may have changed that mode.
        RadMenuItemAutoArrange.IsChecked = (dgrdOpenPositions.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub

    Private WithEvents searchTimer As New Timer
    Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick
        ' The timer stops itself after clearing, so it fires once per pause.
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub

    Public Sub DeleteChecked()
        ' A current row and column must exist even when checked rows will be used.
        If dgrdOpenPositions.CurrentRow Is Nothing Or dgrdOpenPositions.CurrentColumn Is Nothing Then Exit Sub

        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDeleteChecked, My.Resources.GeneralStrings.Deals, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim positionsToDelete As New List(Of Long)

            Dim vChecked As New List(Of GridViewRowInfo)
            ' Checked rows take priority: with three rows checked, their three tickets are deleted
            ' and the current row is ignored. Only when none are checked is the current row's
            ' ticket used, and a blank ticket ends the call.
            vChecked = (From T In dgrdOpenPositions.Rows Where T.Cells(frmTradeColumns.IsSelected).Value = True).ToList()

            'delete based on selection
            If vChecked.Count > 0 Then
                For Each vRow In vChecked
                    positionsToDelete.Add(CLng(vRow.Cells(frmTradeColumns.TicketID).Value))
                Next
            Else
                Dim vTicketId As String = CStr(dgrdOpenPositions.CurrentRow.Cells(frmTradeColumns.TicketID).Value)
                If vTicketId = "" Then Exit Sub
                positionsToDelete.Add(CLng(vTicketId))
            End If

            If positionsToDelete.Count > 0 Then
                ' All tickets go to the server in a single request.
                mServer.RequestDeleteOpenPositions(positionsToDelete, Nothing, Me)
            End If

            positionsToDelete = Nothing
        End If
    End Sub

    Private Sub RadMenuItemDeleteChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeleteChecked.Click
        DeleteChecked()
    End Sub

    ''' <summary>
    ''' Debounce timer for scrolling, with its interval of 200 ms set in the constructor.
    ''' </summary>
    Private WithEvents scrollTimer As New Windows.Forms.Timer()
    ''' <summary>
    ''' Assigned from the grid's table element in the constructor; until then, none of its handlers
    ''' run.
    ''' </summary>
    Private WithEvents dgrdVScroll As RadScrollBarElement

    Private Sub dgrdVScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles dgrdVScroll.Scroll
        ' Turning the timer off and on restarts its count, so the refresh happens 200 ms after the
        ' last scroll ends; a new scroll ending within that time pushes it back again.
        If e.Type = ScrollEventType.EndScroll Then
            scrollTimer.Enabled = False
            scrollTimer.Enabled = True
        End If
    End Sub

    Private Sub scrollTimer_Tick(sender As Object, e As EventArgs) Handles scrollTimer.Tick
        ' Stopping first makes each debounce fire once; Refresh then forces a repaint so the Paint
        ' handler consumes the flag immediately.
        scrollTimer.Enabled = False
        DoRefreshVisiblePositions = True
        dgrdOpenPositions.Refresh()
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Passing Nothing as the key event asks the helper to toggle the column sizing from the
        ' menu; the check then reflects whether Fill mode is now active.
        mGeneral.AutoSizeColumns(dgrdOpenPositions, Nothing)
        RadMenuItemAutoArrange.IsChecked = (dgrdOpenPositions.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub

End Class
