' Wraps admin REST endpoints for sending mail, password recovery and moving currency or policies.
' Each method builds a URL from the shared _url base and, where it has a model, serializes it to
' JSON with Newtonsoft. It then awaits one RestClient call and converts the response with resp.Get
' into a Row(Of Dummy). Any exception is passed to AddLog as an error and turned into a Nothing
' result, so callers must test for Nothing rather than catch exceptions. The methods share only
' _url and inherited helpers, and need no call order.
Imports System.Net.Http
Imports log4net
Imports CyteTro.Enums
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService
    Implements IDisposable

#Region "Email"
    ''' <summary>
    ''' The whole model becomes the POST body; a Nothing model serializes to the JSON text "null"
    ''' rather than failing here.
    ''' </summary>
    Public Async Function SendMailAsync(model As SendMailModel) As Task(Of Row(Of Dummy)) Implements IAdminService.SendMailAsync
        Try
            Dim Url = $"{_url}/email"
            Dim json = JsonConvert.SerializeObject(model)

            Dim resp = Await RestClient.Post(Url, json, False, "SendMailAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            ' Logging and returning Nothing hides whether the request, the serialization or the
            ' response conversion failed.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function ForgotPasswordAsync(email As String) As Task(Of Row(Of Dummy)) Implements IAdminService.ForgotPasswordAsync
        Try
            ' The address goes into the query string through GetQueryParameters, so this GET
            ' request carries no body.
            Dim Url = $"{_url}/user/forgotPassword{GetQueryParameters("email", email)}"

            Dim resp = Await RestClient.Get(Url, False, "ForgotPasswordAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function ResetPasswordAsync(model As ResetPasswordModel) As Task(Of Row(Of Dummy)) Implements IAdminService.ResetPasswordAsync
        Try
            Dim Url = $"{_url}/user/resetPassword"
            Dim json = JsonConvert.SerializeObject(model)

            ' Reset sends its model with PUT, while the forgot-password step above uses GET.
            Dim resp = Await RestClient.Put(Url, json, False, "ResetPasswordAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteMailsAsync(mailsList As List(Of Long)) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteMailsAsync
        Try
            ' String.Join makes one comma-separated value, for example {12, 40, 7} becomes
            ' "12,40,7". An empty list gives an empty value. A Nothing list makes String.Join
            ' throw, which the Catch turns into a Nothing result.
            Dim Url = $"{_url}/email{GetQueryParameters("mailIds", String.Join(",", mailsList))}"

            ' The body is Nothing because the ids travel only in the query.
            Dim resp = Await RestClient.Delete(Url, Nothing, False, "DeleteMailsAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Transfer Assets"
    ''' <summary>
    ''' Currency transfer differs from the policy transfers below only in model type and endpoint
    ''' path.
    ''' </summary>
    Public Async Function TransferCurrencyAsync(model As TransferCurrencyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferCurrencyAsync
        Try
            Dim Url = $"{_url}/currency/transfer"
            Dim json = JsonConvert.SerializeObject(model)

            Dim resp = Await RestClient.Put(Url, json, False, "TransferCurrencyAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The three policy transfers share TransferPolicyModel and PUT, so one model instance can be
    ''' sent to any of their endpoints.
    ''' </summary>
    Public Async Function TransferClientCurrencyPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferClientCurrencyPolicyAsync
        Try
            Dim Url = $"{_url}/client/currency/policy/transfer"
            Dim json = JsonConvert.SerializeObject(model)

            Dim resp = Await RestClient.Put(Url, json, False, "TransferClientCurrencyPolicyAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function TransferRoboPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferRoboPolicyAsync
        Try
            Dim Url = $"{_url}/roboDealerPolicy/transfer"
            Dim json = JsonConvert.SerializeObject(model)

            Dim resp = Await RestClient.Put(Url, json, False, "TransferRoboPolicyAsync")

            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function TransferCopierPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferCopierPolicyAsync
        Try
            Dim Url = $"{_url}/accountMirroringPolicy/transfer"
            Dim json = JsonConvert.SerializeObject(model)

            Dim resp = Await RestClient.Put(Url, json, False, "TransferCopierPolicyAsync")

            ' The response is converted the same way as every other call, so Row(Of Dummy) carries
            ' only the outcome, not transferred data.
            Return resp.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region
End Class
