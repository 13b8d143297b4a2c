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

    <Fact>
    Public Sub HistoryRowsComeBackWithTheirTransactionsIdAndType()
        ' What All History in the History panel's menu asks for client3 (account 100005).
        Dim history = Task.Run(Function() mGeneral._LannoVia.TradingService.GetHistoryAsync(5, Date.MinValue, Date.MaxValue)).Result
        Assert.True(history.Success)
        ' The seeded opening deposit, under its transaction id, so that an update or delete from the row finds it.
        Dim deposit = history.Data.Single(Function(h) h.HistoryType = General.History_Enum.Money AndAlso h.id = 52)
        Assert.Equal("Deposit", deposit.Type)
        Assert.Equal(General.MoneyTransaction_Enum.Deposit, mGeneral.GetEnumValueFromDescription(Of General.MoneyTransaction_Enum)(deposit.Type))
        Assert.Equal(5000D, deposit.Amount)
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
