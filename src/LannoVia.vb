' Bundles five service clients built from one base URL with a separate HttpClient that has a
' five-minute timeout and is exposed read-only. UpdateToken passes one token to every service so
' they stay in step. Dispose cancels the client's in-flight requests, disposes the client and each
' service, and clears their references, so no member should be used afterwards. ExctractReflection
' turns a JSON string into a typed object.
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class LannoVia
    Implements IDisposable

#Region "properties Hidden"
    Private _HttpClient As HttpClient
#End Region
#Region "properties"

    Public Property LoginService As ILoginService
    Public Property TradingService As ITradingService
    Public Property AdminService As IAdminService
    Public Property ChartService As IChartService

    Public Property FSService As IFSService
#End Region
#Region "constructor"

    Public Sub New(baseUrl As String)
        LoginService = New LoginService(baseUrl)
        AdminService = New AdminService(baseUrl)
        TradingService = New TradingService(baseUrl)
        ChartService = New ChartService(baseUrl)
        FSService = New FSService(baseUrl)
        _HttpClient = New HttpClient() With {.Timeout = TimeSpan.FromMinutes(5)}
    End Sub

#End Region

#Region "method"

    ''' <summary>
    ''' Each service gets the same value; after Dispose the service properties are Nothing, so
    ''' calling this then throws a NullReferenceException.
    ''' </summary>
    Public Sub UpdateToken(value As String)
        LoginService.UpdateToken(value)
        AdminService.UpdateToken(value)
        TradingService.UpdateToken(value)
        ChartService.UpdateToken(value)
        FSService.UpdateToken(value)
    End Sub

    Public ReadOnly Property HttpClient As HttpClient
        Get
            Return _HttpClient
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Private Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' Cancelling first stops requests still running on the client before it is
                ' disposed; once the field is Nothing, later CancelPendingRequests calls do
                ' nothing.
                CancelPendingRequests()
                _HttpClient?.Dispose()
                _HttpClient = Nothing
                LoginService.Dispose()
                AdminService.Dispose()
                TradingService.Dispose()
                ChartService.Dispose()
                FSService.Dispose()
                LoginService = Nothing
                AdminService = Nothing
                TradingService = Nothing
                ChartService = Nothing
                FSService = Nothing
            End If
            ' Set only on the first pass, so repeated Dispose calls do nothing.
            _disposed = True
        End If
    End Sub

    Public Sub CancelPendingRequests()
        _HttpClient?.CancelPendingRequests()
    End Sub

    Public Function ExctractReflection(Of T As Class)(message As String) As T
        ExctractReflection = Nothing
        Try
            ' Returns Nothing for a null or empty message, or when deserialization throws; in that
            ' case the error is logged, not rethrown.
            If Not String.IsNullOrEmpty(message) Then _
                Return JsonConvert.DeserializeObject(Of T)(message, New JsonSerializerSettings() With {
                                                           .Formatting = Formatting.Indented})
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Function

#End Region
End Class
