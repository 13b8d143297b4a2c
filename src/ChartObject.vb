''' <summary>
''' Ties a chart's symbol name to the windows and views that display it. Only ScriptName survives
''' binary serialization, since the host window, form and trading views are marked NonSerialized.
''' </summary>
<Serializable()>
Public Class ChartObject

#Region "Properties"
    Property ScriptName As String
#End Region

#Region "NotSerialized"
    <NonSerialized()>
    Public chartHost As Telerik.WinControls.UI.Docking.HostWindow

    <NonSerialized()>
    Public chartFrm As frmChart

    <NonSerialized()>
    Public PricesTradingView As MyPricesTradingView

    <NonSerialized()>
    Public FSTradingView As MyFSTradingView
#End Region

    Public Sub New(scriptName As String, isFSCharting As Boolean, callerForm As Form)
        Dim hostWnd As Telerik.WinControls.UI.Docking.HostWindow
        Dim dockPos As Telerik.WinControls.UI.Docking.DockPosition
        ' Docks a new chart with Fill into the host of the entry at ChartsDic.Item(0) when any
        ' chart exists; otherwise it docks on the right of frmMDI.navigatorHost.
        If ChartsDic.Count > 0 Then
            hostWnd = ChartsDic.Item(0).chartHost
            dockPos = Telerik.WinControls.UI.Docking.DockPosition.Fill
        Else
            hostWnd = frmMDI.navigatorHost
            dockPos = Telerik.WinControls.UI.Docking.DockPosition.Right
        End If

        Me.ScriptName = scriptName
        Dim chartFrm As New frmChart(Me, hostWnd, dockPos, isFSCharting, callerForm)
    End Sub

    ''' <summary>
    ''' Clears the chart form's browser references before closing it, then closes the host window
    ''' and drops the trading views. Each field is set to Nothing, so a repeated call finds nothing
    ''' left to close.
    ''' </summary>
    Public Sub Dispose()
        If Not Me.chartFrm Is Nothing Then
            Me.chartFrm.WebBrowserChartView = Nothing
            Me.chartFrm.WebBrowserChartControl = Nothing
            Me.chartFrm.Close()
            Me.chartFrm = Nothing
        End If

        If Not Me.chartHost Is Nothing Then
            Me.chartHost.Close()
            Me.chartHost = Nothing
        End If

        If Not Me.PricesTradingView Is Nothing Then
            Me.PricesTradingView.currency = Nothing
            Me.PricesTradingView = Nothing
        End If

        Me.FSTradingView = Nothing
    End Sub

End Class
