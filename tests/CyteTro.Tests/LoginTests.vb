''' <summary>
''' A failed root login must show the server's rejection text in the login form's note.
''' </summary>
<Collection("server")>
Public Class LoginTests

    Public Sub New()
        ProgramStart.Ensure()
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServersMessage()
        Dim login = Global.CyteTro.My.MyProject.Forms.frmLogin
        Dim handle = login.Handle
        mServer.RequestConnectSystem(login, "root", "wrong")
        ' Cleared so that the wait ends only when the reply writes its text.
        login.lblNote.Text = ""
        Assert.True(ServerFixture.WaitFor(Function() login.lblNote.Text <> ""))
        Assert.Equal("Invalid username or password", login.lblNote.Text)
    End Sub

End Class
