Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting frequent price alerts (DELETE frequentAlerts).
''' </summary>
Public Class DeleteFrequentPriceAlertModel

#Region "Properties"

    <JsonProperty("frequentAlertIds")>
    Public Property FrequentAlertIds As List(Of Long)

#End Region

End Class
