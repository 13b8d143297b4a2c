' Wraps a set of administrative REST endpoints as asynchronous AdminService members: two report
' queries for open and closed positions, and several policy-override commands keyed by a user id.
' Every method follows the same path: it appends an endpoint path to the shared base address _url,
' sends the request through RestClient, and converts the raw response with resp.Get into the typed
' result. Any exception along that path is logged at error level and turned into a Nothing result.
' Callers therefore can't tell a failed call from an empty one except through the log, and must
' check every result for Nothing.
Imports CyteTro.ApiModels
Imports CyteTro.OrdersApi
Imports CyteTro.Cache
Imports CyteTro.ApiModels.Accounts
Imports CyteTro.ApiModels.Instruments
Imports CyteTro.ApiModels.Orders
Imports Newtonsoft.Json
Imports ArkApi

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

#Region "Methods"

#Region "Open Positions"
    ''' <summary>
    ''' Builds the open-position report URL by comma-joining the user ids into one path segment, so
    ''' a list holding 5 and 9 becomes .../open/positions/5,9. An empty list leaves that segment
    ''' blank, and a Nothing list makes String.Join throw, which the Catch turns into a logged
    ''' Nothing.
    ''' </summary>
    Public Async Function GetOpenMarketHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of OpenMarketHistoryReportItem)) Implements IAdminService.GetOpenMarketHistoryReportAsync
        Try
            ' GetQueryParameters receives alternating name and value arguments, so any added
            ' parameter must keep its name directly before its value. Both dates go through the
            ' same server-bound FormatSystemDateTime call, so the two range boundaries share one
            ' format.
            Dim url As String = String.Concat(_url, $"/report/pending/open/positions/{String.Join(",", userId)}", GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                                                                                              "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                                                                                              "withDemo", withDemo))
            Dim resp As RawApiResponse = Await RestClient.Get(url, False, NameOf(GetOpenMarketHistoryReportAsync))
            Return resp.Get(Of MultiRows(Of OpenMarketHistoryReportItem))()
        Catch ex As Exception
            ' Only the exception and its message are logged, not the request URL, and the caller
            ' sees the failure only as Nothing.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Closed Positions"
    ''' <summary>
    ''' Built the same way as the open-position report and differing only in the closed path segment
    ''' and the result item type, so changes to date or query handling should be made in both
    ''' methods.
    ''' </summary>
    Public Async Function GetCloseMarketHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of CloseMarketHistoryReportItem)) Implements IAdminService.GetCloseMarketHistoryReportAsync
        Try
            Dim url As String = String.Concat(_url, $"/report/pending/closed/positions/{String.Join(",", userId)}", GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                                                                                              "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                                                                                              "withDemo", withDemo))

            Dim resp As RawApiResponse = Await RestClient.Get(url, False, NameOf(GetCloseMarketHistoryReportAsync))
            Return resp.Get(Of MultiRows(Of CloseMarketHistoryReportItem))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Override Policies"

    ''' <summary>
    ''' Each override method sends a PUT with no body and carries the target user only in the path.
    ''' It reads the reply as Row(Of Dummy), and a non-Nothing row is the only sign of success.
    ''' </summary>
    Public Async Function OverrideClientCurrenciesPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideClientCurrenciesPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/client/currency/policy/override/{userId}")
            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideClientCurrenciesPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#Region "RoboDealerPolicy"

    ''' <summary>
    ''' The user id is formatted straight into the path without any check, so zero or negative ids
    ''' are sent as given.
    ''' </summary>
    Public Async Function OverrideRoboDealerPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideRoboDealerPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/roboDealerPolicy/override/{userId}")

            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideRoboDealerPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' The request goes to the accountMirroringPolicy path, although the method is named for the
    ''' account copier policy.
    ''' </summary>
    Public Async Function OverrideAccountCopierPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideAccountCopierPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/accountMirroringPolicy/override/{userId}")

            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideAccountCopierPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function OverrideAgentCommissionPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideAgentCommissionPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/agentCommissionPolicy/override/{userId}")
            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideAgentCommissionPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Dealer counterpart of the client currency override, with the same empty-body PUT and the
    ''' same Nothing-on-failure behavior.
    ''' </summary>
    Public Async Function OverrideDealerCurrenciesPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideDealerCurrenciesPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/dealer/currency/policy/override/{userId}")
            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideDealerCurrenciesPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Like the other overrides, this handles one user per call, so overriding several policies for
    ''' one user takes one awaited call each.
    ''' </summary>
    Public Async Function OverrideClientGenericPolicyAsync(userId As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.OverrideClientGenericPolicyAsync
        Try
            Dim url As String = String.Concat(_url, $"/client/generic/policy/override/{userId}")
            Dim resp As RawApiResponse = Await RestClient.Put(url, Nothing, False, NameOf(OverrideClientGenericPolicyAsync))
            Return resp.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

#End Region

End Class
