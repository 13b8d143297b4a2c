''' <summary>
''' The targets that the Request* subs of mServer start on their own threads. Each one hands its
''' arguments to the matching Call* of mServer, which puts the answer back on the form. While the
''' call is out, the caller's form shows the wait cursor.
''' </summary>
Public NotInheritable Class FrmLoading

    ''' <summary>
    ''' Counts the Async Subs started on the worker thread, so the wait ends when the last one has.
    ''' </summary>
    Private NotInheritable Class CallsContext
        Inherits Threading.SynchronizationContext
        ''' <summary>
        ''' Number of Async Subs that have started under this context and not yet finished. It is
        ''' changed only through Interlocked because completions can arrive on threads other than
        ''' the one that ran Work.
        ''' </summary>
        Private count As Integer
        ''' <summary>
        ''' Starts signalled, so when Work starts no Async Sub at all, WaitOne in Run returns at
        ''' once instead of blocking the thread forever.
        ''' </summary>
        Public ReadOnly Done As New Threading.ManualResetEvent(True)
        Public Overrides Sub OperationStarted()
            ' An Async Sub calls OperationStarted on the current SynchronizationContext when it
            ' begins. Only the step from 0 to 1 resets Done; an overlapping second start just
            ' raises the count.
            If Threading.Interlocked.Increment(count) = 1 Then Done.Reset()
        End Sub
        Public Overrides Sub OperationCompleted()
            ' An Async Sub calls OperationCompleted when it ends, whether it finished or threw.
            ' Only the step back to 0 sets Done: with two Subs running, the count goes 2, 1, 0,
            ' and the wait ends at 0.
            If Threading.Interlocked.Decrement(count) = 0 Then Done.Set()
        End Sub
    End Class

    Private Shared Sub ShowWaiting(CallerForm As Form, Waiting As Boolean)
        ' Run and RunTask call this from the worker thread, so the flag is set through
        ' InvokeIfRequired on the form rather than directly. The same form is used to turn the
        ' cursor on and off.
        CallerForm.InvokeIfRequired(Sub() CallerForm.UseWaitCursor = Waiting)
    End Sub

    'For a Call* that is an Async Sub
    Private Shared Sub Run(CallerForm As Form, Work As Action)
        ' A new context for each call, so counts from Run calls on other threads never mix.
        Dim context As New CallsContext
        ' Installed before Work runs, so each Async Sub started inside Work captures this context
        ' and reports its start and end to it. Without it those Subs would not be counted and Done
        ' would stay signalled.
        Threading.SynchronizationContext.SetSynchronizationContext(context)
        ShowWaiting(CallerForm, True)
        ' Work returns as soon as the Async Subs it starts reach their first pending await. The
        ' rest of their work is what WaitOne waits for.
        Work()
        ' Blocks this worker thread until the count is back to 0. CallsContext does not override
        ' Post, so the base class queues continuations to the thread pool, and they can finish
        ' while this thread is blocked.
        context.Done.WaitOne()
        ' Cleared only after every counted Sub has ended, so the cursor covers the whole round
        ' trip, not just the synchronous part.
        ShowWaiting(CallerForm, False)
    End Sub

    'For a Call* that returns its Task
    Private Shared Sub RunTask(CallerForm As Form, Work As Func(Of Task))
        ' No counting context is needed here, because the returned Task itself tells when the call
        ' has ended.
        ShowWaiting(CallerForm, True)
        ' WhenAny over a single task completes when that task does, including when it is faulted
        ' or cancelled, and its own task does not fault. So Wait returns without rethrowing the
        ' call's exception, and the cursor is reset even when the call failed.
        Task.WhenAny(Work()).Wait()
        ShowWaiting(CallerForm, False)
    End Sub

#Region "Create"
    Public Shared Sub CreateClientsGenericPolicy(CallerForm As frmClientsPolicies, model As ClientGenericPolicyModel)
        ' Every Create wrapper goes through Run. The caller form is both the target of the wait
        ' cursor and the argument that the Call* receives.
        Run(CallerForm, Sub() CallCreateClientGenericPolicy(model, CallerForm))
    End Sub
    Public Shared Sub CreateCurrency(CallerForm As frmSymbolsManager, model As CreateCurrencyModel)
        Run(CallerForm, Sub() CallCreateCurrency(model, CallerForm))
    End Sub
    Public Shared Sub CreateDealersGenericPolicy(CallerForm As frmDealersPolicies, model As DealerGenericPolicyModel)
        Run(CallerForm, Sub() CallCreateDealerGenericPolicy(model, CallerForm))
    End Sub
    Public Shared Sub CreateDealersCurrencyPolicy(CallerForm As frmDealersPolicies, createModel As CreateDealersCurrencyPolicyModel, updateModel As UpdateDealerCurrencyPolicyModel)
        Run(CallerForm, Sub() CallCreateDealerCurrencyPolicy(createModel, updateModel, CallerForm))
    End Sub
    Public Shared Sub CreateClientsCurrencyPolicy(CallerForm As frmClientsPolicies, createModel As CreateClientCurrencyPolicyModel, updateModel As UpdateClientCurrenciesPolicyModel)
        Run(CallerForm, Sub() CallCreateClientCurrenciesPolicy(createModel, updateModel, CallerForm))
    End Sub
    Public Shared Sub CreateRoboDealersPolicy(CallerForm As frmClientsPolicies, createModel As CreateRoboDealerPolicyModel, updateModel As UpdateRoboDealerPolicyModel)
        Run(CallerForm, Sub() CallCreateRoboDealerPolicy(createModel, updateModel, CallerForm))
    End Sub
    Public Shared Sub CreateAccountCopierPolicy(CallerForm As frmClientsPolicies, createModel As CreateAccountMirroringPolicyModel, updateModel As UpdateAccountMirroringPolicyModel)
        Run(CallerForm, Sub() CallCreateAccountCopierPolicy(createModel, updateModel, CallerForm))
    End Sub
    Public Shared Sub CreateAgentCommissionPolicy(CallerForm As frmClientsPolicies, createModel As CreateAgentCommissionPolicyModel, updateModel As UpdateAgentCommissionPolicyModel)
        Run(CallerForm, Sub() CallCreateAgentCommissionPolicy(createModel, updateModel, CallerForm))
    End Sub
    Public Shared Sub CreateUser(model As CreateUpdateUserModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer)
        ' The wait cursor goes on the client form when one is given, otherwise on the dealer form.
        ' DirectCast to Form gives If a common type for the two form classes, and both forms still
        ' reach CallCreateUser unchanged.
        Run(If(DirectCast(ClientForm, Form), DealerForm), Sub() CallCreateUser(model, ClientForm, DealerForm))
    End Sub
    Public Shared Sub CreateAmountUnit(model As AmountUnitModel, CallerForm As frmAmountUnits)
        Run(CallerForm, Sub() CallCreateAmountUnit(model, CallerForm))
    End Sub
    Public Shared Sub sendAnnounceNote(model As SendAnnounceNoteModel, CallerForm As frmAnnounceNote)
        Run(CallerForm, Sub() CallSendAnnounceNote(model, CallerForm))
    End Sub
    Public Shared Sub CreateGaldaRixBranches(model As SouqBranchForm, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallCreateGaldaRixBranch(model, CallerForm))
    End Sub
    Public Shared Sub CreateGaldaRixItem(model As SouqItemForm, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallCreateGaldaRixItem(model, CallerForm))
    End Sub
    Public Shared Sub CheckoutEsouqitems(model As CheckoutModel, CallerForm As frmGaldaRix)
        Run(CallerForm, Sub() CallCheckoutGaldarixItems(model, CallerForm))
    End Sub
    Public Shared Sub AcceptTermsV2(CallerForm As frmAcceptTerms)
        Run(CallerForm, Sub() CallAcceptTerms(CallerForm))
    End Sub
    Public Shared Sub CreatePriceAlert(model As NewPriceAlertModel, CallerForm As Form)
        Run(CallerForm, Sub() CallCreatePriceAlert(model, CallerForm))
    End Sub
    Public Shared Sub DoSettlement(model As SettlementModel, CallerForm As frmSettlement)
        Run(CallerForm, Sub() CallDoSettlement(model, CallerForm))
    End Sub
    Public Shared Sub CreateCashRequest(model As NewCashRequestModel, CallerForm As frmCreateUpdateCashRequest)
        Run(CallerForm, Sub() CallCreateCashRequest(model, CallerForm))
    End Sub
    Public Shared Sub CreateCreditLoan(model As NewCreditLoanModel, CallerForm As frmCreateUpdateCreditLoan)
        Run(CallerForm, Sub() CallCreateCreditLoan(model, CallerForm))
    End Sub
    Public Shared Sub AcceptRejectCashRequest(model As AcceptRejectCashRequestModel, CallerForm As frmPendingCashRequests)
        Run(CallerForm, Sub() CallAcceptRejectCashRequest(model, CallerForm))
    End Sub
    Public Shared Sub AcceptAndWitdhdrawCashRequest(model As AcceptRejectCashRequestModel, CallerForm As frmPendingCashRequests)
        Run(CallerForm, Sub() CallAcceptAndWitdhdrawCashRequest(model, CallerForm))
    End Sub
    Public Shared Sub AcceptCreditLoan(model As AcceptCreditLoanModel, CallerForm As frmPendingCreditLoans)
        Run(CallerForm, Sub() CallAcceptCreditLoan(model, CallerForm))
    End Sub
    Public Shared Sub AcceptPendingPosition(model As AcceptPendingPositionModel, CallerForm As frmChattingScreen)
        Run(CallerForm, Sub() CallAcceptPendingPosition(model, CallerForm))
    End Sub
    Public Shared Sub PartialAcceptCreditLoan(model As PartialAcceptCreditLoanModel, CallerForm As frmPendingCreditLoans)
        Run(CallerForm, Sub() CallPartialAcceptCreditLoan(model, CallerForm))
    End Sub
    Public Shared Sub RejectCreditLoan(model As RejectCreditLoanModel, CallerForm As frmPendingCreditLoans)
        Run(CallerForm, Sub() CallRejectCreditLoan(model, CallerForm))
    End Sub
    Public Shared Sub CreateFrequentPriceAlert(model As NewFrequentPriceAlertModel, CallerForm As Form)
        Run(CallerForm, Sub() CallCreateFrequentPriceAlert(model, CallerForm))
    End Sub
#End Region

#Region "Update"
    Public Shared Sub UpdateGaldaRixBranches(model As UpdateSouqBranchModel, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallUpdateGaldaRixBranch(model, CallerForm))
    End Sub
    Public Shared Sub UpdateGaldaRixItems(model As UpdateSouqItemModel, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallUpdateGaldaRixItem(model, CallerForm))
    End Sub
    Public Shared Sub UpdatePriceAlert(model As UpdatePriceAlertModel, CallerForm As Form)
        Run(CallerForm, Sub() CallUpdatePriceAlert(model, CallerForm))
    End Sub
    Public Shared Sub UpdateCashRequest(model As UpdateCashRequestModel, CallerForm As frmCreateUpdateCashRequest)
        Run(CallerForm, Sub() CallUpdateCashRequest(model, CallerForm))
    End Sub
    Public Shared Sub UpdateCreditLoan(model As UpdateCreditLoanModel, CallerForm As frmCreateUpdateCreditLoan)
        Run(CallerForm, Sub() CallUpdateCreditLoan(model, CallerForm))
    End Sub
    Public Shared Sub UpdateFrequentPriceAlert(model As UpdateFrequentPriceAlertModel, CallerForm As Form)
        Run(CallerForm, Sub() CallUpdateFrequentPriceAlert(model, CallerForm))
    End Sub
#End Region

#Region "Delete"
    Public Shared Sub DeleteClientsGenericPolicy(PolicyID As String, CallerForm As frmClientsPolicies)
        ' The policy deletes use RunTask because their Call* returns a Task. The wait ends when
        ' that task ends, and no counting context is placed on the thread.
        RunTask(CallerForm, Function() CallDeleteClientGenericPolicy(PolicyID, CallerForm))
    End Sub
    Public Shared Sub DeleteCurrencies(model As DeleteCurrenciesModel, currenciesNames As String, CallerForm As frmSymbolsManager)
        Run(CallerForm, Sub() CallDeleteCurrencies(model, currenciesNames, CallerForm))
    End Sub
    Public Shared Sub DeleteDealersGenericPolicy(PolicyID As String, CallerForm As frmDealersPolicies)
        RunTask(CallerForm, Function() CallDeleteDealerGenericPolicy(PolicyID, CallerForm))
    End Sub
    Public Shared Sub DeleteAmountUnit(unitId As Long, CallerForm As frmAmountUnits)
        Run(CallerForm, Sub() CallDeleteAmountUnit(unitId, CallerForm))
    End Sub
    Public Shared Sub DeleteDealersTransfers(trxIds As List(Of Long), CallerForm As Form)
        Run(CallerForm, Sub() CallDeleteMoneyTransaction(trxIds, CallerForm))
    End Sub
    Public Shared Sub DeleteDealersCurrencyPolicy(PolicyID As Long, CallerForm As frmDealersPolicies, IsUpdate As Boolean)
        ' IsUpdate is passed through unchanged to the Call*; this wrapper does not read it.
        RunTask(CallerForm, Function() CallDeleteDealerCurrenciesPolicy(PolicyID, CallerForm, IsUpdate))
    End Sub
    Public Shared Sub DeleteClientsCurrencyPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean)
        RunTask(CallerForm, Function() CallDeleteClientCurrenciesPolicy(PolicyID, CallerForm, IsUpdate))
    End Sub
    Public Shared Sub DeleteRoboDealersPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean)
        RunTask(CallerForm, Function() CallDeleteRoboDealerPolicy(PolicyID, CallerForm, IsUpdate))
    End Sub
    Public Shared Sub DeleteAccountCopierPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean)
        RunTask(CallerForm, Function() CallDeleteAccountCopierPolicy(PolicyID, CallerForm, IsUpdate))
    End Sub
    Public Shared Sub DeleteAgentCommissionPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean)
        RunTask(CallerForm, Function() CallDeleteAgentCommissionPolicy(PolicyID, CallerForm, IsUpdate))
    End Sub
    Public Shared Sub DeleteUser(UserID As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallDeleteUser(UserID, CallerForm))
    End Sub
    Public Shared Sub DeleteUsers(model As DeleteUsersModel, CallerForm As Form)
        Run(CallerForm, Sub() CallDeleteUsers(model, CallerForm))
    End Sub
    Public Shared Sub HardDeleteUsers(UserIDs As List(Of Long), CallerForm As Form)
        Run(CallerForm, Sub() CallHardDeleteUsers(UserIDs, CallerForm))
    End Sub
    Public Shared Sub DeleteGaldaRixBranches(model As DeleteSouqBranchModel, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallDeleteGaldaRixBranch(model, CallerForm))
    End Sub
    Public Shared Sub DeleteGaldaRixItemModel(model As DeleteSouqItemModel, CallerForm As FrmGaldaRixManager)
        Run(CallerForm, Sub() CallDeleteGaldaRixItem(model, CallerForm))
    End Sub
    Public Shared Sub DeletePriceAlert(model As DeletePriceAlertModel, CallerForm As Form)
        Run(CallerForm, Sub() CallDeletePriceAlertAsync(model, CallerForm))
    End Sub
    Public Shared Sub DeleteCashRequest(model As DeleteCashRequestModel, CallerForm As Form)
        ' The arguments travel as fields of a call object instead of a lambda closure. AddressOf
        ' target.Run turns its Run method into the Action that Run takes as Work.
        Dim target As New mServer.DeleteCashRequestCall With {.Model = model, .CallerForm = CallerForm}
        Run(CallerForm, AddressOf target.Run)
    End Sub
    Public Shared Sub DeleteCreditLoan(model As DeleteCreditLoanModel, CallerForm As Form)
        Dim target As New mServer.DeleteCreditLoanCall With {.Model = model, .CallerForm = CallerForm}
        Run(CallerForm, AddressOf target.Run)
    End Sub
    Public Shared Sub DeleteFrequentPriceAlert(model As DeleteFrequentPriceAlertModel, CallerForm As Form)
        Dim target As New mServer.DeleteFrequentPriceAlertCall With {.Model = model, .CallerForm = CallerForm}
        Run(CallerForm, AddressOf target.Run)
    End Sub
#End Region

#Region "Disconnect"
    Public Shared Sub DisconnectFromTheServer(CallerForm As Form)
        ' CallDisconnectSystem returns a Task, so the cursor is cleared once that task has ended,
        ' faulted or not.
        RunTask(CallerForm, Function() CallDisconnectSystem(CallerForm))
    End Sub
    Public Shared Sub DisconnectUsersInside(UserID As Long, CallerForm As Form)
        ' Takes a single user id, unlike DisconnectUsers below, which sends a DisconnectUsersModel
        ' list.
        Run(CallerForm, Sub() CallDisconnectUsersInside(UserID, CallerForm))
    End Sub
    Public Shared Sub DisconnectUsers(model As DisconnectUsersModel, CallerForm As Form)
        Run(CallerForm, Sub() CallDisconnectUsers(model, CallerForm))
    End Sub
#End Region

#Region "Get"
    Public Shared Sub GetAmountUnits(CallerForm As Form)
        Run(CallerForm, Sub() CallGetAmountUnits(CallerForm))
    End Sub
    Public Shared Sub GetGaldaRixItemsBranches(CallerForm As Form)
        ' Both calls run inside one Work, one after the other. If both are Async Subs they are
        ' counted under the same context, so the wait and the cursor end only when both have
        ' ended.
        Run(CallerForm, Sub()
                            CallGetSouqItems(CallerForm)
                            CallGetSouqBranches(CallerForm)
                        End Sub)
    End Sub
    Public Shared Sub GetMails(fromDate As DateTime, toDate As DateTime, CallerForm As Form)
        Run(CallerForm, Sub() CallGetMails(fromDate, toDate, CallerForm))
    End Sub
    Public Shared Sub GetMailBody(mailId As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallGetMailBody(mailId, CallerForm))
    End Sub
    Public Shared Sub GetSpacestationInfo(CallerForm As Form)
        Run(CallerForm, Sub() CallGetSpacestationSettings(CallerForm))
    End Sub
    Public Shared Sub GetFinancialStandingsReport(userId As List(Of Long), withDemo As Boolean, withTotals As Boolean, isMoneySettlement As Boolean, CallerForm As frmFinancialStandingsReport, generalCallerForm As Form)
        ' The wait cursor goes on the report form when one is given, otherwise on the general
        ' form. Both forms are passed on to the Call* unchanged.
        Run(If(DirectCast(CallerForm, Form), generalCallerForm), Sub() CallGetFinancialStandingsReport(userId, withDemo, withTotals, isMoneySettlement, CallerForm, generalCallerForm))
    End Sub
    Public Shared Sub GetFinancialStandingsHistoryReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, CallerForm As frmFinancialStandingsHistoryReport)
        Run(CallerForm, Sub() CallGetFinancialStandingsHistoryReport(userId, fromDate, toDate, CallerForm))
    End Sub
    Public Shared Sub GetUsersDetailsReport(userId As List(Of Long), withDemo As Boolean, CallerForm As frmUsersDetailsReport)
        Run(CallerForm, Sub() CallGetUsersDetailsReport(userId, withDemo, CallerForm))
    End Sub
    Public Shared Sub GetMoneyTransactionReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, withDemo As Boolean, CallerForm As frmMoneyTransactionsReport)
        Run(CallerForm, Sub() CallGetMoneyTransactionReport(userId, fromDate, toDate, withDemo, CallerForm))
    End Sub
    Public Shared Sub GetCashRequestsReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, status As String, CallerForm As frmCashRequestsReport)
        Run(CallerForm, Sub() CallGetCashRequestsReport(userId, fromDate, toDate, status, CallerForm))
    End Sub
    Public Shared Sub GetJournalReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, action As String, actionType As String, ip As String, withDemo As Boolean, CallerForm As frmJournalReport)
        Run(CallerForm, Sub() CallGetJournalReport(userId, fromDate, toDate, action, actionType, ip, withDemo, CallerForm))
    End Sub
    Public Shared Sub GetCreditLoansReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, status As String, CallerForm As frmCreditLoansReport)
        Run(CallerForm, Sub() CallGetCreditLoansReport(userId, fromDate, toDate, status, CallerForm))
    End Sub
    Public Shared Sub GetFinancialStandings(userId As Long, CallerForm As Form)
        ' RunTask blocks until the standings task has ended, so GetOpenPositions starts after it,
        ' on the same thread and with the same user and form.
        RunTask(CallerForm, Function() CallGetFinancialStandings(userId, CallerForm))
        GetOpenPositions(userId, CallerForm)
    End Sub
    Public Shared Sub GetPriceAlerts(userId As Long, CallerForm As Form)
        ' The alert lists come from Call*s that return a Task, hence RunTask, while the cash
        ' request and credit loan lists below go through Run.
        RunTask(CallerForm, Function() CallGetPriceAlertsAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetFrequentPriceAlerts(userId As Long, CallerForm As Form)
        RunTask(CallerForm, Function() CallGetFrequentPriceAlertsAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetCashRequests(userId As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallGetCashRequestsAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetPendingCashRequests(userId As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallGetPendingCashRequestsAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetCreditLoans(userId As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallGetCreditLoansAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetPendingCreditLoans(userId As Long, CallerForm As Form)
        Run(CallerForm, Sub() CallGetPendingCreditLoansAsync(userId, CallerForm))
    End Sub
    Public Shared Sub GetPendingPositions(handlingModeType As General.RoboHandling_Enum, posType As General.NewOrClose_Enum, withDemo As Boolean, CallerForm As Form)
        ' Both enum arguments and withDemo are passed through unchanged; this wrapper only adds
        ' the wait cursor.
        Run(CallerForm, Sub() CallGetPendingPositionsAsync(handlingModeType, posType, withDemo, CallerForm))
    End Sub
    Public Shared Sub GetClientGenericPolicies(withDetails As Boolean, CallerForm As Form)
        ' WithDetails and the form are set on the call object, whose Run sub becomes the Work. The
        ' flag is not read here.
        Dim target As New mServer.GetClientGenericPoliciesCall With {.WithDetails = withDetails, .CallerForm = CallerForm}
        Run(CallerForm, AddressOf target.Run)
    End Sub
    Public Shared Sub GetCurrencies(CallerForm As Form)
        ' Same call-object pattern, with only the form as state.
        Dim target As New mServer.GetCurrenciesCall With {.CallerForm = CallerForm}
        Run(CallerForm, AddressOf target.Run)
    End Sub
#End Region

End Class
