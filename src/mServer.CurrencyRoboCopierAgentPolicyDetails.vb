' Five Async Sub handlers each fetch the detail rows for one policy id from the admin service,
' then run the rest on the caller form's UI thread through InvokeIfRequired. On success, a handler
' attaches the rows to the cached policy in its module-level dictionary and rebinds the matching
' grid on the policies form if that form's group Tag holds the same id. On failure or a null
' response, a handler shows a message. The two currency handlers also take a selectedUserId: a
' positive value means a user selection is waiting on this load, so they either continue it with
' SelectUser or reset it with SetIsSelectingUserValue(False, ""). Being Async Sub, none of these
' can be awaited by the caller, so callers cannot tell when the cache has been filled.
Imports System.Collections.Concurrent
Imports ArkCommunication.Models
Imports Melviria.Entities
Imports CyteTro.Common
Imports Melviria.Entities.Columns
Imports System.Web
Partial Module mServer

#Region "0 Selecting User Details"
    ''' <summary>
    '''  Gets the Dealer Currencies Policy Details
    ''' </summary>
    Public Async Sub CallGetDealerCurrenciesPolicyDetails(ByVal policyId As Long, ByVal selectedUserId As Long, ByVal CallerForm As Form)
        Dim result As MultiRows(Of DealerCurrenciesPolicyDetails) = Nothing
        ' The await runs before any UI work, so the service call does not block the form;
        ' everything that touches forms or shared dictionaries is deferred to the InvokeIfRequired
        ' callback.
        result = Await _LannoVia.AdminService.GetCurrenciesPolicyDetailsAsync(Of DealerCurrenciesPolicyDetails)(policyId)

        CallerForm.InvokeIfRequired(
            Sub()
                ' A Nothing result means no response object came back at all, which is handled
                ' separately from a response whose Success flag is False.
                If result IsNot Nothing Then
                    If result.Success Then
                        ' A policy id that is not cached is ignored for storage and binding, but
                        ' the user-selection step below still runs.
                        If dealerCurrenciesPoliciesDicc IsNot Nothing AndAlso dealerCurrenciesPoliciesDicc.ContainsKey(policyId) Then
                            Dim policy As DealerCurrenciesPolicy = dealerCurrenciesPoliciesDicc(policyId)
                            ' Details are filled only once per cached policy; if a second load for
                            ' the same id arrives, the rows already stored are kept and the new
                            ' rows are not attached.
                            If policy.CurrenciesDetails Is Nothing Then
                                policy.CurrenciesDetails = result.Data
                            End If
                            ' Rebinding happens only when the form is visible and its currencies
                            ' group Tag is this id; the Tag null check comes first, so an unset
                            ' Tag skips rebinding without comparing it.
                            If frmDealersPolicies.Visible AndAlso frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag IsNot Nothing AndAlso frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag = policyId Then
                                frmDealersPolicies.BindSelectedCurrenciesGridView(policy)
                            End If
                            policy = Nothing
                        End If
                        ' A positive selectedUserId means this load was part of selecting a user;
                        ' 0 or a negative value marks a plain policy load with no follow-up.
                        If selectedUserId > 0 Then
                            SelectUser(selectedUserId, False, True, CallerForm)
                        End If
                    Else
                        ShowGeneralMessage(result.Message)
                        ' On a failed load, the pending selection is reset instead of continued,
                        ' so the selecting state does not stay set.
                        If selectedUserId > 0 Then
                            SetIsSelectingUserValue(False, "")
                        End If
                    End If
                    ' The result is disposed inside the callback, after its Data has been handed
                    ' to the policy, and not right after the await.
                    result.Dispose()
                    result = Nothing
                Else
                    ' This branch also resets a pending user selection, as on a failed response.
                    ShowGeneralMessage("Unable To Get Dealer Scripts Policy Details, Please Try Again Later.")
                    If selectedUserId > 0 Then
                        SetIsSelectingUserValue(False, "")
                    End If
                End If
            End Sub)
    End Sub


    ''' <summary>
    '''  Gets the Client Currencies Policy Details
    ''' </summary>
    Public Async Sub CallGetClientCurrenciesPolicyDetails(ByVal policyId As Long, ByVal selectedUserId As Long, ByVal CallerForm As Form)
        Dim result As MultiRows(Of ClientCurrenciesPolicyDetails) = Nothing
        ' This is the same generic service call as the dealer version, typed here to client rows.
        result = Await _LannoVia.AdminService.GetCurrenciesPolicyDetailsAsync(Of ClientCurrenciesPolicyDetails)(policyId)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        If clientCurrenciesPoliciesDicc IsNot Nothing AndAlso clientCurrenciesPoliciesDicc.ContainsKey(policyId) Then
                            Dim refreshBidAsk As Boolean = False
                            ' The flag is computed before the cached policy gets its details. If
                            ' spreadsPolicy is that same cached object, the check still sees it
                            ' empty. For example, if spreadsPolicy.PolicyId is 7 with no details
                            ' and this call loads policy 7, refreshBidAsk becomes True.
                            If spreadsPolicy IsNot Nothing AndAlso spreadsPolicy.CurrenciesDetails Is Nothing AndAlso spreadsPolicy.PolicyId = policyId Then
                                refreshBidAsk = True
                            End If

                            Dim policy As ClientCurrenciesPolicy = clientCurrenciesPoliciesDicc(policyId)
                            ' As with dealers, an already filled policy keeps its first set of
                            ' rows.
                            If policy.CurrenciesDetails Is Nothing Then
                                policy.CurrenciesDetails = result.Data
                            End If

                            If frmClientsPolicies.Visible AndAlso frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag = policyId Then
                                frmClientsPolicies.BindSelectedCurrenciesGridView(policy)
                            End If

                            ' Bid/ask values are refreshed only after the policy's details are
                            ' stored and the grid is rebound, so the refresh works with the loaded
                            ' rows.
                            If refreshBidAsk Then
                                RefreshBidAskValuesForAllCurrencies()
                            End If

                            policy = Nothing
                        End If
                        ' Selection continues even when the policy id was not in the client
                        ' dictionary.
                        If selectedUserId > 0 Then
                            SelectUser(selectedUserId, False, True, CallerForm)
                        End If
                    Else
                        ShowGeneralMessage(result.Message)
                        ' Failure resets the pending selection in the same way as in the dealer
                        ' handler.
                        If selectedUserId > 0 Then
                            SetIsSelectingUserValue(False, "")
                        End If
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Client Scripts Policy Details, Please Try Again Later.")
                    If selectedUserId > 0 Then
                        SetIsSelectingUserValue(False, "")
                    End If
                End If
            End Sub)
    End Sub

    ''' <summary>
    ''' Gets the RoboDealer Policy Details
    ''' </summary>
    Public Async Sub CallGetRoboDealerPolicyDetails(ByVal policyId As Long, ByVal CallerForm As Form)
        Dim resultRoboDealerPolicyDetails As MultiRows(Of RoboDealerPolicyDetails) = Nothing
        ' Unlike the currency handlers, the robo, account copier and agent commission handlers
        ' have no selectedUserId, so they never continue or reset a user selection.
        resultRoboDealerPolicyDetails = Await _LannoVia.AdminService.GetRoboDealerPolicyDetailsAsync(policyId)

        CallerForm.InvokeIfRequired(
            Sub()
                If resultRoboDealerPolicyDetails IsNot Nothing Then
                    If resultRoboDealerPolicyDetails.Success Then
                        ' The robo entry is filled only if it is cached and still has no details.
                        If roboDealerPoliciesDicc IsNot Nothing AndAlso roboDealerPoliciesDicc.ContainsKey(policyId) Then
                            Dim policy As RoboDealerPolicy = roboDealerPoliciesDicc(policyId)
                            If policy.CurrenciesDetails Is Nothing Then
                                policy.CurrenciesDetails = resultRoboDealerPolicyDetails.Data
                            End If
                            ' The robo grid on the clients policies form is rebound only when its
                            ' group Tag matches this id.
                            If frmClientsPolicies.Visible AndAlso frmClientsPolicies.GroupRoboSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupRoboSelectedPolicies.Tag = policyId Then
                                frmClientsPolicies.BindSelectedRoboGridView(policy)
                            End If
                            policy = Nothing
                        End If
                    Else
                        ShowGeneralMessage(resultRoboDealerPolicyDetails.Message)
                    End If
                    ' The result is disposed on both the success and the failed-response paths.
                    resultRoboDealerPolicyDetails.Dispose()
                    resultRoboDealerPolicyDetails = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Robo Dealer Policy Details, Please Try Again Later.")
                End If
            End Sub)


    End Sub

    ''' <summary>
    ''' Gets the Account Copier Policy Details
    ''' </summary>
    Public Async Sub CallGetAccountCopierPolicyDetails(ByVal policyId As Long, ByVal CallerForm As Form)
        Dim result As MultiRows(Of AccountCopierPolicyDetails) = Nothing
        ' Account copier details come from their own service method and fill
        ' AccountCopierPoliciesDicc entries.
        result = Await _LannoVia.AdminService.GetAccountCopierPolicyDetailsAsync(policyId)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        ' The entry is filled only if it is cached and its CurrenciesDetails is
                        ' still Nothing.
                        If AccountCopierPoliciesDicc IsNot Nothing AndAlso AccountCopierPoliciesDicc.ContainsKey(policyId) Then
                            Dim policy As AccountCopierPolicy = AccountCopierPoliciesDicc(policyId)
                            If policy.CurrenciesDetails Is Nothing Then
                                policy.CurrenciesDetails = result.Data
                            End If
                            ' Rebinding needs the form to be visible and the account copier group
                            ' Tag to hold this id.
                            If frmClientsPolicies.Visible AndAlso frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag = policyId Then
                                frmClientsPolicies.BindSelectedAccountCopierGridView(policy)
                            End If
                            policy = Nothing
                        End If
                    Else
                        ShowGeneralMessage(result.Message)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Account Copier Policy Details, Please Try Again Later.")
                End If
            End Sub)

    End Sub

    ''' <summary>
    ''' Gets the Agent Commission Policy Details
    ''' </summary>
    Public Async Sub CallGetAgentCommissionPolicyDetails(ByVal policyId As Long, ByVal CallerForm As Form)
        Dim result As MultiRows(Of AgentCommissionPolicyDetails) = Nothing
        ' Agent commission details follow the same load, store and rebind sequence as the account
        ' copier handler.
        result = Await _LannoVia.AdminService.GetAgentCommissionPolicyDetailsAsync(policyId)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        If AgentCommissionPoliciesDicc IsNot Nothing AndAlso AgentCommissionPoliciesDicc.ContainsKey(policyId) Then
                            Dim policy As AgentCommissionPolicy = AgentCommissionPoliciesDicc(policyId)
                            If policy.CurrenciesDetails Is Nothing Then
                                ' Once set, these details are not overwritten by later loads for
                                ' the same id.
                                policy.CurrenciesDetails = result.Data
                            End If
                            ' The agent commission grid is rebound only for the policy currently
                            ' tagged on the visible form.
                            If frmClientsPolicies.Visible AndAlso frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag = policyId Then
                                frmClientsPolicies.BindSelectedAgentCommissionGridView(policy)
                            End If
                            policy = Nothing
                        End If
                    Else
                        ShowGeneralMessage(result.Message)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    ' A null response shows only this message, because there is no pending user
                    ' selection to reset.
                    ShowGeneralMessage("Unable To Get Agent Commission Policy Details, Please Try Again Later.")
                End If
            End Sub)

    End Sub
#End Region

End Module
