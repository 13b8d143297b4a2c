Imports Newtonsoft.Json

''' <summary>
''' Request body for opening positions at market (POST client/trading/new/market), sent as the
''' multiNewMarketForm list.
''' </summary>
Public Class NewMarketModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("multiNewMarketForm")>
    Public Property MultiNewMarketForm As DisposableList(Of MultiNewOpenPosition)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        MultiNewMarketForm?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
