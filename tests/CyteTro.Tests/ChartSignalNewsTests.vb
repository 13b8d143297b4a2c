Imports System.Net

''' <summary>
''' The jobs that end at files the program loads at run time (ProgramStart puts them where start.sh does): the signal
''' broadcaster on a port (the Release build, which test.sh runs) and the news panel.
''' </summary>
<Collection("server")>
Public Class ChartSignalNewsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    Private Shared Function Page(port As Integer) As String
        Using client As New WebClient
            Return client.DownloadString($"http://127.0.0.1:{port}/")
        End Using
    End Function

    <Fact>
    Public Sub BroadcasterServesTheOpenPositionsMessagesOnItsPortUntilStopped()
        Forms.frmMDI.btnElementSignalBroadcaster.PerformClick()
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
