' Wraps the account endpoints under the base URL plus "/login/api/v1". Each async method builds an
' endpoint path from _url, sends the model as a JSON body (or no body) through the inherited
' RestClient, and reads the response as a Row wrapper. Any exception is logged through AddLog and
' turns into a Nothing result, so callers must check for Nothing instead of catching. UpdateToken
' hands a token to the same RestClient that every request method uses.
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports CyteTro.RestClient

Public Class LoginService
    Inherits BaseService
    Implements ILoginService
    Implements IDisposable
    Private _url As String
    Private _disposed As Boolean
    Public Sub New(baseUrl As String)
        MyBase.New(baseUrl)
        ' Every endpoint below appends to this prefix; for a base of "X" it becomes
        ' "X/login/api/v1".
        _url = BaseUrl & "/login/api/v1"
    End Sub

    Public Overrides Sub Dispose() Implements IDisposable.Dispose, ILoginService.Dispose
        Dispose(True)
        ' Dispose(True) has already done the cleanup, so the finalizer is not needed.
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The _disposed flag makes repeated Dispose calls do nothing, so the base Dispose runs
        ' only once.
        If Not _disposed Then
            If disposing Then
                _url = Nothing
            End If

            _disposed = True
            MyBase.Dispose(disposing)
        End If
    End Sub

    Public Sub UpdateToken(value As String) Implements ILoginService.UpdateToken
        ' This changes state on the shared RestClient, so it affects every later request made by
        ' this service.
        RestClient.UpdateToken(value)
    End Sub


    Public Async Function LoginAsync(ByVal model As LoginModel) As Task(Of Row(Of LoginResult)) Implements ILoginService.LoginAsync
        Try
            Dim url = $"{_url}/login"

            ' The whole model is serialized with Json.NET and posted as the request body.
            Dim request = Await RestClient.Post(url, JsonConvert.SerializeObject(model), False, $"{NameOf(LoginAsync)}")
            Return request.Get(Of Row(Of LoginResult))()
        Catch ex As Exception
            ' Only the message and exception are logged; the caller sees Nothing whether the
            ' request, the serialization or the response parsing failed.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function VerifyOTPAsync(ByVal model As LoginModel, code As String) As Task(Of Row(Of LoginResult)) Implements ILoginService.VerifyOTPAsync
        Try
            ' The OTP code is sent in the query string built by GetQueryParameters, while the
            ' login model is sent in the body.
            Dim url = $"{_url}/verifyOTP{GetQueryParameters("code", code)}"

            Dim request = Await RestClient.Post(url, JsonConvert.SerializeObject(model), False, $"{NameOf(VerifyOTPAsync)}")
            Return request.Get(Of Row(Of LoginResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function LogoutAsync() As Task(Of Row(Of Dummy)) Implements ILoginService.LogoutAsync
        Try
            Dim url = $"{_url}/logout"

            ' Logout sends a DELETE with no body.
            Dim request = Await RestClient.Delete(url, Nothing, False, $"{NameOf(LogoutAsync)}")
            Return request.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function VerifyAccountAsync(model As VerifyAccountModel) As Task(Of Row(Of Dummy)) Implements ILoginService.VerifyAccountAsync
        Try
            Dim url = $"{_url}/verify/email"

            Dim request = Await RestClient.Put(url, JsonConvert.SerializeObject(model), False, $"{NameOf(VerifyAccountAsync)}")
            url = Nothing
            Return request.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function SignUpAsync(ByVal model As SignUpModel) As Task(Of Row(Of Dummy)) Implements ILoginService.SignUpAsync
        Try
            Dim url = $"{_url}/signup"

            Dim request = Await RestClient.Post(url, JsonConvert.SerializeObject(model), False, $"{NameOf(SignUpAsync)}")
            Return request.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function ResendVerificationTokenAsync(email As String) As Task(Of Row(Of Dummy)) Implements ILoginService.ResendVerificationTokenAsync
        Try
            ' Escaping keeps the email as a single path segment; for example "a b@x" becomes
            ' "a%20b%40x".
            Dim url = $"{_url}/resend/verify/email/{Uri.EscapeDataString(email)}"

            Dim request = Await RestClient.Put(url, Nothing, False, $"{NameOf(ResendVerificationTokenAsync)}")
            Return request.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

End Class
