' A small JSON message with a tag and a token, both bound to lowercase keys by Newtonsoft
' attributes; Dispose only sets a flag.
Imports Newtonsoft.Json

Public Class HardDeleteCompletedRef
    Implements IDisposable
    <JsonProperty("tag")>
    Public Property Tag As String
    <JsonProperty("token")>
    Public Property Token As String

#Region " Dispose "
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub
#End Region

End Class
