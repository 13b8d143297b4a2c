Imports Telerik.WinControls.UI

''' <summary>
''' The report criteria forms, the lock screen, the ribbon's status toggles and the grid
''' export, each started as the program starts it, against the server stand-in.
''' </summary>
<Collection("server")>
Public Class ReportCriteriaTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        Dim session As New SessionTests()
        ' The login's loads must be done: the open positions rows read the users and the dealer's policy.
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing))
    End Sub

    ''' <summary>A manual position for the user, sent as frmManualNewPosition sends it; returns its comment.</summary>
    Private Shared Function OpenPosition(userId As Long, currencyId As Long, Optional type As General.NewPosition_Enum = General.NewPosition_Enum.Buy) As String
        Dim comment = "report " & Guid.NewGuid().ToString("N")
        Dim model As New ManualNewMarketModel With {.ManualMultiNewMarketForm = New DisposableList(Of MultiManualNewPosition)}
        model.ManualMultiNewMarketForm.Add(New MultiManualNewPosition With {.UserId = userId, .PosCurrencyId = currencyId, .PosAmount = 2, .PosPrice = 1.5D,
            .PosType = type, .PosOpenCommission = -1, .PosComment = comment,
            .PosDate = mGeneral.FormatSystemDateTime(mGeneral.AppNow, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True)})
        mServer.RequestCreateManualNewPosition(model, False, Forms.frmManualNewPosition, Nothing)
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmManualNewPosition.lblNote.Text <> ""))
        Forms.frmManualNewPosition.lblNote.Text = ""
        Return comment
    End Function

    Private Shared Function ReportHolds(comment As String) As Boolean
        Dim grid = Forms.FrmReports.dgrdReport
        Return Forms.FrmReports.Visible AndAlso grid.Rows.Any(Function(r) grid.Columns.Any(Function(c) Convert.ToString(r.Cells(c.Name).Value) = comment))
    End Function

    <Fact>
    Public Sub OpenPositionsAndOpenHistoryReportsListOnlyTheTypeAndSymbolPicked()
        Dim comment = OpenPosition(3, 10), sell = OpenPosition(3, 10, General.NewPosition_Enum.Sell), other = OpenPosition(3, 11)
        Forms.frmMDI.RadMenuItemDetailedOpenPositions.PerformClick()
        Dim criteria = Forms.frmOpenPositionsReport
        Assert.True(criteria.btnRequestReport.Enabled)
        ' An emptied list disables the request; picking Buy enables it.
        criteria.DropDownType.SelectedIndex = -1
        Assert.False(criteria.btnRequestReport.Enabled)
        criteria.DropDownType.SelectedIndex = 1
        Assert.True(criteria.btnRequestReport.Enabled)
        criteria.DropDownCurrencies.SelectedValue = 10L
        ' What a click on the account in the navigator does while the criteria form is open.
        criteria.ReportDropDownObj.AddUserItemToReportDropDown(3)
        criteria.btnRequestReport.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() ReportHolds(comment)))
        Assert.False(ReportHolds(sell) OrElse ReportHolds(other))
        ' The open history asked for the same Buy of the symbol.
        Forms.frmMDI.RadMenuItemDetailedOpenHistoryReport.PerformClick()
        Dim history = Forms.frmOpenHistoryReport
        history.DropDownType.SelectedIndex = 1
        history.DropDownCurrencies.SelectedValue = 10L
        history.ReportDropDownObj.AddUserItemToReportDropDown(3)
        history.btnRequestReport.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Not history.Visible AndAlso ReportHolds(comment)))
        Assert.False(ReportHolds(sell) OrElse ReportHolds(other))
    End Sub

    <Fact>
    Public Sub NetOpenPositionsReportFromItsMenuItemShowsOneRowForTheUsersBuysOfASymbol()
        ' Two buys of 2 of the symbol; the net report shows the user's buys of it as one row.
        OpenPosition(4, 11)
        OpenPosition(4, 11)
        Forms.frmMDI.RadMenuItemNetOpenPositions.PerformClick()
        Dim criteria = Forms.frmOpenPositionsReport
        criteria.ReportDropDownObj.AddUserItemToReportDropDown(4)
        criteria.btnRequestReport.PerformClick()
        Dim rows = Function() Forms.FrmReports.dgrdReport.Rows.Select(Function(r) TryCast(r.DataBoundItem, NetOpenPositionsReportItem)).Where(Function(n) n IsNot Nothing AndAlso n.UserId = 4 AndAlso n.PosCurrencyID = 11 AndAlso n.PosType = General.NewPosition_Enum.Buy).ToList()
        Assert.True(ServerFixture.WaitFor(Function() Forms.FrmReports.Visible AndAlso rows().Count > 0))
        Assert.True(rows().Single().OpenAmount >= 4)
    End Sub

    <Fact>
    Public Sub ClosedSummaryOfASpecificPeriodListsOnlyTheClosesOfThePeriod()
        ' A deal of client1's closed today, as frmManualClosePosition sends it.
        Dim comment = OpenPosition(3, 12), trading = mGeneral._LannoVia.TradingService
        Dim ticket = Task.Run(Function() trading.GetHistoryAsync(3, Date.MinValue, Date.MaxValue)).Result.Data.Single(Function(h) h.Comment = comment).id
        Task.Run(Function() trading.ManualClosePositionAsync(New ManualCloseMarketModel With {.ManualMultiCloseMarketForm = New DisposableList(Of MultiManualClose) From {
            New MultiManualClose With {.OpenTicketId = ticket, .CloseAmount = 2}}})).Wait()
        ' A click on the account in the navigator asks for its closes of the last day.
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        tree.GetType().GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New Windows.Forms.TreeNodeMouseClickEventArgs(tree.GetNodeByName("3"), Windows.Forms.MouseButtons.Left, 1, 0, 0)})
        Dim grid = Forms.frmClosedSummary.dgrdClosedSummary
        Assert.True(ServerFixture.WaitFor(Function() grid.Rows.Any(Function(r) CStr(r.Cells(frmClosedSummaryColumns.CurrencyId).Value) = "12")))
        Forms.frmClosedSummary.RadMenuItemSpecificPeriod.PerformClick()
        Dim period = Forms.frmSpecificPeriod
        period.chkFromBeginning.Checked = False
        period.chkTilNow.Checked = False
        period.TPTrxFromTime.Value = #1/1/2024#
        period.TPTrxToTime.Value = #12/31/2024 11:59:59 PM#
        period.btnRequestReport.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Not period.Visible))
        Assert.Empty(grid.Rows)
    End Sub

    <Fact>
    Public Sub LockScreenCountsAWrongPasswordAndUnlocksOnTheRightOne()
        Dim lock = Forms.frmLock
        Dim note As String = Nothing
        Dim answer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    If Not lock.Visible Then Return
                                    If note Is Nothing Then
                                        lock.txtPassword.Text = "wrong"
                                        lock.AcceptButton.PerformClick()
                                        note = lock.lblNote.Text
                                    Else
                                        answer.Stop()
                                        lock.txtPassword.Text = "root1234"
                                        lock.AcceptButton.PerformClick()
                                    End If
                                End Sub
        answer.Start()
        Forms.frmMDI.btnElementLockSystem.PerformClick()
        answer.Dispose()
        Assert.Contains("(2)", note)
        Assert.Equal(Windows.Forms.DialogResult.OK, mGeneral.lockDialogResult)
        Assert.False(mGeneral.systemIsLocked)
        Assert.Equal(1L, mGeneral.loggedUserID)
    End Sub

    <Fact>
    Public Sub LiquidationToggleFollowsTheRulesAndNotAClick()
        Dim mdi = Forms.frmMDI
        mGeneral.EquityRules("toggle") = New LiquidationRule With {.Enabled = True, .Parameter = General.LiquidationRuleParam_Enum.Equity, .Operation = General.LiquidationRuleOperation_Enum.LessThan}
        mdi.SetCockpitImage()
        Assert.True(mdi.btnElementLiquidationCockpit.IsChecked)
        ' A click opens the cockpit; the toggle keeps showing that a rule is on.
        mdi.btnElementLiquidationCockpit.PerformClick()
        Assert.True(mdi.btnElementLiquidationCockpit.IsChecked)
        mGeneral.EquityRules.Remove("toggle")
        mdi.SetCockpitImage()
        Assert.False(mdi.btnElementLiquidationCockpit.IsChecked)
        mdi.btnElementLiquidationCockpit.PerformClick()
        Assert.False(mdi.btnElementLiquidationCockpit.IsChecked)
        Forms.frmLiquidationCockpit.Close()
    End Sub

    <Fact>
    Public Sub MarketWatchCsvExportWritesTheCellsNotAnImageType()
        Dim grid = Forms.FrmMarketWatch.dgrdSymbols
        Assert.True(grid.Rows.Count > 0)
        ' The arrow that the market watch's formatting puts on a symbol whose bid rose.
        Dim symbol = CType(grid.Rows(0).DataBoundItem, Currency)
        symbol.StatusImage = New Drawing.Bitmap(8, 8)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "marketwatch-" & Guid.NewGuid().ToString("N") & ".csv")
        ' What the Export CSV menu item runs on its own thread.
        mGeneral.CallExportGridView(grid, Telerik.WinControls.Export.SpreadExportFormat.Csv, file)
        Dim lines = IO.File.ReadAllLines(file)
        IO.File.Delete(file)
        Assert.DoesNotContain(lines, Function(l) l.Contains("System.Drawing"))
        Assert.Contains(lines, Function(l) l.StartsWith("," & symbol.CurrencyName & ","))
    End Sub

End Class
