Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting price alerts (DELETE priceAlerts).
''' </summary>
Public Class DeletePriceAlertModel

#Region "Properties"

    <JsonProperty("priceAlertIds")>
    Public Property PriceAlertIds As List(Of Long)

#End Region

End Class
