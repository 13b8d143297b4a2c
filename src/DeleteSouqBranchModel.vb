Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting E-Souq branches (DELETE branch).
''' </summary>
Public Class DeleteSouqBranchModel

#Region "Properties"

    <JsonProperty("branchesIds")>
    Public Property BranchesIds As List(Of Long)

#End Region

End Class
