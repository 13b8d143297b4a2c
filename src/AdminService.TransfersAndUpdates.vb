' Sends administrative transfer, update and copy requests to REST routes under the base address in
' _url. Each method builds a route, serializes its model to JSON with Newtonsoft (the currency
' copy sends no body), awaits a RestClient PUT or POST, and reads the reply through Get(Of Row(Of
' Dummy)). Every method catches any exception, logs it at error level through AddLog and returns
' Nothing. Callers therefore see failure only as a Nothing result, never as a thrown exception.
' The methods share no state beyond _url and need no call order.
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

    Public Async Function TransferAgentPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferAgentPolicyAsync
        Try
            Dim uri = $"{_url}/agentCommissionPolicy/transfer"

            ' The last argument is the calling method's own name as a string, and each method
            ' passes its own. Keep it in step if a method is renamed.
            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "TransferAgentPolicyAsync")

            ' Errors raised while reading the reply are caught by the same handler as transport
            ' errors.
            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            ' Callers must test for Nothing before using the row, because a failed request yields
            ' Nothing here.
            Return Nothing
        End Try
    End Function

    Public Async Function TransferDealerCurrencyPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferDealerCurrencyPolicyAsync
        Try
            Dim uri = $"{_url}/dealer/currency/policy/transfer"

            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "TransferDealerCurrencyPolicyAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function TransferUserAsync(model As TransferUserModel) As Task(Of Row(Of Dummy)) Implements IAdminService.TransferUserAsync
        Try
            ' Unlike the two policy transfers, this route has no transfer segment. It is a PUT of
            ' the serialized model to the plain user route.
            Dim uri = $"{_url}/user"

            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "TransferUserAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function UpdateClientGenericPolicyAsync(model As ClientGenericPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateClientGenericPolicyAsync
        Try
            Dim uri = $"{_url}/client/generic/policy"

            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "UpdateClientGenericPolicyAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function CopyCurrencyAsync(currenciesID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.CopyCurrencyAsync
        Try
            ' The id goes only into the path, so an id of 42 gives {_url}/currency/copy/42.
            Dim uri = $"{_url}/currency/copy/{currenciesID}"

            ' A Nothing body is passed because the path alone identifies the currency to copy.
            Dim response = Await RestClient.Post(uri, Nothing, False, "CopyCurrencyAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function UpdateCurrencyAsync(model As UpdateCurrencyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateCurrencyAsync
        Try
            Dim uri = $"{_url}/currency"

            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "UpdateCurrencyAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function UpdateDealerGenericPolicyAsync(model As DealerGenericPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateDealerGenericPolicyAsync
        Try
            Dim uri = $"{_url}/dealer/generic/policy"

            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), False, "UpdateDealerGenericPolicyAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

    Public Async Function UpdateAmountUnitAsync(UnitId As Long, model As AmountUnitModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateAmountUnitAsync
        Try
            ' UnitId picks the resource in the path, while the model carries the new values in the
            ' body.
            Dim uri = $"{_url}/amountUnit/{UnitId}"

            ' This is the only method here that passes True as the third argument; every other
            ' call passes False.
            Dim response = Await RestClient.Put(uri, JsonConvert.SerializeObject(model), True, "UpdateAmountUnitAsync")

            Return response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)

            Return Nothing
        End Try
    End Function

End Class
