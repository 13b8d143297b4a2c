' Has the same three JSON keys and types as CreateDealersCurrencyPolicyModel, and ParentId stays 0
' when its key is absent on deserialization; Dispose only sets a private flag.
Imports Newtonsoft.Json

Public Class CreateRoboDealerPolicyModel
    Implements IDisposable

    <JsonProperty("policyName")>
    Public Property PolicyName() As String

    <JsonProperty("parentId")>
    Public Property ParentId() As Long

    <JsonProperty("policyTypeId")>
    Public Property PolicyTypeId() As General.PolicyTypeEnum

#Region "Implements IDisposable"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region
End Class
