Imports Newtonsoft.Json

''' <summary>
''' Request body for entering positions by hand (POST trading/manual/new/market), sent as the
''' manualMultiNewMarketForm list.
''' </summary>
Public Class ManualNewMarketModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("manualMultiNewMarketForm")>
    Public Property ManualMultiNewMarketForm As DisposableList(Of MultiManualNewPosition)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        ManualMultiNewMarketForm?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
