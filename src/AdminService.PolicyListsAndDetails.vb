' Fetches dealer and client currency policies, robo-dealer policies, account copier policies and
' agent commission policies, plus the detail rows of a single policy, from the REST service rooted
' at _url. Every method follows one pattern: build a URI from _url and a resource path, await
' RestClient.Get, then deserialize the response into a MultiRows of the matching type. Any
' exception is logged through AddLog as an error and becomes a Nothing result, so callers must
' check for Nothing rather than catch exceptions.
Imports System.Net.Http
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI.Export
Imports System.Collections.Concurrent
Imports Telerik.WinControls.Data

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService


    Public Async Function GetDealerCurrenciesPoliciesAsync() As Task(Of MultiRows(Of DealerCurrenciesPolicy)) Implements IAdminService.GetDealerCurrenciesPoliciesAsync
        Try
            ' Dealer and client lists share the /currency/policy endpoint, told apart only by the
            ' integer value of UsersTypes_Enum in the last segment. As in every method here, the
            ' method's own name is passed as the third argument to RestClient.Get.
            Dim uri As String = String.Concat(_url, $"/currency/policy/{CInt(UsersTypes_Enum.Dealer)}")
            Dim response = Await RestClient.Get(uri, False, "GetDealerCurrenciesPoliciesAsync")
            Return response.Get(Of MultiRows(Of DealerCurrenciesPolicy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            ' A request failure and a deserialization failure both end here, so the caller cannot
            ' tell them apart from the returned Nothing.
            Return Nothing
        End Try
    End Function


    Public Async Function GetClientCurrenciesPoliciesAsync() As Task(Of MultiRows(Of ClientCurrenciesPolicy)) Implements IAdminService.GetClientCurrenciesPoliciesAsync
        Try
            Dim uri As String = String.Concat(_url, $"/currency/policy/{CInt(UsersTypes_Enum.Client)}")
            Dim response = Await RestClient.Get(uri, False, "GetClientCurrenciesPoliciesAsync")
            Return response.Get(Of MultiRows(Of ClientCurrenciesPolicy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function GetRoboDealerPoliciesAsync() As Task(Of MultiRows(Of RoboDealerPolicy)) Implements IAdminService.GetRoboDealerPoliciesAsync
        Try
            ' The robo-dealer, account copier and agent commission lists take no user-type
            ' segment. The account copier resource is named accountMirroringPolicy on the server.
            Dim uri As String = String.Concat(_url, "/roboDealerPolicy")
            Dim response = Await RestClient.Get(uri, False, "GetRoboDealerPoliciesAsync")
            Return response.Get(Of MultiRows(Of RoboDealerPolicy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function GetAccountCopierPoliciesAsync() As Task(Of MultiRows(Of AccountCopierPolicy)) Implements IAdminService.GetAccountCopierPoliciesAsync
        Try
            Dim uri As String = String.Concat(_url, "/accountMirroringPolicy")
            Dim response = Await RestClient.Get(uri, False, "GetAccountCopierPoliciesAsync")
            Return response.Get(Of MultiRows(Of AccountCopierPolicy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function GetAgentCommissionPoliciesAsync() As Task(Of MultiRows(Of AgentCommissionPolicy)) Implements IAdminService.GetAgentCommissionPoliciesAsync
        Try
            Dim uri As String = String.Concat(_url, "/agentCommissionPolicy")
            Dim response = Await RestClient.Get(uri, False, "GetAgentCommissionPoliciesAsync")
            Return response.Get(Of MultiRows(Of AgentCommissionPolicy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' T picks the endpoint: DealerCurrenciesPolicyDetails and ClientCurrenciesPolicyDetails both
    ''' map to /currency/policy/{policyId}/{user type}. The IDisposable constraint does not limit T
    ''' to these two types.
    ''' </summary>
    Public Async Function GetCurrenciesPolicyDetailsAsync(Of T As IDisposable)(policyId As Long) As Task(Of MultiRows(Of T)) Implements IAdminService.GetCurrenciesPolicyDetailsAsync
        Try
            Dim uri As String = ""

            ' The Is test compares exact types, so a class derived from either details type falls
            ' through and leaves uri empty.
            If GetType(T) Is GetType(DealerCurrenciesPolicyDetails) Then
                uri = String.Concat(_url, $"/currency/policy/{policyId}/{CInt(UsersTypes_Enum.Dealer)}")
            ElseIf GetType(T) Is GetType(ClientCurrenciesPolicyDetails) Then
                uri = String.Concat(_url, $"/currency/policy/{policyId}/{CInt(UsersTypes_Enum.Client)}")
            End If

            ' An unsupported T returns Nothing without a request or a log entry, which looks the
            ' same to the caller as a failed request.
            If uri = "" Then Return Nothing

            Dim response = Await RestClient.Get(uri, False, "GetCurrenciesPolicyDetailsAsync")
            Return response.Get(Of MultiRows(Of T))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function GetRoboDealerPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of RoboDealerPolicyDetails)) Implements IAdminService.GetRoboDealerPolicyDetailsAsync
        Try
            ' policyId is inserted as given, so 42 yields _url followed by /roboDealerPolicy/42.
            ' No check rejects a zero or negative id before the request.
            Dim uri As String = String.Concat(_url, $"/roboDealerPolicy/{policyId}")
            Dim response = Await RestClient.Get(uri, False, "GetRoboDealerPolicyDetailsAsync")
            Return response.Get(Of MultiRows(Of RoboDealerPolicyDetails))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function


    Public Async Function GetAccountCopierPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of AccountCopierPolicyDetails)) Implements IAdminService.GetAccountCopierPolicyDetailsAsync
        Try
            ' The details path mirrors the list path with the id appended, so any rename of the
            ' resource must change both methods.
            Dim uri As String = String.Concat(_url, $"/accountMirroringPolicy/{policyId}")
            Dim response = Await RestClient.Get(uri, False, "GetAccountCopierPolicyDetailsAsync")
            Return response.Get(Of MultiRows(Of AccountCopierPolicyDetails))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

End Class
