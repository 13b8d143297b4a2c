''' <summary>
''' Implements IDisposable with no resources. Dispose only sets a private flag and suppresses
''' finalization, so repeat calls do nothing.
''' </summary>
Public Class Dummy
    Implements IDisposable

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
End Class
