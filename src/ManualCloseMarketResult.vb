' Maps a JSON object for a closed ticket onto typed properties through Json.NET attributes: a
' ticket id, a close date, an amount, prices, a commission, a comment and a message.
Imports Newtonsoft.Json

Public Class ManualCloseMarketResult
    Implements IDisposable
    ''' <summary>
    ''' When serialized, the key is written with the exact casing "openTicketID".
    ''' </summary>
    <JsonProperty("openTicketID")>
    Public Property OpenTicketId() As Long
    ''' <summary>
    ''' This is declared as a String, so callers get text rather than a DateTime and must parse it
    ''' themselves.
    ''' </summary>
    <JsonProperty("closeDate")>
    Public Property CloseDate() As String
    <JsonProperty("closeAmount")>
    Public Property CloseAmount() As Decimal
    <JsonProperty("closePrice")>
    Public Property ClosePrice() As Decimal
    <JsonProperty("refCurrencyClosePrice")>
    Public Property RefCurrencyClosePrice() As Decimal
    <JsonProperty("closeComment")>
    Public Property CloseComment() As String
    <JsonProperty("closeCommission")>
    Public Property CloseCommission() As Decimal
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
