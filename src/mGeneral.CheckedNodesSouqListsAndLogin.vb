' Helpers here turn the accounts tree's checked nodes into id lists, build confirmation text from
' those ids, look up policy and branch data, and mirror changes from the souq branch and item
' dictionaries into their binding lists. The binding-list update and delete routines find their
' target through souqBranchesDic or souqItemsDic, so the dictionary entry must still exist when
' they run. ManageSuccessLogin runs the steps after a login in a fixed order: token, user info,
' interface, then server requests and the terms check. Most routines catch exceptions, log them
' through AddLog and return an empty or default value instead of throwing.
Imports CyteTro.General
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.IO
Imports System.Security.Cryptography
Imports CyteTro.Attributes
Imports CyteTro.Modules
Imports System.Reflection
Imports Telerik.WinControls.UI
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Partial Module mGeneral

#Region "Utility"

    'Return the collection of checked clients nodes in the tree that don't have checked parent, a more easy to process format
    Public Function GetCheckedClientsNodesWithoutChilds() As List(Of Long)
        Try
            ' The filter keeps nodes under ClientsNode, excluding that root, whose parent is
            ' unchecked, so only the topmost checked node of each checked branch is returned; for
            ' Clients > A > A1 with A and A1 checked, only A's id comes back. Each node Name must
            ' convert with CLng, otherwise the error is logged and an empty list is returned.
            Return (From checkedNode In frmNavigator.TreeViewAccounts.CheckedNodes
                    Where checkedNode IsNot frmNavigator.ClientsNode AndAlso checkedNode.RootNode Is frmNavigator.ClientsNode AndAlso checkedNode.Parent.Checked = False
                    Select CLng(checkedNode.Name)).ToList()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        ' Reached only after an exception, so callers get an empty list rather than Nothing.
        Return New List(Of Long)
    End Function

    'Return the collection of checked dealers nodes in the tree that don't have checked parent, a more easy to process format
    Public Function GetCheckedDealersNodesWithoutChilds() As List(Of Long)
        Try
            ' Same topmost-checked rule as the clients version, applied under DealersNode.
            Return (From checkedNode In frmNavigator.TreeViewAccounts.CheckedNodes
                    Where checkedNode IsNot frmNavigator.DealersNode AndAlso checkedNode.RootNode Is frmNavigator.DealersNode AndAlso checkedNode.Parent.Checked = False
                    Select CLng(checkedNode.Name)).ToList()
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return New List(Of Long)
    End Function

    'Return the text used in users and policies modification confirmation message
    Public Function GetCheckedNodesConfirmationText(userIds As List(Of Long)) As String
        ' With no ids the result is empty; with one id it is that user's node name; with three ids
        ' it is the first name, the And resource, 2 and the Others resource. There is no Try here,
        ' so a Nothing list raises to the caller.
        If userIds.Count = 0 Then
            Return String.Empty
        ElseIf userIds.Count = 1 Then
            Return GetUserNodeName(userIds.First, False, False)
        Else
            Return $"{GetUserNodeName(userIds.First, False, False)} {My.Resources.GeneralStrings._And} {userIds.Count - 1} {My.Resources.GeneralStrings.Others}"
        End If
    End Function
    ''' <summary>
    ''' Same text shape as the users version, with each name resolved by GetPolicyName against the
    ''' given dictionary.
    ''' </summary>
    Public Function GetPoliciesCheckedNodesConfirmationText(policyIds As List(Of Long), Dic As Object) As String
        If policyIds.Count = 0 Then
            Return String.Empty
        ElseIf policyIds.Count = 1 Then
            Return GetPolicyName(policyIds.First, Dic)
        Else
            Return $"{GetPolicyName(policyIds.First, Dic)} {My.Resources.GeneralStrings._And} {policyIds.Count - 1} {My.Resources.GeneralStrings.Others}"
        End If
    End Function

    ''' <summary>
    ''' Dic is typed Object, so ContainsKey and Item are resolved late at run time. When Dic is
    ''' Nothing, the null-conditional call yields Nothing and the If treats it as False. A missing
    ''' key and an entry without PolicyName both end at the NoPrivPolicy resource text.
    ''' </summary>
    Public Function GetPolicyName(policyId As Long, Dic As Object) As String
        Try
            If Dic?.ContainsKey(policyId) Then
                Return Dic.Item(policyId).PolicyName
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return My.Resources.GeneralStrings.NoPrivPolicy
    End Function

    ''' <summary>
    ''' Uses the same lookup as GetPolicyName, but a missing dictionary, a missing key or an error
    ''' falls back to the enum value 0.
    ''' </summary>
    Public Function GetPolicyType(policyId As Long, Dic As Object) As PolicyTypeEnum
        Try
            If Dic?.ContainsKey(policyId) Then
                Return CType(Dic.Item(policyId).PolicyTypeId, PolicyTypeEnum)
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return 0
    End Function

    'Return the list of last reported users that are offices or clients
    Public Function GetLastReportedIdsClientsOffices() As List(Of Long)
        Dim ids As New List(Of Long)
        Try
            ' Only ids whose GetUserType is Client or Office are kept. An exception partway
            ' through returns the ids gathered before it.
            For Each id As Long In lastReportedIds
                Dim type = GetUserType(id)
                If type = UsersTypes_Enum.Client OrElse type = UsersTypes_Enum.Office Then
                    ids.Add(id)
                End If
            Next
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return ids
    End Function
    Public Function GetBranchName(branchId As Long?) As String
        Try
            If branchId.HasValue Then
                ' containsKey is a nullable Boolean: Nothing when souqBranchesDic is Nothing,
                ' which the "= True" test treats as not found. A null branchId, no dictionary or
                ' an unknown id all give an empty string.
                Dim containsKey = souqBranchesDic?.ContainsKey(branchId.Value)
                If containsKey = True Then
                    Return souqBranchesDic?(branchId.Value).Name
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return String.Empty
    End Function

    Public Sub AddSouqBranchToBindingList(branch As GaldaRixBranch)
        Try
            ' Nothing is added while the binding list has not been created.
            BranchesBindingList?.Add(branch)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub UpdateSouqBranchToBindingList(branchId As Long)
        Try
            If BranchesBindingList IsNot Nothing Then
                ' The match uses Is, so only the exact instance stored in souqBranchesDic is
                ' found. An unknown branchId throws KeyNotFoundException, which is logged, and the
                ' list is left unchanged.
                Dim branchObj As GaldaRixBranch = BranchesBindingList.FirstOrDefault(Function(b) b Is souqBranchesDic(branchId))
                If branchObj IsNot Nothing Then
                    branchObj.Name = souqBranchesDic(branchId).Name
                    branchObj.Address = souqBranchesDic(branchId).Address
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub DeleteSouqBranchToBindingList(branchId As Long)
        Try
            If BranchesBindingList IsNot Nothing Then
                ' The branch is looked up through souqBranchesDic, so this must run before the
                ' entry is removed from the dictionary; otherwise the lookup throws and the
                ' binding list keeps the branch.
                If BranchesBindingList.Contains(souqBranchesDic(branchId)) Then
                    BranchesBindingList.Remove(souqBranchesDic(branchId))
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub AddSouqItemToBindingList(item As GaldaRixItem)
        Try
            ItemsBindingList?.Add(item)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub UpdateSouqItemToBindingList(itemId As Long)
        Try
            If ItemsBindingList IsNot Nothing Then
                ' The match is by reference to the souqItemsDic entry, as with branches; the
                ' twelve properties below are then copied from that entry.
                Dim itemObj As GaldaRixItem = ItemsBindingList.FirstOrDefault(Function(b) b Is souqItemsDic(itemId))
                If itemObj IsNot Nothing Then
                    itemObj.Name = souqItemsDic(itemId).Name
                    itemObj.Description = souqItemsDic(itemId).Description
                    itemObj.ScriptId = souqItemsDic(itemId).ScriptId
                    itemObj.Code = souqItemsDic(itemId).Code
                    itemObj.Weight = souqItemsDic(itemId).Weight
                    itemObj.VAT = souqItemsDic(itemId).VAT
                    itemObj.Premium = souqItemsDic(itemId).Premium
                    itemObj.DeliveryCharges = souqItemsDic(itemId).DeliveryCharges
                    itemObj.MakingCharges = souqItemsDic(itemId).MakingCharges
                    itemObj.ListAvailableBranches = souqItemsDic(itemId).ListAvailableBranches
                    itemObj.ImageUrl = souqItemsDic(itemId).ImageUrl
                    itemObj.IsEnabled = souqItemsDic(itemId).IsEnabled
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub DeleteSouqItemToBindingList(itemId As Long)
        Try
            If ItemsBindingList IsNot Nothing Then
                ' This must run while souqItemsDic still holds itemId, because removal goes
                ' through that entry.
                If ItemsBindingList.Contains(souqItemsDic(itemId)) Then
                    ItemsBindingList.Remove(souqItemsDic(itemId))
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub CheckServerMaxUsersLimitation(CallerForm As Form)
        Try
            ' Nothing is checked until both the broker and the users dictionary are loaded.
            If SelectedBroker Is Nothing OrElse usersDictionary Is Nothing Then Return

            ' The count runs on a thread-pool task, so this Try does not catch errors raised
            ' inside it, and the warning is shown from that background thread.
            Task.Run(Sub()
                         'Count the number of agent users that are opened only
                         Dim numOfUserList = usersDictionary?.Where(Function(u) u.Value.UserTypeId = UsersTypes_Enum.Agent AndAlso Not u.Value.IsDeleted).ToList()
                         ' Only non-deleted Agent users count, and the test is strictly greater:
                         ' with MaxUsersAllowed 10, eleven agents warn but ten do not.
                         If numOfUserList IsNot Nothing AndAlso numOfUserList.Count > SelectedBroker.MaxUsersAllowed Then
                             ShowMessage_Warning(String.Format(My.Resources.GeneralMessages.ServerUsersNumberExceeded, SelectedBroker.MaxUsersAllowed), My.Resources.GeneralCaptions.Warning)
                         End If
                     End Sub)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Function GetAgentPoliciesIdsListFromDTO(agentDTOs As List(Of UserAgentCommissionPolicyAccountDTOS)) As List(Of Long)
        Try
            ' The permissioned policies dictionary only gates the call and its contents are not
            ' consulted; the result is every DTO's AgentCommissionPolicyId in input order, with
            ' duplicates kept.
            If permessionedAgentCommissionPoliciesDicc IsNot Nothing AndAlso agentDTOs IsNot Nothing Then
                Return (From agentDTO In agentDTOs Select agentDTO.AgentCommissionPolicyId).ToList()
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return New List(Of Long)()
    End Function

    Public Function Base64ToImage(base64string As String) As Image
        Try
            Dim ms As MemoryStream = New MemoryStream()

            ' Spaces become '+' again, as URL query decoding turns '+' into a space. Invalid
            ' base64 or image data is logged and Nothing is returned.
            Dim _bytes = Convert.FromBase64String(base64string.Replace(" ", "+"))
            ms = New MemoryStream(_bytes)

            ' The stream is left open because Image.FromStream needs it for as long as the image
            ' is in use.
            Return Image.FromStream(ms)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return Nothing
    End Function

#End Region

    'Manage the tasks needed to be done after a successful login.
    Public Sub ManageSuccessLogin(loginModel As LoginModel, response As Row(Of LoginResult), CallerForm As Form)
        Try
            ' The token is set first so the server requests below use the new session. Then the
            ' logged user info is filled before the password is stored encrypted.
            _LannoVia.UpdateToken(response.Data.Token)
            'Fill logged user info and retrieve logged user data
            FillLoggedUserInfo(response)
            loggedUserPassword = Encryption.encryptString(loginModel.Password)

            ' The account and dealer captions are built from SelectedBroker.CompanyName.
            cGeneralStrings.Accounts = String.Format("{0} Accounts", SelectedBroker.CompanyName)
            cGeneralStrings.Dealers = SelectedBroker.CompanyName & " Dealers"

            'Activate the interface
            SetConnectionInterface(True, "")

            'Start server's processes

            'Start Redis
            mServer.RequestConnectRedis(CallerForm)

            ' These requests go out after the interface is activated and Redis is started. Mails
            ' cover the last month in local time, with no upper bound.
            mServer.RequestGetUsersAndPolicies(CallerForm, False)
            mServer.RequestGetAmountUnits(CallerForm)
            mServer.RequestGetMails(SpecificPeriodInLocalTime(Periods_Enum.LastMonth), Date.MaxValue, CallerForm)
            mServer.RequestGetSpacestationSettings(CallerForm)

            CheckForceChangePW(CallerForm)

            ' Only clients and offices that have not yet accepted the terms see the form. The flag
            ' is read again after the form returns, and if it is still false the session is
            ' disconnected and the interface deactivated.
            If loggedUserTermsAccepted = False And (loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office) Then
                frmAcceptTerms.ShowForm()
                If loggedUserTermsAccepted = False Then
                    mServer.RequestDisconnectSystem(CallerForm)
                    SetConnectionInterface(False, "")
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Function GeneratePendingPositionKey(type As NewOrClose_Enum, id As Long) As String
        Try
            ' The key is the enum description, then '#', then the id. Open and close entries with
            ' the same id get different keys as long as their descriptions differ.
            Return $"{GetEnumDescription(type, True)}#{id}"
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return String.Empty
    End Function

    Public Function GeneratePendingPositionsDictionary(data As GetPendingPositionsResult) As Dictionary(Of String, PendingPositionItem)
        Try
            Dim openDic As New Dictionary(Of String, PendingPositionItem)()
            Dim closeDic As New Dictionary(Of String, PendingPositionItem)()
            If data?.PendingOpenPositions IsNot Nothing Then
                ' Duplicate keys within one list make ToDictionary throw; the error is logged and
                ' an empty dictionary is returned.
                openDic = data.PendingOpenPositions?.Select(Function(x) GeneratePendingPositionItemFromOpenForm(x)).ToDictionary(Function(x) GeneratePendingPositionKey(x.NewOrClose, x.Id), Function(p) p)
            End If
            If data?.PendingClosePositions IsNot Nothing Then
                closeDic = data.PendingClosePositions?.Select(Function(x) GeneratePendingPositionItemFromCloseForm(x)).ToDictionary(Function(x) GeneratePendingPositionKey(x.NewOrClose, x.Id), Function(p) p)
            End If
            ' Union drops only pairs equal in both key and value. The same key with different
            ' items in the open and close sets makes this ToDictionary throw, which leads to the
            ' same empty result.
            Return openDic.Union(closeDic).ToDictionary(Function(x) x.Key, Function(p) p.Value)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, LogType_Enum._Error, ex)
        End Try
        Return New Dictionary(Of String, PendingPositionItem)()
    End Function

End Module
