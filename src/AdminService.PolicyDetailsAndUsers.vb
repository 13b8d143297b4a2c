' Reads admin data (agent commission policy details, dealer or client generic policies, live
' users, a single user, the caller's profile, all users and a user's transaction logs) from the
' server's REST API. Each method appends a route to _url, awaits RestClient.Get with its own
' method name as the last argument, and turns the response into a Row or MultiRows wrapper through
' resp.Get. Every method catches any exception, logs its message through AddLog as an error and
' returns Nothing, so callers must test the result for Nothing rather than catch. The methods
' share only _url and RestClient and can be called in any order.
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Telerik.WinControls.Layouts
Imports Telerik.WinControls.UI
Imports System.Net.Http

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable

    Public Async Function GetAgentCommissionPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of AgentCommissionPolicyDetails)) Implements IAdminService.GetAgentCommissionPolicyDetailsAsync
        Try
            ' The id goes into the path, so policyId 42 requests _url followed by
            ' "/agentCommissionPolicy/42".
            Dim url As String = String.Concat(_url, String.Format("/agentCommissionPolicy/{0}", policyId))
            Dim resp = Await RestClient.Get(url, False, "GetAgentCommissionPolicyDetailsAsync")
            Return resp.[Get](Of MultiRows(Of AgentCommissionPolicyDetails))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' T alone picks the endpoint, so callers choose dealer or client policies through the type
    ''' argument.
    ''' </summary>
    Public Async Function GetGenericPolicyDetailsAsync(Of T As IDisposable)(policyId As Long) As Task(Of Row(Of T)) Implements IAdminService.GetGenericPolicyDetailsAsync
        Try
            Dim url As String = ""
            If GetType(T) Is GetType(DealerGenericPolicy) Then
                ' Both supported types use the same "/dealer/policy" route, and the integer value
                ' of the user-type enum in the first segment tells them apart.
                url = String.Concat(_url, String.Format("/dealer/policy/{0}/{1}", CInt(General.UsersTypes_Enum.Dealer), policyId))
            ElseIf GetType(T) Is GetType(ClientGenericPolicy) Then
                url = String.Concat(_url, String.Format("/dealer/policy/{0}/{1}", CInt(General.UsersTypes_Enum.Client), policyId))
            End If

            ' Any T other than DealerGenericPolicy or ClientGenericPolicy leaves url empty, so
            ' Nothing comes back with no request sent and no log entry.
            If url = "" Then
                Return Nothing
            End If

            Dim resp = Await RestClient.Get(url, False, "GetGenericPolicyDetailsAsync")
            ' The response is read as a single Row of the same T that chose the route.
            Return resp.[Get](Of Row(Of T))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    Public Async Function GetLiveUsersAsync() As Task(Of MultiRows(Of GetLiveUsersResult)) Implements IAdminService.GetLiveUsersAsync
        Try
            ' The route takes no parameters, so which users count as live is decided by the
            ' server.
            Dim url As String = String.Concat(_url, "/user/get/live/users")
            Dim resp = Await RestClient.Get(url, False, "GetLiveUsersAsync")
            Return resp.[Get](Of MultiRows(Of GetLiveUsersResult))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    Public Async Function GetUserByIDAsync(UserID As Long) As Task(Of Row(Of GetUserByIDResult)) Implements IAdminService.GetUserByIDAsync
        Try
            ' UserID 7 requests _url followed by "/user/7".
            Dim url As String = String.Concat(_url, String.Format("/user/{0}", UserID))
            Dim resp = Await RestClient.Get(url, False, "GetUserByIDAsync")
            Return resp.[Get](Of Row(Of GetUserByIDResult))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    Public Async Function GetProfileInfoAsync() As Task(Of Row(Of GetProfileInfoResult)) Implements IAdminService.GetProfileInfoAsync
        Try
            ' The route carries no user id, so the server decides whose profile it returns.
            Dim url As String = String.Concat(_url, "/user/profileInfo")
            Dim resp = Await RestClient.Get(url, False, "GetProfileInfoAsync")
            Return resp.[Get](Of Row(Of GetProfileInfoResult))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    Public Async Function GetUsersAsync() As Task(Of MultiRows(Of User)) Implements IAdminService.GetUsersAsync
        Try
            Dim url As String = String.Concat(_url, "/user")
            Dim resp = Await RestClient.Get(url, False, "GetUsersAsync")
            Return resp.[Get](Of MultiRows(Of User))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

    Public Async Function GetLiveTransactionsAsync(userId As Long, fromDate As Date, toDate As Date, numberOfRecordsLimit As Long) As Task(Of MultiRows(Of LiveTransaction)) Implements IAdminService.GetLiveTransactionsAsync
        Try
            ' GetQueryParameters gets name and value pairs for fromDate, toDate and limit, and
            ' both dates pass through FormatSystemDateTime with the ToServer format, so the
            ' request for userId 7 starts with "/user/7/transactionLogs" and carries all three
            ' values after it.
            Dim url As String = String.Concat(_url, String.Format("/user/{0}/transactionLogs", userId), GetQueryParameters("fromDate", mGeneral.FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", mGeneral.FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "limit", numberOfRecordsLimit))
            Dim resp = Await RestClient.Get(url, False, "GetLiveTransactionsAsync")
            Return resp.[Get](Of MultiRows(Of LiveTransaction))()
        Catch _err As Exception
            AddLog(_err.Message, General.LogType_Enum._Error, _err)
        End Try
        Return Nothing
    End Function

End Class
