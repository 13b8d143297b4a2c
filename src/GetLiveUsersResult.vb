Imports Newtonsoft.Json

''' <summary>
''' One live user session. The IP address, login time, device type and redis key are kept as text
''' exactly as received, with no parsing or validation, and an absent one is Nothing. UserId reads
''' as 0 when absent, which matches no real user only if 0 is never issued.
''' </summary>
Public Class GetLiveUsersResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An ip address.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("ipAddress")>
    Public Property IpAddress() As String
    ''' <summary>
    ''' A login time.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("loginTime")>
    Public Property LoginTime() As String
    ''' <summary>
    ''' A device type.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("deviceType")>
    Public Property DeviceType() As String
    ''' <summary>
    ''' A redis key.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("redisKey")>
    Public Property RedisKey() As String
    ''' <summary>
    ''' An identifier of user.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("userId")>
    Public Property UserId() As Long

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
