Imports Newtonsoft.Json

Public Class UpdateCashRequestModel
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' There is no Ignore here, so a null list is sent as an explicit null.
    ''' </summary>
    <JsonProperty("updateCashRequestFormList")> _
    Public Property UpdateCashRequestFormList As DisposableList(Of CashRequestForm)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then
                ' Disposes the owned list; the ?. skips it when it was never assigned.
                UpdateCashRequestFormList?.Dispose()
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub

End Class
