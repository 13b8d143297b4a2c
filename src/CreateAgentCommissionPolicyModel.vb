Imports Newtonsoft.Json

Public Class CreateAgentCommissionPolicyModel
    Implements IDisposable
    ''' <summary>
    ''' The JsonProperty attributes fix the JSON names, so renaming a property leaves its serialized
    ''' key unchanged.
    ''' </summary>
    <JsonProperty("policyName")>
    Public Property PolicyName As String

    <JsonProperty("parentId")>
    Public Property ParentId As Long

    ''' <summary>
    ''' Newtonsoft writes this enum as its numeric value unless a converter is added.
    ''' </summary>
    <JsonProperty("policyTypeId")>
    Public Property PolicyTypeId As General.PolicyTypeEnum

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Later calls find _disposed already set and do nothing.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class
