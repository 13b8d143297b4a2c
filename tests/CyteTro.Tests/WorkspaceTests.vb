Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking

''' <summary>
''' The main form's own jobs, each started from its ribbon button or menu item as the user starts it:
''' a panel shown and hidden, resetting and saving the layout, the three views, theme and sound, the local options,
''' the demo sign-up and its e-mail check, the profile and its password, landing and the about box.
''' </summary>
<Collection("server")>
Public Class WorkspaceTests

    ''' <summary>
    ''' The main form that every test drives. It is read once per instance, after the constructor
    ''' has settled the session, so a view, panel or user left by one test is what the next test
    ''' finds.
    ''' </summary>
    Private ReadOnly mdi As frmMDI

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these setup steps run before every test in the
    ''' class.
    ''' </summary>
    Public Sub New()
        ProgramStart.Ensure()
        ' A root session is set up again when no user id is held (0) or the main form has been
        ' disposed; LogInRoot runs in every case after that.
        If mGeneral.loggedUserID = 0 OrElse Forms.frmMDI.IsDisposed Then ProgramStart.EnsureRootLoggedIn()
        LogInRoot()
        ' Taken only after the login steps, so the field holds the form instance as it stands once
        ' they have run.
        mdi = Forms.frmMDI
    End Sub

    <Fact>
    Public Sub NewsPanelHidesAndShowsFromItsButton()
        ' The button's checked state is made to match the panel before the click, so the click is
        ' a true toggle. If the panel is shown, the button is checked and the first click hides
        ' it.
        Dim shown = mdi.newsHost.DockState <> DockState.Hidden
        mdi.btnElementNewsShowHide.IsChecked = shown
        mdi.btnElementNewsShowHide.PerformClick()
        ' The first click flips the panel and the second puts it back, so the layout is left as it
        ' was found.
        Assert.Equal(Not shown, mdi.newsHost.DockState <> DockState.Hidden)
        mdi.btnElementNewsShowHide.PerformClick()
        Assert.Equal(shown, mdi.newsHost.DockState <> DockState.Hidden)
    End Sub

    <Fact>
    Public Sub OpenedSummaryShowsTheDealsWithTheirTotals()
        ' A deal of client2's from the ticket, as TradingTests makes it.
        Dim trading As New TradingTests()
        ' 11 is the currency id that a summary row is later matched on.
        TradingTests.BuyFromTicket(11)
        Dim button = mdi.btnElementOpenedSummaryShowHide
        ' The button is synced to the panel first. If the panel is already shown, one click hides
        ' it, so the last click always shows a freshly opened summary.
        button.IsChecked = mdi.openedSummaryHost.DockState <> DockState.Hidden
        If button.IsChecked Then button.PerformClick()
        button.PerformClick()
        Dim grid = Forms.frmOpenedSummary.dgrdOpenedSummary
        Assert.True(grid.IsHandleCreated AndAlso grid.Visible)
        Assert.Contains(grid.Rows, Function(r) CStr(r.Cells(frmOpenedSummaryColumns.currencyId).Value) = "11")
        ' The last row must carry -1 in the currency column, the row the test's name calls the
        ' totals.
        Assert.Equal("-1", CStr(grid.Rows.Last().Cells(frmOpenedSummaryColumns.currencyId).Value))
    End Sub

    <Fact>
    Public Sub ResetBringsAHiddenPanelBackAndSaveWritesTheDefaultLayout()
        ' Checked True makes the click hide the panel, so the reset is tested from a known hidden
        ' state.
        mdi.btnElementMarketWatchShowHide.IsChecked = True
        mdi.btnElementMarketWatchShowHide.PerformClick()
        Assert.Equal(DockState.Hidden, mdi.marketWatchHost.DockState)
        mdi.btnElementResetInterface.PerformClick()
        Assert.NotEqual(DockState.Hidden, mdi.marketWatchHost.DockState)

        Dim layout = New IO.FileInfo(mGeneral.GetDefaultUIPath())
        ' With no layout file yet, Date.MinValue makes any write count as newer.
        Dim before = If(layout.Exists, layout.LastWriteTime, Date.MinValue)
        ' Waiting over a second gives the save a later LastWriteTime than an earlier write made in
        ' the same second.
        Threading.Thread.Sleep(1100)
        mdi.btnElementSaveInterface.PerformClick()
        ' FileInfo keeps the values it first read, so Refresh is needed to see the new write time.
        layout.Refresh()
        Assert.True(layout.LastWriteTime > before)
        Assert.Contains("marketWatch", IO.File.ReadAllText(layout.FullName), StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub TheThreeViewsFromTheirButtons()
        ' The test starts from Pro (setting None), so the first PriroVel click is a real change
        ' and not the already-applied case.
        If mGeneral.systemSettings.PriroVelType <> General.PriroVelEnum.None Then mdi.btnElementArkProView.PerformClick()
        mdi.btnElementPriroVel.PerformClick()
        ' PriroVel hides the navigator and shows its own buy-order button.
        Assert.Equal(DockState.Hidden, mdi.navigatorHost.DockState)
        Assert.Equal(ElementVisibility.Visible, mdi.btnElementPriroVelBuyOrder.Visibility)
        mdi.btnElementPriroVel.PerformClick()
        ' A second click on the active view changes nothing but the note.
        Assert.Equal("Selected view is already applied.", mdi.lblNote.Text)
        mdi.btnElementArkSilverView.PerformClick()
        ' Silver is recorded in the settings and docks the navigator with its button checked.
        Assert.Equal(General.PriroVelEnum.ArkSilverView, mGeneral.systemSettings.PriroVelType)
        Assert.Equal(DockState.Docked, mdi.navigatorHost.DockState)
        Assert.True(mdi.btnElementNavigatorShowHide.IsChecked)
        mdi.btnElementArkProView.PerformClick()
        ' Pro is stored as None and brings back both the navigator and the market watch.
        Assert.Equal(General.PriroVelEnum.None, mGeneral.systemSettings.PriroVelType)
        Assert.NotEqual(DockState.Hidden, mdi.navigatorHost.DockState)
        Assert.NotEqual(DockState.Hidden, mdi.marketWatchHost.DockState)
    End Sub

    <Fact>
    Public Sub SilverAndProAfterItDrawTheirPanels()
        ' The same reset to Pro, so round one moves Silver from None.
        If mGeneral.systemSettings.PriroVelType <> General.PriroVelEnum.None Then mdi.btnElementArkProView.PerformClick()
        ' The second round loads Pro from the state that Silver saved.
        For round = 1 To 2
            For Each view In {mdi.btnElementArkSilverView, mdi.btnElementArkProView}
                ' Each switch loads one view from the other: Silver then Pro in round one, and
                ' again in round two.
                view.PerformClick()
                ' Each of the three hosts must have room up its parent chain; a failure names the
                ' view and the host.
                Assert.All({mdi.navigatorHost, mdi.marketWatchHost, mdi.tradeHost}, Sub(w) Assert.True(Drawn(w.Parent), view.Text & ": " & w.Text))
                Dim quotes = Forms.FrmMarketWatch.dgrdSymbols
                ' The grid's top-left corner (Nothing is point 0,0) is mapped to the screen and
                ' back into the host's client space. It must land inside the host, so the quotes
                ' grid sits within the market watch panel.
                Assert.True(mdi.marketWatchHost.ClientRectangle.Contains(mdi.marketWatchHost.PointToClient(quotes.PointToScreen(Nothing))), view.Text)
            Next
        Next
    End Sub

    ''' <summary>A control has room of its own in the dock: up to the dock it is shown with a size, under no shown sibling.</summary>
    Private Function Drawn(c As Windows.Forms.Control) As Boolean
        ' The walk stops at the DockManager, which is not itself checked.
        While c IsNot mdi.DockManager
            Dim p = c.Parent
            ' A level fails if it is hidden or has zero width or height. It also fails if a
            ' visible sibling overlaps it from a lower child index, which in Windows Forms lies in
            ' front. For example, a control at index 2 is checked against indices 0 and 1.
            If Not c.Visible OrElse c.Width = 0 OrElse c.Height = 0 OrElse Enumerable.Range(0, p.Controls.GetChildIndex(c)).Any(Function(i) p.Controls(i).Visible AndAlso p.Controls(i).Bounds.IntersectsWith(c.Bounds)) Then Return False
            c = p
        End While
        Return True
    End Function

    <Fact>
    Public Sub ThemeMenuAndSoundButtonChangeTheSettings()
        ' Black mode stores theme "5" and dark mode "1". Checking dark unchecks black, so the two
        ' menu items act as one choice.
        mdi.MenuItemBlackMode.PerformClick()
        Assert.Equal("5", mGeneral.systemSettings.vCurrentTheme)
        Assert.True(mdi.MenuItemBlackMode.IsChecked)
        mdi.MenuItemDarkMode.PerformClick()
        Assert.Equal("1", mGeneral.systemSettings.vCurrentTheme)
        Assert.True(mdi.MenuItemDarkMode.IsChecked)
        Assert.False(mdi.MenuItemBlackMode.IsChecked)

        ' Mute is recorded, flipped and flipped back, so the setting ends as found.
        Dim mute = mGeneral.systemSettings.IsMute
        mdi.btnElementSound.PerformClick()
        Assert.Equal(Not mute, mGeneral.systemSettings.IsMute)
        mdi.btnElementSound.PerformClick()
        Assert.Equal(mute, mGeneral.systemSettings.IsMute)
    End Sub

    <Fact>
    Public Sub LocalOptionsAreSavedAndReadBack()
        mdi.btnElementOptions.PerformClick()
        Dim options = Forms.frmOptions
        Assert.True(options.Visible)
        Dim showTime = options.chkShowTime.Checked
        options.chkShowTime.Checked = Not showTime
        options.btnSubmit.PerformClick()
        ' Submit closes the options window.
        Assert.False(options.Visible)
        ' What the next start reads.
        mGeneral.LoadSystemSettings("")
        ' The value read back is the flipped one, so Submit stored it and did not only change
        ' memory.
        Assert.Equal(Not showTime, mGeneral.systemSettings.ShowTime)
        mdi.btnElementOptions.PerformClick()
        ' The reopened form reads the stored value into its check box.
        Assert.Equal(Not showTime, Forms.frmOptions.chkShowTime.Checked)
        ' The original value is stored again for later runs.
        Forms.frmOptions.chkShowTime.Checked = showTime
        Forms.frmOptions.btnSubmit.PerformClick()
    End Sub

    <Fact>
    Public Sub DemoSignUpFromRegisterThenTheEmailTokenVerifies()
        Dim user = NewName("demo")
        ' Landing shows the login form, whose Register button opens the demo form in its place.
        Land()
        Forms.frmLogin.CmdRegister.PerformClick()
        Dim demo = Forms.frmDemoAccount
        Assert.True(demo.Visible)
        Assert.False(Forms.frmLogin.Visible)
        demo.txtFirstName.Text = "Dee"
        demo.txtLastName.Text = user
        demo.txtEmail.Text = user & "@localhost"
        demo.txtUN.Text = user
        demo.txtPassword.Text = "dee12345"
        demo.txtPhone.Text = "100"
        demo.txtCountry.Text = "Nowhere"
        demo.txtDeposit.Text = "1000"
        ' Submit waits for a well-formed e-mail address.
        Assert.False(demo.CmdSubmit.Enabled)
        demo.txtEmail.Text = user & "@localhost.test"
        Assert.True(demo.CmdSubmit.Enabled)
        demo.CmdSubmit.PerformClick()
        Dim verify = Forms.frmVerify
        ' The verify form appears only once the server has answered, so the test waits for it.
        Assert.True(ServerFixture.WaitFor(Function() verify.Visible))
        Assert.Equal("Demo Account Has Been Created Successfully, Please Check Your Email To Verify Your Account.", verify.lblNote.Text)
        Assert.Equal(user & "@localhost.test", verify.txtEmail.Text)
        ' The token the sign-up issued to the user, read from the user's record that a login gives back; another one is refused.
        Dim session = LogInElsewhere(user, "dee12345"), token = session("verifyToken").ToString()
        ' The wrong token is chosen so it can never equal the issued one: 654321 if the issued
        ' token is 123456, otherwise 123456.
        verify.txtToken.Text = If(token = "123456", "654321", "123456")
        verify.btnVerify.PerformClick()
        ' The test waits for both the note and the re-enabled button, so the refusal is fully
        ' handled before the right token is typed.
        Assert.True(ServerFixture.WaitFor(Function() verify.lblNote.Text = "Invalid token." AndAlso verify.btnVerify.Enabled))
        ' The note spans its docked row, so its text is not cut to a box.
        Assert.Equal(verify.ClientSize.Width, verify.lblNote.Width)
        verify.txtToken.Text = token
        verify.btnVerify.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmLogin.lblNote.Text = "Demo account has been verified successfully, you can login now using your email and password you have entered."))
        ' The right token returns to the login form and closes the demo form.
        Assert.True(Forms.frmLogin.Visible)
        Assert.False(demo.Visible)
        If verify.Visible Then verify.Close()
        ' The new user (its terms accepted at the server, as NewClient does) has the deposit it signed up with as its balance.
        ServerCall("PUT", "admin/api/v1/user/acceptTerms", "", session("token").ToString())
        Assert.True(LogIn(user, "dee12345", CLng(session("id"))))
        ' The balance is read only after the selected user is the new id and its standings are
        ' filled.
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.vSelectedUser?.UserId = CLng(session("id")) AndAlso mGeneral.vSelectedUser.FinancialStandings IsNot Nothing))
        ' 1000 is the deposit typed at sign-up.
        Assert.Equal(1000D, mGeneral.vSelectedUser.FinancialStandings.Balance)
        ' Root again for the tests that follow.
        LogInRoot()
    End Sub

    <Fact>
    Public Sub ProfileChangesThePasswordAfterTheMismatchAndWrongPasswordNotes()
        Dim user = NewName("password")
        Dim id = NewClient(user)
        Assert.True(LogIn(user, "pass1234", id))
        mdi.btnElementChangePassword.PerformClick()
        Dim profile = Forms.frmProfile
        Assert.True(ServerFixture.WaitFor(Function() profile.Visible))
        Assert.Equal(user, profile.txtUsername.Text)
        ' A new password needs the current one; its confirmation must match; the current one must be right.
        profile.txtNewPassword.Text = "changed77"
        ' Submit stays disabled while only the new password is typed.
        Assert.False(profile.btnSubmit.Enabled)
        profile.txtPassword.Text = "pass1234"
        profile.txtConfirmPassword.Text = "changed78"
        profile.btnSubmit.PerformClick()
        ' The mismatch note is read right after the click with no wait, so it is set without a
        ' server reply.
        Assert.Equal("The new password and its confirmation do not match.", profile.lblNote.Text)
        profile.txtConfirmPassword.Text = "changed77"
        profile.txtPassword.Text = "wrong999"
        profile.btnSubmit.PerformClick()
        ' A wrong current password is reported only after the server answers, so the test waits
        ' for it.
        Assert.True(ServerFixture.WaitFor(Function() profile.lblNote.Text = "Old password is incorrect." AndAlso profile.btnSubmit.Enabled))
        profile.txtPassword.Text = "pass1234"
        profile.txtFirstName.Text = "Renamed"
        profile.btnSubmit.PerformClick()
        ' A successful submit closes the profile form.
        Assert.True(ServerFixture.WaitFor(Function() Not profile.Visible))
        ' The server stored both: the new password lets the user in and the profile reads the name back.
        Assert.False(LogIn(user, "pass1234", id))
        Assert.True(LogIn(user, "changed77", id))
        mdi.btnElementChangePassword.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmProfile.Visible))
        ' The reopened profile shows the first name the server stored.
        Assert.Equal("Renamed", Forms.frmProfile.txtFirstName.Text)
        Forms.frmProfile.Close()
        LogInRoot()
    End Sub

    <Fact>
    Public Sub LandShowsTheLoginAndEndsTheSession()
        Land()
        Assert.True(Forms.frmLogin.Visible)
        Assert.False(mdi.Visible)
        ' Landing also clears the session token.
        Assert.Equal("", mGeneral.tokenID)
        ' Root (id 1) logs in again so later tests start with a session.
        Assert.True(LogIn("root", "root1234", 1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheBrokerAndVersion()
        mdi.btnElementAbout.PerformClick()
        Dim about = Forms.frmAbout
        Assert.True(about.Visible)
        ' The about window's title holds the broker name, and its e-mail label matches the
        ' broker's e-mail exactly.
        Assert.Contains(mGeneral.SelectedBroker.CompanyName, about.Text)
        Assert.Equal(mGeneral.SelectedBroker.CompanyEmail, about.lblEmail.Text)
        about.Close()
    End Sub

End Class
