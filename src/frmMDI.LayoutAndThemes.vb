' Handles the main form's docking layout, ribbon layout mode and colour theme, and keeps the
' ribbon show/hide buttons in step with docked panels; it also fills a UTC offset lookup and runs
' the server clock and price-stall alert. SaveUIState picks a state file by the logged user type,
' records whether charts were open, disposes them, writes the DockManager XML and stores the
' ribbon mode in systemSettings. LoadUIStatus reads that XML back, deleting it if it fails to
' load, then reapplies the ribbon mode and the stored theme. The show/hide handlers share
' mGeneral.closeFromViewFlag with DockWindowClosed: when the flag is set, the next closed event
' clears it and does nothing else.
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.Themes
Imports System.IO
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm

#Region "Methods"

    ''' <summary>
    ''' Fills GMTOffsetDict with 105 entries, every quarter hour from -12 to +14, keyed by decimal
    ''' hour text. Whole hours have no decimals ("-12", "5") and halves use two digits ("5.50"), so
    ''' a lookup must produce the same text: -5.5 formatted as "-5.5" would not match "-5.50".
    ''' </summary>
    Private Sub FillGMTOffsetDictionary()
        ' Each label turns the fraction into minutes: "-11.75" gives 0.75 × 60 = 45, so the label
        ' is "UTC- 11:45".
        mGeneral.GMTOffsetDict.Add("-12", "UTC- 12:00")
        mGeneral.GMTOffsetDict.Add("-11.75", "UTC- 11:45")
        mGeneral.GMTOffsetDict.Add("-11.50", "UTC- 11:30")
        mGeneral.GMTOffsetDict.Add("-11.25", "UTC- 11:15")
        mGeneral.GMTOffsetDict.Add("-11", "UTC- 11:00")
        mGeneral.GMTOffsetDict.Add("-10.75", "UTC- 10:45")
        mGeneral.GMTOffsetDict.Add("-10.50", "UTC- 10:30")
        mGeneral.GMTOffsetDict.Add("-10.25", "UTC- 10:15")
        mGeneral.GMTOffsetDict.Add("-10", "UTC- 10:00")
        mGeneral.GMTOffsetDict.Add("-9.75", "UTC- 09:45")
        mGeneral.GMTOffsetDict.Add("-9.50", "UTC- 09:30")
        mGeneral.GMTOffsetDict.Add("-9.25", "UTC- 09:15")
        mGeneral.GMTOffsetDict.Add("-9", "UTC- 09:00")
        mGeneral.GMTOffsetDict.Add("-8.75", "UTC- 08:45")
        mGeneral.GMTOffsetDict.Add("-8.50", "UTC- 08:30")
        mGeneral.GMTOffsetDict.Add("-8.25", "UTC- 08:15")
        mGeneral.GMTOffsetDict.Add("-8", "UTC- 08:00")
        mGeneral.GMTOffsetDict.Add("-7.75", "UTC- 07:45")
        mGeneral.GMTOffsetDict.Add("-7.50", "UTC- 07:30")
        mGeneral.GMTOffsetDict.Add("-7.25", "UTC- 07:15")
        mGeneral.GMTOffsetDict.Add("-7", "UTC- 07:00")
        mGeneral.GMTOffsetDict.Add("-6.75", "UTC- 06:45")
        mGeneral.GMTOffsetDict.Add("-6.50", "UTC- 06:30")
        mGeneral.GMTOffsetDict.Add("-6.25", "UTC- 06:15")
        mGeneral.GMTOffsetDict.Add("-6", "UTC- 06:00")
        mGeneral.GMTOffsetDict.Add("-5.75", "UTC- 05:45")
        mGeneral.GMTOffsetDict.Add("-5.50", "UTC- 05:30")
        mGeneral.GMTOffsetDict.Add("-5.25", "UTC- 05:15")
        mGeneral.GMTOffsetDict.Add("-5", "UTC- 05:00")
        mGeneral.GMTOffsetDict.Add("-4.75", "UTC- 04:45")
        mGeneral.GMTOffsetDict.Add("-4.50", "UTC- 04:30")
        mGeneral.GMTOffsetDict.Add("-4.25", "UTC- 04:15")
        mGeneral.GMTOffsetDict.Add("-4", "UTC- 04:00")
        mGeneral.GMTOffsetDict.Add("-3.75", "UTC- 03:45")
        mGeneral.GMTOffsetDict.Add("-3.50", "UTC- 03:30")
        mGeneral.GMTOffsetDict.Add("-3.25", "UTC- 03:15")
        mGeneral.GMTOffsetDict.Add("-3", "UTC- 03:00")
        mGeneral.GMTOffsetDict.Add("-2.75", "UTC- 02:45")
        mGeneral.GMTOffsetDict.Add("-2.50", "UTC- 02:30")
        mGeneral.GMTOffsetDict.Add("-2.25", "UTC- 02:15")
        mGeneral.GMTOffsetDict.Add("-2", "UTC- 02:00")
        mGeneral.GMTOffsetDict.Add("-1.75", "UTC- 01:45")
        mGeneral.GMTOffsetDict.Add("-1.50", "UTC- 01:30")
        mGeneral.GMTOffsetDict.Add("-1.25", "UTC- 01:15")
        mGeneral.GMTOffsetDict.Add("-1", "UTC- 01:00")
        mGeneral.GMTOffsetDict.Add("-0.75", "UTC- 00:45")
        mGeneral.GMTOffsetDict.Add("-0.50", "UTC- 00:30")
        mGeneral.GMTOffsetDict.Add("-0.25", "UTC- 00:15")
        ' The zero offset is the only label with no sign and no hours part.
        mGeneral.GMTOffsetDict.Add("0", "UTC")
        mGeneral.GMTOffsetDict.Add("0.25", "UTC+ 00:15")
        mGeneral.GMTOffsetDict.Add("0.50", "UTC+ 00:30")
        mGeneral.GMTOffsetDict.Add("0.75", "UTC+ 00:45")
        mGeneral.GMTOffsetDict.Add("1", "UTC+ 01:00")
        mGeneral.GMTOffsetDict.Add("1.25", "UTC+ 01:15")
        mGeneral.GMTOffsetDict.Add("1.50", "UTC+ 01:30")
        mGeneral.GMTOffsetDict.Add("1.75", "UTC+ 01:45")
        mGeneral.GMTOffsetDict.Add("2", "UTC+ 02:00")
        mGeneral.GMTOffsetDict.Add("2.25", "UTC+ 02:15")
        mGeneral.GMTOffsetDict.Add("2.50", "UTC+ 02:30")
        mGeneral.GMTOffsetDict.Add("2.75", "UTC+ 02:45")
        mGeneral.GMTOffsetDict.Add("3", "UTC+ 03:00")
        mGeneral.GMTOffsetDict.Add("3.25", "UTC+ 03:15")
        mGeneral.GMTOffsetDict.Add("3.50", "UTC+ 03:30")
        mGeneral.GMTOffsetDict.Add("3.75", "UTC+ 03:45")
        mGeneral.GMTOffsetDict.Add("4", "UTC+ 04:00")
        mGeneral.GMTOffsetDict.Add("4.25", "UTC+ 04:15")
        mGeneral.GMTOffsetDict.Add("4.50", "UTC+ 04:30")
        mGeneral.GMTOffsetDict.Add("4.75", "UTC+ 04:45")
        mGeneral.GMTOffsetDict.Add("5", "UTC+ 05:00")
        mGeneral.GMTOffsetDict.Add("5.25", "UTC+ 05:15")
        mGeneral.GMTOffsetDict.Add("5.50", "UTC+ 05:30")
        mGeneral.GMTOffsetDict.Add("5.75", "UTC+ 05:45")
        mGeneral.GMTOffsetDict.Add("6", "UTC+ 06:00")
        mGeneral.GMTOffsetDict.Add("6.25", "UTC+ 06:15")
        mGeneral.GMTOffsetDict.Add("6.50", "UTC+ 06:30")
        mGeneral.GMTOffsetDict.Add("6.75", "UTC+ 06:45")
        mGeneral.GMTOffsetDict.Add("7", "UTC+ 07:00")
        mGeneral.GMTOffsetDict.Add("7.25", "UTC+ 07:15")
        mGeneral.GMTOffsetDict.Add("7.50", "UTC+ 07:30")
        mGeneral.GMTOffsetDict.Add("7.75", "UTC+ 07:45")
        mGeneral.GMTOffsetDict.Add("8", "UTC+ 08:00")
        mGeneral.GMTOffsetDict.Add("8.25", "UTC+ 08:15")
        mGeneral.GMTOffsetDict.Add("8.50", "UTC+ 08:30")
        mGeneral.GMTOffsetDict.Add("8.75", "UTC+ 08:45")
        mGeneral.GMTOffsetDict.Add("9", "UTC+ 09:00")
        mGeneral.GMTOffsetDict.Add("9.25", "UTC+ 09:15")
        mGeneral.GMTOffsetDict.Add("9.50", "UTC+ 09:30")
        mGeneral.GMTOffsetDict.Add("9.75", "UTC+ 09:45")
        mGeneral.GMTOffsetDict.Add("10", "UTC+ 10:00")
        mGeneral.GMTOffsetDict.Add("10.25", "UTC+ 10:15")
        mGeneral.GMTOffsetDict.Add("10.50", "UTC+ 10:30")
        mGeneral.GMTOffsetDict.Add("10.75", "UTC+ 10:45")
        mGeneral.GMTOffsetDict.Add("11", "UTC+ 11:00")
        mGeneral.GMTOffsetDict.Add("11.25", "UTC+ 11:15")
        mGeneral.GMTOffsetDict.Add("11.50", "UTC+ 11:30")
        mGeneral.GMTOffsetDict.Add("11.75", "UTC+ 11:45")
        mGeneral.GMTOffsetDict.Add("12", "UTC+ 12:00")
        mGeneral.GMTOffsetDict.Add("12.25", "UTC+ 12:15")
        mGeneral.GMTOffsetDict.Add("12.50", "UTC+ 12:30")
        mGeneral.GMTOffsetDict.Add("12.75", "UTC+ 12:45")
        mGeneral.GMTOffsetDict.Add("13", "UTC+ 13:00")
        mGeneral.GMTOffsetDict.Add("13.25", "UTC+ 13:15")
        mGeneral.GMTOffsetDict.Add("13.50", "UTC+ 13:30")
        mGeneral.GMTOffsetDict.Add("13.75", "UTC+ 13:45")
        mGeneral.GMTOffsetDict.Add("14", "UTC+ 14:00")
    End Sub

    ''' <summary>
    ''' Close all charts (Dispose)
    ''' </summary>
    Public Sub CloseAllCharts()
        ' Enumerates a ToList copy, so the loop does not run over the live collection while its
        ' charts are disposed.
        For Each chart In mGeneral.ChartsDic.ToList
            chart.Dispose()
        Next
        ' The entries are removed only after every chart has been disposed, which leaves ChartsDic
        ' empty for the next load.
        mGeneral.ChartsDic.Clear()
    End Sub

    ''' <summary>
    ''' Save UI state
    ''' </summary>
    Public Sub SaveUIState(Optional path As String = "")
        Try
            Dim layoutPath = path

            ' Client and Office share one state file and Dealer and Department share another; any
            ' other user type leaves without saving anything.
            If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Office Then
                StatePath = cLayoutsURLS.ClientsStatePath

            ElseIf mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
                StatePath = cLayoutsURLS.DealersStatePath
            Else
                Exit Sub
            End If

            ' A caller-supplied path overrides the file for the user type, but StatePath is still
            ' updated first.
            If layoutPath = "" Then layoutPath = StatePath

            ' LoadChartOnFirstRun must be worked out before CloseAllCharts empties ChartsDic. With
            ' three charts open it becomes True; with none it stays False.
            mGeneral.systemSettings.LoadChartOnFirstRun = False

            If mGeneral.ChartsDic.Count > 0 Then mGeneral.systemSettings.LoadChartOnFirstRun = True

            ' Charts are disposed before the layout is written, so the saved XML is taken after
            ' they are gone, and the flag above is the only record that they existed.
            CloseAllCharts()

            Dim layoutFile As FileInfo = New FileInfo(layoutPath)

            ' Creates the missing folder and an empty file, so SaveToXml always has an existing
            ' target.
            If Not layoutFile.Directory.Exists Then Directory.CreateDirectory(layoutFile.DirectoryName)
            If Not File.Exists(layoutPath) Then Dim fs1 As FileStream = File.Create(layoutPath) : fs1.Close() : fs1.Dispose()

            ' SaveLayoutMode runs only if the XML save succeeded, because any exception jumps
            ' straight to the Catch.
            DockManager.SaveToXml(layoutPath)
            SaveLayoutMode()

        Catch ex As Exception
            ' Errors are logged and not rethrown. If the failure comes after CloseAllCharts, the
            ' charts stay closed.
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Load UI state (Side effect : if UI state is empty then open default layout)
    ''' </summary>
    Public Sub LoadUIStatus(Optional path As String = "")
        Try
            Dim layoutPath = path

            ' The dock manager stays hidden while layout, theme and controls are rebuilt, and
            ' becomes visible again only at the end of the Try block.
            DockManager.Visible = False
            ' Records which user type's state was applied, even if loading later fails.
            mGeneral.lastUserTypeStateLoaded = mGeneral.loggedUserTypeID

            ' Unlike SaveUIState, an unknown user type does not exit here; StatePath keeps
            ' whatever value it already had.
            If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Office Then
                StatePath = cLayoutsURLS.ClientsStatePath

            ElseIf mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
                StatePath = cLayoutsURLS.DealersStatePath
            End If

            If layoutPath = "" Then layoutPath = StatePath
            ' A missing file skips loading and leaves the current dock arrangement in place.
            If File.Exists(layoutPath) Then
                Try
                    DockManager.LoadFromXml(layoutPath)
                Catch ex As Exception
                    ' A file that fails to load is deleted, so the next start does not repeat the
                    ' failure and the next save writes a fresh one.
                    File.Delete(layoutPath)
                End Try
            End If
            ' The ribbon mode is applied before the theme, and the theme before the control
            ' visibility and status labels are refreshed.
            LoadLayoutMode()
            ' vCurrentTheme holds the enum's number as text, so CInt then CType restore the enum.
            ' Under ArkSilverView, any stored theme other than Fluent is refused by
            ' ProcessNewTheme.
            ProcessNewTheme(CType(CInt(mGeneral.systemSettings.vCurrentTheme), General.Current_Theme_Enum))
            CheckVisibilityControls()
            ApplyStatusLabels()

            ' Reads the market-watch host's dock state after the XML load, so the form adapts to
            ' the restored position.
            FrmMarketWatch.AdjustFrmMarketWatchWithDockState(marketWatchHost.DockState)

            ' Set only when every step above has run without an exception.
            mGeneral.UiStateLoaded = True
            DockManager.Visible = True
        Catch ex As Exception
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Load layout mode (to control ribbon behavior if simplified or default)
    ''' </summary>
    Public Sub LoadLayoutMode()
        ' "1" selects the Default ribbon; any other value, including an empty one, gives
        ' Simplified.
        If mGeneral.systemSettings.vLayoutMode = "1" Then
            Me.RibbonBarMain.LayoutMode = Telerik.WinControls.UI.RibbonLayout.[Default]
        Else
            Me.RibbonBarMain.LayoutMode = Telerik.WinControls.UI.RibbonLayout.Simplified
        End If
    End Sub

    ''' <summary>
    ''' Save layout mode
    ''' </summary>
    Public Sub SaveLayoutMode()
        ' Mirrors LoadLayoutMode: Default is stored as "1" and anything else as "2", so a save
        ' followed by a load keeps the same mode.
        If Me.RibbonBarMain.LayoutMode = Telerik.WinControls.UI.RibbonLayout.[Default] Then
            mGeneral.systemSettings.vLayoutMode = "1"
        Else
            mGeneral.systemSettings.vLayoutMode = "2"
        End If
    End Sub

    ''' <summary>
    ''' Process new theme
    ''' </summary>
    Public Sub ProcessNewTheme(newtheme As General.Current_Theme_Enum, Optional silverViewProcess As Boolean = False)
        ' The ?. skips this check when systemSettings is Nothing. Under ArkSilverView, only Fluent
        ' is accepted and every other theme shows a message and changes nothing.
        If mGeneral.systemSettings?.PriroVelType = General.PriroVelEnum.ArkSilverView Then
            If newtheme <> General.Current_Theme_Enum.Fluent Then
                ShowGeneralMessage("You cannot change the theme while using Legacy view.")
                Exit Sub
            End If
        End If
        ' Each case applies a Telerik theme name, stores the enum number as text, syncs the menu
        ' check marks and sets the start button image. Light and Dark use generalMediaPath2; the
        ' others use generalMediaPath1.
        Select Case newtheme
            Case General.Current_Theme_Enum.Light
                mGeneral.ApplyTheme(VisualStudio2012LightTheme1.ThemeName)
                mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Light)
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Light)
                SetStartButtonImage(mGeneral.generalMediaPath2)

            Case General.Current_Theme_Enum.Blue
                ' Blue is applied through the theme name "Default" rather than a theme component.
                mGeneral.ApplyTheme("Default")
                mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Blue)
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Blue)
                SetStartButtonImage(mGeneral.generalMediaPath1)

            Case General.Current_Theme_Enum.Silver
                mGeneral.ApplyTheme(Office2007SilverTheme1.ThemeName)
                mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Silver)
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Silver)
                SetStartButtonImage(mGeneral.generalMediaPath1)

            Case General.Current_Theme_Enum.Black
                mGeneral.ApplyTheme(Office2007BlackTheme1.ThemeName)
                mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Black)
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Black)
                SetStartButtonImage(mGeneral.generalMediaPath1)

            Case General.Current_Theme_Enum.Fluent
                mGeneral.ApplyTheme(FluentTheme1.ThemeName)
                ' On a normal call, Fluent is saved as the user's theme. With silverViewProcess
                ' True, the stored choice is left unchanged, and the global colours, the bar and
                ' the market trading instances are recoloured instead.
                If Not silverViewProcess Then
                    mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Fluent)
                Else
                    mGeneral.GlobalColoring()
                    ColorBar()
                    mGeneral.ColorMarketTradingInstances()
                End If
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Fluent)
                SetStartButtonImage(mGeneral.generalMediaPath1)

            ' Covers Dark and any value not matched above, and stores Dark, so an unmatched value
            ' becomes Dark from then on.
            Case Else
                mGeneral.ApplyTheme(VisualStudio2012DarkTheme1.ThemeName)
                mGeneral.systemSettings.vCurrentTheme = CStr(General.Current_Theme_Enum.Dark)
                CheckUnCheckThemesItems(General.Current_Theme_Enum.Dark)
                SetStartButtonImage(mGeneral.generalMediaPath2)
        End Select
    End Sub

    ''' <summary>
    ''' A missing image file keeps the current image. The old image is disposed only after the new
    ''' one is assigned, so the ribbon never shows a disposed image.
    ''' </summary>
    Private Sub SetStartButtonImage(imagePath As String)
        If Not File.Exists(imagePath) Then Exit Sub
        Dim oldImage = RibbonBar.StartButtonImage
        ' Image.FromFile keeps the file locked for as long as the image lives, which is why the
        ' replaced image is disposed.
        RibbonBar.StartButtonImage = System.Drawing.Image.FromFile(imagePath)
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' IsClosing is set before saving, disconnecting and exiting. An error is only logged; e.Cancel
    ''' is never touched, so the close goes ahead.
    ''' </summary>
    Private Sub frmMDI_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            mGeneral.IsClosing = True
            mGeneral.SaveBeforeExit()
            mServer.RequestDisconnectSystem(Me)
            mGeneral.ExitApplication()
        Catch ex As Exception
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server to disconnect, then switches the connection interface to its disconnected
    ''' state with an empty text.
    ''' </summary>
    Private Sub BtnElementLand_Click(sender As Object, e As EventArgs) Handles btnElementLand.Click
        mServer.RequestDisconnectSystem(Me)

        mGeneral.SetConnectionInterface(False, "")
    End Sub

    ''' <summary>
    ''' Opens the login form with an empty argument.
    ''' </summary>
    Private Sub btnElementTakeOff_Click(sender As Object, e As EventArgs) Handles btnElementTakeOff.Click
        frmLogin.ShowForm("")
    End Sub

    ''' <summary>
    ''' Each tick refreshes the server time label from AppNow, while the price-stall check below
    ''' measures against the local Now.
    ''' </summary>
    Private Sub TimerServerTime_Tick(sender As Object, e As EventArgs) Handles TimerServerTime.Tick
        lblServerTime.Text = FormatSystemDateTime(AppNow(), General.DateTimeFormat_Enum.DateTime, General.Format_Enum.Same, False, False, True)
        ' The alert runs only when enabled and for Dealer or Department users. lastPriceDate equal
        ' to Date.MaxValue means no price has been recorded yet, so nothing is checked.
        If mGeneral.vEnablePricesAlert Then
            If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
                If Not mGeneral.lastPriceDate = Date.MaxValue Then
                    ' Math.Abs counts a gap in either direction. With PricesAlertSeconds at 30 and
                    ' the last price 45 seconds ago, the message is shown on this tick and on
                    ' every later tick until a new price arrives.
                    If Math.Abs(DateDiff(DateInterval.Second, mGeneral.lastPriceDate, Now)) > mGeneral.PricesAlertSeconds Then
                        frmTopMostMessage.ShowForm(Me, "Prices were stopped")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each theme menu item passes a fixed enum value to ProcessNewTheme, which also updates the
    ''' stored theme and the check marks.
    ''' </summary>
    Private Sub MenuItemDarkMode_Click(sender As Object, e As EventArgs) Handles MenuItemDarkMode.Click
        ProcessNewTheme(General.Current_Theme_Enum.Dark)
    End Sub

    Private Sub MenuItemBlueMode_Click(sender As Object, e As EventArgs) Handles MenuItemBlueMode.Click
        ProcessNewTheme(General.Current_Theme_Enum.Blue)
    End Sub

    Private Sub MenuItemSilverMode_Click(sender As Object, e As EventArgs) Handles MenuItemSilverMode.Click
        ProcessNewTheme(General.Current_Theme_Enum.Silver)
    End Sub

    Private Sub MenuItemBlackMode_Click(sender As Object, e As EventArgs) Handles MenuItemBlackMode.Click
        ProcessNewTheme(General.Current_Theme_Enum.Black)
    End Sub

    ''' <summary>
    ''' Runs only if the user passes the Dealer or the Department validity check. When IsChecked is
    ''' True the host is hidden, otherwise it is shown.
    ''' </summary>
    Private Sub btnElementLiveUsersShowHide_Click(sender As Object, e As EventArgs) Handles btnElementLiveUsersShowHide.Click
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False And mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False Then Exit Sub
        If btnElementLiveUsersShowHide.IsChecked = True Then
            ' The flag is set before Hide, so a following DockWindowClosed only clears it and does
            ' not reset the button.
            mGeneral.closeFromViewFlag = True
            liveUsersHost.Hide()
        Else
            ' In PriroVel the panel is made floating each time it is shown.
            If Not mGeneral.systemSettings Is Nothing Then If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then liveUsersHost.DockState = DockState.Floating
            liveUsersHost.Show()
            ' Select brings the panel that was just shown to the front.
            liveUsersHost.Select()
        End If
    End Sub

    Private Sub DockManager_DockWindowClosed(sender As Object, e As Docking.DockWindowEventArgs) Handles DockManager.DockWindowClosed
        ' A close caused by a show/hide button only clears the flag, because that button has
        ' already set its own state.
        If mGeneral.closeFromViewFlag = True Then mGeneral.closeFromViewFlag = False : Return
        Dim closedHost = TryCast(e.DockWindow, HostWindow)
        If closedHost IsNot Nothing Then
            Dim frm = TryCast(closedHost.Content, Form)
            If frm IsNot Nothing Then
                ' The closed form is matched by Name against each panel form, and its ribbon
                ' button is unchecked so the button reflects that the panel is gone. The first
                ' match returns.
                Select Case frm.Name
                    Case FrmLiveUsers.Name
                        btnElementLiveUsersShowHide.IsChecked = False
                        Return
                    Case frmOpenedSummary.Name
                        btnElementOpenedSummaryShowHide.IsChecked = False
                        Return
                    Case frmClosedSummary.Name
                        btnElementClosedSummaryShowHide.IsChecked = False
                        Return
                    Case frmLiveTransactions.Name
                        btnElementTransactionsLogShowHide.IsChecked = False
                        Return
                    Case frmMarginCall.Name
                        btnElementMarginCallShowHide.IsChecked = False
                        Return
                    Case frmPendingCashRequests.Name
                        btnElementPendingCashRequestsShowHide.IsChecked = False
                        Return
                    Case frmPendingCreditLoans.Name
                        btnElementPendingCreditLoansShowHide.IsChecked = False
                        Return
                    Case frmChattingScreen.Name
                        btnElementChattingScreenShowHide.IsChecked = False
                        Return
                    Case frmPendingRoboOrders.Name
                        btnElementPendingRoboOrdersShowHide.IsChecked = False
                        Return
                    Case FrmReports.Name
                        btnElementReportsShowHide.IsChecked = False
                        Return
                    Case FrmMailBox.Name
                        btnElementMailboxShowHide.IsChecked = False
                        Return
                    Case FrmTrade.Name
                        btnElementTradeShowHide.IsChecked = False
                        Return
                    Case frmNetTrade.Name
                        btnElementNetTradeShowHide.IsChecked = False
                        Return
                    Case frmOrders.Name
                        btnElementEntryOrdersShowHide.IsChecked = False
                        Return
                    Case FrmHistory.Name
                        btnElementHistoryShowHide.IsChecked = False
                        Return
                    Case FrmNews.Name
                        btnElementNewsShowHide.IsChecked = False
                        Return
                    Case frmNavigator.Name
                        btnElementNavigatorShowHide.IsChecked = False
                        Return
                    Case FrmMarketWatch.Name
                        btnElementMarketWatchShowHide.IsChecked = False
                        Return
                    Case FrmAlerts.Name
                        btnElementAlertsShowHide.IsChecked = False
                        Return
                    Case frmCashRequests.Name
                        btnElementCashRequestsShowHide.IsChecked = False
                        Return
                    Case frmCreditLoans.Name
                        btnElementCreditLoansShowHide.IsChecked = False
                        Return
                    Case Else
                        ' Any other form is treated as a possible chart: every ChartsDic entry
                        ' whose chartHost is the closed window is disposed and removed. The ToList
                        ' copy allows Remove without changing the collection being enumerated.
                        Dim charts = mGeneral.ChartsDic.Where(Function(ch) ch.chartHost Is closedHost).ToList()
                        For Each ch In charts
                            ch.Dispose()
                            mGeneral.ChartsDic.Remove(ch)
                        Next
                        Return
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the live-users button: Dealer or Department only; the flag is set before
    ''' Hide; under PriroVel the panel floats on show.
    ''' </summary>
    Private Sub BtnElementTransactionsLogShowHide_Click(sender As Object, e As EventArgs) Handles btnElementTransactionsLogShowHide.Click
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False And mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False Then Exit Sub
        If btnElementTransactionsLogShowHide.IsChecked = True Then
            mGeneral.closeFromViewFlag = True
            transactionsLogHost.Hide()
        Else
            ' In PriroVel the panel is made floating on each show.
            If Not mGeneral.systemSettings Is Nothing Then If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then transactionsLogHost.DockState = DockState.Floating
            transactionsLogHost.Show()
            transactionsLogHost.Select()
        End If
    End Sub

    ''' <summary>
    ''' Margin-call panel toggle, following the same rule and flag order as the other show/hide
    ''' handlers.
    ''' </summary>
    Private Sub btnElementMarginCallShowHide_Click(sender As Object, e As EventArgs) Handles btnElementMarginCallShowHide.Click
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False And mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False Then Exit Sub
        If btnElementMarginCallShowHide.IsChecked = True Then
            mGeneral.closeFromViewFlag = True
            marginCallHost.Hide()
        Else
            ' Under PriroVel the panel is set floating each time it is shown; when systemSettings
            ' is Nothing, the saved dock state is kept.
            If Not mGeneral.systemSettings Is Nothing Then If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then marginCallHost.DockState = DockState.Floating
            marginCallHost.Show()
            marginCallHost.Select()
        End If
    End Sub

    ''' <summary>
    ''' Pending cash requests toggle, with the same user-type check and the flag set before hiding.
    ''' </summary>
    Private Sub btnElementPendingCashRequestsShowHide_Click(sender As Object, e As EventArgs) Handles btnElementPendingCashRequestsShowHide.Click
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False And mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False Then Exit Sub
        If btnElementPendingCashRequestsShowHide.IsChecked = True Then
            mGeneral.closeFromViewFlag = True
            pendingCashRequestsHost.Hide()
        Else
            ' Under PriroVel the host is set floating before Show, so it opens as a floating
            ' window whatever its docked position was.
            If Not mGeneral.systemSettings Is Nothing Then If mGeneral.systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then pendingCashRequestsHost.DockState = DockState.Floating
            pendingCashRequestsHost.Show()
            pendingCashRequestsHost.Select()
        End If
    End Sub

#End Region

End Class
