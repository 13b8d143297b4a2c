Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq

''' <summary>
''' The steps the session jobs share: landing and logging in as the program does, answering a dialog while it runs,
''' and users of a test's own.
''' </summary>
Friend Module JobSteps
    Public ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    ''' <summary>Logs in as the login form does and waits until the user's id is the logged one.</summary>
    Public Function LogIn(user As String, password As String, id As Long) As Boolean
        Land()
        mServer.RequestConnectSystem(Forms.frmLogin, user, password)
        ' The session's lists (users, policies, amount units...) load after the login: the next steps use them.
        Return ServerFixture.WaitFor(Function() mGeneral.loggedUserID = id AndAlso Forms.frmMDI.Visible AndAlso mGeneral.systemIsReady) AndAlso Settle()
    End Function

    Private Function Settle() As Boolean
        Return Not ServerFixture.WaitFor(Function() False, 1)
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
        If mGeneral.loggedUserID <> 1 OrElse mGeneral.tokenID = "" Then Assert.True(LogIn("root", "root1234", 1))
    End Sub

    ''' <summary>When a form of type T shows (a modal dialog runs its own loop), answer acts on it, as the user would.</summary>
    Public Sub AnswerWhenShown(Of T As Form)(answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim shown = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                   If shown Is Nothing Then Return
                                   timer.Dispose()
                                   answer(shown)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>A call to the server as another device makes it (a test's own users, a login elsewhere).</summary>
    Public Function ServerCall(method As String, path As String, body As String, Optional token As String = Nothing) As JObject
        Using web As New Net.WebClient
            web.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            If token IsNot Nothing Then web.Headers(Net.HttpRequestHeader.Authorization) = "Bearer " & token
            Return JObject.Parse(web.UploadString($"http://127.0.0.1:{ServerFixture.Port}/{path}", method, body))
        End Using
    End Function

    ''' <summary>Logs in from elsewhere: the session's token and the user's id.</summary>
    Public Function LogInElsewhere(user As String, password As String) As JToken
        Return ServerCall("POST", "login/api/v1/login", "{""userName"":""" & user & """,""password"":""" & password & """}")("data")
    End Function

    ''' <summary>
    ''' A client of the test's own (password pass1234, one session at a time), signed up at the server as setup, with
    ''' its terms accepted unless told otherwise; its id.
    ''' </summary>
    Public Function NewClient(user As String, Optional acceptTerms As Boolean = True) As Long
        ServerCall("POST", "login/api/v1/signup", "{""userName"":""" & user & """,""password"":""pass1234"",""firstName"":""Test"",""lastName"":""" & user & """,""email"":""" & user & "@localhost.test"",""country"":""Jordan"",""parentId"":7}")
        Dim session = LogInElsewhere(user, "pass1234")
        If acceptTerms Then ServerCall("PUT", "admin/api/v1/user/acceptTerms", "", session("token").ToString())
        ServerCall("DELETE", "login/api/v1/logout", "", session("token").ToString())
        Return CLng(session("id"))
    End Function

    ''' <summary>Raises a control's protected On* method, as the user's click does.</summary>
    Public Sub Raise(target As Object, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>A name no other test or run uses.</summary>
    Public Function NewName(prefix As String) As String
        Return prefix & Date.Now.Ticks Mod 10000000
    End Function

End Module

''' <summary>
''' The session jobs of the login screen and the main form: the two-factor code and 2FA turned off, password reset,
''' the terms of a new client, a session taken over or disconnected, Ctrl+L and Alt+L, exit, and the server picker.
''' </summary>
<Collection("server")>
Public Class SessionJobsTests

    Public Sub New()
        ProgramStart.Ensure()
        If mGeneral.loggedUserID = 0 OrElse Forms.frmMDI.IsDisposed Then ProgramStart.EnsureRootLoggedIn()
        LogInRoot()
    End Sub

    <Fact>
    Public Sub TwoFactorCodeAtLoginRefusesAWrongCodeThenTurnedOffFromTheProfile()
        Dim user = NewName("otp")
        Dim id = NewClient(user)
        ' 2FA on as the profile's wizard turns it on: the secret, then a code checked.
        Dim token = LogInElsewhere(user, "pass1234")("token").ToString()
        Dim secret = ServerCall("PUT", "admin/api/v1/user/update2FA?twoFactorAuthenticationEnabled=True", "", token)("data")("secretCode").ToString()
        ServerCall("POST", "admin/api/v1/user/api/v1/enabled2FA?code=" & secret, "", token)
        ServerCall("DELETE", "login/api/v1/logout", "", token)

        Land()
        mServer.RequestConnectSystem(Forms.frmLogin, user, "pass1234")
        Dim otp = Forms.frm2FAVerification
        Assert.True(ServerFixture.WaitFor(Function() otp.Visible))
        Assert.Equal("Required OTP verification.", Forms.frmLogin.lblNote.Text)
        ' The sixth digit sends the code.
        otp.txtOTPCode.Text = If(secret = "111111", "222222", "111111")
        Assert.True(ServerFixture.WaitFor(Function() otp.lblNote.Text = "Invalid code." AndAlso otp.txtOTPCode.Enabled))
        Assert.Equal("", mGeneral.tokenID)
        otp.txtOTPCode.Text = secret
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.loggedUserID = id AndAlso Forms.frmMDI.Visible AndAlso mGeneral.systemIsReady))
        Assert.False(otp.Visible)

        ' Off from the profile (the Change Password button opens it), the question answered Yes.
        Forms.frmMDI.btnElementChangePassword.PerformClick()
        Dim profile = Forms.frmProfile
        Assert.True(ServerFixture.WaitFor(Function() profile.Visible))
        Assert.Equal("2FA is enabled", profile.lbl2FAHeader.Text)
        AccountJobsTests.Answer("Yes")
        profile.btnEnableDisable2FA.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() profile.lblNote.Text = "2FA Updated Successfully."))
        Assert.Equal("2FA is not enabled yet", profile.lbl2FAHeader.Text)
        profile.Close()
        ' The next login asks no code.
        Assert.True(LogIn(user, "pass1234", id))
        Assert.False(otp.Visible)
        LogInRoot()
    End Sub

    <Fact>
    Public Sub ResetPasswordFromTheForgotLinkLetsTheNewPasswordIn()
        Dim user = NewName("reset")
        Dim id = NewClient(user)
        Land()
        ' What the login's Forgot Password link opens; its Send brings the reset form.
        Forms.frmForgotPassword.ShowForm(Forms.frmLogin, "")
        Forms.frmForgotPassword.txtEmail.Text = user & "@localhost.test"
        Forms.frmForgotPassword.btnSend.PerformClick()
        Dim reset = Forms.frmResetPassword
        Assert.True(ServerFixture.WaitFor(Function() reset.Visible))
        Assert.False(reset.btnSend.Enabled)
        reset.txtUsername.Text = user & "x"
        reset.txtToken.Text = "123456"
        reset.txtNewPassword.Text = "renewed99"
        reset.txtConfirmPassword.Text = "renewed99"
        reset.btnSend.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() reset.lblNote.Text = "User not found." AndAlso reset.btnSend.Enabled))
        ' The token the server issued to the user, read from the user's record that a login gives back; another one is refused.
        Dim token = LogInElsewhere(user, "pass1234")("resetToken").ToString()
        reset.txtUsername.Text = user
        reset.txtToken.Text = If(token = "123456", "654321", "123456")
        reset.btnSend.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() reset.lblNote.Text = "Invalid token." AndAlso reset.btnSend.Enabled))
        reset.txtToken.Text = token
        reset.btnSend.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Not reset.Visible))
        Assert.Equal("Password reset successfully, you can login now using your new password.", Forms.frmLogin.lblNote.Text)
        mServer.RequestConnectSystem(Forms.frmLogin, user, "pass1234")
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmLogin.lblNote.Text = "Invalid username or password"))
        Assert.True(LogIn(user, "renewed99", id))
        LogInRoot()
    End Sub

    <Fact>
    Public Sub NewClientWhoRefusesTheTermsIsLoggedOutAndWhoAcceptsStaysIn()
        Dim user = NewName("terms")
        Dim id = NewClient(user, acceptTerms:=False)
        Dim asked = False
        AnswerWhenShown(Of frmAcceptTerms)(Sub(terms)
                                               asked = True
                                               terms.btnCancel.PerformClick()
                                           End Sub)
        Land()
        mServer.RequestConnectSystem(Forms.frmLogin, user, "pass1234")
        Assert.True(ServerFixture.WaitFor(Function() asked AndAlso Forms.frmLogin.Visible AndAlso Not Forms.frmMDI.Visible AndAlso mGeneral.tokenID = ""))
        ' The page the dialog shows is where it loads it from.
        Assert.Contains("<h2>Terms and Conditions</h2>", IO.File.ReadAllText((mGeneral.ConfigPath & "\ARKEULATermsandConditions.html").Replace("\"c, IO.Path.DirectorySeparatorChar)))

        Dim acceptBeforeTicking = True
        AnswerWhenShown(Of frmAcceptTerms)(Sub(terms)
                                               acceptBeforeTicking = terms.btnAcceptTerms.Enabled
                                               terms.chkAcceptTerms.Checked = True
                                               terms.btnAcceptTerms.PerformClick()
                                           End Sub)
        Assert.True(LogIn(user, "pass1234", id))
        Assert.False(acceptBeforeTicking)
        Assert.False(Forms.frmAcceptTerms.Visible)
        Assert.True(mGeneral.loggedUserTermsAccepted)
        ' The server stored it: the next login asks nothing.
        Assert.True(LogIn(user, "pass1234", id))
        Assert.False(Forms.frmAcceptTerms.Visible)
        LogInRoot()
    End Sub

    <Fact>
    Public Sub SessionTakenOverByAnotherLoginEndsWithTheNote()
        ' The client allows one session: its login elsewhere ends this one.
        Dim user = NewName("single")
        Dim id = NewClient(user)
        Assert.True(LogIn(user, "pass1234", id))
        LogInElsewhere(user, "pass1234")
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmLogin.Visible AndAlso Not Forms.frmMDI.Visible))
        Assert.Equal("Your session has expired.", Forms.frmLogin.lblNote.Text)
        LogInRoot()
    End Sub

    <Fact>
    Public Sub SessionDisconnectedByTheDealerShowsTheCountdown()
        Dim user = NewName("dropped")
        Dim id = NewClient(user)
        Assert.True(LogIn(user, "pass1234", id))
        ' The root dealer, logged in elsewhere, disconnects the client.
        ServerCall("DELETE", "admin/api/v1/user/disconnect/users", "{""userIds"":[" & id & "]}", LogInElsewhere("root", "root1234")("token").ToString())
        Dim notice = Forms.frmSessionDisconnected
        Assert.True(ServerFixture.WaitFor(Function() notice.Visible))
        Dim message = notice.Controls.Find("txtMessage", True)(0)
        Assert.StartsWith("Your session has been disconnected, press ok to exit application.", message.Text)
        Assert.True(ServerFixture.WaitFor(Function() notice.Counter < 20))
        Assert.Contains($"({notice.Counter}) seconds", message.Text)
        ' Its OK ends the program: the notice is closed from its title bar instead.
        notice.Close()
        LogInRoot()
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

    <Fact>
    Public Sub ExitSavesTheLayout()
        ' Root's layout, a dealer's.
        Dim state = New IO.FileInfo(cLayoutsURLS.DealersStatePath)
        Dim before = If(state.Exists, state.LastWriteTime, Date.MinValue)
        Threading.Thread.Sleep(1100)
        Forms.frmMDI.btnElementExitSystem.PerformClick()
        state.Refresh()
        Assert.True(state.Exists AndAlso state.LastWriteTime > before)
        Assert.Contains("<Window", IO.File.ReadAllText(state.FullName))
        Assert.False(Forms.frmMDI.Visible)
        ' The program ended: the next tests find it started again, as a user starts it.
        mGeneral.IsClosing = False
        LogInRoot()
    End Sub

    <Fact>
    Public Sub ServerPickedInTheListGoesToTheLogin()
        Dim loginForm = Forms.frmLogin
        Dim before = mGeneral.SelectedBroker
        Dim broker = before.CompanyName
        loginForm.txtServer.Text = ""
        Dim listed = 0
        AnswerWhenShown(Of frmServerSelect)(
            Sub(pick)
                ' Refresh reads the brokers list again; a search of three letters lists the broker; a double-click picks it.
                Raise(pick.lblForgotPassword, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(pick.lblForgotPassword.Links(0)))
                pick.txtSearch.Text = broker.Substring(0, 3)
                listed = pick.dgrdServers.Rows.Count
                Dim view = CurrenciesMultiEditTests.ViewOf(pick.dgrdServers)
                ServerFixture.WaitFor(Function() view.RowCount > 0)
                Raise(view, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
            End Sub)
        ' A click on the server box: what lies under it takes the click.
        Dim box = loginForm.txtServer
        Raise(loginForm.GetChildAtPoint(New Drawing.Point(box.Left + box.Width \ 2, box.Top + box.Height \ 2)), "OnClick", EventArgs.Empty)
        Assert.True(listed > 0)
        Assert.Equal(broker, loginForm.txtServer.Text)
        Assert.False(Forms.frmServerSelect.Visible)
        ' The login took the broker of the list read again.
        Assert.NotSame(before, mGeneral.SelectedBroker)
        ' The refreshed list holds new broker objects: a new login takes the live feeds up again on them.
        Assert.True(LogIn("root", "root1234", 1))
        loginForm.Hide()
    End Sub

End Class
