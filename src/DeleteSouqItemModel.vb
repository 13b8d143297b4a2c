Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting E-Souq items (DELETE SoukItem).
''' </summary>
Public Class DeleteSouqItemModel

#Region "Properties"

    <JsonProperty("soukItemsIds")>
    Public Property SoukItemsIds As List(Of Long)

#End Region

End Class
