' Wraps the admin REST endpoints under the service's base URL. Each call appends a resource path
' to _url, serializes any model to JSON with Newtonsoft, and sends it through the inherited
' RestClient. It then converts the response into a Row or MultiRows result of the requested type.
' Every endpoint method catches its own exceptions, logs them through mGeneral, and returns
' Nothing, so failures reach callers only as a null result.
Imports System.Net.Http
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable
    ''' <summary>
    ''' Holds the constructor's base URL plus "/admin/api/v1". For base B, CreateCurrencyAsync posts
    ''' to B/admin/api/v1/currency.
    ''' </summary>
    Private _url As String

    ''' <summary>
    ''' Guards the Dispose(Boolean) body so cleanup and the base Dispose run at most once.
    ''' </summary>
    Private _disposed As Boolean
    Sub New(baseUrl As String)
        MyBase.New(baseUrl)
        _url = BaseUrl & "/admin/api/v1"
    End Sub

#Region "Implement new standards - 12/22/2023"
    ''' <summary>
    ''' One method satisfies both IDisposable and IAdminService disposal. Finalization is suppressed
    ''' after cleanup because nothing is left for a finalizer to do.
    ''' </summary>
    Public Overrides Sub Dispose() Implements IDisposable.Dispose, IAdminService.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Clears _url only when called with disposing True. The flag and the base Dispose call run on
    ''' the first call either way.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                _url = Nothing
            End If

            _disposed = True
            ' The base class is disposed inside the guard, so repeated Dispose calls never reach
            ' it a second time.
            MyBase.Dispose(disposing)
        End If
    End Sub
#End Region

    Public Sub UpdateToken(value As String) Implements IAdminService.UpdateToken
        ' Changes the token on the shared RestClient, so every later request from this service
        ' uses the new value.
        RestClient.UpdateToken(value)
    End Sub

    Public Async Function HeartbeatAsync() As Task(Of MultiRows(Of Dummy)) Implements IAdminService.HeartbeatAsync
        Try
            ' Serves as a liveness check by reading the currencyType list. Rows are typed as
            ' Dummy, so the content is not used.
            Dim res = Await RestClient.Get(_url & "/currencyType", False, "HeartbeatAsync")
            Return res.Get(Of MultiRows(Of Dummy))()
        Catch ex As Exception
            ' Logs the exception and returns Nothing instead of rethrowing. Callers must test the
            ' result for Nothing to detect failure.
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateClientGenericPolicyAsync(model As ClientGenericPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.CreateClientGenericPolicyAsync
        Try
            Dim url = _url & "/client/generic/policy"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Post(url, json, False, "CreateClientGenericPolicyAsync")
            ' Clearing the local URL has no effect on the request or the returned value.
            url = Nothing
            Return res.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateCurrencyAsync(model As CreateCurrencyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.CreateCurrencyAsync
        Try
            Dim url = _url & "/currency"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Post(url, json, False, "CreateCurrencyAsync")
            Return res.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateDealerGenericPolicyAsync(model As DealerGenericPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.CreateDealerGenericPolicyAsync
        Try
            Dim url = _url & "/dealer/generic/policy"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Post(url, json, False, "CreateDealerGenericPolicyAsync")
            Return res.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function CreateUserAsync(model As CreateUpdateUserModel) As Task(Of Row(Of CreateUserResult)) Implements IAdminService.CreateUserAsync
        Try
            Dim url = _url & "/user"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Post(url, json, False, "CreateUserAsync")
            Return res.Get(Of Row(Of CreateUserResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateUserAsync(UserID As Long, model As CreateUpdateUserModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateUserAsync
        Try
            ' The ID is placed in the path, so UserID 42 produces _url & "/user/42".
            Dim url = _url & $"/user/{UserID}"
            Dim json = JsonConvert.SerializeObject(model)
            ' Update calls pass True as the third RestClient argument, whereas the create calls
            ' pass False.
            Dim res = Await RestClient.Put(url, json, True, "UpdateUserAsync")
            Return res.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Batch update whose response holds one UserIdMessageResult row per entry.
    ''' </summary>
    Public Async Function UpdateUsersAsync(model As UpdateUsersModel) As Task(Of MultiRows(Of UserIdMessageResult)) Implements IAdminService.UpdateUsersAsync
        Try
            Dim url = _url & "/user/updateUsers"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Put(url, json, True, "UpdateUsersAsync")
            Return res.Get(Of MultiRows(Of UserIdMessageResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the same create pattern: POST the serialized model and read back a Dummy row.
    ''' </summary>
    Public Async Function CreateAmountUnitAsync(model As AmountUnitModel) As Task(Of Row(Of Dummy)) Implements IAdminService.CreateAmountUnitAsync
        Try
            Dim url = _url & "/amountUnit"
            Dim json = JsonConvert.SerializeObject(model)
            Dim res = Await RestClient.Post(url, json, False, "CreateAmountUnitAsync")
            Return res.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
End Class
