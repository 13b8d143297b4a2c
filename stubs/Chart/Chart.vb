' Stand-in for the chart library (Chart.dll) that frmChart loads at run time: a web view that renders the chart page, and
' the control that shows the view. No page is rendered here: the view keeps the page address and the script calls that the
' program queues, asks the program's scripting object for candles as the page does once InitParams has set it up, and the
' control shows what the view was last given.
Imports System.Globalization

Namespace Charting

    ''' <summary>The type the program finds by its InitializeControls method and creates once.</summary>
    Public Class ChartLibrary
        Public Sub InitializeControls(ByRef view As Object, ByRef control As Object)
            view = New ChartView
            control = New ChartViewControl
        End Sub
    End Class

    Public Class ChartView
        Public Event Changed As EventHandler
        ''' <summary>The object whose public methods the page calls (onChartDragged, getLiveData).</summary>
        Public Property ObjectForScripting As Object
        Public ReadOnly Property Url As String = ""
        Private ReadOnly calls As New List(Of KeyValuePair(Of String, String))
        Private poll As Threading.Timer
        Private symbol As String = ""

        Public Sub LoadUrlAndWait(url As String)
            _Url = url
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Runs a call of the page's script: kept as the last call of that function and shown.</summary>
        Public Sub QueueScriptCall(script As String)
            Dim name = script.Split("("c)(0).Trim()
            SyncLock calls
                calls.RemoveAll(Function(c) c.Key = name)
                calls.Add(New KeyValuePair(Of String, String)(name, script))
            End SyncLock
            RaiseEvent Changed(Me, EventArgs.Empty)
            If name = "InitParams" Then
                ' The page, set up for its first symbol, asks for the minute candles up to now, then polls for the live candle.
                symbol = script.Substring(script.IndexOf("'") + 1).Split("'"c)(0)
                ObjectForScripting?.onChartDragged("1", symbol, Before(), 300)
                poll?.Dispose()
                poll = New Threading.Timer(Sub() ObjectForScripting?.getLiveData("1", symbol, Before(), 1), Nothing, 5000, 5000)
            End If
        End Sub

        Private Function Before() As String
            Return Date.Now.AddMinutes(1).ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The page address and each function's last call, newest last.</summary>
        Public Function Shown() As String
            SyncLock calls
                Return "Page: " & Url & vbCrLf & String.Join(vbCrLf, calls.Select(Function(c) If(c.Value.Length > 600, c.Value.Substring(0, 600) & "... (" & c.Value.Length & " characters)", c.Value)))
            End SyncLock
        End Function

        Public Sub [Stop]()
            poll?.Dispose()
            poll = Nothing
        End Sub
    End Class

    ''' <summary>The control the program docks in the chart window: it shows what its view was last given.</summary>
    Public Class ChartViewControl
        Inherits TextBox

        Private _view As ChartView
        Private ReadOnly ownThread As Threading.Thread = Threading.Thread.CurrentThread

        Public Sub New()
            Name = "ChartView"
            Multiline = True
            [ReadOnly] = True
            ScrollBars = ScrollBars.Both
            WordWrap = False
        End Sub

        Public Property WebView As Object
            Get
                Return _view
            End Get
            Set(value As Object)
                If _view IsNot Nothing Then RemoveHandler _view.Changed, AddressOf OnViewChanged
                _view = value
                If _view IsNot Nothing Then AddHandler _view.Changed, AddressOf OnViewChanged
                OnViewChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub OnViewChanged(sender As Object, e As EventArgs)
            If _view Is Nothing OrElse IsDisposed Then Return
            Dim text = _view.Shown()
            ' The program's chart code changes the view from its own tasks. From another thread the control is touched only
            ' once its handle is made, through its own thread; before that, OnHandleCreated shows the view.
            If Threading.Thread.CurrentThread Is ownThread Then
                Me.Text = text
            ElseIf IsHandleCreated Then
                BeginInvoke(Sub() Me.Text = text)
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            OnViewChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _view?.Stop()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
