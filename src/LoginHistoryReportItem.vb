''' <summary>
''' Represents one row of a login history report, filled by JSON deserialization and shown with
''' derived text. Setting UserID looks the user up in usersDictionary to fill Username and Account.
''' Setting the login or logout time caches a formatted string through FormatSystemDateTime, and
''' setting DeviceType splits a combined value into device and MAC parts. Each derived value is
''' computed only when its source changes, and none depends on another, so the order in which the
''' deserializer sets properties does not affect the result.
''' </summary>
Public Class LoginHistoryReportItem : Implements IDisposable
    Private _userId As Long
    Private _loginDate As DateTime
    Private _logoutDate As DateTime
    Private _ip As String
    Private _deviceType As String = "N/A"
    Private _MacAddress As String = "N/A"
    Private _formattedloginDateTime As String
    Private _formattedlogoutDateTime As String
    ''' <summary>
    ''' Until a matching user is found, both keep the NoPrivNode resource text, and that is what the
    ''' row shows.
    ''' </summary>
    Private _Account As String = My.Resources.GeneralStrings.NoPrivNode
    Private _Username As String = My.Resources.GeneralStrings.NoPrivNode

#Region "PROPERTIES"

    <Newtonsoft.Json.JsonProperty("userID")>
    Public Property UserID As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Assigning 0 to a new item equals the initial field value, so no lookup runs and the
            ' placeholders stay. The same holds when the ID is missing from usersDictionary or the
            ' dictionary is Nothing.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Username = usersDictionary(_userId).GetUsername()
                    Account = GetUserNodeName(_userId, False, True)
                End If
            End If
        End Set
    End Property

    Public Property Account() As String
        Get
            Return _Account
        End Get
        Set(value As String)
            _Account = value
        End Set
    End Property

    Public Property Username() As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("loginDate")>
    Public Property LoginTime As DateTime
        Get
            Return _loginDate
        End Get
        Set(value As DateTime)
            ' A value equal to the default DateTime leaves FormattedLoginDateTime as Nothing,
            ' because the field already holds that value. The same applies to the logout time
            ' below.
            If value <> _loginDate Then
                _loginDate = value
                FormattedLoginDateTime = FormatSystemDateTime(_loginDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("logoutDate")>
    Public Property LogoutTime As DateTime
        Get
            Return _logoutDate
        End Get
        Set(value As DateTime)
            If value <> _logoutDate Then
                _logoutDate = value
                FormattedLogoutDateTime = FormatSystemDateTime(_logoutDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("userIP")>
    Public Property userIP As String
        Get
            Return _ip
        End Get
        Set(ByVal value As String)
            If value <> _ip Then
                _ip = value
            End If
        End Set
    End Property

    Public ReadOnly Property MACAddress() As String
        Get
            Return _MacAddress
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("deviceType")>
    Public Property DeviceType As String
        Get
            Return _deviceType
        End Get
        Set(ByVal value As String)
            ' Expects "device@mac". "Desktop@AA-BB" gives DeviceType "Desktop" and MACAddress
            ' "AA-BB". A value without "@" changes only the device type, and MACAddress stays
            ' "N/A". Any parts after a second "@" are dropped.
            Dim ip = Split(value, "@")
            If ip.Length > 0 Then
                If ip(0) <> _deviceType Then
                    _deviceType = ip(0)
                End If
                If ip.Length > 1 AndAlso ip(1) <> _MacAddress Then
                    _MacAddress = ip(1)
                End If
            End If
        End Set
    End Property

    Public Property FormattedLoginDateTime() As String
        Get
            Return _formattedloginDateTime
        End Get
        Set(ByVal value As String)
            If value <> _formattedloginDateTime Then
                _formattedloginDateTime = value
            End If
        End Set
    End Property

    Public Property FormattedLogoutDateTime() As String
        Get
            Return _formattedlogoutDateTime
        End Get
        Set(ByVal value As String)
            If value <> _formattedlogoutDateTime Then
                _formattedlogoutDateTime = value
            End If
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
    ''' Only records that disposal happened; repeat calls do nothing more, and no field is cleared.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Me._disposed = False Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
