' Models the fields of a manually created position as a Json.NET data object. Each property is a
' pass-through to its backing field, and the attribute on it sets the JSON key. Every attribute
' ignores nulls, so only the fields a caller has assigned appear in the serialized text. When
' reading, a key that is absent or null leaves its property as Nothing. Callers therefore have to
' test HasValue before using any numeric, id or type field.
Imports Newtonsoft.Json

Public Class MultiManualNewPosition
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
    ''' Example: PosAmount = 2.5 with PosPrice left Nothing serializes "posAmount":2.5 and writes no
    ''' "posPrice" key at all.
    ''' </summary>
    <JsonProperty("posAmount", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosAmount() As System.Nullable(Of Decimal)
        Get
            Return _PosAmount
        End Get
        Set(value As System.Nullable(Of Decimal))
            _PosAmount = value
        End Set
    End Property
    Private _PosAmount As System.Nullable(Of Decimal)

    <JsonProperty("posComment", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosComment() As String
        Get
            Return _PosComment
        End Get
        Set(value As String)
            _PosComment = value
        End Set
    End Property
    Private _PosComment As String

    <JsonProperty("posCurrencyId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosCurrencyId() As System.Nullable(Of Long)
        Get
            Return _PosCurrencyId
        End Get
        Set(value As System.Nullable(Of Long))
            _PosCurrencyId = value
        End Set
    End Property
    Private _PosCurrencyId As System.Nullable(Of Long)

    ''' <summary>
    ''' The date travels as a string, so this class does no parsing or time-zone handling, and the
    ''' text set by the caller is what gets serialized.
    ''' </summary>
    <JsonProperty("posDate", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosDate() As String
        Get
            Return _PosDate
        End Get
        Set(value As String)
            _PosDate = value
        End Set
    End Property
    Private _PosDate As String

    <JsonProperty("posOpenCommission", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosOpenCommission() As System.Nullable(Of Decimal)
        Get
            Return _PosOpenCommission
        End Get
        Set(value As System.Nullable(Of Decimal))
            _PosOpenCommission = value
        End Set
    End Property
    Private _PosOpenCommission As System.Nullable(Of Decimal)

    <JsonProperty("posPrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosPrice() As System.Nullable(Of Decimal)
        Get
            Return _PosPrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _PosPrice = value
        End Set
    End Property
    Private _PosPrice As System.Nullable(Of Decimal)

    ''' <summary>
    ''' The enum is nullable so an unset position type is omitted instead of being sent as the
    ''' enum's default member. Without a converter configured on the serializer, Json.NET writes the
    ''' enum's underlying integer.
    ''' </summary>
    <JsonProperty("posType", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PosType() As System.Nullable(Of General.NewPosition_Enum)
        Get
            Return _PosType
        End Get
        Set(value As System.Nullable(Of General.NewPosition_Enum))
            _PosType = value
        End Set
    End Property
    Private _PosType As System.Nullable(Of General.NewPosition_Enum)

    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property UserId() As System.Nullable(Of Long)
        Get
            Return _UserId
        End Get
        Set(value As System.Nullable(Of Long))
            _UserId = value
        End Set
    End Property
    Private _UserId As System.Nullable(Of Long)

    ''' <summary>
    ''' TicketId is separate from UserId, and both are nullable Long. Setting one has no effect on
    ''' the other, and each is emitted only when it has a value.
    ''' </summary>
    <JsonProperty("ticketId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property TicketId() As System.Nullable(Of Long)
        Get
            Return _TicketId
        End Get
        Set(value As System.Nullable(Of Long))
            _TicketId = value
        End Set
    End Property
    Private _TicketId As System.Nullable(Of Long)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(disposing As Boolean)
        ' The flag turns later calls into no-ops. No unmanaged or owned objects are released, and
        ' the setters ignore the flag.
        If _disposed Then Return

        _disposed = True
    End Sub

End Class
