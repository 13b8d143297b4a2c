''' <summary>
''' Carries one mail message as JSON fields, plus a display copy of its date. Setting MailDate
''' formats the date through FormatSystemDateTime into FormattedMailDate, which has no JSON name of
''' its own. Every other setter stores its value as given, with no checks or notification.
''' </summary>
Public Class Mail : Implements IDisposable
    Private _mailDate As DateTime
    Private _MailId As Long
    Private _MailSubject As String
    Private _SenderUsername As String
    Private _FormattedMailDate As String
    Private _MailRead As Boolean
    Private _MailBody As String

#Region "PROPERTIES"
    <Newtonsoft.Json.JsonProperty("mailId")>
    Public Property MailId As Long
        Get
            Return _MailId
        End Get
        Set(value As Long)
            _MailId = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("mailSubject")>
    Public Property MailSubject As String
        Get
            Return _MailSubject
        End Get
        Set(value As String)
            _MailSubject = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("senderUsername")>
    Public Property SenderUsername As String
        Get
            Return _SenderUsername
        End Get
        Set(value As String)
            _SenderUsername = value
        End Set
    End Property

    ''' <summary>
    ''' Overwritten whenever MailDate changes, so a value set here directly lasts only until the
    ''' next different MailDate.
    ''' </summary>
    Public Property FormattedMailDate As String
        Get
            Return _FormattedMailDate
        End Get
        Set(value As String)
            _FormattedMailDate = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("mailDate")>
    Public Property MailDate As DateTime
        Get
            Return _mailDate
        End Get
        Set(value As DateTime)
            ' Because of the change check, a MailDate equal to the default DateTime never produces
            ' a formatted string. A JSON payload without mailDate never calls this setter, so it
            ' also leaves FormattedMailDate as Nothing.
            If value <> _mailDate Then
                _mailDate = value
                FormattedMailDate = FormatSystemDateTime(_mailDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("mailRead")>
    Public Property MailRead As Boolean
        Get
            Return _MailRead
        End Get
        Set(value As Boolean)
            _MailRead = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("mailBody")>
    Public Property MailBody As String
        Get
            Return _MailBody
        End Get
        Set(value As String)
            _MailBody = value
        End Set
    End Property
#End Region

#Region "IDisposable"
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    ''' <summary>
    ''' Marks the instance disposed once. Nothing is released, and the disposing argument does not
    ''' change the outcome.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed = False Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
