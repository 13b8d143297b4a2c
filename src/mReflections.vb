' Applies reflection messages pushed to this client to the cached users and to the navigator's
' accounts tree. Each handler first exits while the system is finalizing or when the affected user
' is not cached. It then unpacks the message through _LannoVia.ExctractReflection into a Row,
' updates usersDictionary, redraws the tree between BeginUpdate and EndUpdate, and disposes the
' row. When an update targets the logged-in user, it also refreshes the logged-user globals,
' rebuilds the permissioned policy dictionaries and reconfigures the open policy forms. It then
' applies the user's new generic policy from the cache, or requests it from the server.
Partial Module mReflections

#Region "Client Creation"

    ''' <summary>
    ''' The affectedUserId only gates whether the message is handled at all; the new user's id comes
    ''' from the message body.
    ''' </summary>
    Public Sub CreateClientOfficeReflection(ByVal affectedUserId As Long, ByVal message As String)
        If finalizingSystem OrElse Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub

        Dim clientObject = _LannoVia.ExctractReflection(Of Row(Of User))(message)
        ' A user id that is already cached means the creation was already applied, so the row is
        ' disposed and nothing is added twice.
        If usersDictionary.ContainsKey(clientObject.Data.Id) Then
            clientObject.Dispose()
            Exit Sub
        End If

        ' The user goes into the dictionary before its tree node is built, so the cached object
        ' and the node refer to the same data.
        AddUserToDictionary(clientObject.Data)

        ' BeginUpdate and EndUpdate wrap the node insertion so the tree view holds off redrawing
        ' until the change is complete.
        frmNavigator.TreeViewAccounts.BeginUpdate()
        frmNavigator.AddUserNodeToUsersTreeTree(clientObject.Data)
        frmNavigator.TreeViewAccounts.EndUpdate()

        clientObject.Dispose()
    End Sub

    ''' <summary>
    ''' Same steps as the client creation handler: gate on a known affected user, drop duplicates by
    ''' id, cache, add a tree node, then dispose.
    ''' </summary>
    Public Sub CreateDealerDepartmentReflection(ByVal affectedUserId As Long, ByVal message As String)
        If finalizingSystem OrElse Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub

        Dim clientObject = _LannoVia.ExctractReflection(Of Row(Of User))(message)
        If usersDictionary.ContainsKey(clientObject.Data.Id) Then
            clientObject.Dispose()
            Exit Sub
        End If

        AddUserToDictionary(clientObject.Data)

        frmNavigator.TreeViewAccounts.BeginUpdate()
        frmNavigator.AddUserNodeToUsersTreeTree(clientObject.Data)
        frmNavigator.TreeViewAccounts.EndUpdate()

        clientObject.Dispose()
    End Sub

#End Region

