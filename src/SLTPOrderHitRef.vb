''' <summary>
''' Groups the order id, amount, position ticket id, orderSLPrice, orderTPPrice, hit price and user
''' id under camelCase JSON keys. Prices are Decimal, so values read from JSON keep their decimal
''' digits exactly.
''' </summary>
Public Class SLTPOrderHitRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("orderId")>
    Public Property OrderId As Int64
    <Newtonsoft.Json.JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal
    <Newtonsoft.Json.JsonProperty("orderPosTicketId")>
    Public Property OrderPosTicketId As Int64
    <Newtonsoft.Json.JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice As Decimal
    <Newtonsoft.Json.JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice As Decimal
    <Newtonsoft.Json.JsonProperty("orderHitPrice")>
    Public Property OrderHitPrice As Decimal
    <Newtonsoft.Json.JsonProperty("userId")>
    Public Property UserId As Int64


#Region " DISPOSE PATTERN "

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument is not read. Both Dispose paths only set _disposed once, and later
    ''' calls return at the check.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)

        If Me._disposed Then
            Return
        End If

        Me._disposed = True
    End Sub

#End Region

End Class
