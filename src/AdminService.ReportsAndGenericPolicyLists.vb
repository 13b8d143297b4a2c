' Fetches admin reports, dealer and client generic policy lists and the currency list from a REST
' backend. Every method follows the same path: it builds a URL from the shared _url base plus path
' segments and query parameters from GetQueryParameters, awaits RestClient.Get with its own name
' as the last argument, and deserializes the RawApiResponse into a MultiRows of the item type. The
' four report methods put the user ids into the path as one comma-separated segment and format
' both dates through mGeneral.FormatSystemDateTime for the server. Any exception, including one
' raised while awaiting, is logged and turned into a Nothing result, so callers must check for
' Nothing rather than catch.
Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable

    Async Function GetMoneyTransactionsReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, WithDemo As Boolean) As Task(Of MultiRows(Of MoneyTransactionsReportItem)) Implements IAdminService.GetMoneyTransactionsReportAsync
        Try
            ' String.Join turns ids {3, 17} into the segment 3,17; an empty list gives an empty
            ' segment, so the query string follows transaction/ directly.
            Dim path As String = $"{_url}/report/money/transaction/{String.Join(",", userId)}{GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(FromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", mGeneral.FormatSystemDateTime(ToDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "withDemo", WithDemo)}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetMoneyTransactionsReportAsync")
            Return message.Get(Of MultiRows(Of MoneyTransactionsReportItem))()
        Catch ex As Exception
            ' Any exception from building the path, the request or deserialization is logged with
            ' its message and the exception object, and the caller gets Nothing instead of an
            ' error.
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetCashRequestsReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, status As String) As Task(Of MultiRows(Of CashRequestReportItem)) Implements IAdminService.GetCashRequestsReportAsync
        Try
            ' In VB, status = "" is also True when status is Nothing, so both an empty and a
            ' missing filter pass Nothing as the status value. IIf evaluates both branches and
            ' returns Object either way.
            Dim path As String = $"{_url}/report/cashRequest/report/{String.Join(",", userId)}{GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(FromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", mGeneral.FormatSystemDateTime(ToDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "status", IIf(status = "", Nothing, status))}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetCashRequestsReportAsync")
            Return message.Get(Of MultiRows(Of CashRequestReportItem))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetJournalReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, action As String, actionType As String, ip As String, withDemo As Boolean) As Task(Of MultiRows(Of JournalReportItem)) Implements IAdminService.GetJournalReportAsync
        Try
            ' The argument names differ from the query names: action goes out as
            ' journalActionType, actionType as apiNameId and ip as ipAddress. Each of the three
            ' turns Nothing when empty, in the same way as the status filter in the cash request
            ' report.
            Dim path As String = $"{_url}/report/journal/report/{String.Join(",", userId)}{GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(FromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", mGeneral.FormatSystemDateTime(ToDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "journalActionType", IIf(action = "", Nothing, action), "apiNameId", IIf(actionType = "", Nothing, actionType), "ipAddress", IIf(ip = "", Nothing, ip), "withDemo", withDemo)}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetJournalReportAsync")
            Return message.Get(Of MultiRows(Of JournalReportItem))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetCreditLoansReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, status As String) As Task(Of MultiRows(Of CreditLoanReportItem)) Implements IAdminService.GetCreditLoansReportAsync
        Try
            ' Same shape as the cash request report, but under creditLoan with no trailing report
            ' segment before the ids.
            Dim path As String = $"{_url}/report/creditLoan/{String.Join(",", userId)}{GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(FromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", mGeneral.FormatSystemDateTime(ToDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "status", IIf(status = "", Nothing, status))}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetCreditLoansReportAsync")
            Return message.Get(Of MultiRows(Of CreditLoanReportItem))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetClientGenericPoliciesAsync(withDetails As Boolean) As Task(Of MultiRows(Of ClientGenericPolicy)) Implements IAdminService.GetClientGenericPoliciesAsync
        Try
            ' The user type travels as the integer value of the enum in the path, and withDetails
            ' is sent under the singular query name withDetail.
            Dim path As String = $"{_url}/dealer/policy/{CInt(General.UsersTypes_Enum.Client)}{GetQueryParameters("withDetail", withDetails)}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetClientGenericPoliciesAsync")
            Return message.Get(Of MultiRows(Of ClientGenericPolicy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetCurrenciesAsync() As Task(Of MultiRows(Of Currency)) Implements IAdminService.GetCurrenciesAsync
        Try
            ' The only call here with no path segment or query parameters beyond the base URL.
            Dim path As String = $"{_url}/currency"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetCurrenciesAsync")
            Return message.Get(Of MultiRows(Of Currency))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
    Async Function GetDealerGenericPoliciesAsync(withDetails As Boolean) As Task(Of MultiRows(Of DealerGenericPolicy)) Implements IAdminService.GetDealerGenericPoliciesAsync
        Try
            ' Differs from the client version only in the Dealer enum value in the path and the
            ' item type deserialized.
            Dim path As String = $"{_url}/dealer/policy/{CInt(General.UsersTypes_Enum.Dealer)}{GetQueryParameters("withDetail", withDetails)}"
            Dim message As RawApiResponse = Await RestClient.Get(path, False, "GetDealerGenericPoliciesAsync")
            Return message.Get(Of MultiRows(Of DealerGenericPolicy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
End Class
