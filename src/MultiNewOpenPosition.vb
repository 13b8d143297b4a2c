Imports Newtonsoft.Json

''' <summary>
''' Unlike the other request classes, most members here are plain value types without null skipping.
''' ClientPrice, PosAmount, PosCurrencyId, PosType and UserId are always written, as 0 or the enum's
''' zero value when never set. Unset strings such as message go out as explicit nulls. Only the SL
''' and TP prices can be left out. Binary serialization also copies the private _disposed flag.
''' </summary>
<Serializable()> _
Public Class MultiNewOpenPosition
    Implements IDisposable


    Public Sub New()
    End Sub


    ''' <summary>
    ''' Last close price of the selected currency
    ''' </summary>
    <JsonProperty("clientPrice")> _
    Public Property ClientPrice() As Decimal
        Get
            Return _ClientPrice
        End Get
        Set(value As Decimal)
            _ClientPrice = value
        End Set
    End Property
    ''' <summary>
    ''' If never assigned, this stays 0 and is sent as a real price.
    ''' </summary>
    Private _ClientPrice As Decimal

    ''' <summary>
    ''' Date and time of the last price sent to client
    ''' </summary>
    <JsonProperty("lastPriceDateTime")> _
    Public Property LastPriceDateTime() As String
        Get
            Return _LastPriceDateTime
        End Get
        Set(value As String)
            _LastPriceDateTime = value
        End Set
    End Property
    Private _LastPriceDateTime As String

    ''' <summary>
    ''' Stop loss price (optional)
    ''' </summary>
    <JsonProperty("orderSLPrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderSLPrice() As System.Nullable(Of Decimal)
        Get
            Return _OrderSLPrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _OrderSLPrice = value
        End Set
    End Property
    Private _OrderSLPrice As System.Nullable(Of Decimal)

    ''' <summary>
    ''' Take profit price (optional)
    ''' </summary>
    <JsonProperty("orderTPPrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrderTPPrice() As System.Nullable(Of Decimal)
        Get
            Return _OrderTPPrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _OrderTPPrice = value
        End Set
    End Property
    Private _OrderTPPrice As System.Nullable(Of Decimal)

    ''' <summary>
    ''' Message to the server
    ''' </summary>
    <JsonProperty("message")> _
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
    ''' Quantity of units the client is required to SELL/BUY in the selected currency.
    ''' </summary>
    <JsonProperty("posAmount")> _
    Public Property PosAmount() As Decimal
        Get
            Return _PosAmount
        End Get
        Set(value As Decimal)
            _PosAmount = value
        End Set
    End Property
    Private _PosAmount As Decimal

    ''' <summary>
    ''' Comment that shows where the request originated from
    ''' </summary>
    <JsonProperty("posComment")> _
    Public Property PosComment() As String
        Get
            Return _PosComment
        End Get
        Set(value As String)
            _PosComment = value
        End Set
    End Property
    Private _PosComment As String

    ''' <summary>
    ''' Id of the currency pair (is traded online)
    ''' </summary>
    <JsonProperty("posCurrencyId")> _
    Public Property PosCurrencyId() As Long
        Get
            Return _PosCurrencyId
        End Get
        Set(value As Long)
            _PosCurrencyId = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 0, which is serialized like any other id.
    ''' </summary>
    Private _PosCurrencyId As Long

    <JsonProperty("posType")> _
    Public Property PosType() As General.NewPosition_Enum
        Get
            Return _PosType
        End Get
        Set(value As General.NewPosition_Enum)
            _PosType = value
        End Set
    End Property
    Private _PosType As General.NewPosition_Enum

    ''' <summary>
    ''' Id of the user that generated this call
    ''' </summary>
    <JsonProperty("userId")> _
    Public Property UserId() As Long
        Get
            Return _UserId
        End Get
        Set(value As Long)
            _UserId = value
        End Set
    End Property
    Private _UserId As Long

    ''' <summary>
    ''' Holds no resources; disposal only sets the flag and leaves every property serializable.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private _disposed As Boolean
    Protected Sub Dispose(disposing As Boolean)
        ' Repeated calls return here without effect.
        If _disposed Then Return

        _disposed = True
    End Sub


End Class
