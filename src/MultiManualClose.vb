' Carries the optional fields of a close operation as a JSON data object for Json.NET. Each
' property only stores its value, and the attributes fix the key names and omit any property left
' Nothing. There is no link between fields here: nothing checks that a close price, amount or
' ticket id is present or consistent, so any such rule must be enforced by the code that fills or
' reads the object.
Imports Newtonsoft.Json

Public Class MultiManualClose
    Implements IDisposable

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Nullable(Of Decimal) separates "not sent" from zero. CloseAmount = 0 serializes as
    ''' "closeAmount":0, while leaving it Nothing removes the key entirely.
    ''' </summary>
    <JsonProperty("closeAmount", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CloseAmount() As System.Nullable(Of Decimal)
        Get
            Return _CloseAmount
        End Get
        Set(value As System.Nullable(Of Decimal))
            _CloseAmount = value
        End Set
    End Property
    Private _CloseAmount As System.Nullable(Of Decimal)

    <JsonProperty("closeComment", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CloseComment() As String
        Get
            Return _CloseComment
        End Get
        Set(value As String)
            _CloseComment = value
        End Set
    End Property
    Private _CloseComment As String

    <JsonProperty("closeCommission", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CloseCommission() As System.Nullable(Of Decimal)
        Get
            Return _CloseCommission
        End Get
        Set(value As System.Nullable(Of Decimal))
            _CloseCommission = value
        End Set
    End Property
    Private _CloseCommission As System.Nullable(Of Decimal)

    ''' <summary>
    ''' The close date is kept as text, so its format is whatever the caller assigns, and no
    ''' conversion or validation happens in this class.
    ''' </summary>
    <JsonProperty("closeDate", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CloseDate() As String
        Get
            Return _CloseDate
        End Get
        Set(value As String)
            _CloseDate = value
        End Set
    End Property
    Private _CloseDate As String

    <JsonProperty("closePrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property ClosePrice() As System.Nullable(Of Decimal)
        Get
            Return _ClosePrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _ClosePrice = value
        End Set
    End Property
    Private _ClosePrice As System.Nullable(Of Decimal)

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
    ''' This key is written as "openTicketID" with uppercase ID, unlike "closeTicketId" below.
    ''' Json.NET writes each attribute string exactly, so both spellings reach the JSON as shown.
    ''' </summary>
    <JsonProperty("openTicketID", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OpenTicketId() As System.Nullable(Of Long)
        Get
            Return _OpenTicketId
        End Get
        Set(value As System.Nullable(Of Long))
            _OpenTicketId = value
        End Set
    End Property
    Private _OpenTicketId As System.Nullable(Of Long)

    <JsonProperty("closeTicketId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property CloseTicketId() As System.Nullable(Of Long)
        Get
            Return _CloseTicketId
        End Get
        Set(value As System.Nullable(Of Long))
            _CloseTicketId = value
        End Set
    End Property
    Private _CloseTicketId As System.Nullable(Of Long)

    <JsonProperty("refCurrencyClosePrice", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property RefCurrencyClosePrice() As System.Nullable(Of Decimal)
        Get
            Return _RefCurrencyClosePrice
        End Get
        Set(value As System.Nullable(Of Decimal))
            _RefCurrencyClosePrice = value
        End Set
    End Property
    Private _RefCurrencyClosePrice As System.Nullable(Of Decimal)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(disposing As Boolean)
        ' A second Dispose call stops here. The only state changed is the flag, so disposal
        ' releases nothing.
        If _disposed Then Return

        _disposed = True
    End Sub

End Class
