' Fetches one generic policy, for a dealer or a client, from the admin service, caches it in the
' matching policy dictionary and updates the forms that depend on it. Each of the two async subs
' awaits GetGenericPolicyDetailsAsync and then hands all further work to
' CallerForm.InvokeIfRequired, so the shared dictionaries and forms are changed on that form's
' thread. Both read and write module state: the policy dictionaries, usersDictionary, loggedUserID
' and the logged-user policy objects. When the fetched policy is the logged-in user's own, the
' dealer path reconfigures the visible forms and, on an initializing call, resets the report
' filters and sends a set of data requests gated by permission flags; the client path instead
' marks client policies ready and reselects the saved user. Both finish by selecting the user when
' selectedUserId is positive, or by clearing the user-selection flag when the fetch fails.
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Data.OleDb
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports SharedLibrary
Imports TradingLibrary
Imports System.Data.SqlClient
Partial Module mServer

#Region "Referential Data"

#Region "Get Dealer Generic Policy Details"

    ''' <summary>
    ''' As an Async Sub it cannot be awaited, so the caller carries on once the service call starts
    ''' and every effect comes later inside the invoked lambda. A selectedUserId of zero or less
    ''' means no user is selected afterwards.
    ''' </summary>
    Public Async Sub CallGetDealerGenericPolicyDetails(policyId As Long, selectedUserId As Long, isInitializingCall As Boolean, CallerForm As Form)

        ' The result has three outcomes handled below: Nothing shows a fixed retry message,
        ' Success False shows the service's own Message, and Success True updates the cache and
        ' forms.
        Dim dealerGenericPolicyData As Row(Of DealerGenericPolicy) = Await _LannoVia.AdminService.GetGenericPolicyDetailsAsync(Of DealerGenericPolicy)(policyId)

        ' Everything after the await is marshalled to CallerForm's thread, because it writes
        ' shared dictionaries and touches form controls.
        CallerForm.InvokeIfRequired(Sub()

                                        If (dealerGenericPolicyData IsNot Nothing) Then

                                            If dealerGenericPolicyData.Success Then

                                                ' Only the caching and the policies-form refresh
                                                ' depend on the dictionary existing; the logged-user
                                                ' block below is checked either way.
                                                If dealerGenericPoliciesDicc IsNot Nothing Then

                                                    ' An unknown id first gets a placeholder entry named
                                                    ' with the NoPrivPolicy resource string, so the
                                                    ' lookups by policyId below have an entry to read.
                                                    If Not dealerGenericPoliciesDicc.ContainsKey(policyId) Then

                                                        AddDealerGenericPolicyToDictionary(New DealerGenericPolicy With {.PolicyId = policyId,
                                                                                                                             .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy})
                                                    End If

                                                    ' The name is taken from the cached entry and not
                                                    ' from the service response, so a name already in
                                                    ' the list, or the placeholder, is kept.
                                                    Dim policyName As String = dealerGenericPoliciesDicc(policyId).PolicyName

                                                    ' A cached entry whose GmtOffset is Nothing is
                                                    ' filled from the fetched data; an entry that
                                                    ' already has a GmtOffset is left as it is, and the
                                                    ' fetched data only feeds the checks that follow.
                                                    If (dealerGenericPoliciesDicc(policyId).GmtOffset Is Nothing) Then
                                                        ' The id and the cached name are stamped on the
                                                        ' fetched object before the fill, so the stored
                                                        ' entry keeps them.
                                                        With dealerGenericPolicyData.Data
                                                            .PolicyId = policyId
                                                            .PolicyName = policyName
                                                        End With
                                                        FillDealerGenericPolicy(policyId, dealerGenericPolicyData.Data)
                                                    End If


                                                    ' The selected-policy panel is refreshed only when
                                                    ' the dealer policies form is open and its group's
                                                    ' Tag holds this policy's id, i.e. the user is
                                                    ' looking at this very policy.
                                                    If frmDealersPolicies.Visible Then

                                                        If frmDealersPolicies.GroupSelectedGenericPolicies.Tag IsNot Nothing Then

                                                            If frmDealersPolicies.GroupSelectedGenericPolicies.Tag = policyId Then
                                                                frmDealersPolicies.FillSelectedGenericPolicy(dealerGenericPoliciesDicc(policyId))
                                                            End If

                                                        End If
                                                    End If

                                                End If

                                                ' The logged-in user's own policy drives the
                                                ' permissions below; when the fetched id matches it,
                                                ' the logged policy is refreshed and every visible
                                                ' dependent form is reconfigured.
                                                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(loggedUserID) Then

                                                    If usersDictionary(loggedUserID).GenericPolicyId = policyId Then
                                                        ' This runs before the permission checks further
                                                        ' down, which read loggedDealerGenericPolicy.
                                                        FillloggedDealerGenericPolicy(dealerGenericPoliciesDicc(policyId))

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
                                                        If frmNewEditClient.Visible Then
                                                            frmNewEditClient.ControlPercentageVisibility()
                                                        End If
                                                        If frmMoneyTransactions.Visible Then
                                                            ConfigureMoneyTransactionsForm()
                                                        End If

                                                        ' Unlike the block below, this runs on every
                                                        ' matching fetch, not only the initializing one.
                                                        ReshowMarketTradingInstances()

                                                        ' Only the initializing call resets the report state
                                                        ' and sends the first round of data requests, each
                                                        ' one gated by its own permission flag.
                                                        If isInitializingCall Then

                                                            ' The first clients node's Name is the id sent with
                                                            ' most requests; with no node, those requests are
                                                            ' skipped, while live users and pending positions
                                                            ' are still requested.
                                                            Dim clientsTreeNode As RadTreeNode = GetFirstClientsNode()

                                                            ' The id is added only once, so repeated
                                                            ' initializing calls do not duplicate it in
                                                            ' lastReportedIds.
                                                            If clientsTreeNode IsNot Nothing AndAlso Not lastReportedIds.Contains(clientsTreeNode.Name) Then
                                                                lastReportedIds.Add(clientsTreeNode.Name)
                                                            End If

                                                            ' The range spans today in full: with AppNow at
                                                            ' 14:30 on some day, it runs from 00:00:00 to
                                                            ' 23:59:59 of that same day.
                                                            lastReportedFromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, 0, 0, 0)
                                                            lastReportedToDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, 23, 59, 59)
                                                            lastReportedWithDemo = False
                                                            lastReportedWithTotals = False
                                                            ' The monitored ids are reset to zero together with
                                                            ' the report filters before the new requests go out.
                                                            monitoredLiveTransactionsId = 0
                                                            monitoredClientsLiveUsersId = 0
                                                            monitoredDealersLiveUsersId = 0

                                                            ' Every request below checks
                                                            ' loggedDealerGenericPolicy for Nothing before
                                                            ' reading its flags.
                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeFloatingScreen Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    RequestGetOpenedSummary(clientsTreeNode.Name, CallerForm)
                                                                End If
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeSettledScreen Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    ' The closed summary starts at the last-day period
                                                                    ' and runs up to Date.MaxValue; the menu is then
                                                                    ' unchecked and LastDay checked, so the form shows
                                                                    ' the period that was requested.
                                                                    RequestGetClosedSummary(clientsTreeNode.Name, SpecificPeriodInLocalTime(Periods_Enum.LastDay), Date.MaxValue, Periods_Enum.LastDay, CallerForm)
                                                                    frmClosedSummary.UncheckAllItems()
                                                                    frmClosedSummary.RadMenuItemLastDay.IsChecked = True
                                                                End If
                                                            End If

                                                            ' The live transaction log needs two flags at once:
                                                            ' the screen flag and the report flag.
                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeTransactionLogScreen AndAlso loggedDealerGenericPolicy.canSeeReportTransactionsLog Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    RequestGetLiveTransactions(clientsTreeNode.Name, SpecificPeriodInLocalTime(Periods_Enum.LastDay), Date.MaxValue, 100, CallerForm)
                                                                End If
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeLiveUsersScreen Then
                                                                RequestGetLiveUsers(CallerForm)
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeMarginCallScreen Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    ' The node Name is a String placed in a List(Of
                                                                    ' Long), so it is converted implicitly and must hold
                                                                    ' a numeric id.
                                                                    RequestGetMarginCall(New List(Of Long) From {clientsTreeNode.Name}, CallerForm)
                                                                End If
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanChangeCashDeliveryStatus Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    RequestGetPendingCashRequests(clientsTreeNode.Name, CallerForm)
                                                                End If
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanChangeCreditLoanStatus Then
                                                                If clientsTreeNode IsNot Nothing Then
                                                                    RequestGetPendingCreditLoans(clientsTreeNode.Name, CallerForm)
                                                                End If
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeeManualHandlingScreen Then
                                                                ' Manual handling asks only for positions with
                                                                ' RoboHandling_Enum.Manual; the pending robo orders
                                                                ' request below passes Nothing as the handling value
                                                                ' instead.
                                                                RequestGetPendingPositions(RoboHandling_Enum.Manual, Nothing, False, CallerForm)
                                                            End If

                                                            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanSeePendingRoboOrdersScreen Then
                                                                RequestGetPendingPositions(Nothing, Nothing, False, CallerForm)
                                                            End If

                                                        End If

                                                    End If

                                                End If

                                                ' On success the user is selected even when the
                                                ' dictionary was missing or the policy was not the
                                                ' logged user's.
                                                If (selectedUserId > 0) Then
                                                    SelectUser(selectedUserId, False, True, CallerForm)
                                                End If

                                            Else
                                                ' On failure the selecting flag is cleared, so a
                                                ' user selection started by the caller is not left
                                                ' pending.
                                                ShowGeneralMessage(dealerGenericPolicyData.Message)

                                                If (selectedUserId > 0) Then
                                                    SetIsSelectingUserValue(False, "")
                                                End If

                                            End If

                                            ' The response is disposed on both the success and the
                                            ' failure path, but only when it is not Nothing.
                                            dealerGenericPolicyData.Dispose()
                                            dealerGenericPolicyData = Nothing

                                        Else
                                            ' A Nothing result also clears the selecting flag when
                                            ' a user was to be selected, matching the failure path
                                            ' above.
                                            ShowGeneralMessage("Unable To Get Dealer Generic Policy Details, Please Try Again Later.")

                                            If (selectedUserId > 0) Then
                                                SetIsSelectingUserValue(False, "")
                                            End If

                                        End If

                                    End Sub)

    End Sub

#End Region

#Region "Get Client Generic Policy Details"

    ''' <summary>
    ''' Follows the dealer flow step by step against the client dictionary and forms; for the logged
    ''' user's own policy it reconfigures no forms and instead completes start-up on an initializing
    ''' call.
    ''' </summary>
    Public Async Sub CallGetClientGenericPolicyDetails(policyId As Long, selectedUserId As Long, isInitializingCall As Boolean, CallerForm As Form)

        ' As in the dealer case, Nothing, Success False and Success True each take their own
        ' branch below.
        Dim clientGenericPolicyData As Row(Of ClientGenericPolicy) = Await _LannoVia.AdminService.GetGenericPolicyDetailsAsync(Of ClientGenericPolicy)(policyId)

        CallerForm.InvokeIfRequired(Sub()

                                        If (clientGenericPolicyData IsNot Nothing) Then

                                            If clientGenericPolicyData.Success Then

                                                If clientGenericPoliciesDicc IsNot Nothing Then

                                                    ' A missing id gets a NoPrivPolicy placeholder
                                                    ' first, so the reads by policyId below have an
                                                    ' entry.
                                                    If Not clientGenericPoliciesDicc.ContainsKey(policyId) Then

                                                        AddClientGenericPolicyToDictionary(New ClientGenericPolicy With {.PolicyId = policyId,
                                                                                                                             .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy})
                                                    End If

                                                    Dim policyName As String = clientGenericPoliciesDicc(policyId).PolicyName

                                                    ' A GmtOffset of Nothing marks a cached entry still
                                                    ' to be filled; the fetched object gets the id and
                                                    ' cached name before the fill.
                                                    If (clientGenericPoliciesDicc(policyId).GmtOffset Is Nothing) Then
                                                        With clientGenericPolicyData.Data
                                                            .PolicyId = policyId
                                                            .PolicyName = policyName
                                                        End With
                                                        FillClientGenericPolicy(policyId, clientGenericPolicyData.Data)
                                                    End If

                                                    ' The selected-policy panel on the client policies
                                                    ' form is refreshed only when its group Tag equals
                                                    ' this policy's id.
                                                    If frmClientsPolicies.Visible Then

                                                        If frmClientsPolicies.GroupGenericSelectedPolicies.Tag IsNot Nothing Then

                                                            If frmClientsPolicies.GroupGenericSelectedPolicies.Tag = policyId Then
                                                                frmClientsPolicies.FillSelectedGenericPolicy(clientGenericPoliciesDicc(policyId))
                                                            End If

                                                        End If
                                                    End If

                                                End If

                                                ' When this is the logged user's own policy, the
                                                ' logged client policy is refreshed from the cached
                                                ' entry.
                                                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(loggedUserID) Then

                                                    If usersDictionary(loggedUserID).GenericPolicyId = policyId Then
                                                        FillloggedClientGenericPolicy(clientGenericPoliciesDicc(policyId))

                                                        ' On the initializing call the readiness flag is set
                                                        ' first, then the waiting bar status is rechecked
                                                        ' and the saved user is reselected.
                                                        If isInitializingCall Then
                                                            clientGenericPoliciesIsReady = True
                                                            CheckWaitingBarStatus()

                                                            SelectSavedUser(CallerForm)
                                                        End If

                                                    End If

                                                End If

                                                ' As in the dealer flow, a positive selectedUserId
                                                ' leads to selecting that user once the policy is
                                                ' processed.
                                                If (selectedUserId > 0) Then
                                                    SelectUser(selectedUserId, False, True, CallerForm)
                                                End If

                                            Else
                                                ' The service message is shown and any pending user
                                                ' selection is released.
                                                ShowGeneralMessage(clientGenericPolicyData.Message)

                                                If (selectedUserId > 0) Then
                                                    SetIsSelectingUserValue(False, "")
                                                End If

                                            End If

                                            ' The response is disposed only on this non-Nothing
                                            ' path.
                                            clientGenericPolicyData.Dispose()
                                            clientGenericPolicyData = Nothing

                                        Else
                                            ' Nothing from the service shows a fixed message and
                                            ' clears the selecting flag when a user was to be
                                            ' selected.
                                            ShowGeneralMessage("Unable To Get Client Generic Policy Details, Please Try Again Later.")

                                            If (selectedUserId > 0) Then
                                                SetIsSelectingUserValue(False, "")
                                            End If

                                        End If

                                    End Sub)

    End Sub

#End Region

#End Region

End Module
