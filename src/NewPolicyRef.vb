''' <summary>
''' Holds the creator id, the parent id and the policy type for a new policy under fixed JSON keys.
''' An Int64 field missing from the JSON stays at zero, and disposal only marks the object.
''' </summary>
Public Class NewPolicyRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("createdBy")>
    Public Property CreatedBy As Int64

    <Newtonsoft.Json.JsonProperty("parentId")>
    Public Property ParentId As Int64

    <Newtonsoft.Json.JsonProperty("policyTypeId")>
    Public Property PolicyTypeId As General.PolicyTypeEnum


#Region " DISPOSE PATTERN "

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)

        If Me._disposed Then
            Return
        End If

        Me._disposed = True
    End Sub

#End Region

End Class
