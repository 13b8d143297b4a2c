' Maps a JSON object with the keys "ticketID" and "message" onto a Long and a String through
' Json.NET attributes, with a flag-guarded Dispose.
Imports Newtonsoft.Json

Public Class DeleteMoneyTransactionResult
    Implements IDisposable
    ''' <summary>
    ''' When serialized, the key is written exactly as "ticketID", not in the property's casing.
    ''' </summary>
    <JsonProperty("ticketID")>
    Public Property TicketId() As Long
    <JsonProperty("message")>
    Public Property Message() As String

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
