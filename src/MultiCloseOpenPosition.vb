''' <summary>
''' A JSON payload for closing one open ticket: the ticket ID, the amount to close, a client price
''' with its last-price timestamp, a close comment and a message. Each property maps to the
''' lower-camel key in its JsonProperty attribute, and setters store values as given.
''' </summary>
Public Class MultiCloseOpenPosition : Implements IDisposable
    Private _ClientPrice As Decimal
    Private _CloseAmount As Decimal
    Private _CloseComment As String
    Private _LastPriceDateTime As String
    Private _Message As String
    Private _OpenTicketId As Long

    ''' <summary>
    ''' A Decimal keeps the price as an exact base-10 value, so 1.23456 stays 1.23456 with no binary
    ''' rounding.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("clientPrice")>
    Public Property ClientPrice As Decimal
        Get
            Return _ClientPrice
        End Get
        Set(value As Decimal)
            _ClientPrice = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal
        Get
            Return _CloseAmount
        End Get
        Set(value As Decimal)
            _CloseAmount = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("closeComment")>
    Public Property CloseComment As String
        Get
            Return _CloseComment
        End Get
        Set(value As String)
            _CloseComment = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String rather than a DateTime, so this class does no conversion or formatting of
    ''' the timestamp.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("lastPriceDateTime")>
    Public Property LastPriceDateTime As String
        Get
            Return _LastPriceDateTime
        End Get
        Set(value As String)
            _LastPriceDateTime = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("openTicketID")>
    Public Property OpenTicketId As Long
        Get
            Return _OpenTicketId
        End Get
        Set(value As Long)
            _OpenTicketId = value
        End Set
    End Property

#Region "IDisposable"
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    ''' <summary>
    ''' Marks the instance disposed once; further calls change nothing.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed = False Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
