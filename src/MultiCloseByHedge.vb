''' <summary>
''' A serializable JSON payload that names two open tickets by ID, together with a close amount, a
''' close comment and a message, each under the JSON key given on its property. Every setter stores
''' its value without checks or notification, so the ticket pair and amount stay exactly as
''' assigned.
''' </summary>
<Serializable()>
Public Class MultiCloseByHedge : Implements IDisposable
    Private _CloseAmount As Decimal
    Private _CloseComment As String
    Private _Message As String
    Private _OpenTicketId1 As Long
    Private _OpenTicketId2 As Long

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

    <Newtonsoft.Json.JsonProperty("message")>
    Public Property Message As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as "openTicketID1" and "openTicketID2" with a capital ID, unlike the Id spelling
    ''' in the property names.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("openTicketID1")>
    Public Property OpenTicketId1 As Long
        Get
            Return _OpenTicketId1
        End Get
        Set(value As Long)
            _OpenTicketId1 = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("openTicketID2")>
    Public Property OpenTicketId2 As Long
        Get
            Return _OpenTicketId2
        End Get
        Set(value As Long)
            _OpenTicketId2 = value
        End Set
    End Property

#Region "IDisposable"
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    ''' <summary>
    ''' Sets the _disposed flag on the first call and does nothing afterwards; no field is cleared.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed = False Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
