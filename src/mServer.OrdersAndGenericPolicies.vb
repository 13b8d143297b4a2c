' Fetches a user's entry orders, pending robo orders and exit orders, and the client generic
' policies, from the trading and admin services, then applies each result on the UI thread. Each
' method awaits its service call and wraps the follow-up in a MethodInvoker passed to
' CallerForm.InvokeIfRequired, so shared state such as vSelectedUser.OrdersDic and the policy
' dictionaries is changed only inside those invokers. The three order loaders share one merge
' pattern: fetched orders are listed before the cached ones, deduplicated with OrdersComparer and
' rebuilt into a dictionary keyed by OrderId. A failed or empty response is reported through
' ShowGeneralMessage.
Imports System.Net.Http
Imports CyteTro.MothershipService
Imports Newtonsoft.Json
Imports System.Collections.Concurrent
Imports Telerik.WinControls.UI
Partial Module mServer

    ''' <summary>
    ''' Exceptions from the service call are not caught here, so they fault the returned Task for
    ''' whoever awaits it.
    ''' </summary>
    Public Async Function CallGetEntryOrders(UserId As Long, CallerForm As Form) As Task
        Dim GetEntryOrdersResults = Await _LannoVia.TradingService.GetEntryOrdersAsync(UserId)

        Dim _AddEntryOrders As New MethodInvoker(
            Sub()
                If GetEntryOrdersResults IsNot Nothing Then
                    If GetEntryOrdersResults.Success Then
                        ' The user id check drops the result if a different user was selected
                        ' while the request was in flight.
                        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId AndAlso GetEntryOrdersResults.Data IsNot Nothing Then

                            Dim Comparer As New OrdersComparer

                            Dim Orders As New List(Of Order)

                            Orders = (From x In GetEntryOrdersResults.Data
                                      Select New Order With {.OrderId = x.OrderID, .OrderCurrencyId = x.OrderCurrencyId, .OrderDate = x.OrderDate, .ExpiryDate = x.ExpiryDate, .OrderAmount = x.OrderAmount,
                                      .OrderPrice = x.OrderPrice, .OrderSl = x.OrderSLPrice, .OrderTp = x.OrderTPPrice, .OrderComment = x.OrderComment, .OrderType = x.OrderType}).ToList

                            ' Fetched orders come first so that, where the comparer matches a
                            ' fetched order to a cached one, Distinct keeps the fetched copy,
                            ' while cached orders with no fetched match are kept as they are.
                            Orders.AddRange(vSelectedUser.OrdersDic.Values)

                            vSelectedUser.OrdersDic = Orders.Distinct(Comparer).ToDictionary(Function(p) p.OrderId, Function(p) p)

                        End If
                    Else
                        ShowGeneralMessage(GetEntryOrdersResults.Message)
                    End If
                    ' The result is disposed inside the invoker, after its data has been read, on
                    ' both the success and the failure path.
                    GetEntryOrdersResults.Dispose()
                    GetEntryOrdersResults = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Pending Orders, Please Try Again Later.")
                End If
            End Sub)

        CallerForm.InvokeIfRequired(_AddEntryOrders)

    End Function

    ''' <summary>
    ''' Unlike the other order loaders, errors raised by the fetch or the dispatch are logged with
    ''' AddLog instead of reaching the caller.
    ''' </summary>
    Public Async Function CallGetUserPendingRoboOrders(UserId As Long, CallerForm As Form) As Task
        Try
            Dim GetPendingPositionsResult = Await _LannoVia.TradingService.GetUserPendingPositionsAsync(UserId)

            Dim _AddPendingRoboOrders As New MethodInvoker(
                Sub()
                    If GetPendingPositionsResult IsNot Nothing Then
                        If GetPendingPositionsResult.Success Then
                            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId AndAlso GetPendingPositionsResult.Data IsNot Nothing Then
                                Dim Comparer As New OrdersComparer
                                Dim Orders As New List(Of Order)

                                ' Either list may be Nothing; with no open positions Orders stays
                                ' empty and the close positions are unioned onto that empty list.
                                If GetPendingPositionsResult.Data.PendingOpenPositions IsNot Nothing Then

                                    Orders = (From x In GetPendingPositionsResult.Data.PendingOpenPositions
                                              Select GenerateOrderFromOpenForm(x)).ToList

                                End If
                                If GetPendingPositionsResult.Data.PendingClosePositions IsNot Nothing Then
                                    ' Union appends the close-form orders and drops any that equal
                                    ' an earlier one under Order's default equality, before the
                                    ' OrdersComparer pass below.
                                    Orders = Orders.Union(From x In GetPendingPositionsResult.Data.PendingClosePositions
                                                          Select GenerateOrderFromCloseForm(x)).ToList

                                End If

                                Orders.AddRange(vSelectedUser.OrdersDic.Values)

                                vSelectedUser.OrdersDic = Orders.Distinct(Comparer).ToDictionary(Function(p) p.OrderId, Function(p) p)

                            End If
                        Else
                            ShowGeneralMessage(GetPendingPositionsResult.Message)
                        End If
                        GetPendingPositionsResult.Dispose()
                        GetPendingPositionsResult = Nothing
                    Else
                        ShowGeneralMessage("Unable To Get User Pending Robo Orders, Please Try Again Later.")
                    End If
                End Sub)

            CallerForm.InvokeIfRequired(_AddPendingRoboOrders)
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name() & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Function

    Public Async Function CallGetExitOrders(UserId As Long, CallerForm As Form) As Task
        Dim GetSLTPOrdersResults = Await _LannoVia.TradingService.GetExitOrdersAsync(UserId)

        Dim _AddExitOrders As New MethodInvoker(
            Sub()
                ' The selecting-user flag is cleared first, before any result check, so it is
                ' reset even when the fetch fails.
                SetIsSelectingUserValue(False)

                ' With systemSettings Nothing the null-conditional yields Nothing, which the If
                ' treats as False, so the step is skipped.
                If systemSettings?.EnableFSCharting Then NewComingFSRecord()

                If systemSettings?.ReEnableLiquidationCockpitRules Then
                    ' Saved cockpit values are considered for reload only when at least one
                    ' equity, PnL or margin-level rule has BackupEnabled set.
                    If (EquityRules.Union(PnlRules).Union(MarginLevelRules).Where(Function(x) x.Value.BackupEnabled).Count <> 0) Then
                        ' For the same user as last time the saved values are reloaded without
                        ' asking; for a different user the prompt is shown, and
                        ' lastLiquidationCockpitUserId changes only on Yes, so declining brings
                        ' the prompt back the next time the ids differ.
                        If lastLiquidationCockpitUserId <> lastSelectedUserId Then
                            If Message(My.Resources.GeneralStrings.DoYouWantToReenableCockpitRules, My.Resources.GeneralStrings.SelectUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = DialogResult.Yes Then
                                ReloadOldEnabledLiquidationCockpitValues()
                                lastLiquidationCockpitUserId = lastSelectedUserId
                            End If
                        Else
                            ReloadOldEnabledLiquidationCockpitValues()
                        End If
                    End If
                End If

                If GetSLTPOrdersResults IsNot Nothing Then
                    If GetSLTPOrdersResults.Success Then
                        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId AndAlso GetSLTPOrdersResults.Data IsNot Nothing Then

                            Dim Comparer As New OrdersComparer

                            Dim Orders As New List(Of Order)

                            Orders = (From x In GetSLTPOrdersResults.Data
                                      Select New Order With {.OrderId = x.OrderID, .OrderCurrencyId = x.OrderCurrencyId, .OpenTicketId = x.PosTicketID, .OrderAmount = x.OrderAmount,
                                      .OrderSl = x.OrderSLPrice, .OrderTp = x.OrderTPPrice, .OrderDate = x.OrderDate, .ExpiryDate = x.ExpiryDate, .OrderComment = x.OrderComment, .OrderType = x.OrderType}).ToList

                            Orders.AddRange(vSelectedUser.OrdersDic.Values)

                            vSelectedUser.OrdersDic = Orders.Distinct(Comparer).ToDictionary(Function(p) p.OrderId, Function(p) p)
                        End If
                    Else
                        ShowGeneralMessage(GetSLTPOrdersResults.Message)
                    End If
                    GetSLTPOrdersResults.Dispose()
                    GetSLTPOrdersResults = Nothing
                Else
                    ShowGeneralMessage("Unable To Get SL/TP Orders, Please Try Again Later.")
                End If
                ' This runs on every path, so the orders grid is rebound even when the fetch fails
                ' or another user was selected meanwhile.
                BindOrdersGridView()
            End Sub)

        CallerForm.InvokeIfRequired(_AddExitOrders)

    End Function

    ''' <summary>
    ''' Declared Async Sub, so callers cannot await it and both invokers run after the caller has
    ''' already continued.
    ''' </summary>
    Public Async Sub CallGetGenericPolicies(CallerForm As Form)
        Dim GetGenericPoliciesResults = Await _LannoVia.AdminService.GetClientGenericPoliciesAsync(False)

        Dim _GetGenericPolicies As New MethodInvoker(
            Sub()
                ' This runs before the policy list is checked, so the logged user's own policy
                ' details are requested even when the list fetch failed.
                If usersDictionary.ContainsKey(loggedUserID) Then
                    RequestGetGenericPolicyDetails(usersDictionary(loggedUserID).GenericPolicyId, General.UsersTypes_Enum.Client, 0, True, CallerForm)
                End If
            End Sub)

        CallerForm.InvokeIfRequired(_GetGenericPolicies)

        Dim _BindClientGenericPoliciesGridView As New MethodInvoker(
            Sub()
                If GetGenericPoliciesResults IsNot Nothing Then
                    If GetGenericPoliciesResults.Success Then
                        If GetGenericPoliciesResults.Data IsNot Nothing Then
                            ' Rows are inserted in PolicyName order; if Data is Nothing the
                            ' previous clientGenericPoliciesDicc stays and is still filtered
                            ' below.
                            clientGenericPoliciesDicc = (From x In GetGenericPoliciesResults.Data Order By x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                        End If
                        If loggedUserClientGenericPoliciesIds IsNot Nothing Then
                            ' An id of -1 in the logged user's list grants every policy; otherwise
                            ' only listed ids are kept, so ids {3, 7} keep policies 3 and 7.
                            permessionedClientGenericPoliciesDicc = (From policy In clientGenericPoliciesDicc.Values Where loggedUserClientGenericPoliciesIds.Contains(-1) OrElse (loggedUserClientGenericPoliciesIds.Contains(policy.PolicyId))).ToDictionary(Function(x) x.PolicyId)
                        End If
                        If frmClientsPolicies.Visible Then BindClientGenericPoliciesGridView()
                        ' The flag is set only on success, just before CheckWaitingBarStatus and
                        ' SelectSavedUser run, so a failed fetch leaves it unchanged.
                        clientGenericPoliciesIsReady = True
                        CheckWaitingBarStatus()
                        SelectSavedUser(CallerForm)
                    Else
                        ShowGeneralMessage(GetGenericPoliciesResults.Message)
                    End If
                    GetGenericPoliciesResults.Dispose()
                    GetGenericPoliciesResults = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Client Generic Policies, Please Try Again Later.")
                End If
            End Sub)

        CallerForm.InvokeIfRequired(_BindClientGenericPoliciesGridView)

    End Sub
End Module
