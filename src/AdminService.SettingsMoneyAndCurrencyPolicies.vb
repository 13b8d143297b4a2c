' Sends admin changes to a remote REST service: station settings, mail read flags, money
' transactions and transfers, user profiles, and dealer and client currency policies. Every method
' here follows one pattern: build a path under _url, serialize the model to JSON with Newtonsoft,
' await RestClient.Put or Post, and read the reply as a Row of the expected type. No state is
' shared between calls apart from _url and RestClient. On any exception a method logs it through
' AddLog and returns Nothing, so callers must check for Nothing.
Option Explicit On
Imports System.Net.Http
Imports Newtonsoft.Json.JsonConvert
Partial Public Class AdminService : Inherits BaseService : Implements IAdminService, IDisposable

    Public Async Function UpdateSpacestationSettingsAsync(model As UpdateSpacestationSettingsModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateSpacestationSettingsAsync
        Try
            Dim p = $"{_url}/publicSettings"
            ' The third argument is False here and in the policy calls, but True in the money and
            ' profile calls. The last argument is the method's own name as a string.
            Dim res = Await RestClient.Put(p, SerializeObject(model), False, "UpdateSpacestationSettingsAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            ' Any exception, whether from the request or from reading the reply, is logged and
            ' stops here. The caller gets Nothing instead of an exception.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateMailsReadAsync(model As UpdateMailsReadModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateMailsReadAsync
        Try
            Dim p = $"{_url}/email"
            Dim res = Await RestClient.Put(p, SerializeObject(model), False, "UpdateMailsReadAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateMoneyTransactionAsync(trxId As Long, model As MultiMoneyTransaction) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateMoneyTransactionAsync
        Try
            ' The transaction id goes into the path; for example, trxId 42 gives
            ' "{_url}/money/transaction/42".
            Dim p = $"{_url}/money/transaction/{trxId}"
            Dim res = Await RestClient.Put(p, SerializeObject(model), True, "UpdateMoneyTransactionAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function TransferMoneyAsync(model As TransferMoneyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferMoneyAsync
        Try
            Dim p = $"{_url}/money/transaction"
            ' Uses the same path as UpdateMoneyTransactionAsync but without an id segment, and it
            ' is also a PUT.
            Dim res = Await RestClient.Put(p, SerializeObject(model), True, "TransferMoneyAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateProfileAsync(model As UpdateUserProfileModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateProfileAsync
        Try
            Dim p = $"{_url}/user/profile"
            ' The flag is True, like the two money calls above.
            Dim res = Await RestClient.Put(p, SerializeObject(model), True, "UpdateProfileAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function CreateDealerCurrenciesPolicyAsync(model As CreateDealersCurrencyPolicyModel) As Task(Of Row(Of CreateDealersCurrencyPolicyResult)) Implements IAdminService.CreateDealerCurrenciesPolicyAsync
        Try
            Dim p = $"{_url}/dealer/currency/policy"
            ' Create and update share "{_url}/dealer/currency/policy", so only POST versus PUT
            ' sets them apart. Only the create call reads a typed result back.
            Dim res = Await RestClient.Post(p, SerializeObject(model), False, "CreateDealerCurrenciesPolicyAsync")
            Return res.Get(Of Row(Of CreateDealersCurrencyPolicyResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateDealerCurrenciesPolicyAsync(model As UpdateDealerCurrencyPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateDealerCurrenciesPolicyAsync
        Try
            Dim p = $"{_url}/dealer/currency/policy"
            ' This PUT goes to the same path as the POST above, and its reply is read as an empty
            ' Row(Of Dummy).
            Dim res = Await RestClient.Put(p, SerializeObject(model), False, "UpdateDealerCurrenciesPolicyAsync")
            Return res.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function CreateClientCurrenciesPolicyAsync(model As CreateClientCurrencyPolicyModel) As Task(Of Row(Of CreateClientCurrenciesPolicyResult)) Implements IAdminService.CreateClientCurrenciesPolicyAsync
        Try
            ' Mirrors the dealer create call under a "client" segment, with its own result type.
            Dim p = $"{_url}/client/currency/policy"
            Dim res = Await RestClient.Post(p, SerializeObject(model), False, "CreateClientCurrenciesPolicyAsync")
            Return res.Get(Of Row(Of CreateClientCurrenciesPolicyResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

End Class