#Region "User Modification "

    ''' <summary>
    ''' Applies a partial update in which every field of UpdateUserRef is optional, so a Nothing
    ''' value means the field is left unchanged.
    ''' </summary>
    Public Sub UpdateDealerDepartmentReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal callerForm As Form)
        If finalizingSystem OrElse Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub

        Dim reflectionRow = _LannoVia.ExctractReflection(Of Row(Of UpdateUserRef))(message)

        ' Each assignment runs only when the message carries that field. For example, a message
        ' with only LastName set changes LastName and keeps every other cached value.
        If reflectionRow.Data.CurrencyPolicyId IsNot Nothing Then usersDictionary(affectedUserId).CurrenciesPolicyId = reflectionRow.Data.CurrencyPolicyId
        If reflectionRow.Data.FirstName IsNot Nothing Then usersDictionary(affectedUserId).FirstName = reflectionRow.Data.FirstName
        If reflectionRow.Data.GenericPolicyId IsNot Nothing Then usersDictionary(affectedUserId).GenericPolicyId = reflectionRow.Data.GenericPolicyId
        ' no need for changing password  object, we will never need this information in ARK.
        If reflectionRow.Data.LastName IsNot Nothing Then usersDictionary(affectedUserId).LastName = reflectionRow.Data.LastName
        If reflectionRow.Data.Username IsNot Nothing Then usersDictionary(affectedUserId).UserName = reflectionRow.Data.Username
        If reflectionRow.Data.WhiteLabel IsNot Nothing Then usersDictionary(affectedUserId).WhiteLabel = reflectionRow.Data.WhiteLabel
        If reflectionRow.Data.Demo IsNot Nothing Then usersDictionary(affectedUserId).Demo = reflectionRow.Data.Demo
        If reflectionRow.Data.Locked IsNot Nothing Then usersDictionary(affectedUserId).Locked = reflectionRow.Data.Locked
        If reflectionRow.Data.UserCurrencyId IsNot Nothing Then usersDictionary(affectedUserId).UserCurrencyId = reflectionRow.Data.UserCurrencyId
        If reflectionRow.Data.MaxUser IsNot Nothing Then usersDictionary(affectedUserId).MaxUser = reflectionRow.Data.MaxUser

        frmNavigator.TreeViewAccounts.BeginUpdate()
        ' The node is refreshed from the cached user after all field updates are merged, not from
        ' the message.
        frmNavigator.UpdateUserNodeInUsersTree(usersDictionary(affectedUserId))
        frmNavigator.TreeViewAccounts.EndUpdate()

        ' This check compares the row's AffectedId, not the affectedUserId parameter, against the
        ' logged-in user.
        If reflectionRow.AffectedId = loggedUserID Then
            If Not reflectionRow.Data.FirstName Is Nothing Then loggedUserFirstName = reflectionRow.Data.FirstName
            If Not reflectionRow.Data.LastName Is Nothing Then loggedUserLastName = reflectionRow.Data.LastName
            If Not reflectionRow.Data.Username Is Nothing Then loggedUserUsername = reflectionRow.Data.Username
            If reflectionRow.Data.UserCurrencyId IsNot Nothing Then loggedUserCurrencyId = reflectionRow.Data.UserCurrencyId

            ' SetMDIText runs after the logged-user fields above are assigned.
            SetMDIText()

            ' updating policies reflection

            If reflectionRow.Data.dealerGenericPolicyIdNodes IsNot Nothing Then loggedUserDealerGenericPoliciesIds = reflectionRow.Data.dealerGenericPolicyIdNodes Else loggedUserDealerGenericPoliciesIds = New List(Of Long)
            ' Unlike the user fields, a missing policy list is replaced by an empty list rather
            ' than kept, so the logged user is left with no ids of that kind.
            If reflectionRow.Data.dealerCurrencyPolicyIdNodes IsNot Nothing Then loggedUserDealerCurrenciesPoliciesIds = reflectionRow.Data.dealerCurrencyPolicyIdNodes Else loggedUserDealerCurrenciesPoliciesIds = New List(Of Long)
            If reflectionRow.Data.clientGenericPolicyIdNodes IsNot Nothing Then loggedUserClientGenericPoliciesIds = reflectionRow.Data.clientGenericPolicyIdNodes Else loggedUserClientGenericPoliciesIds = New List(Of Long)
            If reflectionRow.Data.ClientCurrencyPolicyIdNodes IsNot Nothing Then loggedUserClientCurrenciesPoliciesIds = reflectionRow.Data.ClientCurrencyPolicyIdNodes Else loggedUserClientCurrenciesPoliciesIds = New List(Of Long)
            If reflectionRow.Data.roboDealerPolicyIdNodes IsNot Nothing Then loggedUserRoboDealerPoliciesIds = reflectionRow.Data.roboDealerPolicyIdNodes Else loggedUserRoboDealerPoliciesIds = New List(Of Long)
            If reflectionRow.Data.accountMirroringPolicyIdNodes IsNot Nothing Then loggedUserAccountCopierPoliciesIds = reflectionRow.Data.accountMirroringPolicyIdNodes Else loggedUserAccountCopierPoliciesIds = New List(Of Long)
            If reflectionRow.Data.agentCommissionPolicyIdNodes IsNot Nothing Then loggedUserAgentCommissionPoliciesIds = reflectionRow.Data.agentCommissionPolicyIdNodes Else loggedUserAgentCommissionPoliciesIds = New List(Of Long)


            ' An id of -1 in the list acts as a wildcard. For example, ids {3, 7} keep policies 3
            ' and 7, ids {-1} keep every cached policy, and an empty list keeps none. The results
            ' are keyed by PolicyId.
            permessionedDealerGenericPoliciesDicc = (From policy In dealerGenericPoliciesDicc.Values Where loggedUserDealerGenericPoliciesIds.Contains(-1) OrElse loggedUserDealerGenericPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As DealerGenericPolicy) x.PolicyId)
            permessionedDealerCurrenciesPoliciesDicc = (From policy In dealerCurrenciesPoliciesDicc.Values Where loggedUserDealerCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserDealerCurrenciesPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As DealerCurrenciesPolicy) x.PolicyId)
            permessionedClientGenericPoliciesDicc = (From policy In clientGenericPoliciesDicc.Values Where loggedUserClientGenericPoliciesIds.Contains(-1) OrElse loggedUserClientGenericPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As ClientGenericPolicy) x.PolicyId)
            permessionedClientCurrenciesPoliciesDicc = (From policy In clientCurrenciesPoliciesDicc.Values Where loggedUserClientCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserClientCurrenciesPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As ClientCurrenciesPolicy) x.PolicyId)
            permessionedRoboDealerPoliciesDicc = (From policy In roboDealerPoliciesDicc.Values Where loggedUserRoboDealerPoliciesIds.Contains(-1) OrElse loggedUserRoboDealerPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As RoboDealerPolicy) x.PolicyId)
            permessionedAccountCopierPoliciesDicc = (From policy In AccountCopierPoliciesDicc.Values Where loggedUserAccountCopierPoliciesIds.Contains(-1) OrElse loggedUserAccountCopierPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As AccountCopierPolicy) x.PolicyId)
            permessionedAgentCommissionPoliciesDicc = (From policy In AgentCommissionPoliciesDicc.Values Where loggedUserAgentCommissionPoliciesIds.Contains(-1) OrElse loggedUserAgentCommissionPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x As AgentCommissionPolicy) x.PolicyId)

            If frmDealersPolicies.Visible Then
                ' Forms that are not visible are skipped here.
                BindDealerGenericPoliciesGridView(Nothing)  ' it will rebind the policies to include/exclude any policies
                frmDealersPolicies.FillDealerCurrenciesTree(Nothing)
            End If


            If frmClientsPolicies.Visible Then
                BindClientGenericPoliciesGridView(Nothing)  ' it will rebind the policies to include/exclude any policies
                frmClientsPolicies.FillClientCurrenciesTree(Nothing)
                frmClientsPolicies.FillRoboTree(Nothing)
                frmClientsPolicies.FillCopierTree(Nothing)
                frmClientsPolicies.FillAgentTree(Nothing)
            End If


            ' The policy reconfiguration below runs only when the message carries a generic policy
            ' id that differs from the logged user's current one.
            If reflectionRow.Data.GenericPolicyId IsNot Nothing AndAlso _
                    loggedUserGeneicPolicyId <> reflectionRow.Data.GenericPolicyId Then ' if the Generic policy Id is different but current dictionary has that policy. Junior and up.

                ' The cached policy is applied locally only when it exists and has a GmtOffset.
                ' Otherwise its details are requested from the server.
                If _
                    dealerGenericPoliciesDicc.ContainsKey(reflectionRow.Data.GenericPolicyId) _
                    AndAlso dealerGenericPoliciesDicc(reflectionRow.Data.GenericPolicyId).GmtOffset IsNot Nothing Then  ' dealer junior.

                    FillloggedDealerGenericPolicy(dealerGenericPoliciesDicc(reflectionRow.Data.GenericPolicyId))

                    If frmDealersPolicies.Visible Then
                        ConfigureDealerCurrenciesPolicyForm()
                        ConfigureDealerGenericPolicyForm()
                    End If

                    If frmClientsPolicies.Visible Then
                        ConfigureClientCurrenciesPolicyForm()
                        ConfigureClientGenericPolicyForm()
                        ConfigureRoboPolicyForm()
                        ConfigureAccountCopierPolicyForm()
                        ConfigureAgentCommissionPolicyForm()
                    End If

                    ' Each open form is refreshed against the newly applied generic policy, and
                    ' hidden forms are left alone.
                    If frmNewEditClient.Visible Then frmNewEditClient.ControlPercentageVisibility()

                    If frmMoneyTransactions.Visible Then
                        ConfigureMoneyTransactionsForm()
                    End If

                    'general work for updating
                    ReshowMarketTradingInstances()

                Else

                    ' When the policy is not cached with a GmtOffset, its details are fetched as a
                    ' Dealer policy, passing the caller form along to the request.
                    RequestGetGenericPolicyDetails(reflectionRow.Data.GenericPolicyId, General.UsersTypes_Enum.Dealer, Nothing, False, callerForm)

                End If

            End If

        End If

        ' The row is disposed on every path that reaches deserialization. The early exit at the
        ' top returns before any row exists.
        reflectionRow.Dispose()

    End Sub

#End Region


End Module
