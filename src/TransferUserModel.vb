Imports Newtonsoft.Json

Public Class TransferUserModel
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Both IDs are always serialized; an unset one is sent as 0, not left out.
    ''' </summary>
    <JsonProperty("toParentNodeUserId")> _
    Public Property ToParentNodeUserId As Long

    <JsonProperty("userId")> _
    Public Property UserId As Long

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        ' Repeated Dispose calls stop at this guard.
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
