Imports System.Threading
Imports Telerik.WinControls.UI

Partial Public Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm
    Implements IConnectionManager

    ''' <summary>
    ''' The signal server's subscription to the shared open positions; SetSignalStatus renews it
    ''' when the server reports connected.
    ''' </summary>
    Friend redisReq As StackExchange.Redis.ISubscriber

    Private fsChartCancellation As CancellationTokenSource

    ''' <summary>
    ''' The live updates server could not be reached: the program goes back to the login screen.
    ''' </summary>
    Public Sub GoOffLine() Implements IConnectionManager.GoOffLine
        mGeneral.SetConnectionInterface(False, "")
    End Sub

    ''' <summary>
    ''' Shows a desktop alert with the caption, text and image given and plays the sound, while
    ''' alerts are enabled in the options. It closes by itself after the seconds set there.
    ''' </summary>
    Public Sub ShowAlert(caption As String, content As String, image As Image, sound As General.Sounds_Enum)
        If mGeneral.systemSettings Is Nothing OrElse Not mGeneral.systemSettings.enableAlerts Then Exit Sub
        Me.InvokeIfRequired(Sub()
                                Dim alert As New RadDesktopAlert With {.CaptionText = caption, .ContentText = content, .ContentImage = image,
                                                                       .AutoCloseDelay = mGeneral.systemSettings.hideAlertAfterSeconds}
                                m_Alerts.Add(alert)
                                alert.Show()
                                mGeneral.PlaySound(sound)
                            End Sub)
    End Sub

    ''' <summary>
    ''' Opens a chart window for the script (or the selected user's financial standings); the
    ''' window docks itself (see ChartObject).
    ''' </summary>
    Public Sub NewChartWindow(isFSCharting As Boolean, scriptName As String)
        Dim chart As New ChartObject(scriptName, isFSCharting, Me)
    End Sub

    ''' <summary>
    ''' Starts the once a second refresh of the financial standings charts; a running one is
    ''' stopped first.
    ''' </summary>
    Public Sub StartFSChartScheduledTask()
        StopFSChartScheduledTask()
        fsChartCancellation = New CancellationTokenSource()
        Dim refreshLoop As New TickRefreshLoop With {.CancelToken = fsChartCancellation.Token, .OhlcContext = Me}
        Dim running As Task = refreshLoop.RunTickRefresh()
    End Sub

    Public Sub StopFSChartScheduledTask()
        fsChartCancellation?.Cancel()
        fsChartCancellation = Nothing
    End Sub

    Partial Friend NotInheritable Class TickRefreshLoop
        Friend CancelToken As CancellationToken
        ''' <summary>
        ''' The form the financial standings records are updated through.
        ''' </summary>
        Friend OhlcContext As Form
    End Class

End Class
