''' <summary>
''' Request body carrying a ticket id, receiver account, amount, comment and second password,
''' serialized by Newtonsoft.Json under the camel-case names given. SenderUserId is kept out of the
''' JSON and held only in memory. Dispose only sets a flag.
''' </summary>
Public Class MultiTransferPosition
    Implements IDisposable

    <Newtonsoft.Json.JsonIgnore()>
    Public Property SenderUserId As Long

    <Newtonsoft.Json.JsonProperty("receiverAccountId")>
    Public Property ReceiverAccountId As Long

    <Newtonsoft.Json.JsonProperty("ticketId")>
    Public Property TicketId As Long

    <Newtonsoft.Json.JsonProperty("secondPassword")>
    Public Property SecondPassword As String

    <Newtonsoft.Json.JsonProperty("trxAmount")>
    Public Property TrxAmount As Decimal

    <Newtonsoft.Json.JsonProperty("trxComment")>
    Public Property TrxComment As String

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
