''' <summary>The live feeds that mGeneral.LoginUIAndRedisChannels.vb subscribes to, as their handlers read them.</summary>
Public Class LiveTests

    Public Sub New()
        ProgramStart.Ensure()
    End Sub

    <Fact>
    Public Sub PricesMessageMovesTheSymbolsQuotes()
        Dim gbpusd As New Currency With {.CurrencyId = 902, .CurrencyName = "GBPUSD", .DecimalDigits = 5, .Bid = 1.2683D, .Ask = 1.2685D}
        Dim other As New Currency With {.CurrencyId = 903, .CurrencyName = "USDJPY", .DecimalDigits = 3, .Bid = 149.812D, .Ask = 149.83D}
        mGeneral.symbolsDic = New Dictionary(Of Long, Currency) From {{902, gbpusd}, {903, other}}
        Using form As New Windows.Forms.Form()
            ' Reading Handle forces the form's window to exist before CallBroadcastPrices receives
            ' the form.
            Dim handle = form.Handle
            ' Id 902 carries a new bid, ask and high; id 999 matches no symbol and must be
            ' skipped, and USDJPY, absent from the message, keeps its quote.
            mGeneral.CallBroadcastPrices("[{""id"":902,""bid"":1.26841,""ask"":1.26859,""high"":1.27}, {""id"":999,""bid"":5}]", form)
        End Using
        ' The checks run right after the call returns, with no waiting.
        Assert.Equal(1.26841D, gbpusd.Bid)
        Assert.Equal(1.26859D, gbpusd.Ask)
        Assert.Equal(1.27D, gbpusd.High)
        Assert.Equal(149.812D, other.Bid)
    End Sub

End Class
