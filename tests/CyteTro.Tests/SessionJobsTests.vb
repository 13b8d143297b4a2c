Imports System.Windows.Forms

''' <summary>
''' The steps the session jobs share: landing and logging in as the program does.
''' </summary>
Friend Module JobSteps
    Public ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    ''' <summary>Logs in as the login form does and waits until the user's id is the logged one.</summary>
    Public Function LogIn(user As String, password As String, id As Long) As Boolean
        Land()
        mServer.RequestConnectSystem(Forms.frmLogin, user, password)
        Return ServerFixture.WaitFor(Function() mGeneral.loggedUserID = id AndAlso Forms.frmMDI.Visible)
    End Function

    ''' <summary>Ends the live session from the ribbon's Land, as a user does before logging in as someone else.</summary>
    Public Sub Land()
        If mGeneral.tokenID = "" Then Return
        Forms.frmMDI.btnElementLand.PerformClick()
        ' The logout goes out on its own thread with the session's token: a user's next login comes after it.
        Dim until = Date.Now.AddSeconds(1.5)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Back to the root dealer, as SessionTests' constructor expects it.</summary>
    Public Sub LogInRoot()
        If mGeneral.loggedUserID <> 1 Then Assert.True(LogIn("root", "root1234", 1))
    End Sub

End Module

''' <summary>
''' The session jobs of the main form started from the keyboard: Ctrl+L shows the login, Alt+L lands.
''' </summary>
<Collection("server")>
Public Class SessionJobsTests

    Public Sub New()
        ProgramStart.Ensure()
        If mGeneral.loggedUserID <> 1 Then
            If Forms.frmMDI.IsDisposed Then Forms.frmMDI = Nothing
            Forms.frmMDI.Show()
            ' As SessionTests: the main form's start has read the brokers and asks for the login.
            Dim loginForm = Forms.frmLogin
            Assert.True(ServerFixture.WaitFor(Function() loginForm.Visible AndAlso loginForm.lblNote.Text <> ""))
            LogInRoot()
        End If
    End Sub

    <Fact>
    Public Sub CtrlLShowsTheLoginAndAltLLands()
        mGeneral.sysShortcuts.OnShortcut(New Telerik.WinControls.ShortcutEventArgs(Forms.frmNavigator, New Telerik.WinControls.RadShortcut(Keys.Control, Keys.L)))
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmLogin.Visible))
        Assert.True(Forms.frmMDI.Visible)
        Assert.NotEqual("", mGeneral.tokenID)
        Forms.frmLogin.CmdCancel.PerformClick()
        Assert.False(Forms.frmLogin.Visible)

        mGeneral.sysShortcuts.OnShortcut(New Telerik.WinControls.ShortcutEventArgs(Forms.frmNavigator, New Telerik.WinControls.RadShortcut(Keys.Alt, Keys.L)))
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmLogin.Visible AndAlso Not Forms.frmMDI.Visible))
        Assert.True(LogIn("root", "root1234", 1))
    End Sub

End Class
