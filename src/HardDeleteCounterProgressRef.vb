' A JSON message that pairs a counter with a tag and a token under lowercase keys. The counter is
' a Long, so values beyond the Int32 range deserialize without overflow. Dispose only sets a flag.
Imports Newtonsoft.Json

Public Class HardDeleteCounterProgressRef
    Implements IDisposable
    <JsonProperty("counter")>
    Public Property Counter As Long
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
