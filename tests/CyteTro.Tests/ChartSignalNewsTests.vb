Imports System.Net

''' <summary>
''' The jobs that end at files the program loads at run time (ProgramStart puts them where start.sh does): the price and
''' financial standings charts, the signal broadcaster on a port (the Release build, which test.sh runs) and the news
''' panel; and the news tickers.
''' </summary>
<Collection("server")>
Public Class ChartSignalNewsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    ''' <summary>What the chart window's control shows: the script calls its view was last given.</summary>
    Private Shared Function Shown(chart As ChartObject) As String
        Return If(chart?.chartFrm?.WebBrowserChartControl?.Text, "")
    End Function

    ''' <summary>The chart docked beside the navigator, not behind it; closed from its tab, it leaves the program's charts.</summary>
    Private Shared Sub AssertShownThenClose(chart As ChartObject)
        Dim strip = chart.chartHost.TabStrip
        Assert.True(strip.Visible AndAlso strip.Width > 0)
        Assert.False(strip.Bounds.IntersectsWith(Forms.frmMDI.navigatorHost.TabStrip.Bounds))
        chart.chartHost.Close()
        Assert.DoesNotContain(chart, mGeneral.ChartsDic)
    End Sub

    Private Shared Function Page(port As Integer) As String
        Using client As New WebClient
            Return client.DownloadString($"http://127.0.0.1:{port}/")
        End Using
    End Function

    <Fact>
    Public Sub MarketWatchNewChartWindowShowsTheSymbolsCandlesAndLiveTicks()
        Dim watch = Forms.FrmMarketWatch
        Dim row = Function() watch.dgrdSymbols.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmMarketWatchColumns.CurrencyName).Value) = "EURUSD")
        ' After a login the market watch is filled again: the symbols are read once the system is ready.
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.systemIsReady AndAlso row() IsNot Nothing, 30))
        watch.dgrdSymbols.CurrentRow = row()
        watch.RadMenuItemNewChartWindow.PerformClick()
        Dim chart = Function() mGeneral.ChartsDic.FirstOrDefault(Function(c) c.ScriptName = "EURUSD")
        Assert.True(ServerFixture.WaitFor(Function() Shown(chart()).Contains("postChartData('[{""ClosePrice"":") AndAlso Shown(chart()).Contains("updateLiveTickData('1."), 30))
        Assert.Contains("InitParams('EURUSD'", Shown(chart()))
        AssertShownThenClose(chart())
    End Sub

    <Fact>
    Public Sub NewFSChartWindowShowsTheSelectedClientsStandings()
        ' Options: financial standings charting on; then client1 (account 100003) selected as Enter in the navigator does.
        Forms.frmMDI.btnElementOptions.PerformClick()
        Forms.frmOptions.chkEnableFSCharting.Checked = True
        Forms.frmOptions.btnSubmit.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.systemIsReady, 30))
        mGeneral.SelectUser(3, False, False, Forms.frmNavigator)
        Dim record = Function() mGeneral.FSChartRecordsList.LastOrDefault(Function(r) r.UserId = 3)
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.vSelectedUser?.UserId = 3 AndAlso record() IsNot Nothing, 30))
        Forms.frmMDI.btnElementNewFSChartWindow.PerformClick()
        Dim chart = Function() mGeneral.ChartsDic.FirstOrDefault(Function(c) c.FSTradingView IsNot Nothing)
        Assert.True(ServerFixture.WaitFor(Function() Shown(chart()).Contains("postChartData('[{") AndAlso Shown(chart()).Contains(record().Milliseconds & """}]')"), 20))
        Assert.Contains("InitParams('PNL'", Shown(chart()))
        AssertShownThenClose(chart())
        Forms.frmMDI.btnElementOptions.PerformClick()
        Forms.frmOptions.chkEnableFSCharting.Checked = False
        Forms.frmOptions.btnSubmit.PerformClick()
    End Sub

    <Fact>
    Public Sub NewsTickersShowTheDealersPolicyAndServerWideNews()
        Assert.True(Forms.frmMDI.PrivateNT.Visible AndAlso Forms.frmMDI.PublicNT.Visible)
        Assert.Equal("Root desk: markets open at 08:00 GMT, weekly settlement on Friday", Forms.frmMDI.PrivateNT.News)
        Assert.Equal("Dealers: new margin rules apply from Monday", Forms.frmMDI.PublicNT.News)
    End Sub

    <Fact>
    Public Sub BroadcasterServesTheOpenPositionsMessagesOnItsPortUntilStopped()
        Forms.frmMDI.btnElementSignalBroadcaster.PerformClick()
        ' The click opens the broadcaster; the toggle shows the server's state only.
        Assert.False(Forms.frmMDI.btnElementSignalBroadcaster.IsChecked)
        Dim broadcaster = Forms.frmSignalBroadcaster
        Assert.True(ServerFixture.WaitFor(Function() broadcaster.Visible AndAlso mGeneral.signalObj IsNot Nothing))
        broadcaster.txtPort.Text = "5391"
        broadcaster.btnStart.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() broadcaster.btnStop.Enabled))
        Assert.True(Forms.frmMDI.btnElementSignalBroadcaster.IsChecked)
        ' What the server publishes for an account with open positions.
        Dim message = "[{""ticketID"":4242,""userId"":3,""posCurrencyId"":10,""posAmount"":2}]"
        mGeneral.connection.GetSubscriber().Publish(StackExchange.Redis.RedisChannel.Literal("slOpenPositions:3"), message)
        Assert.True(ServerFixture.WaitFor(Function() Page(5391).Contains("slOpenPositions:3" & vbTab & message)))
        broadcaster.btnStop.PerformClick()
        Assert.True(broadcaster.btnStart.Enabled)
        Assert.False(Forms.frmMDI.btnElementSignalBroadcaster.IsChecked)
        Assert.Throws(Of WebException)(Function() Page(5391))
        broadcaster.Close()
    End Sub

    <Fact>
    Public Sub BroadcasterOnABusyPortStaysStopped()
        Dim busy As New Sockets.TcpListener(IPAddress.Any, 5392)
        busy.Start()
        Try
            Forms.frmMDI.btnElementSignalBroadcaster.PerformClick()
            Assert.False(Forms.frmMDI.btnElementSignalBroadcaster.IsChecked)
            Dim broadcaster = Forms.frmSignalBroadcaster
            broadcaster.txtPort.Text = "5392"
            broadcaster.btnStart.PerformClick()
            Assert.True(ServerFixture.WaitFor(Function() Not Forms.frmMDI.btnElementSignalBroadcaster.IsChecked AndAlso broadcaster.btnStart.Enabled))
            Assert.False(mGeneral.IsSignalConnected())
            Assert.False(broadcaster.btnStop.Enabled)
            broadcaster.Close()
        Finally
            busy.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub NewsPanelListsTheItemsOfTheProvidersFeed()
        Dim news = Forms.FrmNews
        Assert.Equal("Local Broker News", news.DropDownNewsProvider.Text)
        Assert.True(ServerFixture.WaitFor(Function() news.dgrdNews.Rows.Any(Function(r) CStr(r.Cells("Title").Value) = "Gold edges higher on a softer dollar")))
        Assert.Equal($"http://127.0.0.1:{ServerFixture.Port}/news/2", CStr(news.dgrdNews.Rows.First(Function(r) CStr(r.Cells("Title").Value) = "Gold edges higher on a softer dollar").Cells("Link").Value))
    End Sub

End Class
