Imports System.Windows.Forms

''' <summary>
''' The settlement and bulk actions of the reports grid's context menu, each started from its menu item on a
''' report the dealer asked for, and the kinds of Admin › Settlement, against the server stand-in.
''' </summary>
<Collection("server")>
Public Class SettlementTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        AccountJobsTests.LogInAsRoot()
    End Sub

    ''' <summary>A manual position for user 4, sent as frmManualNewPosition sends it; returns its comment.</summary>
    Private Shared Function OpenPosition(type As General.NewPosition_Enum) As String
        Dim comment = "position " & Guid.NewGuid().ToString("N")
        Dim model As New ManualNewMarketModel With {.ManualMultiNewMarketForm = New DisposableList(Of MultiManualNewPosition)}
        model.ManualMultiNewMarketForm.Add(New MultiManualNewPosition With {.UserId = 4, .PosCurrencyId = 10, .PosAmount = 1, .PosPrice = 1.5D,
            .PosType = type, .PosOpenCommission = 0, .PosComment = comment,
            .PosDate = mGeneral.FormatSystemDateTime(mGeneral.AppNow, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True)})
        mServer.RequestCreateManualNewPosition(model, False, Forms.frmManualNewPosition, Nothing)
        Assert.True(AccountJobsTests.Until(Function() Forms.frmManualNewPosition.lblNote.Text <> ""))
        Forms.frmManualNewPosition.lblNote.Text = ""
        Return comment
    End Function

    ''' <summary>Requests a report of user 4 from its menu item; True once the reports grid holds the text.</summary>
    Private Shared Function Request(menuItem As Telerik.WinControls.UI.RadMenuItem, criteria As Form, text As String) As Boolean
        menuItem.PerformClick()
        Part(criteria, "ReportDropDownObj").AddUserItemToReportDropDown(4)
        DirectCast(Part(criteria, "btnRequestReport"), Telerik.WinControls.UI.RadButton).PerformClick()
        AccountJobsTests.Until(Function() Not criteria.Visible OrElse Part(criteria, "lblNote").Text.StartsWith("No data"))
        If criteria.Visible Then criteria.Close()
        Dim grid = Forms.FrmReports.dgrdReport
        Return grid.Rows.Any(Function(r) grid.Columns.Any(Function(c) Convert.ToString(r.Cells(c.Name).Value).EndsWith(text)))
    End Function

    ''' <summary>A control of the form that the designer declares Friend.</summary>
    Private Shared Function Part(form As Form, name As String) As Object
        Const Any = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim p = form.GetType().GetProperty(name, Any)
        Return If(p IsNot Nothing, p.GetValue(form), form.GetType().GetField(name, Any).GetValue(form))
    End Function

    Private Shared Function OpenPositionsHold(text As String) As Boolean
        Return Request(Forms.frmMDI.RadMenuItemDetailedOpenPositions, Forms.frmOpenPositionsReport, text)
    End Function

    <Fact>
    Public Sub CloseAllByHedgeClosesEachBuyAgainstASellOfItsCurrencyAndEndsWithItsFinishNote()
        Dim buy = OpenPosition(General.NewPosition_Enum.Buy)
        Dim sell = OpenPosition(General.NewPosition_Enum.Sell)
        Assert.True(OpenPositionsHold(buy) AndAlso OpenPositionsHold(sell))
        AccountJobsTests.Answer("Yes")
        Forms.FrmReports.RadMenuItemCloseAllByHedge.PerformClick()
        ' Other tests' buys of the user may take the sell first; the sell is closed either way.
        Assert.True(AccountJobsTests.Until(Function() Not OpenPositionsHold(sell)))
        Dim notes = Function() Application.OpenForms.OfType(Of frmMultiMessage).ToList()
        Assert.True(AccountJobsTests.Until(Function() notes().Any(Function(f) DirectCast(Part(f, "txtMessage"), Telerik.WinControls.UI.RadTextBox).Text = "Close all by hedge finished successfully.")))
        notes().ForEach(Sub(f) f.Close())
    End Sub

    <Fact>
    Public Sub DeleteSelectedDeletesTheCheckedTransactions()
        Dim first = OpenPosition(General.NewPosition_Enum.Buy)
        Dim second = OpenPosition(General.NewPosition_Enum.Buy)
        Assert.True(Request(Forms.frmMDI.RadMenuItemTransactionsReport, Forms.frmTransactionsReport, second))
        For Each row In Forms.FrmReports.dgrdReport.Rows
            If {first, second}.Contains(Convert.ToString(row.Cells("comment").Value)) Then row.Cells("checkBoxColumn").Value = True
        Next
        AccountJobsTests.Answer("Yes")
        Forms.FrmReports.RadMenuItemDeleteSelected.PerformClick()
        Assert.True(AccountJobsTests.Until(Function() Not OpenPositionsHold(first) AndAlso Not OpenPositionsHold(second)))
    End Sub

    <Fact>
    Public Sub LocalSettlementClosesReopensAndSettlesTheMoney()
        Dim comment = OpenPosition(General.NewPosition_Enum.Buy)
        Dim flag = mGeneral.isEnableLocalSettlement
        mGeneral.isEnableLocalSettlement = True
        Try
            Assert.True(OpenPositionsHold(comment))
            AccountJobsTests.Answer("Yes")
            Forms.FrmReports.RadMenuItemCloseAllAsSettlement.PerformClick()
            Assert.True(AccountJobsTests.Until(Function() Not OpenPositionsHold(comment)))
            ' Open settled positions opens each one again at its settlement's close price.
            AccountJobsTests.Answer("Yes")
            Forms.FrmReports.RadMenuItemOpenSettledPositions.PerformClick()
            Assert.True(AccountJobsTests.Until(Function() OpenPositionsHold(" - " & comment)))
            ' Money settlement on the balance: the form's choice, the confirmation, and once the server has reset the
            ' standings, the standings report and the question whether to go on; the balance is withdrawn (or made up) to nothing.
            Forms.FrmReports.RadMenuItemMoneySettlement.PerformClick()
            Assert.True(Forms.frmMoneySettlement.Visible)
            AccountJobsTests.Answer("Yes")
            Forms.frmMoneySettlement.btnSubmit.PerformClick()
            AccountJobsTests.Answer("Yes")
            Dim trading = mGeneral._LannoVia.TradingService
            Assert.True(AccountJobsTests.Until(Function() Task.Run(Function() trading.GetHistoryAsync(4, Date.MinValue, Date.MaxValue)).Result.Data.Any(Function(h) h.HistoryType = General.History_Enum.Money AndAlso h.Comment.StartsWith("Balance Base Money Settlement ("))))
            Assert.Equal(0D, Task.Run(Function() trading.GetFinancialStandingsReportAsync(New List(Of Long) From {4}, False, False)).Result.Data.Single().Balance)
        Finally
            mGeneral.isEnableLocalSettlement = flag
        End Try
    End Sub

    ''' <summary>Runs a kind of Admin › Settlement from its menu item on the account, picked as a click in the navigator picks it, from the beginning till now.</summary>
    Private Shared Sub Settle(item As Telerik.WinControls.UI.RadMenuItem, userId As Long)
        item.PerformClick()
        Dim form = Forms.frmSettlement
        form.ReportDropDownObj.AddUserItemToReportDropDown(userId)
        Assert.Equal({userId}, form.ReportDropDownObj.usersList)
        form.chkFromBeginning.Checked = True
        form.chkTilNow.Checked = True
        form.btnRequestReport.PerformClick()
        ' The server's completion closes the form.
        Assert.True(AccountJobsTests.Until(Function() Not form.Visible, 30))
    End Sub

    <Fact>
    Public Sub EachKindOfSettlementLeavesTheSelectedAccountsDealsHistoryAndBalanceAsItMeans()
        Dim id = JobSteps.NewClient(JobSteps.NewName("settle"))
        Assert.True(AccountJobsTests.Until(Function() mGeneral.usersDictionary.ContainsKey(id) AndAlso mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser, 30))
        JobSteps.ServerCall("POST", "admin/api/v1/money/transaction", "[{""userId"":" & id & ",""trxType"":1,""trxAmount"":1000}]", mGeneral.tokenID.Replace("Bearer ", ""))
        mGeneral.SelectUser(id, False, False, Forms.frmNavigator)
        Dim user = Function() mGeneral.vSelectedUser
        Assert.True(AccountJobsTests.Until(Function() user().UserId = id AndAlso Not mGeneral.isSelectingUser AndAlso user().FinancialStandings.Balance = 1000, 30))
        ' Two deals from the Manual New Position of the market watch's menu.
        Forms.FrmMarketWatch.RadMenuItemManualNewPosition.PerformClick()
        For i = 1 To 2
            Assert.True(AccountJobsTests.Until(Function() Forms.frmManualNewPosition.btnAdd.Enabled))
            Forms.frmManualNewPosition.btnAdd.PerformClick()
            Assert.True(AccountJobsTests.Until(Function() user().OpenPositionsDic.Count = i))
        Next
        Forms.frmManualNewPosition.Close()
        Dim deals = Function() user().OpenPositionsDic.Keys.ToList()
        Dim closes = Function(comment As String) user().HistoryDic.Values.Where(Function(h) h.HistoryType = General.History_Enum.Close AndAlso h.Comment.StartsWith(comment)).ToList()

        ' Positions: each deal closed as settlement and opened again; its result stays in the balance.
        Dim before = deals()
        Settle(Forms.frmMDI.RadMenuItemPositionsSettlement, id)
        Assert.True(AccountJobsTests.Until(Function() deals().Count = 2 AndAlso Not deals().Intersect(before).Any() AndAlso closes("Settlement Close").Count = 2))
        Assert.Equal(1000 + closes("Settlement Close").Sum(Function(h) h.CloseProfit), user().FinancialStandings.Balance)
        ' Money: the balance withdrawn (or made up) to nothing, the deals kept.
        before = deals()
        Settle(Forms.frmMDI.RadMenuItemMoneySettlement, id)
        Assert.True(AccountJobsTests.Until(Function() user().FinancialStandings.Balance = 0))
        Assert.Equal(before, deals())
        ' Full (weekly): closed, opened again and the money settled.
        Settle(Forms.frmMDI.RadMenuItemWeeklySettlement, id)
        Assert.True(AccountJobsTests.Until(Function() closes("Settlement Close").Count = 4 AndAlso deals().Count = 2 AndAlso Not deals().Intersect(before).Any() AndAlso user().FinancialStandings.Balance = 0))
        ' Expiry: closed as expiry, none opened again.
        Settle(Forms.frmMDI.RadMenuItemExpirySettlement, id)
        Assert.True(AccountJobsTests.Until(Function() closes("Expiry Manual Close").Count = 2))
        Assert.Empty(deals())
    End Sub

    <Fact>
    Public Sub CancelAllOrdersCancelsTheReportedOrders()
        Dim comment = OpenPosition(General.NewPosition_Enum.Buy)
        Assert.True(OpenPositionsHold(comment))
        Dim grid = Forms.FrmReports.dgrdReport
        Dim ticket = CLng(grid.Rows.First(Function(r) Convert.ToString(r.Cells("posComment").Value) = comment).Cells("ticketID").Value)
        ' Two SL/TP orders on the position, as frmExitOrder sends them.
        For Each sl In {1D, 0.9D}
            Dim model As New NewExitOrderModel With {.MultiSltpOrderForm = New DisposableList(Of MultiSLTP)}
            model.MultiSltpOrderForm.Add(New MultiSLTP With {.OpenPositionTicketId = ticket, .OrderAmount = 1, .OrderComment = comment, .OrderSlPrice = sl, .OrderTpPrice = 2D})
            Forms.frmExitOrder.CreateControl()
            mServer.RequestCreateNewExitOrder(model, Forms.frmExitOrder, Nothing)
            Assert.True(AccountJobsTests.Until(Function() Forms.frmExitOrder.lblNote.Text <> ""))
            Forms.frmExitOrder.lblNote.Text = ""
        Next
        Assert.True(Request(Forms.frmMDI.RadMenuItemOrdersReport, Forms.frmOrdersReport, comment))
        AccountJobsTests.Answer("Yes")
        Forms.FrmReports.RadMenuItemCancelAllOrders.PerformClick()
        Assert.True(AccountJobsTests.Until(Function() Not Request(Forms.frmMDI.RadMenuItemOrdersReport, Forms.frmOrdersReport, comment)))
    End Sub
End Class
