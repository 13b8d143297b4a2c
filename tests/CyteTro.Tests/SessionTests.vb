''' <summary>
''' The program as a user starts it: the main form loads the brokers list from the server stand-in
''' and asks for a login, and the seeded root dealer logs in; the live users the dealers' channel announces.
''' </summary>
<Collection("server")>
Public Class SessionTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    <Fact>
    Public Sub RootLoginFillsTheNavigatorWithTheAccounts()
        Assert.Equal(1L, mGeneral.loggedUserID)
        Dim navigator = Forms.frmNavigator
        ' Node names are user ids: the seeded clients are 3 to 5, under their dealers.
        Assert.True(ServerFixture.WaitFor(Function() navigator.TreeViewAccounts.GetNodeByName("3") IsNot Nothing))
        Assert.NotNull(navigator.TreeViewAccounts.GetNodeByName("5"))
    End Sub

    <Fact>
    Public Sub DealersReflectionOfANewClientAddsItToTheNavigator()
        Dim navigator = Forms.frmNavigator
        Assert.True(ServerFixture.WaitFor(Function() navigator.TreeViewAccounts.GetNodeByName("2") IsNot Nothing))
        ' What the server publishes on the dealers' channel when dealer 2 gets a new client.
        Dim message = "{""FUNCTION_TOKEN"":1,""AFFECTED_ID"":2,""success"":true,""data"":{""id"":77,""parentId"":2,""userType"":1,""userName"":""client77"",""firstName"":""New""}}"
        mGeneral.DealersReflectionAction(message, navigator)
        Assert.True(ServerFixture.WaitFor(Function() navigator.TreeViewAccounts.GetNodeByName("77") IsNot Nothing))
        Assert.True(mGeneral.usersDictionary.ContainsKey(77))
    End Sub

    <Fact>
    Public Sub LiveUsersListASessionUntilItsLogout()
        ' A seeded client that allows several sessions: the Live Users panel shows one row a session.
        Dim sessions = Function() Forms.FrmLiveUsers.dgrdLiveUsers.Rows.Where(Function(r) CLng(r.Cells("UserId").Value) = 4).Count()
        Dim before = sessions()
        Dim token = LogInElsewhere("client2", "client1234")("token").ToString()
        Assert.True(ServerFixture.WaitFor(Function() sessions() = before + 1))
        ServerCall("DELETE", "login/api/v1/logout", "", token)
        Assert.True(ServerFixture.WaitFor(Function() sessions() = before))
    End Sub

End Class
