Imports Telerik.WinControls.UI.Docking

''' <summary>
''' The main form's own jobs, each started from its ribbon button or menu item as the user starts it:
''' a panel shown and hidden, resetting and saving the layout, theme and sound, the local options, landing
''' and the about box.
''' </summary>
<Collection("server")>
Public Class WorkspaceTests

    Private ReadOnly mdi As frmMDI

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
        mdi = Forms.frmMDI
    End Sub

    <Fact>
    Public Sub NewsPanelHidesAndShowsFromItsButton()
        Dim shown = mdi.newsHost.DockState <> DockState.Hidden
        mdi.btnElementNewsShowHide.IsChecked = shown
        mdi.btnElementNewsShowHide.PerformClick()
        Assert.Equal(Not shown, mdi.newsHost.DockState <> DockState.Hidden)
        mdi.btnElementNewsShowHide.PerformClick()
        Assert.Equal(shown, mdi.newsHost.DockState <> DockState.Hidden)
    End Sub

    <Fact>
    Public Sub ResetBringsAHiddenPanelBackAndSaveWritesTheDefaultLayout()
        mdi.btnElementMarketWatchShowHide.IsChecked = True
        mdi.btnElementMarketWatchShowHide.PerformClick()
        Assert.Equal(DockState.Hidden, mdi.marketWatchHost.DockState)
        mdi.btnElementResetInterface.PerformClick()
        Assert.NotEqual(DockState.Hidden, mdi.marketWatchHost.DockState)

        Dim layout = New IO.FileInfo(mGeneral.GetDefaultUIPath())
        Dim before = If(layout.Exists, layout.LastWriteTime, Date.MinValue)
        Threading.Thread.Sleep(1100)
        mdi.btnElementSaveInterface.PerformClick()
        layout.Refresh()
        Assert.True(layout.LastWriteTime > before)
        Assert.Contains("marketWatch", IO.File.ReadAllText(layout.FullName), StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub ThemeMenuAndSoundButtonChangeTheSettings()
        mdi.MenuItemBlackMode.PerformClick()
        Assert.Equal("5", mGeneral.systemSettings.vCurrentTheme)
        Assert.True(mdi.MenuItemBlackMode.IsChecked)
        mdi.MenuItemDarkMode.PerformClick()
        Assert.Equal("1", mGeneral.systemSettings.vCurrentTheme)
        Assert.True(mdi.MenuItemDarkMode.IsChecked)
        Assert.False(mdi.MenuItemBlackMode.IsChecked)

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
        Assert.False(options.Visible)
        ' What the next start reads.
        mGeneral.LoadSystemSettings("")
        Assert.Equal(Not showTime, mGeneral.systemSettings.ShowTime)
        mdi.btnElementOptions.PerformClick()
        Assert.Equal(Not showTime, Forms.frmOptions.chkShowTime.Checked)
        Forms.frmOptions.chkShowTime.Checked = showTime
        Forms.frmOptions.btnSubmit.PerformClick()
    End Sub

    <Fact>
    Public Sub LandShowsTheLoginAndEndsTheSession()
        Land()
        Assert.True(Forms.frmLogin.Visible)
        Assert.False(mdi.Visible)
        Assert.Equal("", mGeneral.tokenID)
        Assert.True(LogIn("root", "root1234", 1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheBrokerAndVersion()
        mdi.btnElementAbout.PerformClick()
        Dim about = Forms.frmAbout
        Assert.True(about.Visible)
        Assert.Contains(mGeneral.SelectedBroker.CompanyName, about.Text)
        Assert.Equal(mGeneral.SelectedBroker.CompanyEmail, about.lblEmail.Text)
        about.Close()
    End Sub

End Class
