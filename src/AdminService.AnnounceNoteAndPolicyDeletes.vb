' Sends admin announce notes and deletes client and dealer policies, currencies, amount units and
' money transactions through the shared RestClient, against routes built on _url. Each method
' builds its route, may serialize a model to JSON as the request body, awaits the client call and
' reads the response as a typed Row or MultiRows result. Every method catches any exception, logs
' it through AddLog with the error log type and returns Nothing. Callers therefore get Nothing on
' failure instead of an exception.
Imports System.Linq.Expressions
Imports System.Net.Http
Imports CyteTro.CommonClient.Clients
Imports CyteTro.CommonClient.Clients.Generic
Imports CyteTro.IPC.Generic
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

    ''' <summary>
    ''' Posts the serialized model to /announceNote and reads the response as a MultiRows of
    ''' UserIdMessageResult.
    ''' </summary>
    Public Async Function SendAnnounceNoteAsync(model As SendAnnounceNoteModel) As Task(Of MultiRows(Of UserIdMessageResult)) Implements IAdminService.SendAnnounceNoteAsync

        Try
            Dim _response = Await RestClient.Post(_url &
                                               "/announceNote",
                                               JsonConvert.SerializeObject(model),
                                               False,
                                               "SendAnnounceNoteAsync")

            Return _response.Get(Of MultiRows(Of UserIdMessageResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            ' Nothing here covers both request and response-reading failures, since both happen
            ' inside the same Try.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Client and dealer generic policy deletes share one route; only the last segment differs,
    ''' holding the integer value of the user type. For example, policyID 42 gives
    ''' "/client/generic/policy/42/" followed by CInt(General.UsersTypes_Enum.Client).
    ''' </summary>
    Public Async Function DeleteClientGenericPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteClientGenericPolicyAsync
        Try

            Dim _response = Await RestClient.Delete(_url & String.Format("/client/generic/policy/{0}/{1}", policyID, CInt(General.UsersTypes_Enum.Client)), Nothing, False, "DeleteClientGenericPolicyAsync")
            Return _response.Get(Of Row(Of Dummy))()

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the id-based deletes, this one sends its model as a JSON body on the DELETE request
    ''' rather than in the path.
    ''' </summary>
    Public Async Function DeleteCurrenciesAsync(model As DeleteCurrenciesModel) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteCurrenciesAsync
        Try
            Dim _response = Await RestClient.Delete(_url &
                                              "/currency",
                                              JsonConvert.SerializeObject(model),
                                              False,
                                              "DeleteCurrenciesAsync")

            Return _response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same route as DeleteClientGenericPolicyAsync, with the Dealer user type value as the last
    ''' segment.
    ''' </summary>
    Public Async Function DeleteDealerGenericPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteDealerGenericPolicyAsync
        Try

            Dim _response = Await RestClient.Delete(_url & String.Format("/client/generic/policy/{0}/{1}", PolicyID, CInt(General.UsersTypes_Enum.Dealer)), Nothing, False, "DeleteDealerGenericPolicyAsync")
            Return _response.Get(Of Row(Of Dummy))()

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteAmountUnitAsync(unitId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteAmountUnitAsync
        Try
            Dim _response = Await RestClient.Delete(_url & String.Format("/amountUnit/{0}", unitId), Nothing, False, "DeleteAmountUnitAsync")
            Return _response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteMoneyTransactionAsync(trxIds As List(Of Long)) As Task(Of MultiRows(Of DeleteMoneyTransactionResult)) Implements IAdminService.DeleteMoneyTransactionAsync
        Try
            ' The ids are joined into one comma-separated query value, so {5, 9, 12} becomes
            ' "5,9,12". An empty list gives an empty value. A Nothing list makes String.Join
            ' throw, which the Catch logs before returning Nothing.
            Dim _response = Await RestClient.Delete(_url & "/money/transaction" &
                                                    GetQueryParameters("trxIds", String.Join(",", trxIds)), Nothing, False, "DeleteMoneyTransactionAsync")
            Return _response.Get(Of MultiRows(Of DeleteMoneyTransactionResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Currency policy deletes follow the generic policy pattern on /client/currency/policy and
    ''' differ only by the user type segment.
    ''' </summary>
    Public Async Function DeleteDealerCurrenciesPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteDealerCurrenciesPolicyAsync
        Try
            Dim _response = Await RestClient.Delete(_url & String.Format("/client/currency/policy/{0}/{1}", policyID, CInt(General.UsersTypes_Enum.Dealer)), Nothing, False, "DeleteDealerCurrenciesPolicyAsync")
            Return _response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteClientCurrenciesPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteClientCurrenciesPolicyAsync
        Try
            Dim _response = Await RestClient.Delete(_url & String.Format("/client/currency/policy/{0}/{1}", policyID, CInt(General.UsersTypes_Enum.Client)), Nothing, False, "DeleteClientCurrenciesPolicyAsync")
            Return _response.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

End Class
