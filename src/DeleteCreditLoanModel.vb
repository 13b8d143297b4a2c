Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting credit loan requests (DELETE creditLoan).
''' </summary>
Public Class DeleteCreditLoanModel

#Region "Properties"

    <JsonProperty("requestIds")>
    Public Property RequestIds As List(Of Long)

#End Region

End Class
