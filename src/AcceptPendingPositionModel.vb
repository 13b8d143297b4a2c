Imports Newtonsoft.Json

''' <summary>
''' Request body for accepting pending positions, sent as the acceptPositionForms list.
''' </summary>
Public Class AcceptPendingPositionModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("acceptPositionForms")>
    Public Property AcceptPositionForms As DisposableList(Of AcceptPendingPositionForm)

#End Region

#Region "IDisposable Support"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                AcceptPositionForms?.Dispose()
            End If

            ' Note: free unmanaged resources here, this shouldn't be a problem since we are not doing any unmanaged allocations itself.
            ' Note: set large fields to null, can be done elsewhere for more control.
        End If
        ' Set on every call, so repeated Dispose calls do nothing.
        _disposed = True
    End Sub

#End Region

End Class
