' Sends administrative DELETE requests to the REST backend for copier-related policies and for
' users. Each method appends a resource path to _url, may serialize its argument to a JSON body
' with Json.NET, awaits RestClient.Delete and reads the RawApiResponse into its declared result
' type with Get. Any exception on that path is caught, logged through mGeneral.AddLog and turned
' into a Nothing result, whether it comes from the request, the transport or deserialization.
' Callers must therefore check for Nothing rather than catch. The methods share only _url and
' RestClient and need no call order.
Imports System.Threading.Tasks
Imports ArkCommon
Imports Newtonsoft.Json
Imports RestSharp
Imports ArkCore.Dto.DisplayableDtos
Imports ArkCore.Dto.Converted
Imports ArkCommon.Services.Service.ClientServerCommunication
Imports ArkCommon.Services.Interface.ClientServerCommunication.UserService
Imports ArkCommon.Services.Interface.ClientServerCommunication.FiduceoService
Imports ArkCommon.Services.Interface.NotificationService.Email
Imports ArkCore
Imports ArkCommon.Services.Interface.ClientServerCommunication.AdminService
Imports System.ServiceModel

Partial Public Class AdminService
    Inherits BaseService
    Implements IAdminService, IDisposable

#Region "Copiers"

    ''' <summary>
    ''' Builds the URL from the policy ID, so 42 gives _url &amp; "/roboDealerPolicy/42". No body is
    ''' sent, and the method's own name is passed as the last argument to RestClient.Delete.
    ''' </summary>
    Public Async Function DeleteRoboDealerPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteRoboDealerPolicyAsync
        Try
            Dim url As String = _url & $"/roboDealerPolicy/{policyID}"

            ' ConfigureAwait(False) lets the continuation, including r.Get, run off the caller's
            ' context, so nothing after the await may rely on that context.
            Dim r As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteRoboDealerPolicyAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same request shape as DeleteRoboDealerPolicyAsync, differing only in the
    ''' "/accountMirroringPolicy/" path segment.
    ''' </summary>
    Public Async Function DeleteAccountCopierPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteAccountCopierPolicyAsync
        Try
            Dim url As String = _url & $"/accountMirroringPolicy/{policyID}"

            Dim r As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteAccountCopierPolicyAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern again, with the "/agentCommissionPolicy/" segment.
    ''' </summary>
    Public Async Function DeleteAgentCommissionPolicyAsync(policyID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteAgentCommissionPolicyAsync
        Try
            Dim url As String = _url & $"/agentCommissionPolicy/{policyID}"

            Dim r As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteAgentCommissionPolicyAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Users"

    ''' <summary>
    ''' The single-user delete puts the ID in the path, whereas HardDeleteUsersAsync targets the
    ''' bare "/user" path and carries its IDs in the body.
    ''' </summary>
    Public Async Function DeleteUserAsync(UserID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DeleteUserAsync
        Try
            Dim url As String = _url & $"/user/{UserID}"

            Dim r As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteUserAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The whole model travels as a JSON body on the DELETE, and the reply is read as MultiRows(Of
    ''' UserIdMessageResult) instead of Row(Of Dummy).
    ''' </summary>
    Public Async Function DeleteUsersAsync(model As DeleteUsersModel) As Task(Of MultiRows(Of UserIdMessageResult)) Implements IAdminService.DeleteUsersAsync
        Try
            Dim url As String = _url & $"/user/delete/users"

            Dim b As String = JsonConvert.SerializeObject(model)
            Dim r As RawApiResponse = Await RestClient.Delete(url, b, False, "DeleteUsersAsync").ConfigureAwait(False)
            Return r.Get(Of MultiRows(Of UserIdMessageResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function HardDeleteUsersAsync(UserIDs As List(Of Long)) As Task(Of Row(Of Dummy)) Implements IAdminService.HardDeleteUsersAsync
        Try
            Dim url As String = _url & $"/user"

            ' The list serializes to a JSON array, so {5, 7} becomes "[5,7]". An empty list sends
            ' "[]" and Nothing sends "null", and this method passes both on unchecked.
            Dim b As String = JsonConvert.SerializeObject(UserIDs)
            Dim r As RawApiResponse = Await RestClient.Delete(url, b, False, "HardDeleteUsersAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The ID goes in the path, as in DeleteUserAsync, under "/user/disconnect/user/inside/".
    ''' </summary>
    Public Async Function DisconnectUsersInsideAsync(UserID As Long) As Task(Of Row(Of Dummy)) Implements IAdminService.DisconnectUsersInsideAsync
        Try
            Dim url As String = _url & $"/user/disconnect/user/inside/{UserID}"

            Dim r As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DisconnectUsersInsideAsync").ConfigureAwait(False)
            Return r.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirrors DeleteUsersAsync: the model is sent as a JSON body to "/user/disconnect/users" and
    ''' the reply is read as multiple rows.
    ''' </summary>
    Public Async Function DisconnectUsersAsync(model As DisconnectUsersModel) As Task(Of MultiRows(Of UserIdMessageResult)) Implements IAdminService.DisconnectUsersAsync
        Try
            Dim url As String = _url & $"/user/disconnect/users"

            Dim b As String = JsonConvert.SerializeObject(model)
            Dim r As RawApiResponse = Await RestClient.Delete(url, b, False, "DisconnectUsersAsync").ConfigureAwait(False)
            Return r.Get(Of MultiRows(Of UserIdMessageResult))()
        Catch ex As Exception
            mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

End Class
