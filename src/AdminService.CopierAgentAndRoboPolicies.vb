' Sends admin policy changes and a branch lookup to a remote HTTP API, with one method per
' endpoint. Each method joins a fixed path onto the instance's _url. Where there is a body, it
' serializes the model to JSON with Newtonsoft, then awaits RestClient with an HTTP verb and its
' own name as a label, and converts the RawApiResponse to the declared result type. Create methods
' POST and update methods PUT to the same path, so only the verb and model type tell the paired
' calls apart. Every method catches any exception, passes it to AddLog as an error and returns
' Nothing, so callers must check for Nothing.
Option Strict On

Imports System.Net.Http
Imports Newtonsoft.Json

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService

    ''' <summary>
    ''' The reply is read as Row(Of Dummy), the same shape every update method here uses, rather
    ''' than a typed result.
    ''' </summary>
    Async Function UpdateClientCurrenciesPolicyAsync(model As UpdateClientCurrenciesPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateClientCurrenciesPolicyAsync
        Try
            ' String.Concat adds no separator, so _url must not end with a slash. For example, a
            ' base ending in /api gives /api/client/currency/policy, while a base ending in /api/
            ' gives a double slash.
            Dim url As String = String.Concat(Me._url, "/client/currency/policy")
            Dim json As String = JsonConvert.SerializeObject(model)
            ' The last argument repeats the method's own name, so renaming the method without this
            ' string leaves the label out of step.
            Dim response As RawApiResponse = Await Me.RestClient.Put(url, json, False, "UpdateClientCurrenciesPolicyAsync")
            ' An exception thrown while converting the response lands in the same Catch as a
            ' failed request, so both cases end as Nothing.
            Return response.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        ' This line is reached only after the Catch, since the Try returns on success.
        Return Nothing
    End Function

#Region "Mirroring"
    Async Function CreateAccountCopierPolicyAsync(model As CreateAccountMirroringPolicyModel) As Task(Of Row(Of CreateAccountMirroringPolicyResult)) Implements IAdminService.CreateAccountCopierPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/accountMirroringPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            ' This POST goes to the same path that UpdateAccountCopierPolicyAsync sends its PUT
            ' to.
            Dim response As RawApiResponse = Await Me.RestClient.Post(url, json, False, "CreateAccountCopierPolicyAsync")
            Return response.Get(Of Row(Of CreateAccountMirroringPolicyResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike the create call, the reply carries no typed result and is read with Dummy.
    ''' </summary>
    Async Function UpdateAccountCopierPolicyAsync(model As UpdateAccountMirroringPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateAccountCopierPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/accountMirroringPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim response As RawApiResponse = Await Me.RestClient.Put(url, json, False, "UpdateAccountCopierPolicyAsync")
            Return response.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function
#End Region

#Region "Agent Commission"
    ''' <summary>
    ''' This method is marked Public explicitly, while the unmarked methods above are Public by
    ''' default in a class, so access is the same for all.
    ''' </summary>
    Public Async Function CreateAgentCommissionPolicyAsync(model As CreateAgentCommissionPolicyModel) As Task(Of Row(Of CreateAgentCommissionPolicyResult)) Implements IAdminService.CreateAgentCommissionPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/agentCommissionPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim response As RawApiResponse = Await Me.RestClient.Post(url, json, False, "CreateAgentCommissionPolicyAsync")
            Return response.Get(Of Row(Of CreateAgentCommissionPolicyResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateAgentCommissionPolicyAsync(model As UpdateAgentCommissionPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateAgentCommissionPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/agentCommissionPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim response As RawApiResponse = Await Me.RestClient.Put(url, json, False, "UpdateAgentCommissionPolicyAsync")
            Return response.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function
#End Region

#Region "Robo Dealer"
    ''' <summary>
    ''' This region uses the same POST and PUT pairing on /roboDealerPolicy as the mirroring and
    ''' commission regions.
    ''' </summary>
    Public Async Function CreateRoboDealerPolicyAsync(model As CreateRoboDealerPolicyModel) As Task(Of Row(Of CreateRoboDealerPolicyResult)) Implements IAdminService.CreateRoboDealerPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/roboDealerPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim response As RawApiResponse = Await Me.RestClient.Post(url, json, False, "CreateRoboDealerPolicyAsync")
            Return response.Get(Of Row(Of CreateRoboDealerPolicyResult))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

    Public Async Function UpdateRoboDealerPolicyAsync(model As UpdateRoboDealerPolicyModel) As Task(Of Row(Of Dummy)) Implements IAdminService.UpdateRoboDealerPolicyAsync
        Try
            Dim url As String = String.Concat(Me._url, "/roboDealerPolicy")
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim response As RawApiResponse = Await Me.RestClient.Put(url, json, False, "UpdateRoboDealerPolicyAsync")
            Return response.Get(Of Row(Of Dummy))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function
#End Region

#Region "Branch"
    ''' <summary>
    ''' This is a GET with no body, so no model is serialized. The reply is read as MultiRows, a set
    ''' of branch forms rather than a single Row.
    ''' </summary>
    Public Async Function GetSouqBranchsAsync() As Task(Of MultiRows(Of SouqBranchForm)) Implements IAdminService.GetSouqBranchsAsync
        Try
            Dim url As String = String.Concat(Me._url, "/branch")
            Dim response As RawApiResponse = Await Me.RestClient.Get(url, False, "GetSouqBranchsAsync")
            Return response.Get(Of MultiRows(Of SouqBranchForm))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
        ' The Catch path ends here with Nothing, so callers should check the result before reading
        ' its rows.
        Return Nothing
    End Function
#End Region
End Class
