' Builds the JSON body for creating an account mirroring policy. No property is marked to skip
' nulls, so every property is always written.
Imports Newtonsoft.Json

Public Class CreateAccountMirroringPolicyModel
    Implements IDisposable
    <JsonProperty("policyName")>
    Public Property PolicyName As String

    ''' <summary>
    ''' This is a non-nullable Long, so an unset ParentId is sent as 0 rather than left out.
    ''' </summary>
    <JsonProperty("parentId")>
    Public Property ParentId As Long

    <JsonProperty("policyTypeId")>
    Public Property PolicyTypeId As General.PolicyTypeEnum

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class
