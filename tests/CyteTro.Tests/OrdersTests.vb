''' <summary>
''' The parts that the history, money and statement jobs rest on, through the program's own code against the
''' server stand-in.
''' </summary>
<Collection("server")>
Public Class OrdersTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    ''' <summary>What All History in the History panel's menu asks for client3 (account 100005).</summary>
    Private Shared Function Client3History() As MultiRows(Of History)
        Return Task.Run(Function() mGeneral._LannoVia.TradingService.GetHistoryAsync(5, Date.MinValue, Date.MaxValue)).Result
    End Function

    <Fact>
    Public Sub HistoryRowsComeBackWithTheirTransactionsIdAndType()
        Dim history = Client3History()
        Assert.True(history.Success)
        ' The seeded opening deposit, under its transaction id, so that an update or delete from the row finds it.
        Dim deposit = history.Data.Single(Function(h) h.HistoryType = General.History_Enum.Money AndAlso h.id = 52)
        Assert.Equal("Deposit", deposit.Type)
        Assert.Equal(General.MoneyTransaction_Enum.Deposit, mGeneral.GetEnumValueFromDescription(Of General.MoneyTransaction_Enum)(deposit.Type))
        Assert.Equal(5000D, deposit.Amount)
    End Sub

    <Fact>
    Public Sub ACancelledEntryOrderStaysInTheHistoryForItsOrdersMode()
        ' An entry order of client3 placed and cancelled, as the ticket and the Orders panel's Cancel Checked send them.
        Dim comment = "history " & Guid.NewGuid().ToString("N"), trading = mGeneral._LannoVia.TradingService
        Task.Run(Function() trading.NewEntryOrderAsync(New NewEntryOrderModel With {.EntryOrderCreateForms = New DisposableList(Of MultiEntry) From {
            New MultiEntry With {.UserId = 5, .CurrencyId = 10, .EntryOrderType = General.OrderType_Enum.SellStop, .OrderAmount = 1, .Price = 1.02D, .Comment = comment}}})).Wait()
        Dim order = Task.Run(Function() trading.GetEntryOrdersAsync(5)).Result.Data.Single(Function(o) o.OrderComment = comment)
        Task.Run(Function() trading.DeleteEntryOrderAsync(New DeleteEntryOrderModel With {.EntryOrderIds = New List(Of Long) From {order.OrderId}})).Wait()
        Dim history = Client3History()
        Assert.Equal(comment & " Canceled", history.Data.Single(Function(h) h.HistoryType = General.History_Enum.Entry AndAlso h.id = order.OrderId).Comment)
    End Sub

    <Fact>
    Public Sub AClosedDealsOpenLineHoldsTheAmountClosed()
        ' A deal of client3 taken and closed in full, as frmManualNewPosition and frmManualClosePosition send them.
        Dim comment = "history " & Guid.NewGuid().ToString("N"), trading = mGeneral._LannoVia.TradingService
        Task.Run(Function() trading.ManualNewPositionAsync(New ManualNewMarketModel With {.ManualMultiNewMarketForm = New DisposableList(Of MultiManualNewPosition) From {
            New MultiManualNewPosition With {.UserId = 5, .PosCurrencyId = 10, .PosAmount = 2, .PosPrice = 1.5D, .PosType = General.NewPosition_Enum.Buy, .PosComment = comment}}})).Wait()
        Dim open As Func(Of History) = Function() Client3History().Data.Single(Function(h) h.HistoryType = General.History_Enum.Open AndAlso h.Comment = comment)
        Dim ticket = open().id
        Task.Run(Function() trading.ManualClosePositionAsync(New ManualCloseMarketModel With {.ManualMultiCloseMarketForm = New DisposableList(Of MultiManualClose) From {
            New MultiManualClose With {.OpenTicketId = ticket, .CloseAmount = 2}}})).Wait()
        Assert.Equal(2D, open().CloseAmount)
        ' Then the close edited down to 1 and deleted, as History's Update Transaction and delete send them.
        Dim closed = Client3History().Data.Single(Function(h) h.HistoryType = General.History_Enum.Close AndAlso h.OpenPositionId = ticket).id
        Task.Run(Function() trading.UpdateClosePositionAsync(New MultiManualClose With {.CloseTicketId = closed, .CloseAmount = 1})).Wait()
        Assert.Equal(1D, open().CloseAmount)
        Task.Run(Function() trading.DeleteClosePositionAsync(New List(Of Long) From {closed})).Wait()
        Assert.DoesNotContain(Client3History().Data, Function(h) h.id = closed AndAlso h.HistoryType = General.History_Enum.Close)
    End Sub

    <Fact>
    Public Sub StatementPageIsWrittenWhereItsFolderIsMissing()
        Dim saved = mGeneral.StatementFilePath
        mGeneral.StatementFilePath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "statement.html")
        Try
            ' The steps ProcessResult takes when the last statement reply is in.
            mGeneral.InitializeStatementHTML()
            mGeneral.FinalizeStatementHTML()
            mGeneral.OpenStatementHTMLFile()
            Assert.True(IO.File.Exists(mGeneral.StatementFilePath))
            Assert.Contains("</html>", IO.File.ReadAllText(mGeneral.StatementFilePath))
            Assert.Equal("", mGeneral.StatementHTML)
        Finally
            mGeneral.StatementFilePath = saved
        End Try
    End Sub

End Class
