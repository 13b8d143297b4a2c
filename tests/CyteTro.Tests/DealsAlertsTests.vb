Imports System.Windows.Forms

''' <summary>
''' Jobs on a selected client (client2, account 100004) started from their panels' context menus: deleting checked
''' deals from the Trade and the History panels, a price alert and a frequent alert, a cash request; and a report's
''' date range.
''' </summary>
<Collection("server")>
Public Class DealsAlertsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        If mGeneral.vSelectedUser?.UserId <> 4 Then
            ' A selection still running (the previous test's) drops a new one, as it does for the user.
            Assert.True(TradingTests.WaitFor(Function() mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
            ' What Enter in the navigator's search box does with account 100004.
            mGeneral.SelectUser(4, False, False, Forms.frmNavigator)
            Assert.True(TradingTests.WaitFor(Function() mGeneral.vSelectedUser?.UserId = 4 AndAlso mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
        End If
    End Sub

    ''' <summary>Opens deals from the Manual New Position of the market watch's menu; returns their tickets.</summary>
    Private Shared Function OpenDeals(count As Integer) As List(Of String)
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        Forms.FrmMarketWatch.RadMenuItemManualNewPosition.PerformClick()
        Dim form = Forms.frmManualNewPosition
        For i = 1 To count
            Assert.True(TradingTests.WaitFor(Function() form.btnAdd.Enabled))
            form.btnAdd.PerformClick()
            Assert.True(TradingTests.WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Count() = i))
        Next
        form.Close()
        Return mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).ToList()
    End Function

    Private Shared Function RowOf(grid As Telerik.WinControls.UI.RadGridView, column As String, value As String) As Telerik.WinControls.UI.GridViewRowInfo
        Return grid.Rows.FirstOrDefault(Function(r) CStr(r.Cells(column).Value) = value)
    End Function

    <Fact>
    Public Sub DeleteCheckedInTheTradePanelDeletesTheCheckedDealOnly()
        Dim tickets = OpenDeals(2)
        Dim grid = Forms.FrmTrade.dgrdOpenPositions
        Assert.True(TradingTests.WaitFor(Function() tickets.All(Function(t) RowOf(grid, frmTradeColumns.TicketID, t) IsNot Nothing)))
        ' The second deal is checked; the first is the current row, which a check takes the place of.
        RowOf(grid, frmTradeColumns.TicketID, tickets(1)).Cells(frmTradeColumns.IsSelected).Value = True
        grid.CurrentRow = RowOf(grid, frmTradeColumns.TicketID, tickets(0))
        grid.CurrentColumn = grid.Columns(frmTradeColumns.TicketID)
        AccountJobsTests.Answer("Yes")
        Forms.FrmTrade.RadMenuItemDeleteChecked.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() RowOf(grid, frmTradeColumns.TicketID, tickets(1)) Is Nothing))
        Assert.False(mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(tickets(1)))
        ' Its open line is gone from History as the account selected again reads it.
        Assert.DoesNotContain(Task.Run(Function() mGeneral._LannoVia.TradingService.GetHistoryAsync(4, Date.MinValue, Date.MaxValue)).Result.Data, Function(h) h.HistoryType = General.History_Enum.Open AndAlso CStr(h.id) = tickets(1))
        Assert.NotNull(RowOf(grid, frmTradeColumns.TicketID, tickets(0)))
    End Sub

    <Fact>
    Public Sub DeleteCheckedInTheHistoryPanelDeletesTheDeal()
        Dim ticket = OpenDeals(1)(0)
        Dim grid = Forms.FrmHistory.dgrdHistory
        Assert.True(TradingTests.WaitFor(Function() RowOf(grid, frmHistoryColumns.id, ticket) IsNot Nothing))
        Dim row = RowOf(grid, frmHistoryColumns.id, ticket)
        row.Cells(frmHistoryColumns.IsSelected).Value = True
        grid.CurrentRow = row
        grid.CurrentColumn = grid.Columns(frmHistoryColumns.id)
        AccountJobsTests.Answer("Yes")
        Forms.FrmHistory.RadMenuItemDeleteChecked.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() RowOf(grid, frmHistoryColumns.id, ticket) Is Nothing))
        Assert.True(TradingTests.WaitFor(Function() Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(ticket)))
        Assert.Null(RowOf(Forms.FrmTrade.dgrdOpenPositions, frmTradeColumns.TicketID, ticket))
    End Sub

    ''' <summary>New Alert from the Alerts panel's menu, filled by the given action and added; the new row of the panel.</summary>
    Private Shared Function NewAlert(fill As Action(Of FrmPriceAlert)) As Telerik.WinControls.UI.GridViewRowInfo
        Dim grid = Forms.FrmAlerts.dgrdAlerts
        Dim before = grid.Rows.Select(Function(r) CStr(r.Cells("ID").Value)).ToList()
        Forms.FrmAlerts.RadMenuItemNewAlert.PerformClick()
        Dim form = Forms.FrmPriceAlert
        Assert.True(form.Visible)
        fill(form)
        Assert.True(form.btnAdd.Enabled)
        form.btnAdd.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() grid.Rows.Any(Function(r) Not before.Contains(CStr(r.Cells("ID").Value)))))
        If Not form.IsDisposed Then form.Close()
        Return grid.Rows.First(Function(r) Not before.Contains(CStr(r.Cells("ID").Value)))
    End Function

    <Fact>
    Public Sub PriceAlertShowsInTheAlertsPanel()
        Dim row = NewAlert(Sub(form) form.txtPrice.Text = "1.54321")
        Assert.Equal("Bid > 1.54321", CStr(row.Cells("Condition").Value))
        Assert.Equal("EURUSD", CStr(row.Cells("Script").Value))
    End Sub

    <Fact>
    Public Sub PriceAlertIsHitOnceThePriceReachesIt()
        Dim row = NewAlert(Sub(form) form.txtPrice.Text = CStr(mGeneral.symbolsDic(form.DropDownCurrencies.SelectedValue).Bid - 0.01D))
        Dim alert = mGeneral.vSelectedUser.PriceAlertsDic(CLng(row.Cells("ID").Value))
        Assert.True(TradingTests.WaitFor(Function() alert.HitDate IsNot Nothing))
        Assert.False(alert.Enable)
    End Sub

    <Fact>
    Public Sub FrequentAlertShowsInTheAlertsPanel()
        Dim row = NewAlert(Sub(form)
                               form.optFrequentAlert.IsChecked = True
                               form.DropDownMinutes.SelectedIndex = form.DropDownMinutes.Items.Count - 1
                           End Sub)
        Assert.Matches("^Every \d+ Minutes$", CStr(row.Cells("Condition").Value))
    End Sub

    ''' <summary>An alert model's form list, as the Add button disposes it, has released its items when Dispose returns.</summary>
    <Fact>
    Public Sub DisposedFormListHasReleasedItsItems()
        Dim items = {New SlowDisposable, New SlowDisposable}
        Dim list As New DisposableList(Of SlowDisposable)(items)
        list.Dispose()
        list.Clear()
        Assert.All(items, Sub(item) Assert.True(item.Disposed))
    End Sub

    Private Class SlowDisposable
        Implements IDisposable
        Public Disposed As Boolean
        Public Sub Dispose() Implements IDisposable.Dispose
            Threading.Thread.Sleep(50)
            Disposed = True
        End Sub
    End Class

    <Fact>
    Public Sub CashRequestShowsPendingInTheCashRequestsPanel()
        Forms.frmCashRequests.RadMenuItemNewRequest.PerformClick()
        Dim form = Forms.frmCreateUpdateCashRequest
        Assert.True(form.Visible)
        Dim comment = "cash " & Date.Now.Ticks Mod 100000
        form.txtAmount.Text = "250"
        form.txtComment.Text = comment
        form.btnAdd.PerformClick()
        Dim grid = Forms.frmCashRequests.dgrdItems
        Assert.True(TradingTests.WaitFor(Function() RowOf(grid, "Comment", comment) IsNot Nothing))
        Assert.Equal(General.CashRequestCreditLoanStatus_Enum.Pending, CType(RowOf(grid, "Comment", comment).Cells("Status").Value, General.CashRequestCreditLoanStatus_Enum))
        Assert.Equal(250D, CDec(RowOf(grid, "Comment", comment).Cells("Amount").Value))
        If Not form.IsDisposed Then form.Close()
    End Sub

    ''' <summary>The financial standings history report of account 100004 for the range, from its menu item and Request Report; the rows shown.</summary>
    Private Shared Function HistoryReport(fromDate As Date, toDate As Date) As Integer
        Forms.frmMDI.RadMenuItemFinancialStandingHistory.PerformClick()
        Dim form = Forms.frmFinancialStandingsHistoryReport
        If Not form.ReportDropDownObj.usersList.Contains(4) Then
            ' A click on the account's node in the navigator, as the tree raises it.
            Dim tree = Forms.frmNavigator.TreeViewAccounts
            tree.GetType().GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeNodeMouseClickEventArgs(tree.GetNodeByName("4"), MouseButtons.Left, 1, 0, 0)})
        End If
        Assert.Equal({4L}, form.ReportDropDownObj.usersList)
        form.chkFromBeginning.Checked = False
        form.chkTilNow.Checked = False
        form.TPTrxFromTime.Value = fromDate
        form.TPTrxToTime.Value = toDate
        mGeneral.LastRequestedReport = General.ReportType_Enum.Settlement
        form.btnRequestReport.PerformClick()
        ' With rows the form closes; with none it says so. The first report builds the reports window, slow under Mono.
        Assert.True(AccountJobsTests.Until(Function() mGeneral.LastRequestedReport = General.ReportType_Enum.FinancialStandingsHistoryReport AndAlso (Not form.Visible OrElse form.lblNote.Text = Global.CyteTro.My.Resources.GeneralStrings.NoDataToDisplay), 30), form.lblNote.Text)
        Dim rows = Forms.FrmReports.dgrdReport.Rows.Count
        Assert.Equal(rows = 0, form.Visible)
        If form.Visible Then form.Close()
        Return rows
    End Function

    <Fact>
    Public Sub ReportShowsTheRowsOfItsDateRangeOnly()
        ' The history holds the account's standing of today: a range before it, or one that ends before it starts, holds none.
        Assert.Equal(0, HistoryReport(#1/1/2020#, #12/31/2020#))
        Assert.Equal(0, HistoryReport(Date.Today.AddDays(2), Date.Today.AddDays(-2)))
        Assert.Equal(1, HistoryReport(Date.Today.AddDays(-1), Date.Today.AddDays(2)))
    End Sub

End Class
