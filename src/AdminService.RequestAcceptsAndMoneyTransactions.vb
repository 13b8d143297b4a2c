' Each method wraps one call to the REST backend rooted at the shared _url field. It appends a
' fixed path, with any ids or query parameters, sends the request through RestClient, and converts
' the reply with the generic Get into a Row or MultiRows wrapper. Request bodies are the model
' objects serialized to JSON by Json.NET. The method name is passed to RestClient as a label
' through NameOf. Any exception is caught, logged as an error through AddLog and turned into a
' Nothing result, so callers must check for Nothing instead of catching exceptions.
Imports CyteTro.RestClient
Imports System.Threading.Tasks
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

#Region "Admin"
    ''' <summary>
    ''' The PUT carries no body (Nothing); the user id in the path is the whole request, and the
    ''' reply is read as a single Row of Dummy.
    ''' </summary>
    Public Async Function OverrideDealerGenericPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideDealerGenericPolicyAsync
        Try
            Dim url = String.Concat(_url, $"/dealer/generic/policy/override/{userId}")
            Dim response = Await RestClient.Put(url, Nothing, False, NameOf(OverrideDealerGenericPolicyAsync))
            Return response.[Get](Of Row(Of Dummy))()

        Catch ex As Exception
            ' Returning Nothing after logging means a failed request and an empty reply both reach
            ' the caller as Nothing.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' All ids share one path segment, joined with commas: the list {5, 12} gives
    ''' "/report/login/history/5,12", and an empty list leaves the path ending in a slash.
    ''' </summary>
    Public Async Function GetLoginHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, ip As String, withDemo As Boolean) As Task(Of MultiRows(Of LoginHistoryReportItem)) Implements IAdminService.GetLoginHistoryReportAsync
        Try
            ' Both dates go through mGeneral.FormatSystemDateTime with the ToServer format, so the
            ' backend receives them in its own date-time form rather than the local culture's.
            Dim url = String.Concat(_url,
                                    $"/report/login/history/{String.Join(",", userId)}",
                                    GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer),
                                                          "toDate", mGeneral.FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer),
                                                          "withDemo", withDemo,
                                                          "ipAddress", IIf(ip = "", Nothing, ip)))
            ' This is the only GET in the file; all its inputs travel in the path and query
            ' string, with no body.
            Dim response = Await RestClient.Get(url, False, NameOf(GetLoginHistoryReportAsync))
            Return response.[Get](Of MultiRows(Of LoginHistoryReportItem))()

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function NewMoneyTransactionAsync(model As NewMoneyTransactionModel) As Task(Of MultiRows(Of NewMoneyTransactionResult)) Implements IAdminService.NewMoneyTransactionAsync
        Try
            Dim url = String.Concat(_url, $"/money/transaction")
            ' The whole model is serialized to JSON and posted as the body; the reply is read as a
            ' list of results rather than a single row.
            Dim response = Await RestClient.Post(url, JsonConvert.SerializeObject(model), False, NameOf(NewMoneyTransactionAsync))
            Dim content = response.[Get](Of MultiRows(Of NewMoneyTransactionResult))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A POST to "/cashDelivery" carries the accept-or-reject decision, while the same model type
    ''' goes by PUT to "/cashDelivery/accept" in AcceptAndWitdhdrawCashRequestAsync.
    ''' </summary>
    Public Async Function AcceptRejectCashRequestAsync(model As AcceptRejectCashRequestModel) As Task(Of MultiRows(Of CashRequestResult)) Implements IAdminService.AcceptRejectCashRequestAsync
        Try
            Dim url = String.Concat(_url, $"/cashDelivery")
            Dim response = Await RestClient.Post(url, JsonConvert.SerializeObject(model), False, NameOf(AcceptRejectCashRequestAsync))
            Dim content = response.[Get](Of MultiRows(Of CashRequestResult))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This method takes the same AcceptRejectCashRequestModel and returns the same
    ''' CashRequestResult rows as AcceptRejectCashRequestAsync; only the verb and path differ.
    ''' </summary>
    Public Async Function AcceptAndWitdhdrawCashRequestAsync(model As AcceptRejectCashRequestModel) As Task(Of MultiRows(Of CashRequestResult)) Implements IAdminService.AcceptAndWitdhdrawCashRequestAsync
        Try
            Dim url = String.Concat(_url, $"/cashDelivery/accept")
            Dim response = Await RestClient.Put(url, JsonConvert.SerializeObject(model), False, NameOf(AcceptAndWitdhdrawCashRequestAsync))
            Dim content = response.[Get](Of MultiRows(Of CashRequestResult))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The full accept sends a PUT to "/creditLoan/accept"; PartialAcceptCreditLoanAsync uses the
    ''' "/partially" sub-path with its own model type, and both read CreditLoanResult rows.
    ''' </summary>
    Public Async Function AcceptCreditLoanAsync(model As AcceptCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.AcceptCreditLoanAsync
        Try
            Dim url = String.Concat(_url, $"/creditLoan/accept")
            Dim response = Await RestClient.Put(url, JsonConvert.SerializeObject(model), False, NameOf(AcceptCreditLoanAsync))
            Dim content = response.[Get](Of MultiRows(Of CreditLoanResult))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The pending-position decision goes to "handlePendingOrders" by PUT, and the reply rows are
    ''' read as AcceptPendingPositionForm.
    ''' </summary>
    Public Async Function AcceptPendingPositionAsync(model As AcceptPendingPositionModel) As Task(Of MultiRows(Of AcceptPendingPositionForm)) Implements IAdminService.AcceptPendingPositionAsync
        Try
            Dim url = String.Concat(_url, $"/pendingPositions/handlePendingOrders")
            Dim response = Await RestClient.Put(url, JsonConvert.SerializeObject(model), False, NameOf(AcceptPendingPositionAsync))
            Dim content = response.[Get](Of MultiRows(Of AcceptPendingPositionForm))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This is a PUT to "/creditLoan/accept/partially" with a PartialAcceptCreditLoanModel body, so
    ''' the server gets a different payload than for a full accept.
    ''' </summary>
    Public Async Function PartialAcceptCreditLoanAsync(model As PartialAcceptCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult)) Implements IAdminService.PartialAcceptCreditLoanAsync
        Try
            Dim url = String.Concat(_url, $"/creditLoan/accept/partially")
            Dim response = Await RestClient.Put(url, JsonConvert.SerializeObject(model), False, NameOf(PartialAcceptCreditLoanAsync))
            Dim content = response.[Get](Of MultiRows(Of CreditLoanResult))()
            url = Nothing
            Return content

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region


End Class
