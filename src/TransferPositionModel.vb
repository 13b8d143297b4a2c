Imports Newtonsoft.Json

Public Class TransferPositionModel
    Implements IDisposable

    Private _disposed As Boolean

    <JsonProperty("multiTransferPosition")> _
        Public Property MultiTransferPosition As DisposableList(Of MultiTransferPosition)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then
                ' Disposing the model disposes the list too, so don't reuse the list afterwards.
                ' The ?. skips a list that was never assigned.
                Me.MultiTransferPosition?.Dispose()
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
