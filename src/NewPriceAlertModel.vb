Imports Newtonsoft.Json

''' <summary>
''' Request body for creating price alerts (POST priceAlerts), sent as the priceAlertCreateForms
''' list.
''' </summary>
Public Class NewPriceAlertModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("priceAlertCreateForms")>
    Public Property PriceAlertCreateForms As DisposableList(Of PriceAlertForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        PriceAlertCreateForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
