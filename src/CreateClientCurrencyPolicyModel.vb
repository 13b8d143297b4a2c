' Builds the JSON body for creating a client currency policy. PolicyName, ParentId and
' PolicyTypeId are always written, and an unset name is sent as null.
Imports Newtonsoft.Json

Public Class CreateClientCurrencyPolicyModel
    Implements IDisposable
    <JsonProperty("policyName")>
    Public Property PolicyName As String

    <JsonProperty("parentId")>
    Public Property ParentId As Long

    ''' <summary>
    ''' This is the only field dropped from the output when Nothing, so a request without a default
    ''' policy leaves out "defaultPolicyId" altogether.
    ''' </summary>
    <JsonProperty("defaultPolicyId",NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DefaultPolicyId As Long?
    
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
