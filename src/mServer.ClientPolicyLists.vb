' Four routines each fetch one kind of policy list from the admin service and hand the result to
' InvokeIfRequired on the caller form. Each rebuilds a module-level dictionary of all policies
' keyed by PolicyId, plus a filtered copy holding only the policies the logged-in user may use.
' Each then redraws its tree on frmClientsPolicies if that form is visible, shows the server
' message on failure, and disposes the result. The client currencies routine also marks its list
' ready, updates the waiting bar, picks a default spreads policy, asks for that policy's details
' and then calls SelectSavedUser.
Imports Telerik.WinControls.UI
Imports System.Data.SqlClient
Imports TelerikExport

Partial Module mServer

    ''' <summary>
    ''' Declared Async Sub, so callers cannot await it; other code learns the list has arrived
    ''' through clientCurrneiesPoliciesIsReady and CheckWaitingBarStatus.
    ''' </summary>
    Public Async Sub CallGetClientCurrenciesPolicies(CallerForm As Form)
        Dim policiesResult As MultiRows(Of ClientCurrenciesPolicy) = Await _LannoVia.AdminService.GetClientCurrenciesPoliciesAsync()
        ' All handling of the result runs inside the InvokeIfRequired lambda, so the module state
        ' and form updates below happen through the caller form rather than directly in the code
        ' after the Await.
        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If policiesResult IsNot Nothing Then
                                                        If policiesResult.Success Then
                                                            If policiesResult.Data IsNot Nothing Then
                                                                ' Policies are sorted by PolicyName before being
                                                                ' keyed by PolicyId, and a duplicate PolicyId makes
                                                                ' ToDictionary throw. When Data is Nothing, the
                                                                ' dictionary from the previous load is kept.
                                                                clientCurrenciesPoliciesDicc = policiesResult.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                                                            End If

                                                            ' An id of -1 in the user's list grants every
                                                            ' policy. For example, ids {3, 7} keep only policies
                                                            ' 3 and 7, while {-1} keeps them all. The filter
                                                            ' reads whatever clientCurrenciesPoliciesDicc holds
                                                            ' at this point.
                                                            If loggedUserClientCurrenciesPoliciesIds IsNot Nothing Then
                                                                permessionedClientCurrenciesPoliciesDicc = clientCurrenciesPoliciesDicc.Values.Where(Function(policy) loggedUserClientCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserClientCurrenciesPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x) x.PolicyId)
                                                            End If

                                                            If frmClientsPolicies.Visible Then
                                                                frmClientsPolicies.FillClientCurrenciesTree(0)
                                                            End If
                                                            ' The ready flag is set before CheckWaitingBarStatus
                                                            ' so that the check already counts this list as
                                                            ' loaded.
                                                            clientCurrneiesPoliciesIsReady = True
                                                            CheckWaitingBarStatus()
                                                            ' Clearing spreadsPolicy first means a value left
                                                            ' over from an earlier load never survives; it is
                                                            ' only chosen again in the branch below.
                                                            spreadsPolicy = Nothing
                                                            ' A default is chosen only when no saved user is
                                                            ' usable. If usersDictionary is Nothing and
                                                            ' lastSelectedUserId is nonzero, the ?. yields
                                                            ' Nothing, the whole condition evaluates as not
                                                            ' true, and the block is skipped.
                                                            If lastSelectedUserId = 0 OrElse Not usersDictionary?.ContainsKey(lastSelectedUserId) Then
                                                                ' Dealer and Department users who are not root or
                                                                ' super-root get a policy from their permitted list.
                                                                ' Office users get the policy stored on their own
                                                                ' user record. Every other user type leaves
                                                                ' spreadsPolicy as Nothing.
                                                                If loggedUserTypeId = UsersTypes_Enum.Dealer Or loggedUserTypeId = UsersTypes_Enum.Department Then
                                                                    If Not (IsSuperRootUser() Or IsRootUser()) Then
                                                                        ' When the permitted dictionary is Nothing, the ?.
                                                                        ' comparison yields Nothing and the block is
                                                                        ' skipped, just as it is for an empty dictionary.
                                                                        If permessionedClientCurrenciesPoliciesDicc?.Count > 0 Then
                                                                            ' Takes the first permitted entry, in dictionary
                                                                            ' enumeration order, whose type is
                                                                            ' PolicyTypeEnum.Policy. If none matches,
                                                                            ' FirstOrDefault returns an empty pair whose Value
                                                                            ' is Nothing, which the next line checks for.
                                                                            Dim firstScript As KeyValuePair(Of Long, ClientCurrenciesPolicy) = permessionedClientCurrenciesPoliciesDicc?.Where(Function(x) x.Value.PolicyTypeId = PolicyTypeEnum.Policy).FirstOrDefault
                                                                            If firstScript.Value IsNot Nothing Then spreadsPolicy = firstScript.Value
                                                                        End If
                                                                    End If
                                                                ElseIf loggedUserTypeId = UsersTypes_Enum.Office Then

                                                                    ' The Office user's CurrenciesPolicyId is looked up
                                                                    ' in the full dictionary, not the permitted one, and
                                                                    ' is used only if that id exists there.
                                                                    If usersDictionary?.ContainsKey(loggedUserId) Then
                                                                        If clientCurrenciesPoliciesDicc?.ContainsKey(usersDictionary(loggedUserId).CurrenciesPolicyId) Then spreadsPolicy = clientCurrenciesPoliciesDicc(usersDictionary(loggedUserId).CurrenciesPolicyId)
                                                                    End If

                                                                End If
                                                            End If
                                                            ' Currency details are fetched on demand: they are
                                                            ' requested only when the chosen policy has no
                                                            ' CurrenciesDetails yet, with the Client user type
                                                            ' and 0 as arguments.
                                                            If spreadsPolicy IsNot Nothing AndAlso spreadsPolicy.CurrenciesDetails Is Nothing Then
                                                                RequestGetCurrenciesPolicyDetails(spreadsPolicy.PolicyId, UsersTypes_Enum.Client, 0, CallerForm)
                                                            End If
                                                            ' SelectSavedUser runs only after spreadsPolicy has
                                                            ' been settled and its details requested.
                                                            SelectSavedUser(CallerForm)
                                                        Else
                                                            ' On failure the ready flag is not set and
                                                            ' CheckWaitingBarStatus is not called from this
                                                            ' routine.
                                                            ShowGeneralMessage(policiesResult.Message)
                                                        End If
                                                        ' The result is disposed on both the success and the
                                                        ' failure path once nothing else in this lambda
                                                        ' reads it.
                                                        policiesResult.Dispose()
                                                        policiesResult = Nothing
                                                    Else
                                                        ' A Nothing result means no response object came
                                                        ' back at all, as opposed to one reporting failure.
                                                        ShowGeneralMessage("Unable To Get Client Scripts Policies, Please Try Again Later.")
                                                    End If
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Follows the same fetch, filter and refresh steps as the client currencies routine, but with
    ''' no ready flag, no default policy and no follow-up request.
    ''' </summary>
    Public Async Sub CallGetRoboDealerPolicies(CallerForm As Form)
        Dim policiesResult As MultiRows(Of RoboDealerPolicy) = Await _LannoVia.AdminService.GetRoboDealerPoliciesAsync()

        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If policiesResult IsNot Nothing Then
                                                        If policiesResult.Success Then
                                                            If policiesResult.Data IsNot Nothing Then
                                                                ' Sorted by name and keyed by PolicyId; a duplicate
                                                                ' id throws, and a Nothing Data keeps the previous
                                                                ' dictionary.
                                                                roboDealerPoliciesDicc = policiesResult.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If loggedUserRoboDealerPoliciesIds IsNot Nothing Then
                                                                ' As with the other lists, -1 in the user's ids
                                                                ' admits every Robo Dealer policy.
                                                                permessionedRoboDealerPoliciesDicc = roboDealerPoliciesDicc.Values.Where(Function(policy) loggedUserRoboDealerPoliciesIds.Contains(-1) OrElse loggedUserRoboDealerPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If frmClientsPolicies.Visible Then
                                                                ' The tree is refreshed only while the policies form
                                                                ' is visible; otherwise the new dictionaries wait
                                                                ' until it is next filled.
                                                                frmClientsPolicies.FillRoboTree(0)
                                                            End If
                                                        Else
                                                            ShowGeneralMessage(policiesResult.Message)
                                                        End If
                                                        policiesResult.Dispose()
                                                        policiesResult = Nothing
                                                    Else
                                                        ShowGeneralMessage("Unable To Get Robo Dealer Policies, Please Try Again Later.")
                                                    End If
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Same pattern again, this time for account copier policies.
    ''' </summary>
    Public Async Sub CallGetAccountCopierPolicies(CallerForm As Form)

        Dim policiesResult As MultiRows(Of AccountCopierPolicy) = Await _LannoVia.AdminService.GetAccountCopierPoliciesAsync()

        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If policiesResult IsNot Nothing Then
                                                        If policiesResult.Success Then
                                                            If policiesResult.Data IsNot Nothing Then
                                                                AccountCopierPoliciesDicc = policiesResult.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If loggedUserAccountCopierPoliciesIds IsNot Nothing Then
                                                                ' Filters the full AccountCopierPoliciesDicc, which
                                                                ' still holds earlier data if this response had no
                                                                ' Data.
                                                                permessionedAccountCopierPoliciesDicc = AccountCopierPoliciesDicc.Values.Where(Function(policy) loggedUserAccountCopierPoliciesIds.Contains(-1) OrElse loggedUserAccountCopierPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If frmClientsPolicies.Visible Then
                                                                ' Only a visible form is refreshed here.
                                                                frmClientsPolicies.FillCopierTree(0)
                                                            End If
                                                        Else
                                                            ShowGeneralMessage(policiesResult.Message)
                                                        End If
                                                        policiesResult.Dispose()
                                                        policiesResult = Nothing
                                                    Else
                                                        ShowGeneralMessage("Unable To Get Account Copier Policies, Please Try Again Later.")
                                                    End If
                                                End Sub)

    End Sub

    ''' <summary>
    ''' Same pattern for agent commission policies.
    ''' </summary>
    Public Async Sub CallGetAgentCommissionPolicies(CallerForm As Form)
        Dim policiesResult As MultiRows(Of AgentCommissionPolicy) = Await _LannoVia.AdminService.GetAgentCommissionPoliciesAsync()

        Extensions.InvokeIfRequired(CallerForm, Sub()
                                                    If policiesResult IsNot Nothing Then
                                                        If policiesResult.Success Then
                                                            If policiesResult.Data IsNot Nothing Then
                                                                AgentCommissionPoliciesDicc = policiesResult.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If loggedUserAgentCommissionPoliciesIds IsNot Nothing Then
                                                                ' -1 in loggedUserAgentCommissionPoliciesIds grants
                                                                ' all agent commission policies; otherwise only the
                                                                ' listed ids are kept.
                                                                permessionedAgentCommissionPoliciesDicc = AgentCommissionPoliciesDicc.Values.Where(Function(policy) loggedUserAgentCommissionPoliciesIds.Contains(-1) OrElse loggedUserAgentCommissionPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x) x.PolicyId)
                                                            End If
                                                            If frmClientsPolicies.Visible Then
                                                                ' Unlike the other trees, FillAgentTree is given
                                                                ' Nothing rather than 0.
                                                                frmClientsPolicies.FillAgentTree(Nothing)
                                                            End If
                                                        Else
                                                            ShowGeneralMessage(policiesResult.Message)
                                                        End If
                                                        ' Disposal happens after both the success and the
                                                        ' failure branches, matching the other three
                                                        ' routines.
                                                        policiesResult.Dispose()
                                                        policiesResult = Nothing
                                                    Else
                                                        ShowGeneralMessage("Unable To Get Agent Commission Policies, Please Try Again Later.")
                                                    End If
                                                End Sub)

    End Sub

End Module
