Imports System.ComponentModel
Imports System.IO
Imports System.Net
Public Class frmChart
    Private IsAlreadyHandled As Boolean
    Public WebBrowserChartView As New Object
    Public WebBrowserChartControl As New Object
    Public isFSCharting As Boolean
    Public ScriptName As String
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Depending on state, this constructor does one of three things: it offers to download the
    ''' missing chart library, it starts loading the chart objects, or it builds this form's web
    ''' view and docks it as a chart window.
    ''' </summary>
    Sub New(ByVal chartObj As ChartObject, ByVal targetHost As Telerik.WinControls.UI.Docking.HostWindow, ByVal dockPosition As Telerik.WinControls.UI.Docking.DockPosition, ByVal isFSCharting As Boolean, ByVal callerForm As Form)
        Try


            Me.isFSCharting = isFSCharting
            ScriptName = chartObj.ScriptName
            ' While a download is in progress, the constructor returns before InitializeComponent,
            ' so this instance stays unbuilt.
            If IsDownloadingChart Then
                Exit Sub
            End If
            If Not File.Exists(ChartDllPath) Then
                If Message(My.Resources.GeneralStrings.YouDontHaveTheChart, My.Resources.GeneralStrings.Chart, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = Windows.Forms.DialogResult.Yes Then
                    ChartDownloader = New WebClient
                    If IsDownloadFileExist(ChartDownloadLink) Then
                        ChartDownloader = New System.Net.WebClient
                        System.Net.ServicePointManager.Expect100Continue = True
                        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
                        ' The file downloads to ChartDllPath plus four random characters, so an
                        ' incomplete file never sits at ChartDllPath; the completion handler
                        ' renames it.
                        FakeChartDllPath = ChartDllPath & RandomString(4, False)
                        ' The flag is set before the async download starts, so constructors that
                        ' run meanwhile return early at the check above.
                        IsDownloadingChart = True
                        ChartDownloader.DownloadFileAsync(New System.Uri(ChartDownloadLink), FakeChartDllPath)
                    Else
                        Message(My.Resources.GeneralStrings.DownloadLinkIsInvalid, My.Resources.GeneralStrings.Chart, MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                    End If
                End If
                Exit Sub
            End If
            ' When chObj is not set, loading is handed to LoadChartObjects with the same script
            ' and mode, and this form is neither built nor docked.
            If chObj Is Nothing Then
                ShowGeneralMessage(My.Resources.GeneralStrings.LoadingChart)
                StartWaitingBar()
                LoadChartObjects(ScriptName, isFSCharting, callerForm)
                Exit Sub
            End If
            'forms part
            chObj.InitializeControls(WebBrowserChartView, WebBrowserChartControl)

            ' Both members are declared As Object, so these property accesses are late-bound at
            ' run time.
            WebBrowserChartControl.WebView = WebBrowserChartView
            WebBrowserChartControl.Dock = System.Windows.Forms.DockStyle.Fill
            Controls.Add(WebBrowserChartControl)
            InitializeComponent()
            If isFSCharting Then
                chartObj.FSTradingView = New MyFSTradingView(WebBrowserChartView, vSelectedUser?.UserId)
            Else
                chartObj.PricesTradingView = New MyPricesTradingView(WebBrowserChartView, ScriptName)
            End If
            ' This guard makes the docking and registration below run at most once for this
            ' instance.
            If IsAlreadyHandled Then
                Exit Sub
            End If
            IsAlreadyHandled = True
            ' In ArkSilverView mode the form always fills DummyChartHost, and targetHost and
            ' dockPosition are ignored.
            If systemSettings?.PriroVelType = General.PriroVelEnum.ArkSilverView Then
                chartObj.chartHost = frmMDI.DockManager.DockControl(Me, DummyChartHost, Telerik.WinControls.UI.Docking.DockPosition.Fill)
            Else
                chartObj.chartHost = frmMDI.DockManager.DockControl(Me, targetHost, dockPosition)
            End If

            chartObj.chartHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.CloseAndDispose
            ' The tab strip takes half the market watch host's width at its full height; an 800 by
            ' 600 host gives 400 by 600.
            chartObj.chartHost.TabStrip.SizeInfo.AbsoluteSize = New System.Drawing.Size(frmMDI.marketWatchHost.Width / 2, frmMDI.marketWatchHost.Height)
            ' A 1920 by 1080 screen gives a floating size of 960 by 360.
            chartObj.chartHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
            chartObj.chartFrm = Me
            ChartsDic.Add(chartObj)
        Catch ex As Exception
            ' Any failure is logged and swallowed, so the form may be left partly docked or
            ' unregistered.
            AddLog("Error while adding chart: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whichever WebClient is assigned here.
    ''' </summary>
    Private WithEvents ChartDownloader As System.Net.WebClient
    Private Sub ChartDownloader_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles ChartDownloader.DownloadFileCompleted
        ' On error or cancellation only the flag is cleared; the temporary file is not renamed.
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            IsDownloadingChart = False
            Exit Sub
        End If
        ShowGeneralMessage(My.Resources.GeneralStrings.YouCanUseChartNow)
        RenameFile(FakeChartDllPath, ChartDllPath)
        IsDownloadingChart = False
        ' The chart window is requested again with the saved mode and script, now that the library
        ' exists at ChartDllPath.
        frmMDI.NewChartWindow(isFSCharting, ScriptName)
    End Sub
    Private Sub ChartDownloader_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles ChartDownloader.DownloadProgressChanged
        ShowGeneralMessage(My.Resources.GeneralStrings.DownloadProgress & " " & e.ProgressPercentage & "%")
    End Sub
End Class
