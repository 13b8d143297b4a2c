' Starts server requests for policies, reports, trading, mail, accounts and transfers without
' blocking the calling form. Almost every public method builds a new Thread around one worker
' call, forwards its own arguments and the caller form unchanged, marks the thread as background
' and starts it, then returns at once. No thread handle is kept except the statement request's, so
' callers cannot wait for or cancel most requests, and two calls simply run two workers side by
' side. Some methods run a guard first: a feature flag, a 3000-record cap or a user-hierarchy
' check. A few also record the last requested values in module fields before starting.
Imports System.Net
Imports Telerik.WinControls.UI
Imports System.Web

Partial Module mServer

    '*=================================================[Policy Request Calls]================================================*

#Region "Get Policy's Calls"

    ''' <summary>
    ''' Forwards withDetails and the form to GetDealerGenericPolicies on a new thread. The method
    ''' returns before the worker finishes, and the Thread reference goes out of scope, so the
    ''' caller learns the outcome only through whatever the worker does with the form.
    ''' </summary>
    Public Sub RequestGetDealerGenericPolicies(withDetails As Boolean, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetDealerGenericPolicies(withDetails, CallerForm)
                                      End Sub)
        ' A background thread does not keep the process alive, so closing the application while a
        ' request is in flight ends it instead of hanging on exit. Every launcher below sets this
        ' flag before Start.
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Same launch pattern as above; only the caller form is forwarded.
    ''' </summary>
    Public Sub RequestGetDealerCurrenciesPolicies(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetDealerCurrenciesPolicies(CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Client-side counterpart of the dealer currencies request, with the same launch pattern.
    ''' </summary>
    Public Sub RequestGetClientCurrenciesPolicies(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetClientCurrenciesPolicies(CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The thread is built unconditionally but started only when EnableRobo is True. With the flag
    ''' off, the call does nothing: no worker runs, no message is shown, and the caller form
    ''' receives nothing.
    ''' </summary>
    Public Sub RequestGetRoboDealerPolicies(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetRoboDealerPolicies(CallerForm)
                                      End Sub)
        th.IsBackground = True
        ' The flag is read at call time on the calling thread. Turning it on later does not revive
        ' a request that was already skipped.
        If EnableRobo Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Gated like the robo request, but on EnableAccountCopier.
    ''' </summary>
    Public Sub RequestGetAccountCopierPolicies(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetAccountCopierPolicies(CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAccountCopier Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Gated on EnableAgentCommission; when it is off, the unstarted thread is just discarded.
    ''' </summary>
    Public Sub RequestGetAgentCommissionPolicies(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetAgentCommissionPolicies(CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAgentCommission Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Forwards the policy id, user type and selected user id together, so the worker gets the full
    ''' context. No flag gates this path.
    ''' </summary>
    Public Sub RequestGetCurrenciesPolicyDetails(policyId As Long, UserType As General.UsersTypes_Enum, selectedUserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetCurrenciesPolicyDetails(policyId, UserType, selectedUserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Details request that is skipped silently unless EnableRobo is True.
    ''' </summary>
    Public Sub RequestGetRoboDealerPolicyDetails(policyId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetRoboDealerPolicyDetails(policyId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableRobo Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Details request that is skipped silently unless EnableAccountCopier is True.
    ''' </summary>
    Public Sub RequestGetAccountCopierPolicyDetails(policyId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetAccountCopierPolicyDetails(policyId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAccountCopier Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Details request that is skipped silently unless EnableAgentCommission is True.
    ''' </summary>
    Public Sub RequestGetAgentCommissionPolicyDetails(policyId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetAgentCommissionPolicyDetails(policyId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAgentCommission Then
            th.Start()
        End If
    End Sub
    ''' <summary>
    ''' Like the currencies details request, but it also forwards isInitializingCall unchanged to
    ''' the worker.
    ''' </summary>
    Public Sub RequestGetGenericPolicyDetails(policyId As Long, UserType As General.UsersTypes_Enum, selectedUserId As Long, isInitializingCall As Boolean, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetGenericPolicyDetails(policyId, UserType, selectedUserId, isInitializingCall, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Get Others Calls"
    ''' <summary>
    ''' Forwards only the form. Repeated calls start independent threads that may finish in any
    ''' order.
    ''' </summary>
    Public Sub RequestGetLiveUsers(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetLiveUsers(CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The RadTreeNode comes from a UI tree control but is handed to a worker on a non-UI thread.
    ''' Under the WinForms threading rule, that node and its control must not be changed from there
    ''' without marshalling back to the UI thread.
    ''' </summary>
    Public Sub RequestGetUserByID(UserID As String, CallerForm As Form, CurrentNode As RadTreeNode)
        Dim th = New Threading.Thread(Sub()
                                          GetUserByID(UserID, CallerForm, CurrentNode)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards isForcePwProcess unchanged together with the form.
    ''' </summary>
    Public Sub RequestGetProfileInfo(isForcePwProcess As Boolean, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetProfileInfo(isForcePwProcess, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards usersOnly after the form, which is the reverse of the argument order used by most
    ''' launchers here.
    ''' </summary>
    Public Sub RequestGetUsersAndPolicies(CallerForm As Form, usersOnly As Boolean)
        Dim th = New Threading.Thread(Sub()
                                          GetUsersAndPolicies(CallerForm, usersOnly)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Starts one open-positions fetch for a single user id.
    ''' </summary>
    Public Sub RequestGetOpenPositions(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetOpenPositions(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Saves the requested range in module fields before starting the worker. Later code can then
    ''' read the range of the most recent request even while earlier history threads are still
    ''' running.
    ''' </summary>
    Public Sub RequestGetHistory(UserId As Long, fromDate As DateTime, toDate As DateTime, CallerForm As Form)
        ' Both fields are assigned on the calling thread before Start, so they are set by the time
        ' the worker begins. When calls overlap, the last call's dates win.
        lastHistoryRequestedFromDate = fromDate
        lastHistoryRequestedToDate = toDate
        Dim th = New Threading.Thread(Sub()
                                          GetHistory(UserId, fromDate, toDate, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The only launcher that keeps its thread in a module field. It reads the hide-orders setting,
    ''' aborts any earlier statement thread, snapshots the checked client nodes and then starts a
    ''' fresh worker.
    ''' </summary>
    Public Sub RequestGetStatementForAllUsersInside(UserId As Long, fromDate As Date, toDate As Date, CallerForm As Form)
        ' Defaults to False, so orders stay in the statement when the setting is absent.
        Dim hideOrdersFromStatement = False
        ' If the settings dictionary is Nothing, ?. yields Nothing and If(..., False) turns it
        ' into False, so the key test is skipped without an exception. When the key is present,
        ' CBool converts its value: a value of "True" gives True. A value that cannot convert
        ' throws here on the calling thread, before any thread is touched.
        If If(SpacestationSettingsDic?.ContainsKey(SpaceStationProperties.hideordersfromstatement), False) Then
            hideOrdersFromStatement = CBool(SpacestationSettingsDic?.Item(SpaceStationProperties.hideordersfromstatement).value)
        End If

        ' Any earlier statement thread is aborted before the new one starts, so only one statement
        ' worker is meant to run at a time. CurrentStatementIndex is reset to 0 only on this
        ' branch, on the first request the field is still at its prior value.
        If GetStatementThread IsNot Nothing Then
            GetStatementThread.Abort()
            CurrentStatementIndex = 0
        End If
        ' Runs on the calling thread before the worker exists. The result is captured by the
        ' lambda, so the worker uses the checked set as it was at request time, not as it is when
        ' the worker reads it.
        Dim CheckClient = GetCheckedClientsNodes()
        ' Storing the thread in GetStatementThread is what lets the next call find and abort it. A
        ' local variable here would allow overlapping statement runs.
        GetStatementThread = New Threading.Thread(Sub()
                                                      GetStatementForAllUsersInside(UserId, fromDate, toDate, CallerForm, CheckClient, hideOrdersFromStatement)
                                                  End Sub)
        GetStatementThread.IsBackground = True
        GetStatementThread.Start()
    End Sub

    ''' <summary>
    ''' Forwards only the form to CheckSession. Overlapping calls start separate threads.
    ''' </summary>
    Public Sub RequestCheckSession(CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          CheckSession(CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' period is saved only in LastRequestedClosedSummaryPeriod and is not passed to the worker.
    ''' Any code that needs it must read the module field, which the next call overwrites. UserId is
    ''' both stored and forwarded.
    ''' </summary>
    Public Sub RequestGetClosedSummary(UserId As Long, fromDate As DateTime, toDate As DateTime, period As General.Periods_Enum, CallerForm As Form)
        LastRequestedClosedSummaryPeriod = period
        LastRequestedClosedSummaryUserId = UserId
        Dim th = New Threading.Thread(Sub()
                                          GetClosedSummary(UserId, fromDate, toDate, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Records the user id in a module field before the worker starts, mirroring the closed-summary
    ''' request but without a period.
    ''' </summary>
    Public Sub RequestGetOpenedSummary(UserId As Long, CallerForm As Form)
        LastRequestedOpenedSummaryUserId = UserId
        Dim th = New Threading.Thread(Sub()
                                          GetOpenedSummary(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards numberOfRecordsLimit unchanged. Nothing here validates it, so zero or negative
    ''' values reach the worker as given.
    ''' </summary>
    Public Sub RequestGetLiveTransactions(UserId As Long, fromDate As DateTime, toDate As DateTime, numberOfRecordsLimit As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetLiveTransactions(UserId, fromDate, toDate, numberOfRecordsLimit, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The id list is passed by reference, not copied. Changing it after this call can change what
    ''' the worker sees.
    ''' </summary>
    Public Sub RequestGetMarginCall(UserId As List(Of Long), CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetMarginCall(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' All string filters are forwarded verbatim, with no trimming or parsing. The caller form is
    ''' typed, so only the transactions report form can start this request.
    ''' </summary>
    Public Sub RequestGetLiveTransactionsReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, ticketOrderId As String, trxLogActionTypeId As String, trxLogTransTypeId As String, trxSubTypeId As String, currencyId As String, ipAddress As String, createdById As String, withDemo As Boolean, method As String, CallerForm As frmTransactionsReport)
        Dim th = New Threading.Thread(Sub()
                                          GetLiveTransactionsReport(UserId, fromDate, toDate, ticketOrderId, trxLogActionTypeId, trxLogTransTypeId, trxSubTypeId, currencyId, ipAddress, createdById, withDemo, method, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Takes both the typed report form and a general form, and forwards both, so the worker can
    ''' reach either one.
    ''' </summary>
    Public Sub RequestGetOpenPositionsReport(UserId As List(Of Long), currencyId As String, posType As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, CallerForm As frmOpenPositionsReport, generalCallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetOpenPositionsReport(UserId, currencyId, posType, fromDate, toDate, withDemo, CallerForm, generalCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Like the open-positions report, but it adds ignoreZeroCommission and takes only the typed
    ''' form.
    ''' </summary>
    Public Sub RequestGetOpenHistoryReport(UserId As List(Of Long), currencyId As String, posType As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroCommission As Boolean, CallerForm As frmOpenHistoryReport)
        Dim th = New Threading.Thread(Sub()
                                          GetOpenHistoryReport(UserId, currencyId, posType, fromDate, toDate, withDemo, ignoreZeroCommission, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards three separate zero-commission switches (open, close, both) unchanged. Any
    ''' interplay between them is left to the worker.
    ''' </summary>
    Public Sub RequestGetClosedPositionsReport(UserId As List(Of Long), currencyId As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroOpenCommission As Boolean, ignoreZeroCloseCommission As Boolean, ignoreZeroOpenCloseCommission As Boolean, CallerForm As frmClosedPositionsReport)
        Dim th = New Threading.Thread(Sub()
                                          GetClosedPositionsReport(UserId, currencyId, fromDate, toDate, withDemo, ignoreZeroOpenCommission, ignoreZeroCloseCommission, ignoreZeroOpenCloseCommission, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Same filters as the closed-positions report, plus ignoreSettlementRecords.
    ''' </summary>
    Public Sub RequestGetTradeBookReport(UserId As List(Of Long), currencyId As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroOpenCommission As Boolean, ignoreZeroCloseCommission As Boolean, ignoreZeroOpenCloseCommission As Boolean, ignoreSettlementRecords As Boolean, CallerForm As frmTradeBookReport)
        Dim th = New Threading.Thread(Sub()
                                          GetTradeBookReport(UserId, currencyId, fromDate, toDate, withDemo, ignoreZeroOpenCommission, ignoreZeroCloseCommission, ignoreZeroOpenCloseCommission, ignoreSettlementRecords, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' orderType arrives as a Long and is forwarded unchanged with both forms.
    ''' </summary>
    Public Sub RequestGetOrdersReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, currencyId As String, orderType As Long, withDemo As Boolean, CallerForm As frmOrdersReport, generalCallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetOrdersReport(UserId, fromDate, toDate, currencyId, orderType, withDemo, CallerForm, generalCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The open and close market-history requests share a signature and form type and differ only
    ''' in the worker they call.
    ''' </summary>
    Public Sub RequestGetOpenMarketHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreSamePrice As Boolean, CallerForm As frmMarketOrderHistoryReport)
        Dim th = New Threading.Thread(Sub()
                                          GetOpenMarketHistoryReport(UserId, fromDate, toDate, withDemo, ignoreSamePrice, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Close-side twin of the request above. The user id list is shared with the caller by
    ''' reference.
    ''' </summary>
    Public Sub RequestGetCloseMarketHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreSamePrice As Boolean, CallerForm As frmMarketOrderHistoryReport)
        Dim th = New Threading.Thread(Sub()
                                          GetCloseMarketHistoryReport(UserId, fromDate, toDate, withDemo, ignoreSamePrice, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Override Policy's Calls"

    ''' <summary>
    ''' Forwards only the user id and form. No feature flag gates the currencies override.
    ''' </summary>
    Public Sub RequestOverrideClientCurrenciesPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideClientCurrenciesPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Started only when EnableRobo is True. Otherwise the override is dropped without notice.
    ''' </summary>
    Public Sub RequestOverrideRoboDealerPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideRoboDealerPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableRobo Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Started only when EnableAccountCopier is True.
    ''' </summary>
    Public Sub RequestOverrideAccountCopierPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideAccountCopierPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAccountCopier Then
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Started only when EnableAgentCommission is True.
    ''' </summary>
    Public Sub RequestOverrideAgentCommissionPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideAgentCommissionPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        If EnableAgentCommission Then
            th.Start()
        End If
    End Sub

#End Region

#Region "Override Generic Setting Calls"

    ''' <summary>
    ''' Generic-policy override for one user, with no guard.
    ''' </summary>
    Public Sub RequestOverrideClientGenericPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideClientGenericPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Dealers Calls"
    ''' <summary>
    ''' Dealer-side currencies override, launched the same way as the client one.
    ''' </summary>
    Public Sub RequestOverrideDealerCurrenciesPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideDealerCurrenciesPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Dealer-side generic override, ungated.
    ''' </summary>
    Public Sub RequestOverrideDealerGenericPolicy(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          OverrideDealerGenericPolicy(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Reports Calls"

    ''' <summary>
    ''' The ip filter string is forwarded unchanged along with withDemo and the date range.
    ''' </summary>
    Public Sub RequestGetLoginHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, ip As String, withDemo As Boolean, CallerForm As frmLoginHistoryReport)
        Dim th = New Threading.Thread(Sub()
                                          GetLoginHistoryReport(UserId, fromDate, toDate, ip, withDemo, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Single-user fetch, launched the usual way with no guard.
    ''' </summary>
    Public Sub RequestGetEntryAndExitOrders(UserId As Long, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          GetEntryAndExitOrders(UserId, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The model object is handed to the worker by reference. Changing it on the form after this
    ''' call can affect what gets sent.
    ''' </summary>
    Public Sub RequestCreateNewMoneyTransaction(model As NewMoneyTransactionModel, isReportMoney As Boolean, CallerForm As frmMoneyTransactions, generalCallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          CreateNewMoneyTransaction(model, isReportMoney, CallerForm, generalCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' The caller form is the mail editor type, so only that editor can start this request.
    ''' </summary>
    Public Sub RequestSendMail(model As SendMailModel, CallerForm As RichTextEditor.FirstLook.frmMailEditor)
        Dim th = New Threading.Thread(Sub()
                                          SendMail(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Launches verification with the model and the verify form.
    ''' </summary>
    Public Sub RequestVerifyAccount(model As VerifyAccountModel, CallerForm As frmVerify)
        Dim th = New Threading.Thread(Sub()
                                          VerifyAccount(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards the email string as given. No format check happens here.
    ''' </summary>
    Public Sub RequestForgotPassword(email As String, CallerForm As frmForgotPassword)
        Dim th = New Threading.Thread(Sub()
                                          ForgotPassword(email, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Launches the reset with the model and its form.
    ''' </summary>
    Public Sub RequestResetPassword(model As ResetPasswordModel, CallerForm As frmResetPassword)
        Dim th = New Threading.Thread(Sub()
                                          ResetPassword(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards isReportOpen and both forms to the worker unchanged.
    ''' </summary>
    Public Sub RequestCreateManualNewPosition(model As ManualNewMarketModel, isReportOpen As Boolean, CallerForm As frmManualNewPosition, generalCallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          CreateManualNewPosition(model, isReportOpen, CallerForm, generalCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards the id list and isMoneySettlement. No size cap is applied here, unlike the delete
    ''' requests.
    ''' </summary>
    Public Sub RequestResetFinancialStandings(userIds As List(Of Long), isMoneySettlement As Boolean, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          ResetFinancialStandings(userIds, isMoneySettlement, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "MarketTrading Calls"

    ''' <summary>
    ''' Up to four different forms are forwarded, so the worker can report back to whichever trading
    ''' view started the order. Nothing here checks which of them are set.
    ''' </summary>
    Public Sub RequestCreateNewMarketPosition(model As NewMarketModel, CallerForm As frmMarketTrading, generalCallerForm As Form, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        Dim th = New Threading.Thread(Sub()
                                          CreateNewMarketPosition(model, CallerForm, generalCallerForm, PriroVelCallerForm, LegacyViewCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Entry-order variant of the request above, without the general form.
    ''' </summary>
    Public Sub RequestCreateNewEntryOrder(model As NewEntryOrderModel, CallerForm As frmMarketTrading, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        Dim th = New Threading.Thread(Sub()
                                          CreateNewEntryOrder(model, CallerForm, PriroVelCallerForm, LegacyViewCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' oneClickCallerForm is a second, trading-form route back alongside the exit-order form.
    ''' </summary>
    Public Sub RequestCreateNewExitOrder(model As NewExitOrderModel, CallerForm As frmExitOrder, oneClickCallerForm As frmMarketTrading)
        Dim th = New Threading.Thread(Sub()
                                          CreateNewExitOrder(model, CallerForm, oneClickCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards the manual close model and both forms.
    ''' </summary>
    Public Sub RequestCreateManualClosePosition(model As ManualCloseMarketModel, CallerForm As frmManualClosePosition, generalCallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          CreateManualClosePosition(model, CallerForm, generalCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards the close model plus the trading, general and legacy-view forms.
    ''' </summary>
    Public Sub RequestCreateMarketClosePosition(model As CloseMarketModel, CallerForm As frmMarketTrading, generalCallerForm As Form, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        Dim th = New Threading.Thread(Sub()
                                          CreateMarketClosePosition(model, CallerForm, generalCallerForm, LegacyViewCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Same form set as the market close, but with the hedge-close model.
    ''' </summary>
    Public Sub RequestCreateCloseByHedgePosition(model As CloseMarketByHedgeModel, CallerForm As frmMarketTrading, generalCallerForm As Form, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        Dim th = New Threading.Thread(Sub()
                                          CreateCloseByHedgePosition(model, CallerForm, generalCallerForm, LegacyViewCallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Requests over the 3000-position cap are refused on the calling thread with a message, and no
    ''' thread is created.
    ''' </summary>
    Public Sub RequestDeleteOpenPositions(PositionIds As List(Of Long), moneyTicketsList As List(Of Long), CallerForm As Form)
        ' The cap is inclusive: 3000 ids proceed, 3001 are refused. moneyTicketsList is not
        ' counted. A Nothing PositionIds list throws here on the calling thread.
        If PositionIds.Count > 3000 Then
            ShowGeneralMessage(My.Resources.GeneralStrings.YouCannotDeleteMoreThan3000Records)
            Exit Sub
        End If
        Dim th = New Threading.Thread(Sub()
                                          DeleteOpenPositions(PositionIds, moneyTicketsList, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards isGoToMarket with a market model, so one call carries both the deletion and the
    ''' follow-up market data to the worker.
    ''' </summary>
    Public Sub RequestDeleteEntryOrder(deleteEntryOrderModel As DeleteEntryOrderModel, isGoToMarket As Boolean,
                                       newMarketModel As NewMarketModel, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          DeleteEntryOrder(deleteEntryOrderModel, isGoToMarket, newMarketModel, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Mail ids are forwarded without any count limit.
    ''' </summary>
    Public Sub RequestDeleteMails(mailsList As List(Of Long), CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          DeleteMails(mailsList, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Exit-order counterpart of the entry-order delete, carrying a close model instead of a market
    ''' model.
    ''' </summary>
    Public Sub RequestDeleteExitOrder(deleteExitOrderModel As DeleteExitOrderModel, isGoToMarket As Boolean,
                                      closeMarketModel As CloseMarketModel, CallerForm As Form)
        Dim th = New Threading.Thread(Sub()
                                          DeleteExitOrder(deleteExitOrderModel, isGoToMarket, closeMarketModel, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Uses the same inclusive 3000-record cap as the open-position delete, checked on PositionIds
    ''' only.
    ''' </summary>
    Public Sub RequestDeleteClosePositions(PositionIds As List(Of Long), moneyTicketsIds As List(Of Long), CallerForm As Form)
        If PositionIds.Count > 3000 Then
            ShowGeneralMessage(My.Resources.GeneralStrings.YouCannotDeleteMoreThan3000Records)
            Exit Sub
        End If
        Dim th = New Threading.Thread(Sub()
                                          DeleteClosePositions(PositionIds, moneyTicketsIds, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Forms Calls"

    ''' <summary>
    ''' Forwards the sign-up model and its demo-account form.
    ''' </summary>
    Public Sub RequestSignUp(model As SignUpModel, CallerForm As frmDemoAccount)
        Dim th = New Threading.Thread(Sub()
                                          SignUp(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards the email string unchanged to the resend worker.
    ''' </summary>
    Public Sub RequestResendVerificationToken(email As String, CallerForm As frmVerify)
        Dim th = New Threading.Thread(Sub()
                                          ResendVerificationToken(email, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Takes the symbols manager form, the same form type used by the currency update and copy
    ''' requests.
    ''' </summary>
    Public Sub RequestTransferCurrency(model As TransferCurrencyModel, CallerForm As frmSymbolsManager)
        Dim th = New Threading.Thread(Sub()
                                          TransferCurrency(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Clients Policies Calls"

    ''' <summary>
    ''' The client currency, robo and copier transfers share one model type and form type and differ
    ''' only in the worker called. Unlike the get and override requests, the robo and copier
    ''' transfers are not gated by feature flags.
    ''' </summary>
    Public Sub RequestTransferClientCurrencyPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        Dim th = New Threading.Thread(Sub()
                                          TransferClientCurrencyPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    Public Sub RequestTransferRoboPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        Dim th = New Threading.Thread(Sub()
                                          TransferRoboPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    Public Sub RequestTransferCopierPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        Dim th = New Threading.Thread(Sub()
                                          TransferCopierPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Agent Policies Calls"

    ''' <summary>
    ''' Agent transfer with the same model and form types as the client transfers above.
    ''' </summary>
    Public Sub RequestTransferAgentPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        Dim th = New Threading.Thread(Sub()
                                          TransferAgentPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Dealers Calls"

    ''' <summary>
    ''' Dealer currency transfer, taking the dealer policies form.
    ''' </summary>
    Public Sub RequestTransferDealerCurrencyPolicy(model As TransferPolicyModel, CallerForm As frmDealersPolicies)
        Dim th = New Threading.Thread(Sub()
                                          TransferDealerCurrencyPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Runs UserIsChild on the calling thread first. When it returns True for the target parent and
    ''' the user, an InvalidApproach message is shown and no thread starts.
    ''' </summary>
    Public Sub RequestTransferUser(model As TransferUserModel, CallerForm As Form)
        ' The arguments are passed target parent first, then the user. Swapping them changes what
        ' is checked.
        If UserIsChild(model.ToParentNodeUserId, model.UserId) Then
            ShowGeneralMessage(My.Resources.GeneralStrings.InvalidApproach)
            Exit Sub
        End If
        Dim th = New Threading.Thread(Sub()
                                          TransferUser(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Launches the update with the model and the client policies form, ungated.
    ''' </summary>
    Public Sub RequestUpdateClientGenericPolicy(model As ClientGenericPolicyModel, CallerForm As frmClientsPolicies)
        Dim th = New Threading.Thread(Sub()
                                          UpdateClientGenericPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

#Region "Currencies Calls"

    ''' <summary>
    ''' The model is shared with the form by reference while the worker runs.
    ''' </summary>
    Public Sub RequestUpdateCurrency(model As UpdateCurrencyModel, CallerForm As frmSymbolsManager)
        Dim th = New Threading.Thread(Sub()
                                          UpdateCurrency(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' Forwards a single currency id to CopyCurrency.
    ''' </summary>
    Public Sub RequestCopyCurrency(CurrenciesID As Long, CallerForm As frmSymbolsManager)
        Dim th = New Threading.Thread(Sub()
                                          CopyCurrency(CurrenciesID, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub
#End Region

#Region "Dealers Generic Calls"

    ''' <summary>
    ''' Dealer generic update, launched the same way as the client one but with the dealer policies
    ''' form.
    ''' </summary>
    Public Sub RequestUpdateDealerGenericPolicy(model As DealerGenericPolicyModel, CallerForm As frmDealersPolicies)
        Dim th = New Threading.Thread(Sub()
                                          UpdateDealerGenericPolicy(model, CallerForm)
                                      End Sub)
        th.IsBackground = True
        th.Start()
    End Sub

#End Region

End Module
