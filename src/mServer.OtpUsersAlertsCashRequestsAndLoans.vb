' Fetches OTP verification, the user list, price alerts, cash requests, pending cash requests and
' credit loans from the remote services, and applies each reply to shared module state. Every
' method awaits one service call, then hops onto the caller form's thread through InvokeIfRequired
' before it touches state or controls. Per-user results go into the dictionaries of vSelectedUser,
' and only when that user still has the requested UserId. Pending cash requests and users go into
' module-level fields instead. Each method disposes the reply after reading it and then rebinds
' the matching grid or tree, while failures are logged with AddLog or shown with
' ShowGeneralMessage.
Option Strict On
Imports ARK.Core.Common.Enums
Imports ARK.Core.Common.Models
Imports ARK.Service.AdminService.Models.Request
Imports ARK.Service.TradingService.Models.Request
Imports ARK.Service.TradingService.Models.Response
Imports CyteTro.General
Imports CyteTro.frmLogin
Imports CyteTro.frmNavigator
Imports CyteTro.mGeneral
Imports CyteTro.XamlExplorer.Providers
Imports Newtonsoft.Json
Imports StackExchange.Redis

Partial Module mServer
    ''' <summary>
    ''' Async Sub, so callers cannot await it or see its exceptions. A failed service call is only
    ''' logged here, and CheckLoginResult never runs for it.
    ''' </summary>
    Public Async Sub CallVerifyOTP(ByVal CallerForm As Form, ByVal loginModel As LoginModel, ByVal code As String)
        Try
            ' The login model and the entered code go to the service together, and the login flow
            ' continues from the returned row.
            Dim result As Row(Of LoginResult) = Await _LannoVia.LoginService.VerifyOTPAsync(loginModel, code)
            CallerForm.InvokeIfRequired(Sub()
                                            ' CheckLoginResult runs on the form's thread because
                                            ' it may react by changing UI, and it gets the row
                                            ' even when that row reports failure.
                                            CheckLoginResult(result)
                                        End Sub)
        Catch ex As Exception
            ' The log entry is the method name, a colon and the exception message, with the full
            ' exception passed along for detail.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most of its siblings this returns a Task and has no Try, so an exception from
    ''' GetUsersAsync reaches whoever awaits it.
    ''' </summary>
    Public Async Function CallGetUsers(ByVal CallerForm As Form) As Task
        Dim usersDicResult As MultiRows(Of User) = Await _LannoVia.AdminService.GetUsersAsync()
        CallerForm.InvokeIfRequired(
            Sub()
                ' A Nothing reply means no result object came back at all, which is distinct from
                ' a reply whose Success is False.
                If usersDicResult IsNot Nothing Then
                    If usersDicResult.Success Then
                        If usersDicResult.Data IsNot Nothing Then
                            ' Users are keyed by Id, and a duplicate Id would make ToDictionary
                            ' throw. When Data is Nothing, the previous usersDictionary is kept,
                            ' but the tree is still refilled and the ready flag is still set.
                            usersDictionary = usersDicResult.Data.ToDictionary(Function(x) x.Id)
                        End If
                        ' The tree is filled only after usersDictionary is replaced, so it
                        ' reflects the new list.
                        frmNavigator.FillAccountsTree()
                        ' usersIsReady is set only on a successful reply. A failed load leaves the
                        ' flag as it was before calling CheckWaitingBarStatus.
                        usersIsReady = True
                        CheckWaitingBarStatus()
                        ' The server user limit is checked against the freshly loaded list, and
                        ' only on success.
                        CheckServerMaxUsersLimitation(CallerForm)
                    Else

                        ShowGeneralMessage(usersDicResult.Message)
                    End If
                    ' Both the success and failure branches dispose the reply. The Nothing branch
                    ' has nothing to dispose.
                    usersDicResult.Dispose()
                    usersDicResult = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Users, Please Try Again Later.")
                End If
            End Sub)
    End Function


    ''' <summary>
    ''' This one returns a Task. The outer Try covers the awaited service call, and the inner Try
    ''' covers the work done on the form's thread.
    ''' </summary>
    Public Async Function CallGetPriceAlertsAsync(ByVal UserId As Long,
                                     ByVal CallerForm As Form) As Task
        Try
            Dim operationResult As MultiRows(Of PriceAlertForm) = Await _LannoVia.TradingService.GetPriceAlertsAsync(UserId)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                ' Alerts are cleared before the reply is examined,
                                                ' so a failed or empty reply leaves the selected
                                                ' user with no alerts rather than stale ones. The ?.
                                                ' skips the clear when the dictionary was never
                                                ' created.
                                                If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then vSelectedUser.PriceAlertsDic?.Clear()
                                                If operationResult IsNot Nothing Then
                                                    If operationResult.Success Then
                                                        ' The selection is checked again because it can
                                                        ' change while the call is pending. For example, if
                                                        ' alerts were requested for user 7 and the operator
                                                        ' has since selected user 9, user 9's alerts are
                                                        ' neither cleared nor filled. The grid is still
                                                        ' rebound.
                                                        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then
                                                            If operationResult.Data IsNot Nothing Then
                                                                ' Alerts are added one by one through AddPriceAlert
                                                                ' into the existing collection rather than replacing
                                                                ' it, which is why the earlier Clear matters.
                                                                operationResult.Data.ForEach(
                                                                Sub(x)
                                                                    ' Each alert is typed as PriceAlert. The .Value
                                                                    ' reads throw if the server left a field empty,
                                                                    ' which the inner Catch turns into a message, and
                                                                    ' alerts added before the bad row stay in place.
                                                                    vSelectedUser.AddPriceAlert(
                                                                    New Alert With {
                                                                    .AlertType = PriceAlertType_Enum.PriceAlert,
                                                                    .ID = x.Id.Value,
                                                                    .CurrencyId = x.CurrencyId.Value,
                                                                    .Enable = x.Enable.Value,
                                                                    .HitDate = x.HitDate,
                                                                    .UserId = x.UserId.Value,
                                                                    .Price = x.Price.Value,
                                                                    .AlertConditionType = x.AlertConditionType.Value,
                                                                    .SymbolType = x.SymbolType.Value
                                                                    })
                                                                End Sub)
                                                            End If
                                                        End If
                                                    Else

                                                        ShowGeneralMessage(operationResult.Message)
                                                    End If
                                                    operationResult.Dispose()
                                                    operationResult = Nothing
                                                Else
                                                    ShowGeneralMessage("Unable To Get Price Alerts, Please Try Again Later.")
                                                End If
                                                ' The grid is rebound after every non-throwing path,
                                                ' including failures, so it shows the cleared state.
                                                BindPriceAlertsGridView()
                                            Catch ex As Exception
                                                AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                                                ShowGeneralMessage("Unable To Get Price Alerts, Please Try Again Later.")
                                            End Try

                                        End Sub)
        Catch ex As Exception
            ' Reached when the service call itself throws. That case is only logged and shows no
            ' message to the operator.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Function
    ''' <summary>
    ''' Async Sub, so it is fire-and-forget for callers. It follows the price-alert pattern but
    ''' replaces the cash-request dictionary wholesale.
    ''' </summary>
    Public Async Sub CallGetCashRequestsAsync(ByVal UserId As Long,
                                 ByVal CallerForm As Form)
        Try
            Dim operationResult As MultiRows(Of CashRequestForm) = Await _LannoVia.TradingService.GetCashRequestsAsync(UserId)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                ' Clearing first means the failure branches leave an
                                                ' empty dictionary. On success the assignment below
                                                ' replaces it with a new one anyway.
                                                If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then vSelectedUser.CashRequestsDic?.Clear()
                                                If operationResult IsNot Nothing Then
                                                    If operationResult.Success Then
                                                        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then
                                                            If operationResult.Data IsNot Nothing Then
                                                                ' The new dictionary is keyed by RequestId. A
                                                                ' duplicate RequestId or a missing required value
                                                                ' throws inside the inner Try. The assignment then
                                                                ' never happens, so the user keeps the cleared
                                                                ' dictionary and the operator sees the
                                                                ' withdraw-request message.
                                                                vSelectedUser.CashRequestsDic = operationResult.Data.Select(Function(x) New CashRequest With {
                                                                                                                               .RequestId = x.RequestId.Value,
                                                                                                                               .Amount = x.Amount.Value,
                                                                                                                               .Comment = x.Comment,
                                                                                                                               .AdminComment = x.AdminComment,
                                                                                                                               .BranchId = x.BranchId,
                                                                                                                               .RequestDate = x.RequestDate,
                                                                                                                               .Status = x.Status.Value,
                                                                                                                               .UserId = x.UserId.Value
                                                                                                                               }).ToDictionary(Function(x) x.RequestId, Function(p) p)
                                                            End If
                                                        End If
                                                    Else

                                                        ShowGeneralMessage(operationResult.Message)
                                                    End If
                                                    ' The reply is disposed only after its rows have
                                                    ' been copied into new CashRequest objects.
                                                    operationResult.Dispose()
                                                    operationResult = Nothing
                                                Else
                                                    ShowGeneralMessage("Unable To Get Withdraw Requests, Please Try Again Later.")
                                                End If
                                                ' The grid is rebound whatever the outcome, unless
                                                ' an exception jumped to the Catch.
                                                BindCashRequestsGridView()
                                            Catch ex As Exception
                                                AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                                                ShowGeneralMessage("Unable To Get Withdraw Requests, Please Try Again Later.")
                                            End Try

                                        End Sub)
        Catch ex As Exception
            ' Only failures of the awaited service call land here, and they are logged without a
            ' message.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The UserId is passed to the admin service only. The result is stored in the module-level
    ''' pendingCashRequestsDic, not on vSelectedUser, so no selection check applies.
    ''' </summary>
    Public Async Sub CallGetPendingCashRequestsAsync(ByVal UserId As Long,
                                ByVal CallerForm As Form)
        Try
            Dim operationResult As MultiRows(Of CashRequestForm) = Await _LannoVia.AdminService.GetPendingCashRequestsAsync(UserId)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                ' The shared dictionary is cleared unconditionally
                                                ' before the reply is read, so any failure shows an
                                                ' empty pending list.
                                                pendingCashRequestsDic?.Clear()
                                                If operationResult IsNot Nothing Then
                                                    If operationResult.Success Then
                                                        If operationResult.Data IsNot Nothing Then
                                                            ' Unlike the per-user cash request mapping,
                                                            ' AdminComment is not set here, so it keeps the
                                                            ' CashRequest default. Rows are keyed by RequestId,
                                                            ' and a duplicate key throws into the inner Catch.
                                                            pendingCashRequestsDic = operationResult.Data.Select(Function(x) New CashRequest With {
                                                                                                                                     .RequestId = x.RequestId.Value,
                                                                                                                                     .Amount = x.Amount.Value,
                                                                                                                                     .Comment = x.Comment,
                                                                                                                                     .BranchId = x.BranchId,
                                                                                                                                     .RequestDate = x.RequestDate,
                                                                                                                                     .Status = x.Status.Value,
                                                                                                                                     .UserId = x.UserId.Value
                                                                                                                               }).ToDictionary(Function(x) x.RequestId, Function(p) p)
                                                        End If

                                                    Else

                                                        ShowGeneralMessage(operationResult.Message)
                                                    End If
                                                    ' The reply is disposed after its data has been
                                                    ' copied, on both the success and failure branches.
                                                    operationResult.Dispose()
                                                    operationResult = Nothing
                                                Else
                                                    ShowGeneralMessage("Unable To Get Pending Withdraw Requests, Please Try Again Later.")
                                                End If
                                                ' The pending grid is rebound from
                                                ' pendingCashRequestsDic after every non-throwing
                                                ' path.
                                                BindPendingCashRequestsGridView()
                                            Catch ex As Exception
                                                AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                                                ShowGeneralMessage("Unable To Get Pending Withdraw Requests, Please Try Again Later.")
                                            End Try

                                        End Sub)
        Catch ex As Exception
            ' Logged only, with no message, when GetPendingCashRequestsAsync itself throws.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loans come from the admin service but are stored on vSelectedUser, so they follow the same
    ''' selection guard as cash requests and price alerts.
    ''' </summary>
    Public Async Sub CallGetCreditLoansAsync(ByVal UserId As Long,
                                           ByVal CallerForm As Form)
        Try
            Dim operationResult As MultiRows(Of CreditLoanForm) = Await _LannoVia.AdminService.GetCreditLoansAsync(UserId)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                ' The selected user's loans are emptied first, and
                                                ' only if that user is still the one that was
                                                ' requested.
                                                If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then vSelectedUser.CreditLoansDic?.Clear()
                                                If operationResult IsNot Nothing Then
                                                    If operationResult.Success Then
                                                        ' A reply for a user who is no longer selected is
                                                        ' discarded after being read, although the grid
                                                        ' below is still rebound.
                                                        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId = UserId Then
                                                            If operationResult.Data IsNot Nothing Then
                                                                ' Each CreditLoanForm row becomes a CreditLoan keyed
                                                                ' by RequestId. Any empty required field or
                                                                ' duplicate RequestId throws into the inner Catch
                                                                ' and leaves the cleared dictionary in place.
                                                                vSelectedUser.CreditLoansDic = operationResult.Data.Select(Function(x) New CreditLoan With {
                                                                                                                              .RequestId = x.RequestId.Value,
                                                                                                                              .Amount = x.Amount.Value,
                                                                                                                              .Comment = x.Comment,
                                                                                                                              .AdminComment = x.AdminComment,
                                                                                                                              .BranchId = x.BranchId,
                                                                                                                              .RequestDate = x.RequestDate,
                                                                                                                              .Status = x.Status.Value,
                                                                                                                              .UserId = x.UserId.Value
                                                                                                                              }).ToDictionary(Function(x) x.RequestId, Function(p) p)
                                                            End If
                                                        End If
                                                    Else

                                                        ShowGeneralMessage(operationResult.Message)
                                                    End If
                                                    ' The reply is disposed whether or not it succeeded.
                                                    ' Setting the local to Nothing afterwards drops the
                                                    ' lambda's reference to it.
                                                    operationResult.Dispose()
                                                    operationResult = Nothing
                                                Else
                                                    ShowGeneralMessage("Unable To Get Loan Requests, Please Try Again Later.")
                                                End If
                                                ' BindCreditLoansGridView runs after success,
                                                ' failure and a missing reply alike.
                                                BindCreditLoansGridView()
                                            Catch ex As Exception
                                                AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                                                ShowGeneralMessage("Unable To Get Loan Requests, Please Try Again Later.")
                                            End Try

                                        End Sub)
        Catch ex As Exception
            ' Reached only when the awaited GetCreditLoansAsync call throws. It is logged and
            ' nothing is shown to the operator.
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Module
