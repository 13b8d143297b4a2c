Imports NDde.Client

Public Class DdeTests

    Public Sub New()
        ProgramStart.Ensure()
    End Sub

    <Fact>
    Public Sub ClientRequestGetsTheProgramsQuote()
        Dim eurusd As New Currency With {.CurrencyId = 901, .CurrencyName = "EURUSD", .DecimalDigits = 5, .Bid = 1.0851D, .Ask = 1.0853D}
        mGeneral.symbolsDic = New Dictionary(Of Long, Currency) From {{901, eurusd}}
        mGeneral.EnableDDEServer = True
        mGeneral.RegisterDDEServer()
        Dim deadline = Date.Now.AddSeconds(10)
        ' Registration may complete on another thread, so this polls every 50 ms for up to 10
        ' seconds until the server object exists and reports registered, then continues either
        ' way.
        While (mGeneral.DDEServerObj Is Nothing OrElse Not mGeneral.DDEServerObj.IsRegistered) AndAlso Date.Now < deadline
            Threading.Thread.Sleep(50)
        End While
        ' Service "ARK", with the symbol's name in lower case as the topic.
        Using client As New DdeClient("ARK", "eurusd")
            client.Connect()
            Assert.Equal("1.0851", client.Request("Bid", 1000))
            ' An item the server doesn't serve, such as volume, is expected to answer an empty
            ' string; each request waits up to 1000 ms.
            Assert.Equal("", client.Request("volume", 1000))
        End Using
        mGeneral.UnRegisterDDEServer()
    End Sub

End Class
