' Holds a flat set of optional values that Json.NET copies to and from JSON. The key string in
' each JsonProperty attribute decides the wire name, not the VB property name. Every accessor is a
' plain get/set with no validation, so any mix of set and unset fields is accepted. Value types
' are wrapped in Nullable and nulls are ignored, so an unset field is left out of the output, and
' a key missing from incoming JSON leaves the property Nothing rather than zero.
Imports Newtonsoft.Json

Public Class MultiEntry
    Implements IDisposable

    Public Sub New()
    End Sub

    ''' <summary>
    ''' While Comment is Nothing its key is dropped from the output, but an empty string is not null
    ''' and is still written. Example: with only UserId = 7 set, the whole object serializes to
    ''' {"userId":7}.
    ''' </summary>
    <JsonProperty("comment", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property
    Private _Comment As String

    ''' <summary>
    ''' Nullable lets zero be a real value: CurrencyId = 0 writes "currencyId":0, while Nothing
    ''' omits the key.
    ''' </summary>
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CurrencyId() As System.Nullable(Of Long)
        Get
            Return _CurrencyId
        End Get
        Set(value As System.Nullable(Of Long))
            _CurrencyId = value
        End Set
    End Property
    Private _CurrencyId As System.Nullable(Of Long)

    <JsonProperty("entryOrderType", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property EntryOrderType() As System.Nullable(Of General.OrderType_Enum)
        Get
            Return _EntryOrderType
        End Get
        Set(value As System.Nullable(Of General.OrderType_Enum))
            _EntryOrderType = value
        End Set
    End Property
    Private _EntryOrderType As System.Nullable(Of General.OrderType_Enum)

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

    ''' <summary>
    ''' The key keeps an uppercase SL while the property is OrderSlPrice. Editing the attribute
    ''' string changes the JSON contract, but renaming the property does not.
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

    <JsonProperty("price", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property Price() As System.Nullable(Of Decimal)
        Get
            Return _Price
        End Get
        Set(value As System.Nullable(Of Decimal))
            _Price = value
        End Set
    End Property
    Private _Price As System.Nullable(Of Decimal)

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
    ''' Because this is a plain string, no date parsing, format check or time-zone shift happens
    ''' here, and the assigned text is passed through unchanged.
    ''' </summary>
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

    ''' <summary>
    ''' Runs the shared cleanup with disposing = True, then tells the GC not to run a finalizer for
    ''' this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(disposing As Boolean)
        ' The guard makes repeated Dispose calls harmless: the first call sets the flag and later
        ' calls return at once. No property reads the flag, so the properties keep working after
        ' disposal.
        If _disposed Then Return

        _disposed = True
    End Sub

End Class
