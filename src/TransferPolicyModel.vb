Imports Newtonsoft.Json

Public Class TransferPolicyModel
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Both IDs are not nullable and are always sent; an unset one goes out as 0.
    ''' </summary>
    <JsonProperty("policyId")> _
    Public Property PolicyId As Long

    <JsonProperty("toParentID")> _
    Public Property ToParentID As Long

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        ' This guard makes repeated Dispose calls do nothing.
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then

            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
