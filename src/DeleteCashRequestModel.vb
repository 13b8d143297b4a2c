Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting cash requests (DELETE cashRequest).
''' </summary>
Public Class DeleteCashRequestModel

#Region "Properties"

    <JsonProperty("requestIds")>
    Public Property RequestIds As List(Of Long)

#End Region

End Class
