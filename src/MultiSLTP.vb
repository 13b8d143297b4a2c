' Groups the optional fields used to set stop-loss and take-profit values for an order or open
' position, as a Json.NET data object. Each property just stores its value under the key named in
' its attribute. Null values are skipped, so a caller can send only the fields it changes, such as
' a new stop-loss price alone. Nothing here enforces which id or price must be present.
Imports Newtonsoft.Json

Public Class MultiSLTP
    Implements IDisposable

    Public Sub New()
    End Sub

    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property
    Private _Message As String

    ''' <summary>
    ''' The open position ticket id and OrderId below are two independent nullable keys, and either,
    ''' both or neither may be written. Example: only OrderId = 42 set gives "orderId":42 with no
    ''' position ticket key.
    ''' </summary>
    <JsonProperty("openPositionTicketId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OpenPositionTicketId() As System.Nullable(Of Long)
        Get
            Return _OpenPositionTicketId
        End Get
        Set(value As System.Nullable(Of Long))
            _OpenPositionTicketId = value
        End Set
    End Property
    Private _OpenPositionTicketId As System.Nullable(Of Long)

    <JsonProperty("orderAmount", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderAmount() As System.Nullable(Of Decimal)
        Get
            Return _OrderAmount
        End Get
        Set(value As System.Nullable(Of Decimal))
            _OrderAmount = value
        End Set
    End Property
    Private _OrderAmount As System.Nullable(Of Decimal)

    <JsonProperty("orderComment", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderComment() As String
        Get
            Return _OrderComment
        End Get
        Set(value As String)
            _OrderComment = value
        End Set
    End Property
    Private _OrderComment As String

    ''' <summary>
    ''' When the stop-loss price is Nothing, "orderSLPrice" is omitted from the output rather than
    ''' sent as 0.
    ''' </summary>
    <JsonProperty("orderSLPrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderSlPrice() As System.Nullable(Of Decimal)
        Get
            Return _OrderSlPrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _OrderSlPrice = value
        End Set
    End Property
    Private _OrderSlPrice As System.Nullable(Of Decimal)

    <JsonProperty("orderTPPrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderTpPrice() As System.Nullable(Of Decimal)
        Get
            Return _OrderTpPrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _OrderTpPrice = value
        End Set
    End Property
    Private _OrderTpPrice As System.Nullable(Of Decimal)

    <JsonProperty("orderId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderId() As System.Nullable(Of Long)
        Get
            Return _OrderId
        End Get
        Set(value As System.Nullable(Of Long))
            _OrderId = value
        End Set
    End Property
    Private _OrderId As System.Nullable(Of Long)

    <JsonProperty("expiryDate", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property ExpiryDate() As String
        Get
            Return _ExpiryDate
        End Get
        Set(value As String)
            _ExpiryDate = value
        End Set
    End Property
    Private _ExpiryDate As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(disposing As Boolean)
        ' Makes a second Dispose call a no-op. Nothing is freed beyond setting this flag.
        If _disposed Then Return

        _disposed = True
    End Sub

End Class
