' Keeps the module's in-memory dictionaries of orders, policies, currencies, users, news and live
' sessions in step with the grids and tree views that show them. Policy adders store each policy
' in a full dictionary and, when the logged-in user's id list allows it, in a permissioned
' dictionary; only the permissioned one feeds the UI. Bind routines rebuild a BindingSource from
' dictionary values and hand it to a grid. Add routines append to that source directly, except
' when the source is empty, where they rebind instead. Every public routine returns early while
' finalizingSystem is set, and new live sessions also drive take-off alerts and session-monitor
' actions.
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Themes.Fluent
Imports Telerik.WinControls.UI

Partial Module mGeneral

#Region "GridView Public"

    ''' <summary>
    ''' Rebinds frmOrders' grid to vSelectedUser's orders, so vSelectedUser must already point at
    ''' the user whose orders are wanted; an empty OrdersDic leaves the source with no DataSource
    ''' rather than an empty list.
    ''' </summary>
    Public Sub BindOrdersGridView()

        If finalizingSystem Then Exit Sub

        If vSelectedUser.OrdersDic.Count = 0 Then
            vSelectedUser.OrderBindingSource.DataSource = Nothing
        Else
            ' AllowNew is set only on the non-empty branch, just before the values are assigned;
            ' the empty branch leaves it unchanged.
            vSelectedUser.OrderBindingSource.AllowNew = True
            vSelectedUser.OrderBindingSource.DataSource = vSelectedUser.OrdersDic.Values
        End If

        ' The DataSource swap is wrapped in BeginUpdate/EndUpdate so the grid redraws once after
        ' the rebind instead of during it.
        frmOrders.dgrdOrders.BeginUpdate()
        frmOrders.dgrdOrders.DataSource = vSelectedUser.OrderBindingSource
        frmOrders.dgrdOrders.EndUpdate()

        ' Selects the first order only when there is at least one row, so the current item is
        ' defined right after a rebind.
        If vSelectedUser.OrderBindingSource.Count > 0 Then vSelectedUser.OrderBindingSource.Position = 0

        SetOrdersText()

        ' Raised only after the source, position and caption are set, so frmOrders sees the
        ' finished binding when it acts on the flag.
        frmOrders.DoRefreshVisibleOrders = True

    End Sub

#End Region

#Region "Generic Policies"

    ''' <summary>
    ''' With the default 0 the whole permissioned dictionary is bound; any other id narrows it to
    ''' that single policy. For example, 15 yields a one-entry dictionary if policy 15 is
    ''' permissioned, otherwise an empty one that clears the grid.
    ''' </summary>
    Public Sub BindClientGenericPoliciesGridView(Optional selectedPolicyId As Long = 0)
        If finalizingSystem Then Exit Sub

        Dim dic As Dictionary(Of Long, ClientGenericPolicy)
        If selectedPolicyId = 0 Then
            dic = permessionedClientGenericPoliciesDicc
        Else
            ' Keys stay unique because the permissioned dictionary is itself keyed by PolicyId, so
            ' ToDictionary cannot hit a duplicate here.
            dic = permessionedClientGenericPoliciesDicc.Values.Where(Function(x) x.PolicyId = selectedPolicyId).ToDictionary(Function(x) x.PolicyId)
        End If

        If dic.Count = 0 Then
            clientGenericPoliciesBindingSource.DataSource = Nothing
        Else
            clientGenericPoliciesBindingSource.AllowNew = True
            clientGenericPoliciesBindingSource.DataSource = dic.Values
        End If

        frmClientsPolicies.dgrdGenericPolicies.DataSource = clientGenericPoliciesBindingSource
    End Sub

    ''' <summary>
    ''' A PolicyId already in a dictionary is not replaced, so a later add with the same id keeps
    ''' the first object. The permission check runs even when the policy was already in the full
    ''' dictionary.
    ''' </summary>
    Public Sub AddClientGenericPolicyToDictionary(policy As ClientGenericPolicy)
        If finalizingSystem Then Exit Sub

        If Not clientGenericPoliciesDicc.ContainsKey(policy.PolicyId) Then
            clientGenericPoliciesDicc.Add(policy.PolicyId, policy)
        End If

        'Check if Policy of loggedUser or His Followers
        If Not permessionedClientGenericPoliciesDicc.ContainsKey(policy.PolicyId) Then
            ' An id of -1 in loggedUserClientGenericPoliciesIds grants every policy; otherwise the
            ' PolicyId must be listed explicitly.
            If loggedUserClientGenericPoliciesIds.Contains(-1) OrElse loggedUserClientGenericPoliciesIds.Contains(policy.PolicyId) Then
                permessionedClientGenericPoliciesDicc.Add(policy.PolicyId, policy)

                ' When the permissioned dictionary has just gone from 0 to 1 entries, the binding
                ' source has no DataSource (the delete and bind paths set it to Nothing when
                ' empty), so a full rebind is needed. Example: add 12 gives count 1 and a rebind;
                ' then add 15 gives count 2 and a plain Add.
                If Not permessionedClientGenericPoliciesDicc.Count = 1 Then
                    clientGenericPoliciesBindingSource.Add(policy)
                Else
                    BindClientGenericPoliciesGridView(0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row is removed using the object stored in the permissioned dictionary, which is the
    ''' instance that was bound. It must be looked up before its key is removed.
    ''' </summary>
    Public Sub DeleteClientGenericPolicyFromDictionary(policyId As Long)
        If finalizingSystem Then Exit Sub

        If permessionedClientGenericPoliciesDicc.ContainsKey(policyId) Then 'Check if PolicyId exists
            clientGenericPoliciesBindingSource.Remove(permessionedClientGenericPoliciesDicc(policyId))
            permessionedClientGenericPoliciesDicc.Remove(policyId)

            ' Clearing DataSource on the last removal keeps the rule that an empty permissioned
            ' set means no DataSource, which the adder's count = 1 branch depends on.
            If permessionedClientGenericPoliciesDicc.Count = 0 Then
                clientGenericPoliciesBindingSource.DataSource = Nothing
            End If
        End If

        ' The full dictionary is cleaned independently, so a policy the user was never permitted
        ' to see is still dropped from it.
        If clientGenericPoliciesDicc.ContainsKey(policyId) Then 'Check if PolicyId exists
            clientGenericPoliciesDicc.Remove(policyId)
        End If
    End Sub

    ''' <summary>
    ''' Dealer counterpart of the client generic-policy binding, feeding frmDealersPolicies; 0 binds
    ''' everything permitted and any other id binds at most that one policy.
    ''' </summary>
    Public Sub BindDealerGenericPoliciesGridView(Optional selectedPolicyId As Long = 0)
        If finalizingSystem Then Exit Sub
        Dim dic As Dictionary(Of Long, DealerGenericPolicy)
        If selectedPolicyId = 0 Then
            dic = permessionedDealerGenericPoliciesDicc
        Else
            dic = permessionedDealerGenericPoliciesDicc.Values.Where(Function(x) x.PolicyId = selectedPolicyId).ToDictionary(Function(x) x.PolicyId)
        End If

        If dic.Count = 0 Then
            dealerGenericPoliciesBindingSource.DataSource = Nothing
        Else
            dealerGenericPoliciesBindingSource.AllowNew = True
            dealerGenericPoliciesBindingSource.DataSource = dic.Values
        End If

        frmDealersPolicies.dgrdDealerGenericPolicies.DataSource = dealerGenericPoliciesBindingSource
    End Sub

    ''' <summary>
    ''' Same two-level add as the client generic policies: full dictionary first, then the
    ''' permissioned one if loggedUserDealerGenericPoliciesIds holds -1 or the id, with a rebind
    ''' when it becomes the first permitted entry.
    ''' </summary>
    Public Sub AddDealerGenericPolicyToDictionary(policy As DealerGenericPolicy)

        If finalizingSystem Then Exit Sub

        If Not dealerGenericPoliciesDicc.ContainsKey(policy.PolicyId) Then
            dealerGenericPoliciesDicc.Add(policy.PolicyId, policy)
        End If

        'Check if Policy of loggedUser or Followers
        If Not permessionedDealerGenericPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserDealerGenericPoliciesIds.Contains(-1) OrElse loggedUserDealerGenericPoliciesIds.Contains(policy.PolicyId) Then
                permessionedDealerGenericPoliciesDicc.Add(policy.PolicyId, policy)

                If Not permessionedDealerGenericPoliciesDicc.Count = 1 Then
                    dealerGenericPoliciesBindingSource.Add(policy)
                Else
                    BindDealerGenericPoliciesGridView(0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the bound row before the permissioned key, then clears DataSource when nothing is
    ''' left so the next add takes the rebind path.
    ''' </summary>
    Public Sub DeleteDealerGenericPolicyFromDictionary(policyId As Long)

        If finalizingSystem Then Exit Sub

        If permessionedDealerGenericPoliciesDicc.ContainsKey(policyId) Then
            dealerGenericPoliciesBindingSource.Remove(permessionedDealerGenericPoliciesDicc(policyId))
            permessionedDealerGenericPoliciesDicc.Remove(policyId)

            If permessionedDealerGenericPoliciesDicc.Count = 0 Then dealerGenericPoliciesBindingSource.DataSource = Nothing

        End If

        If dealerGenericPoliciesDicc.ContainsKey(policyId) Then dealerGenericPoliciesDicc.Remove(policyId)

    End Sub

#End Region

#Region "Currencies Policies"

    ''' <summary>
    ''' Currency policies are shown as tree nodes, not grid rows. When frmDealersPolicies is hidden,
    ''' only the dictionaries change and the tree is not touched here.
    ''' </summary>
    Public Sub AddDealerCurrenciesPolicyToDictionary(policy As DealerCurrenciesPolicy)

        If finalizingSystem Then Exit Sub

        If Not dealerCurrenciesPoliciesDicc.ContainsKey(policy.PolicyId) Then
            dealerCurrenciesPoliciesDicc.Add(policy.PolicyId, policy)
        End If

        'Check if policy of the loggedUser or Followers
        If Not permessionedDealerCurrenciesPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserDealerCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserDealerCurrenciesPoliciesIds.Contains(policy.PolicyId) Then
                permessionedDealerCurrenciesPoliciesDicc.Add(policy.PolicyId, policy)

                If frmDealersPolicies.Visible Then
                    ' BeginUpdate/EndUpdate keep the tree from repainting while the node is
                    ' inserted.
                    frmDealersPolicies.TreeViewDealerCurrencies.BeginUpdate()
                    frmDealersPolicies.AddDealerCurrencyNodeToTree(policy)
                    frmDealersPolicies.TreeViewDealerCurrencies.EndUpdate()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The permissioned entry and its tree node are always dropped if present, but the full
    ''' dictionary loses the policy only when isRealDelete is True. With False the policy leaves the
    ''' user's view yet stays in dealerCurrenciesPoliciesDicc.
    ''' </summary>
    Public Sub DeleteDealerCurrenciesPolicyFromDictionary(policyId As Long, isRealDelete As Boolean)

        If finalizingSystem Then Exit Sub

        If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(policyId) Then
            ' Tree nodes are addressed by the policy id as a string, hence CStr; the node is
            ' removed only if the form is visible.
            If frmDealersPolicies.Visible Then frmDealersPolicies.DeleteDealerCurrencyNodeFromTree(CStr(policyId))
            permessionedDealerCurrenciesPoliciesDicc.Remove(policyId)

        End If

        If dealerCurrenciesPoliciesDicc.ContainsKey(policyId) And isRealDelete Then dealerCurrenciesPoliciesDicc.Remove(policyId)

    End Sub

    ''' <summary>
    ''' Robo-dealer policies follow the same full/permissioned pattern, with nodes going into
    ''' frmClientsPolicies.TreeViewRobo only while that form is visible.
    ''' </summary>
    Public Sub AddRoboDealerPolicyToDictionary(policy As RoboDealerPolicy)

        If finalizingSystem Then Exit Sub

        If Not roboDealerPoliciesDicc.ContainsKey(policy.PolicyId) Then roboDealerPoliciesDicc.Add(policy.PolicyId, policy)

        'Check if policy of the loggedUser or Followers
        If Not permessionedRoboDealerPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserRoboDealerPoliciesIds.Contains(-1) OrElse loggedUserRoboDealerPoliciesIds.Contains(policy.PolicyId) Then
                permessionedRoboDealerPoliciesDicc.Add(policy.PolicyId, policy)

                If frmClientsPolicies.Visible Then
                    frmClientsPolicies.TreeViewRobo.BeginUpdate()
                    frmClientsPolicies.AddRoboNodeToTree(policy)
                    frmClientsPolicies.TreeViewRobo.EndUpdate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With isRealDelete False the robo policy is hidden from the permitted set and tree but kept
    ''' in roboDealerPoliciesDicc.
    ''' </summary>
    Public Sub DeleteRoboDealerPolicyFromDictionary(policyId As Long, isRealDelete As Boolean)
        If finalizingSystem Then Exit Sub

        If permessionedRoboDealerPoliciesDicc.ContainsKey(policyId) Then
            If frmClientsPolicies.Visible Then frmClientsPolicies.DeleteRoboNodeFromTree(CStr(policyId))
            permessionedRoboDealerPoliciesDicc.Remove(policyId)
        End If

        If roboDealerPoliciesDicc.ContainsKey(policyId) And isRealDelete Then roboDealerPoliciesDicc.Remove(policyId)
    End Sub

    ''' <summary>
    ''' Account-copier policies use the same pattern, inserting into TreeViewCopier when
    ''' frmClientsPolicies is visible.
    ''' </summary>
    Public Sub AddAccountCopierPolicyToDictionary(policy As AccountCopierPolicy)
        If finalizingSystem Then Exit Sub

        If Not AccountCopierPoliciesDicc.ContainsKey(policy.PolicyId) Then AccountCopierPoliciesDicc.Add(policy.PolicyId, policy)

        'Check if policy of the loggedUser or Followers
        If Not permessionedAccountCopierPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserAccountCopierPoliciesIds.Contains(-1) OrElse loggedUserAccountCopierPoliciesIds.Contains(policy.PolicyId) Then
                permessionedAccountCopierPoliciesDicc.Add(policy.PolicyId, policy)

                If frmClientsPolicies.Visible Then
                    frmClientsPolicies.TreeViewCopier.BeginUpdate()
                    frmClientsPolicies.AddCopierNodeToTree(policy)
                    frmClientsPolicies.TreeViewCopier.EndUpdate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-step removal: the permissioned entry and visible node always, the full
    ''' AccountCopierPoliciesDicc entry only on a real delete.
    ''' </summary>
    Public Sub DeleteAccountCopierPolicyFromDictionary(policyId As Long, isRealDelete As Boolean)
        If finalizingSystem Then Exit Sub

        If permessionedAccountCopierPoliciesDicc.ContainsKey(policyId) Then
            If frmClientsPolicies.Visible Then frmClientsPolicies.DeleteCopierNodeFromTree(CStr(policyId))
            permessionedAccountCopierPoliciesDicc.Remove(policyId)
        End If

        If AccountCopierPoliciesDicc.ContainsKey(policyId) And isRealDelete Then AccountCopierPoliciesDicc.Remove(policyId)
    End Sub

    ''' <summary>
    ''' Agent-commission policies use the same pattern, inserting into TreeViewAgent when
    ''' frmClientsPolicies is visible.
    ''' </summary>
    Public Sub AddAgentCommissionPolicyToDictionary(policy As AgentCommissionPolicy)
        If finalizingSystem Then Exit Sub

        If Not AgentCommissionPoliciesDicc.ContainsKey(policy.PolicyId) Then AgentCommissionPoliciesDicc.Add(policy.PolicyId, policy)

        'Check if policy of the loggedUser or Followers
        If Not permessionedAgentCommissionPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserAgentCommissionPoliciesIds.Contains(-1) OrElse loggedUserAgentCommissionPoliciesIds.Contains(policy.PolicyId) Then
                permessionedAgentCommissionPoliciesDicc.Add(policy.PolicyId, policy)

                If frmClientsPolicies.Visible Then
                    frmClientsPolicies.TreeViewAgent.BeginUpdate()
                    frmClientsPolicies.AddAgentNodeToTree(policy)
                    frmClientsPolicies.TreeViewAgent.EndUpdate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The node and permissioned entry go first; AgentCommissionPoliciesDicc keeps the policy
    ''' unless isRealDelete is True.
    ''' </summary>
    Public Sub DeleteAgentCommissionPolicyFromDictionary(policyId As Long, isRealDelete As Boolean)
        If finalizingSystem Then Exit Sub

        If permessionedAgentCommissionPoliciesDicc.ContainsKey(policyId) Then
            If frmClientsPolicies.Visible Then frmClientsPolicies.DeleteAgentNodeFromTree(CStr(policyId))
            permessionedAgentCommissionPoliciesDicc.Remove(policyId)
        End If

        If AgentCommissionPoliciesDicc.ContainsKey(policyId) And isRealDelete Then AgentCommissionPoliciesDicc.Remove(policyId)
    End Sub

    ''' <summary>
    ''' Client currency policies use the same pattern, inserting into TreeViewClientCurrencies when
    ''' frmClientsPolicies is visible.
    ''' </summary>
    Public Sub AddClientCurrenciesPolicyToDictionary(policy As ClientCurrenciesPolicy)

        If finalizingSystem Then Exit Sub

        If Not clientCurrenciesPoliciesDicc.ContainsKey(policy.PolicyId) Then
            clientCurrenciesPoliciesDicc.Add(policy.PolicyId, policy)
        End If

        'Check if policy of the loggedUser or Followers
        If Not permessionedClientCurrenciesPoliciesDicc.ContainsKey(policy.PolicyId) Then
            If loggedUserClientCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserClientCurrenciesPoliciesIds.Contains(policy.PolicyId) Then
                permessionedClientCurrenciesPoliciesDicc.Add(policy.PolicyId, policy)

                If frmClientsPolicies.Visible Then
                    frmClientsPolicies.TreeViewClientCurrencies.BeginUpdate()
                    frmClientsPolicies.AddClientCurrencyNodeToTree(policy)
                    frmClientsPolicies.TreeViewClientCurrencies.EndUpdate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same split: the permissioned entry and node always, the full clientCurrenciesPoliciesDicc
    ''' entry only on a real delete.
    ''' </summary>
    Public Sub DeleteClientCurrenciesPolicyFromDictionary(policyId As Long, isRealDelete As Boolean)
        If finalizingSystem Then Exit Sub

        If permessionedClientCurrenciesPoliciesDicc.ContainsKey(policyId) Then
            If frmClientsPolicies.Visible Then frmClientsPolicies.DeleteClientCurrencyNodeFromTree(CStr(policyId))
            permessionedClientCurrenciesPoliciesDicc.Remove(policyId)
        End If

        If clientCurrenciesPoliciesDicc.ContainsKey(policyId) And isRealDelete Then clientCurrenciesPoliciesDicc.Remove(policyId)
    End Sub

#End Region

#Region "Currency"

    ''' <summary>
    ''' Returns True without changes when the id is already present. A nonzero copiedCurrency must
    ''' already exist in symbolsDic, or nothing is added and False comes back. Example: new currency
    ''' 40 with copiedCurrency 7 absent returns False; with 7 present, 40 is added and, if it is a
    ''' plain currency, its default client/dealer details are built from 7.
    ''' </summary>
    Public Function AddCurrencyToDictionary(currency As Currency, Optional copiedCurrency As Long = 0) As Boolean

        If finalizingSystem Then Return False

        Dim currencyAdded As Boolean = True
        If symbolsDic.ContainsKey(currency.CurrencyId) Then Return True

        ' With copiedCurrency 0, currencyAdded stays True, so the add always proceeds.
        If copiedCurrency <> 0 Then currencyAdded = symbolsDic.ContainsKey(copiedCurrency)

        If Not currencyAdded Then Return False

        symbolsDic.Add(currency.CurrencyId, currency)

        ' Only the Currency type gets default client/dealer details; other currency types are just
        ' stored.
        If currency.CurrencyTypeId = General.CurrencyType_Enum.Currency Then
            AddDefaultClientDealerCurrencyDetails(currency.CurrencyId, copiedCurrency)
        End If

        ' Reaching this line means the add happened, so the result here is always True.
        Return currencyAdded

    End Function

    ''' <summary>
    ''' The stored Currency object is needed to hide it from the market watch, so that call happens
    ''' before the key is removed. Open and closed summaries are keyed by the id as a string.
    ''' </summary>
    Public Sub DeleteCurrencyFromDictionary(currencyId As Long)

        If finalizingSystem Then Exit Sub
        If symbolsDic.ContainsKey(currencyId) Then
            frmMarketWatch.ShowHideCurrencyOnMarketWatch(symbolsDic(currencyId), False)

            symbolsDic.Remove(currencyId)

            DeleteOpenSummary(CStr(currencyId))
            DeleteClosedSummary(CStr(currencyId))
        End If

    End Sub

#End Region

#Region "User"

    ''' <summary>
    ''' A duplicate Id is ignored without replacing the stored user, and the navigator text is
    ''' refreshed only when the dictionary actually grows.
    ''' </summary>
    Public Sub AddUserToDictionary(user As User)
        If finalizingSystem Then Exit Sub

        If Not usersDictionary.ContainsKey(user.Id) Then
            usersDictionary.Add(user.Id, user)
            SetNavigatorText()
        End If
    End Sub

    ''' <summary>
    ''' The navigator text is refreshed only when a user was actually removed; unknown ids change
    ''' nothing.
    ''' </summary>
    Public Sub DeleteUserFromDictionary(userId As Long)
        If finalizingSystem Then Exit Sub
        If usersDictionary.ContainsKey(userId) Then
            usersDictionary.Remove(userId)
            SetNavigatorText()
        End If
    End Sub

#End Region

#Region "News"

    ''' <summary>
    ''' Returns early if either NewsDic or NewsBindingSource has not been created yet.
    ''' </summary>
    Public Sub BindNewsGridView()

        If finalizingSystem Then Exit Sub
        If NewsDic Is Nothing Or NewsBindingSource Is Nothing Then Exit Sub

        If NewsDic.Count = 0 Then
            NewsBindingSource.DataSource = Nothing
        Else
            NewsBindingSource.AllowNew = True
            ' Unlike the other bind routines, DataSource is set to Nothing before the values are
            ' assigned, so every call goes through a full unbind and rebind.
            NewsBindingSource.DataSource = Nothing
            NewsBindingSource.DataSource = NewsDic.Values
        End If

        frmNews.dgrdNews.BeginUpdate()
        frmNews.dgrdNews.DataSource = NewsBindingSource
        frmNews.dgrdNews.EndUpdate()

        SetNewsText()

    End Sub

#End Region

#Region "LiveUser"

    ''' <summary>
    ''' This rebinds the live users grid from liveUsersDictionary through the monitored-users
    ''' filter.
    ''' </summary>
    Public Sub BindLiveUsersGridView()
        ' When both monitored ids are 0, the whole dictionary is shown with no user-type filter at
        ' all.
        If finalizingSystem Then Exit Sub

        If liveUsersDictionary.Count = 0 Then
            LiveUsersBindingSource.DataSource = Nothing
        Else
            Dim liveUsersDic As New Dictionary(Of String, LiveUser)

            If monitoredClientsLiveUsersId = 0 And monitoredDealersLiveUsersId = 0 Then
                liveUsersDic = liveUsersDictionary
            Else
                ' A session is kept if it is a client-office type and either no client root is set
                ' or it descends from it, or the same for dealer-department types with the dealer
                ' root. Example: clients 0 and dealers 30 keep every client-office session but
                ' only dealer-department sessions under 30; other types are dropped. The RedisKey
                ' keys stay unique because they come from liveUsersDictionary's own keys.
                liveUsersDic = liveUsersDictionary.Values.Where(Function(user) (IsClientOffice(user.UserType) And (monitoredClientsLiveUsersId = 0 OrElse UserIsChild(user.UserId, monitoredClientsLiveUsersId))) OrElse (IsDealerDepartment(user.UserType) And (monitoredDealersLiveUsersId = 0 OrElse UserIsChild(user.UserId, monitoredDealersLiveUsersId)))).ToDictionary(Function(x) x.RedisKey)
            End If

            ' A filter that matches nothing clears the grid, just like an empty dictionary.
            If liveUsersDic.Count = 0 Then
                LiveUsersBindingSource.DataSource = Nothing
            Else
                LiveUsersBindingSource.AllowNew = True
                LiveUsersBindingSource.DataSource = liveUsersDic.Values
            End If
        End If

        frmLiveUsers.dgrdLiveUsers.BeginUpdate()
        frmLiveUsers.dgrdLiveUsers.DataSource = LiveUsersBindingSource
        frmLiveUsers.dgrdLiveUsers.EndUpdate()

        SetLiveUsersText()
    End Sub

    ''' <summary>
    ''' Sessions are keyed by RedisKey. A repeated key is ignored entirely: no alert, no grid change
    ''' and no session-monitor check.
    ''' </summary>
    Public Sub AddLiveUserToDictionary(LiveUser As LiveUser, callerForm As Form)
        If finalizingSystem Then Exit Sub

        If Not liveUsersDictionary.ContainsKey(LiveUser.RedisKey) Then
            liveUsersDictionary.Add(LiveUser.RedisKey, LiveUser)

            ' A take-off alert needs the user to be known in usersDictionary, the session to pass
            ' the monitor filter, and showAlertWhenUserTakeOff to be on.
            If usersDictionary.ContainsKey(LiveUser.UserId) Then
                If (IsClientOffice(LiveUser.UserType) And (monitoredClientsLiveUsersId = 0 OrElse UserIsChild(LiveUser.UserId, monitoredClientsLiveUsersId))) OrElse (IsDealerDepartment(LiveUser.UserType) And (monitoredDealersLiveUsersId = 0 OrElse UserIsChild(LiveUser.UserId, monitoredDealersLiveUsersId))) Then
                    If systemSettings.showAlertWhenUserTakeOff Then
                        frmMDI.ShowAlert(My.Resources.GeneralStrings.NewTakeOffStatus, GetUserNodeName(LiveUser.UserId, True, True) + " " + My.Resources.GeneralStrings.HasTookOff, My.Resources.AlertLogin, General.Sounds_Enum.Popup)
                    End If
                End If
            End If

            ' The first session overall triggers a full rebind, which also applies the filter.
            ' Later sessions are appended only if they pass the filter.
            If liveUsersDictionary.Count = 1 Then
                BindLiveUsersGridView()
            Else

                If (IsClientOffice(LiveUser.UserType) And (monitoredClientsLiveUsersId = 0 OrElse UserIsChild(LiveUser.UserId, monitoredClientsLiveUsersId))) OrElse (IsDealerDepartment(LiveUser.UserType) And (monitoredDealersLiveUsersId = 0 OrElse UserIsChild(LiveUser.UserId, monitoredDealersLiveUsersId))) Then
                    ' An empty binding source means no DataSource was set (for example, all
                    ' earlier sessions were filtered out), so it is rebound rather than appended
                    ' to.
                    If LiveUsersBindingSource.Count = 0 Then
                        BindLiveUsersGridView()
                    Else
                        LiveUsersBindingSource.Add(LiveUser)
                    End If

                    SetLiveUsersText()
                End If

            End If

            ' Runs for every newly stored session, whether or not it passed the grid filter or
            ' raised an alert.
            CheckSessionMonitorCockpit(LiveUser, callerForm)

        End If

    End Sub

    ''' <summary>
    ''' Acts only when the logged-in user is a Dealer or Department. Any exception is logged and
    ''' swallowed, so a failure here never undoes the session add that called it.
    ''' </summary>
    Private Sub CheckSessionMonitorCockpit(liveUser As LiveUser, callerForm As Form)

        Try
            If loggedUserTypeID = General.UsersTypes_Enum.Dealer OrElse loggedUserTypeID = General.UsersTypes_Enum.Department Then
                If SessionMonitorCockpitManager.SameIPAlert Then
                    ' The new session is already in liveUsersDictionary, so it is counted.
                    ' Sessions are grouped by UserId, so several sessions of one user count once.
                    ' For example, sessions of users 7, 7 and 9 on one IP give 2 and raise the
                    ' alert; users 7 and 7 alone give 1 and raise nothing.
                    Dim sameIPsCount = liveUsersDictionary.Values.Where(Function(x) x.IpAddress = liveUser.IpAddress).GroupBy(Function(x) x.UserId).Count
                    If sameIPsCount > 1 Then
                        Dim sameIPmessage = String.Format("{0} {1} {2} {3} {4}", sameIPsCount, My.Resources.GeneralStrings.LiveUsers, My.Resources.GeneralStrings.AreUsing, My.Resources.GeneralStrings.IP, liveUser.IpAddress)
                        ShowPopupMessage(sameIPmessage, My.Resources.GeneralStrings.SessionMonitorCockpit, True)
                    End If
                End If

                ' Rules are looked up by IP address, then MAC address, then device type, and the
                ' first match wins. For example, if both the IP and the MAC have entries, the IP
                ' entry's action is used. Disabled rules do nothing.
                If SessionMonitorCockpitManager.SessionsAddresses.Count > 0 Then
                    Dim sessionAddress As SessionAddress = Nothing
                    If SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(liveUser.IpAddress) Then
                        sessionAddress = SessionMonitorCockpitManager.SessionsAddresses(liveUser.IpAddress)
                    ElseIf SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(liveUser.MACAddress) Then
                        sessionAddress = SessionMonitorCockpitManager.SessionsAddresses(liveUser.MACAddress)
                    ElseIf SessionMonitorCockpitManager.SessionsAddresses.ContainsKey(liveUser.DeviceType) Then
                        sessionAddress = SessionMonitorCockpitManager.SessionsAddresses(liveUser.DeviceType)
                    End If

                    If sessionAddress IsNot Nothing AndAlso sessionAddress.Enabled Then
                        Select Case sessionAddress.Action
                            Case General.SessionMonitorAction_Enum.AnnounceMessage
                                Dim announceMessage = String.Format("{0} {1} {2} {3} {4}", CreatedByType(liveUser.UserType), liveUser.NameAcc, My.Resources.GeneralStrings.HasTookOff, My.Resources.GeneralStrings.From, sessionAddress.Address)
                                ShowPopupMessage(announceMessage, My.Resources.GeneralStrings.SessionMonitorCockpit, True)
                            ' The disconnect request carries only this session's UserId and passes
                            ' callerForm to mServer; the model is disposed right after the request
                            ' call.
                            Case General.SessionMonitorAction_Enum.DisconnectSession
                                Dim disconnectModel As New DisconnectUsersModel
                                disconnectModel.UserIds = New List(Of Long)
                                disconnectModel.UserIds.Add(liveUser.UserId)
                                mServer.RequestDisconnectUsers(disconnectModel, callerForm)
                                disconnectModel.Dispose()
                            ' Both shows the announcement popup first, then sends the same
                            ' single-user disconnect request. Any other action value does nothing.
                            Case General.SessionMonitorAction_Enum.Both
                                Dim bothMessage = String.Format("{0} {1} {2} {3} {4}", CreatedByType(liveUser.UserType), liveUser.NameAcc, My.Resources.GeneralStrings.HasTookOff, My.Resources.GeneralStrings.From, sessionAddress.Address)
                                ShowPopupMessage(bothMessage, My.Resources.GeneralStrings.SessionMonitorCockpit, True)

                                Dim disconnectModel As New DisconnectUsersModel
                                disconnectModel.UserIds = New List(Of Long)
                                disconnectModel.UserIds.Add(liveUser.UserId)
                                mServer.RequestDisconnectUsers(disconnectModel, callerForm)
                                disconnectModel.Dispose()
                            Case Else
                        End Select
                    End If
                    sessionAddress = Nothing
                End If
            End If
        Catch ex As Exception
            AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The row is removed only if the binding source holds the stored object; sessions hidden by
    ''' the filter are not in it. The stored instance is used rather than the passed one, since that
    ''' is what was bound.
    ''' </summary>
    Public Sub DeleteLiveUserFromDictionary(liveUser As LiveUser)
        If finalizingSystem Then Exit Sub

        If liveUsersDictionary.ContainsKey(liveUser.RedisKey) Then
            If LiveUsersBindingSource.Contains(liveUsersDictionary(liveUser.RedisKey)) Then
                LiveUsersBindingSource.Remove(liveUsersDictionary(liveUser.RedisKey))
                If LiveUsersBindingSource.Count = 0 Then LiveUsersBindingSource.DataSource = Nothing

                SetLiveUsersText()
            End If
            ' The dictionary entry is removed before the remaining-session count below, so that
            ' count excludes this session.
            liveUsersDictionary.Remove(liveUser.RedisKey)

            If usersDictionary.ContainsKey(liveUser.UserId) Then
                ' The user is marked disconnected only when no other session with the same UserId
                ' remains. Example: user 7 with two sessions keeps Connected after the first
                ' logout and loses it after the second.
                If liveUsersDictionary.Values.Where(Function(user) user.UserId = liveUser.UserId).ToDictionary(Function(x) x.RedisKey).Count = 0 Then usersDictionary(liveUser.UserId).Connected = False

                ' The landing alert uses the same monitor filter and known-user condition as the
                ' take-off alert, gated by showAlertWhenUserLand.
                If (IsClientOffice(liveUser.UserType) And (monitoredClientsLiveUsersId = 0 OrElse UserIsChild(liveUser.UserId, monitoredClientsLiveUsersId))) OrElse (IsDealerDepartment(liveUser.UserType) And (monitoredDealersLiveUsersId = 0 OrElse UserIsChild(liveUser.UserId, monitoredDealersLiveUsersId))) Then
                    If systemSettings.showAlertWhenUserLand Then
                        frmMDI.ShowAlert(My.Resources.GeneralStrings.NewLandingStatus, GetUserNodeName(liveUser.UserId, True, True) + " " + My.Resources.GeneralStrings.HasLanded, My.Resources.AlertLogout, General.Sounds_Enum.Popup)
                    End If
                End If
            End If

            ' When the last session of all is gone, DataSource is cleared even if the removed row
            ' was never in the source, so the next add takes the rebind path.
            If liveUsersDictionary.Count = 0 Then LiveUsersBindingSource.DataSource = Nothing
        End If

    End Sub

#End Region

End Module
