Imports Newtonsoft.Json

''' <summary>
''' Dealer policy payload. An unset ParentId is sent as 0, and PolicyTypeId is written as the enum's
''' number under default settings.
''' </summary>
Public Class CreateDealersCurrencyPolicyModel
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
