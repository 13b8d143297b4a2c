Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports StackExchange.Redis
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports Newtonsoft.Json
Imports CyteTro.ATNewsTable
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Docking
Imports CyteTro.NewsTable

Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm
    Implements IMessageFilter

    ''' <summary>
    ''' Starts the main form and handles its update checks and idle lock. At load, the UI culture is
    ''' set, the broker list is fetched fresh and one broker is selected, and the app exits if no
    ''' broker is available. A version check then either installs an update already on disk and
    ''' exits, or finishes loading, sends the login and starts an asynchronous download of the new
    ''' build. RefreshServersAndCheckForUpdates repeats the broker and update steps later. The
    ''' form's message filter restarts the lock timer on certain window messages, and the lock
    ''' screen is shown when the timer fires.
    ''' </summary>
    Private WithEvents newVersionDownloader As WebClient

    Dim m_Alerts As New List(Of RadDesktopAlert)

    Public Sub New()
        ' The culture is set before InitializeComponent so that controls built there load
        ' resources for the chosen UI language.
        InitializeCulture()
        InitializeComponent()
        AddHandler Me.RibbonBar.RibbonBarElement.ItemVisiblityStateChanging, AddressOf RibbonBarElement_ItemVisiblityStateChanging
    End Sub
    Private Sub RibbonBarElement_ItemVisiblityStateChanging(sender As Object, args As ItemVisiblityStateChangingEventArgs)
        ' Cancelling the NoText state means that, as the ribbon shrinks, its items never drop
        ' their text labels.
        If args.NextVisibilityState = Telerik.WinControls.UI.ChunkVisibilityState.NoText Then
            args.Cancel = True
        End If
    End Sub
    Private Sub InitializeCulture()
        Dim appLanguage = LoadSettingFromRegistry("GeneralSection", "CurrentLanguage", General.CurrentLanguage_Enum.en.ToString)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(appLanguage)
        Try
            ' Only the UI culture follows the user's language. Number and date formatting stays
            ' en-US, so parsing behaves the same in every language.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Catch ex As Exception
            AddLog(ex.StackTrace, General.LogType_Enum._Error, ex)
        End Try
        ' Right-to-left is switched on only for the "ar" setting.
        AppIsRightToLeft = If(appLanguage = "ar", True, False)
    End Sub
    Private Sub frmMDI_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            ' The limit scales with the CPU count. For example, 8 processors allow 96 concurrent
            ' connections per endpoint.
            System.Net.ServicePointManager.DefaultConnectionLimit = 12 * Environment.ProcessorCount
            System.Net.ServicePointManager.Expect100Continue = False
        Catch ex As Exception

        End Try

        Logger.InitializeObject(registryAppName)
        AddLog("Starting Application", General.LogType_Enum._Info, Nothing)
        ' The form registers itself as a message filter, so PreFilterMessage sees every message
        ' and can restart the lock timer.
        Application.AddMessageFilter(Me)

        Localization.LocalizationProvider(Of RadMessageLocalizationProvider).CurrentProvider = New MyRadMessageLocalizationProvider()
        ' The form stays hidden and minimized while startup runs.
        Me.Visible = False
        Me.WindowState = FormWindowState.Minimized
        AllowAero = False
        Me.RibbonBar.RibbonBarElement.LayoutModeTextElement.Text = My.Resources.GeneralStrings.SimplifiedView
        ImportExportContextMenu.DropDown.AnimationEnabled = False
        Dim savedServersSuccessfully As Boolean = False
        ' Both branches call CallLoadBrokers, and an existing brokers file is deleted first, so
        ' the list is always loaded without it.
        If Not File.Exists(BrokersPath) Then
            savedServersSuccessfully = CallLoadBrokers()
        Else
            File.Delete(BrokersPath)
            savedServersSuccessfully = CallLoadBrokers()
        End If
        If Not savedServersSuccessfully OrElse brokersDictionary.Count = 0 Then
            ' The splash screen is closed through Invoke, which runs Close on the thread that owns
            ' it. The zero-size TopMost form then serves as the owner for the error box without
            ' being visible.
            frmSplash.Invoke(New MethodInvoker(AddressOf frmSplash.Close))
            Me.TopMost = True
            Me.Width = 0
            Me.Height = 0
            MessageBox.Show(Me, My.Resources.GeneralStrings.ErrorWhileGettingServers, My.Resources.GeneralStrings._Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ExitApplication()
            Exit Sub
        Else
            ' The saved company is used when it is in the list. Otherwise the first entry is used.
            ' For example, if the saved name is missing from a list of three brokers, the first of
            ' the three is selected.
            If systemSettings IsNot Nothing AndAlso brokersDictionary.ContainsKey(systemSettings.CompanyName) Then
                SelectedBroker = brokersDictionary(systemSettings.CompanyName)
            Else
                SelectedBroker = brokersDictionary.First.Value
            End If
        End If
        ' An update already on disk is installed before any UI is built. If launching it fails,
        ' the file is deleted and the load goes on with the current version.
        Dim newVersionStatus As General.NewVersion_Enum = CheckNewVersion()
        Try
            If newVersionStatus = General.NewVersion_Enum.NewVersionReadyToInstall Then
                frmSplash.Invoke(New MethodInvoker(AddressOf frmSplash.Close))
                Me.TopMost = True
                Me.Width = 0
                Me.Height = 0
                Message(My.Resources.GeneralStrings.NewVersionAvailable & " (v" & SelectedBroker.DesktopVersion & ")." & vbNewLine & My.Resources.GeneralStrings.PressOkToInstall, My.Resources.GeneralStrings.NewVersionAvailable, MessageBoxButtons.OK, RadMessageIcon.Info)

                If isFullSetup Then
                    Try
                        StartProcess(SetupPath)
                        ExitApplication()
                        Exit Sub
                    Catch ex As Exception
                        File.Delete(SetupPath)
                        GoTo ContinueLoad
                    End Try
                Else
                    Try
                        ReplaceRunningExe()
                        ' Load stops here, and the rest of the setup is skipped.
                        Exit Sub
                    Catch ex As Exception
                        File.Delete(NewExePath)
                    End Try
                End If
            End If
ContinueLoad:
        Catch ex As Exception
            AddLog("Exception on frmMDI load: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        ' From here on, the load runs whether or not an update was found, as long as the app has
        ' not exited.
        ImportExportContextMenu.Items.AddRange(ImportMenuItem, ExportMenuItem)
        Me.RibbonBar.RibbonBarElement.ApplicationButtonElement.ShowTwoColumnDropDownMenu = False

        LoadCredentials("")
        SetCompanyLogo()
        ApplyListsSettings()
        LoadDefaultUI()
        GlobalColoring()
        FillGMTOffsetDictionary()
        InitializePlayers()
        CreateGlobalShortcuts()
        LoadLiquidationRules("")
        LoadLiquidationLogs("")
        LoadSessionMonitorCockpit("")
        ' The stored credentials are decrypted just before the login request is sent.
        RequestConnectSystem(Me, Encryption.decryptString(systemSettings.un), Encryption.decryptString(systemSettings.pw))

        ' A download starts only after the UI and login are set up, so the user can work while it
        ' runs.
        If newVersionStatus = General.NewVersion_Enum.NewVersionNeedDownload Then
            Dim newVersionDestinationExe As String
            Dim newVersionLink As String
            ' A full setup and a replacement exe use different URL parts and target paths. The
            ' broker's desktop version is placed just before ".exe".
            If isFullSetup Then
                newVersionDestinationExe = FakeSetupPath
                newVersionLink = "https://updates.vendor.example/setup/" & systemSettings.UpgradeURL & SelectedBroker.DesktopVersion & ".exe"
            Else
                newVersionDestinationExe = FakeNewExePath
                newVersionLink = "https://updates.vendor.example/setup/" & systemSettings.ExeUpgradeURL & SelectedBroker.DesktopVersion & ".exe"
            End If
            If IsDownloadFileExist(newVersionLink) Then
                newVersionDownloader = New WebClient
                ' These ServicePointManager settings are global, so they also apply to other
                ' connections made after this point.
                ServicePointManager.Expect100Continue = True
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                ' The download runs asynchronously through the WithEvents field, so this method
                ' returns at once.
                newVersionDownloader.DownloadFileAsync(New Uri(newVersionLink), newVersionDestinationExe)
            Else
                Message(My.Resources.GeneralStrings.DownloadLinkIsInvalid, My.Resources.GeneralStrings.NewVersionAvailable, MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        End If
    End Sub
    Public Sub RefreshServersAndCheckForUpdates(ByVal checkUpdates As Boolean)
        ' Unlike the load path, the brokers file is cleared first.
        ClearBrokersFile()
        Dim savedServersSuccessfully As Boolean = False
        If Not File.Exists(BrokersPath) Then
            savedServersSuccessfully = CallLoadBrokers()
        Else
            File.Delete(BrokersPath)
            savedServersSuccessfully = CallLoadBrokers()
        End If
        If Not savedServersSuccessfully OrElse brokersDictionary.Count = 0 Then
            frmSplash.Invoke(New MethodInvoker(AddressOf frmSplash.Close))
            Me.TopMost = True
            Me.Width = 0
            Me.Height = 0
            MessageBox.Show(Me, My.Resources.GeneralStrings.ErrorWhileGettingServers, My.Resources.GeneralStrings._Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ExitApplication()
            Exit Sub
        Else
            If brokersDictionary.ContainsKey(systemSettings.CompanyName) Then
                SelectedBroker = brokersDictionary(systemSettings.CompanyName)
            Else
                ' When the saved company has disappeared and the first entry is a different
                ' broker, the session is disconnected and the UI shows that it expired.
                Dim previousSelectedBrokerName As String = SelectedBroker.CompanyName
                SelectedBroker = brokersDictionary.First.Value
                If SelectedBroker.CompanyName <> previousSelectedBrokerName Then
                    RequestDisconnectSystem(Me)
                    SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpiredDueToChangingServer)
                End If
            End If
        End If
        If checkUpdates = True Then
            Dim newVersionStatus As General.NewVersion_Enum = CheckNewVersion()
            Try
                If newVersionStatus = General.NewVersion_Enum.NewVersionReadyToInstall Then
                    Message(My.Resources.GeneralStrings.NewVersionAvailable & " (v" & SelectedBroker.DesktopVersion & ")." & vbNewLine & My.Resources.GeneralStrings.PressOkToInstall, My.Resources.GeneralStrings.NewVersionAvailable, MessageBoxButtons.OK, RadMessageIcon.Info)
                    If isFullSetup Then
                        Try
                            StartProcess(SetupPath)
                            ExitApplication()
                            Exit Sub
                        Catch ex As Exception
                            File.Delete(SetupPath)
                            GoTo next_function
                        End Try
                    Else
                        Try
                            ReplaceRunningExe()
                            Exit Sub
                        Catch ex As Exception
                            File.Delete(NewExePath)
                            GoTo next_function
                        End Try
                    End If
                ElseIf newVersionStatus = General.NewVersion_Enum.NoNewVersion Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoAvailableUpdates)
                End If
next_function:
            Catch ex As Exception
                AddLog("Exception on RefreshServersAndCheckForUpdates: " & ex.Message, General.LogType_Enum._Error, ex)
            End Try

            If newVersionStatus = General.NewVersion_Enum.NewVersionNeedDownload Then
                Dim newVersionDestinationExe As String
                Dim newVersionLink As String
                If isFullSetup Then
                    newVersionDestinationExe = FakeSetupPath
                    newVersionLink = "https://updates.vendor.example/setup/" & systemSettings.UpgradeURL & SelectedBroker.DesktopVersion & ".exe"
                Else
                    newVersionDestinationExe = FakeNewExePath
                    newVersionLink = "https://updates.vendor.example/setup/" & systemSettings.ExeUpgradeURL & SelectedBroker.DesktopVersion & ".exe"
                End If
                If IsDownloadFileExist(newVersionLink) Then
                    newVersionDownloader = New WebClient
                    ServicePointManager.Expect100Continue = True
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                    newVersionDownloader.DownloadFileAsync(New Uri(newVersionLink), newVersionDestinationExe)
                Else
                    Message(My.Resources.GeneralStrings.DownloadLinkIsInvalid, My.Resources.GeneralStrings.NewVersionAvailable, MessageBoxButtons.OK, RadMessageIcon.Info)
                End If
            End If
        End If
    End Sub

    ' For Lock system
    Private reportsDropDownLocation As Point = Point.Empty
    ''' <summary>
    ''' The timer counts idle time. When it fires, the lock screen is shown.
    ''' </summary>
    Public WithEvents lockTimer As Timer = New Timer
    Public Sub InitializeLockTimer()
        ' Any running countdown is stopped first, so calling this again restarts the timer with
        ' the current setting.
        FinalizeLockTimer()
        If systemSettings IsNot Nothing AndAlso systemSettings.lockAfterMins > 0 Then
            ' Minutes are converted to milliseconds. For example, 5 minutes gives an interval of
            ' 300000 ms.
            lockTimer.Interval = systemSettings.lockAfterMins * 1000 * 60
            lockTimer.Enabled = True
            lockTimerInitialized = True
        End If
    End Sub
    Public Sub FinalizeLockTimer()
        lockTimer.Enabled = False
        lockTimerInitialized = False
    End Sub
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        ' Messages with codes 256–265 or 513–526 restart the countdown, but only while the timer
        ' is initialized and the system is not locked.
        If ((m.Msg >= 256 And m.Msg <= 265) Or (m.Msg > 512 And m.Msg <= 526)) AndAlso (Not systemIsLocked And lockTimerInitialized) Then
            ' Turning Enabled off and then on resets the elapsed time to zero.
            lockTimer.Enabled = False
            lockTimer.Enabled = True
        End If
        ' Returning False lets every message continue to its normal destination.
        Return False
    End Function
    Private Sub lockTimer_Tick(sender As Object, e As EventArgs) Handles lockTimer.Tick
        ' The timer is stopped before ShowLock runs, so a second tick cannot fire while the lock
        ' is shown.
        lockTimer.Enabled = False  'Stop the timer
        If Not systemIsLocked Then
            ShowLock(Me)
        End If
    End Sub

    Public Sub SetCompanyLogo()
        ' Each image is replaced only when its file exists. Otherwise the designer default stays.
        If IO.File.Exists(desktopIcon) Then
            Me.Icon = New Drawing.Icon(desktopIcon)
        End If

        If System.IO.File.Exists(priroVelIconPath) Then
            Me.btnElementArkProView.Image = System.Drawing.Image.FromFile(CyteTro.mGeneral.priroVelIconPath)
        End If
    End Sub

    ''' <summary>
    ''' The form is placed at the origin and sized to the full bounds of the primary screen.
    ''' </summary>
    Public Sub SetDefaultCoordinates()
        Me.Top = 0
        Me.Left = 0
        Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Me.Height = Screen.PrimaryScreen.Bounds.Height
    End Sub

End Class
