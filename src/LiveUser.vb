' Holds one live session's details read from JSON and raises PropertyChanged so bound views can
' refresh. Setting UserId fills in Username, UserType and NameAcc from the shared usersDictionary
' and marks that entry as Connected, unless finalizingSystem is set. Setting LoginTime recomputes
' the display string in FormattedLoginDateTime. Setting DeviceType splits the incoming text into a
' device type and a MAC address. Each setter acts only when the new value differs from the stored
' one.
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class LiveUser
    Implements INotifyPropertyChanged, IDisposable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    '''<remarks>Do not call this method directly!!!</remarks>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' Any exception thrown while raising the event is swallowed, so a failing subscriber never
        ' makes a property setter fail.
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
            'application is closing
        End Try
    End Sub

    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(ByVal value As Long)
            ' Assigning the same id again does nothing, so the lookup and the Connected marking
            ' run only when the id changes.
            If value <> _userId Then
                _userId = value

                ' While finalizingSystem is set, the new id is still stored, but no lookup happens
                ' and no notification is raised.
                If Not finalizingSystem Then
                    ' If the id is not in usersDictionary, only the id changes, and Username,
                    ' UserType and NameAcc keep their earlier values.
                    If usersDictionary.ContainsKey(_userId) Then
                        Me.Username = usersDictionary(_userId).GetUsername()
                        Me.UserType = usersDictionary(_userId).UserTypeId
                        usersDictionary(_userId).Connected = True
                        Me.NameAcc = GetUserNodeName(_userId, False, True)
                    End If

                    NotifyPropertyChanged("UserId")
                End If
            End If
        End Set
    End Property
    Private _userId As Long

    <JsonProperty("loginTime")>
    Public Property LoginTime As Date
        Get
            Return _loginTime
        End Get
        Set(ByVal value As Date)
            If value <> _loginTime Then
                _loginTime = value
                ' No notification is raised for LoginTime itself. Listeners see the change through
                ' FormattedLoginDateTime, whose setter raises the event when the formatted text
                ' differs.
                Me.FormattedLoginDateTime = mGeneral.FormatSystemDateTime(_loginTime,
                                                                          General.DateTimeFormat_Enum.DateTime,
                                                                          General.Format_Enum.FromServer,
                                                                          True,
                                                                          False,
                                                                          True)
            End If
        End Set
    End Property
    Private _loginTime As Date

    <JsonProperty("ipAddress")>
    Public Property IpAddress As String
        Get
            Return _ipAddress
        End Get
        Set(ByVal value As String)
            If value <> _ipAddress Then
                _ipAddress = value
                NotifyPropertyChanged("IpAddress")
            End If
        End Set
    End Property
    Private _ipAddress As String

    Public ReadOnly Property MACAddress As String
        Get
            Return _MacAddress
        End Get
    End Property
    ''' <summary>
    ''' MACAddress has no setter. It changes only when DeviceType receives a value that contains
    ''' "@".
    ''' </summary>
    Private _MacAddress As String = "N/A"

    <JsonProperty("deviceType")>
    Public Property DeviceType As String
        Get
            Return _deviceType
        End Get
        Set(ByVal value As String)
            ' For example, "Android@00:1A:2B" gives a DeviceType of "Android" and a MACAddress of
            ' "00:1A:2B". A value with no "@" yields one part, so only DeviceType can change.
            Dim temp As String() = Split(value, "@")
            If temp.Length > 0 Then
                If temp(0) <> _deviceType Then
                    _deviceType = temp(0)
                    NotifyPropertyChanged("DeviceType")
                End If

                ' Only the first two parts are used. For "a@b@c", the MAC address becomes "b" and
                ' "c" is dropped.
                If temp.Length > 1 Then
                    If temp(1) <> _MacAddress Then
                        _MacAddress = temp(1)
                        NotifyPropertyChanged("MACAddress")
                    End If
                End If
            End If
        End Set
    End Property
    Private _deviceType As String = "N/A"

    <JsonProperty("redisKey")>
    Public Property RedisKey As String

    Public Property Username As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            ' With VB's string <> operator, Nothing and "" compare equal, so switching between
            ' them raises no notification.
            If value <> _username Then
                _username = value
                NotifyPropertyChanged("Username")
            End If
        End Set
    End Property
    Private _username As String

    Public Property UserType As General.UsersTypes_Enum
        Get
            Return _userType
        End Get
        Set(ByVal value As General.UsersTypes_Enum)
            If value <> _userType Then
                _userType = value
                NotifyPropertyChanged("UserType")
            End If
        End Set
    End Property
    Private _userType As General.UsersTypes_Enum

    Public Property NameAcc As String
        Get
            Return _nameAcc
        End Get
        Set(ByVal value As String)
            If value <> _nameAcc Then
                _nameAcc = value
                NotifyPropertyChanged("NameAcc")
            End If
        End Set
    End Property
    Private _nameAcc As String

    Public Property FormattedLoginDateTime As String
        Get
            Return _formattedLoginTime
        End Get
        Set(value As String)
            If value <> _formattedLoginTime Then
                _formattedLoginTime = value
                NotifyPropertyChanged("FormattedLoginDateTime")
            End If
        End Set
    End Property
    Private _formattedLoginTime As String

    Private _disposed As Boolean

    Protected Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls exit at once, because the flag is already set after the first call.
        If _disposed Then Exit Sub

        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
