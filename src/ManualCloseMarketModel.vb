Imports Newtonsoft.Json

''' <summary>
''' Request body for closing positions by hand (POST trading/manual/close/market), sent as the
''' manualMultiCloseMarketForm list.
''' </summary>
Public Class ManualCloseMarketModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("manualMultiCloseMarketForm")>
    Public Property ManualMultiCloseMarketForm As DisposableList(Of MultiManualClose)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        ManualMultiCloseMarketForm?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
