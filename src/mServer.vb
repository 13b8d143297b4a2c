' Turns actions taken on the desktop forms into work that runs off the UI thread. Every Request
' method captures its arguments in a lambda, runs that lambda on a new background Thread and
' returns at once. Callers therefore get no return value, and the calling form is handed to the
' worker along with the data. A few methods first check module state, such as feature flags, the
' logged user's type or a record-count cap. In those cases the method either does nothing or shows
' a message instead of starting a thread. No queue or lock orders these threads, so two requests
' made one after the other may run at the same time and finish in either order.
Imports Telerik.WinControls
Imports System.Windows.Forms
Imports System.Threading
Imports CyteTro.General.enumUsersSortType
Imports CyteTro.General.enumMoneyTransactionsSortType
Imports CyteTro.General.enumCashRequestsSortType
Imports CyteTro.General.enumJournalsSortType

Partial Module mServer
    ''' <summary>
    ''' A single module-wide flag, False at startup; being a plain public field, any caller on any
    ''' thread can read or set it, and nothing here locks around it.
    ''' </summary>
    Public CallingOpenPosition As Boolean = False
    ''' <summary>
    ''' Shared Thread reference that starts as Nothing; code that touches its members such as
    ''' IsAlive or Join must handle the Nothing case first.
    ''' </summary>
    Public GetStatementThread As Thread

    'log to the server
    Public Sub RequestConnectSystem(ByVal CallerForm As Form, ByVal Username As String, ByVal Password As String)
        ' The lambda captures CallerForm, Username and Password as passed to this call. The method
        ' returns before the worker has even started, so the caller cannot read a login outcome
        ' right after calling it.
        Dim GetConnected As Thread = New Thread(Sub() mGeneral.ConnectToTheServer(CallerForm, Username, Password))
        ' Background threads do not keep the process alive: if the application exits while the
        ' login is still running, the runtime ends this thread unfinished. The same holds for
        ' every thread started in this module.
        GetConnected.IsBackground = True
        GetConnected.Start()
    End Sub

    'verify the 2FA
    Public Sub RequestVerifyOTP(ByVal CallerForm As Form, loginModel As LoginModel, ByVal code As String)
        ' The code string and loginModel are forwarded without any check, so an empty or malformed
        ' code still starts a verification thread.
        Dim t As Thread = New Thread(Sub() mGeneral.VerifyOTP(CallerForm, loginModel, code))
        t.IsBackground = True
        t.Start()
    End Sub


    'Connect to the channels on the redis server
    Public Sub RequestConnectRedis(ByVal CallerForm As Form)
        ' The four channel try counters are reset on the calling thread before Start. Thread.Start
        ' makes these writes visible to the new thread, so each connect request counts from zero
        ' instead of carrying over a previous attempt's count.
        PricesChannelTries = 0
        ClientsChannelTries = 0
        DealersChannelTries = 0
        TransactionsChannelTries = 0
        Dim GetConnected As Thread = New Thread(Sub() mGeneral.ConnectToRedis(CallerForm))
        GetConnected.IsBackground = True
        GetConnected.Start()
    End Sub

    'subscribe to the price channels
    Public Sub RequestSubscribePrices(ByVal CallerForm As Form)
        ' Nothing here waits for a RequestConnectRedis worker to finish, so if both are called
        ' back to back the connection and the subscription threads run at the same time.
        Dim GetSubscribed As Thread = New Thread(Sub() mGeneral.SubscribeChannels(CallerForm))
        GetSubscribed.IsBackground = True
        GetSubscribed.Start()
    End Sub

    'subscribe to client reflection channel
    Public Sub RequestSubscribeClientsReflection(ByVal CallerForm As Form)
        ' Each reflection channel, client, dealer and transaction log, has its own request method
        ' and thread, so the three subscriptions can be started independently and may complete in
        ' any order.
        Dim GetSubscribed As Thread = New Thread(Sub() mGeneral.SubscribeClientsReflectionChannel(CallerForm))
        GetSubscribed.IsBackground = True
        GetSubscribed.Start()
    End Sub

    'subscribe to dealer reflection channel
    Public Sub RequestSubscribeDealersReflection(ByVal CallerForm As Form)
        Dim GetSubscribed As Thread = New Thread(Sub() mGeneral.SubscribeDealersReflectionChannel(CallerForm))
        GetSubscribed.IsBackground = True
        GetSubscribed.Start()
    End Sub

    'subscribe to trx log reflection channel
    Public Sub RequestSubscribeTrxLogReflection(ByVal CallerForm As Form)
        Dim GetSubscribed As Thread = New Thread(Sub() mGeneral.SubscribeTrxLogReflectionChannel(CallerForm))
        GetSubscribed.IsBackground = True
        GetSubscribed.Start()
    End Sub

    'Platform handling
    Public Sub RequestUnsubscribeChannels()
        ' Returns before unsubscription has finished, so a following RequestDisconnectSystem or
        ' RequestConnectRedis call can overlap with it; a caller that needs a strict order has to
        ' wait on something other than this method.
        Dim UnsubscribeThread As Thread = New Thread(Sub() mGeneral.UnsubscribeAllChannels())
        UnsubscribeThread.IsBackground = True
        UnsubscribeThread.Start()
    End Sub
    ''' <summary>
    ''' The worker call here takes the form first and the model second. Many later workers take the
    ''' model first, so the argument order depends on which FrmLoading method is called.
    ''' </summary>
    Public Sub RequestCreateClientGenericPolicy(ByVal model As ClientGenericPolicyModel, ByVal CallerForm As frmClientsPolicies)
        Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateClientsGenericPolicy(CallerForm, model))
        CreatePolicyThread.IsBackground = True
        CreatePolicyThread.Start()
    End Sub
    Public Sub RequestCreateCurrency(ByVal model As CreateCurrencyModel, ByVal CallerForm As frmSymbolsManager)
        Dim CreateCurrencyThread As Thread = New Thread(Sub() FrmLoading.CreateCurrency(CallerForm, model))
        CreateCurrencyThread.IsBackground = True
        CreateCurrencyThread.Start()
    End Sub
    Public Sub RequestCreateDealerGenericPolicy(ByVal model As DealerGenericPolicyModel, ByVal CallerForm As frmDealersPolicies)
        Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateDealersGenericPolicy(CallerForm, model))
        CreatePolicyThread.IsBackground = True
        CreatePolicyThread.Start()
    End Sub
    ''' <summary>
    ''' Both a create model and an update model are forwarded in one call. This method does not look
    ''' at which one is filled, and either may be Nothing.
    ''' </summary>
    Public Sub RequestCreateDealerCurrenciesPolicy(ByVal createDealersCurrencyPolicyModel As CreateDealersCurrencyPolicyModel, ByVal updateDealerCurrencyPolicyModel As UpdateDealerCurrencyPolicyModel, ByVal CallerForm As frmDealersPolicies)
        Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateDealersCurrencyPolicy(CallerForm, createDealersCurrencyPolicyModel, updateDealerCurrencyPolicyModel))
        CreatePolicyThread.IsBackground = True
        CreatePolicyThread.Start()
    End Sub
    Public Sub RequestCreateClientCurrenciesPolicy(ByVal createClientCurrencyPolicyModel As CreateClientCurrencyPolicyModel, ByVal updateClientCurrenciesPolicyModel As UpdateClientCurrenciesPolicyModel, ByVal CallerForm As frmClientsPolicies)
        Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateClientsCurrencyPolicy(CallerForm, createClientCurrencyPolicyModel, updateClientCurrenciesPolicyModel))
        CreatePolicyThread.IsBackground = True
        CreatePolicyThread.Start()
    End Sub
    Public Sub RequestCreateRoboDealerPolicy(ByVal createRoboDealerPolicyModel As CreateRoboDealerPolicyModel, ByVal updateRoboDealerPolicyModel As UpdateRoboDealerPolicyModel, ByVal CallerForm As frmClientsPolicies)
        ' When EnableRobo is False nothing happens at all: no thread is started and no message is
        ' shown, so the calling form gets no sign that the request was dropped.
        If mGeneral.EnableRobo Then
            Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateRoboDealersPolicy(CallerForm, createRoboDealerPolicyModel, updateRoboDealerPolicyModel))
            CreatePolicyThread.IsBackground = True
            CreatePolicyThread.Start()
        End If
    End Sub
    Public Sub RequestCreateAccountCopierPolicy(ByVal createAccountMirroringPolicyModel As CreateAccountMirroringPolicyModel, ByVal updateAccountMirroringPolicyModel As UpdateAccountMirroringPolicyModel, ByVal CallerForm As frmClientsPolicies)
        ' Gated by EnableAccountCopier in the same silent way. The flag is read once, on the
        ' calling thread, at the moment of the call.
        If mGeneral.EnableAccountCopier Then
            Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateAccountCopierPolicy(CallerForm, createAccountMirroringPolicyModel, updateAccountMirroringPolicyModel))
            CreatePolicyThread.IsBackground = True
            CreatePolicyThread.Start()
        End If
    End Sub
    Public Sub RequestCreateAgentCommissionPolicy(ByVal createAgentCommissionPolicyModel As CreateAgentCommissionPolicyModel, ByVal updateAgentCommissionPolicyModel As UpdateAgentCommissionPolicyModel, ByVal CallerForm As frmClientsPolicies)
        ' EnableAgentCommission gates this request in the same way; with the flag off, both the
        ' create and the update model are discarded.
        If mGeneral.EnableAgentCommission Then
            Dim CreatePolicyThread As Thread = New Thread(Sub() FrmLoading.CreateAgentCommissionPolicy(CallerForm, createAgentCommissionPolicyModel, updateAgentCommissionPolicyModel))
            CreatePolicyThread.IsBackground = True
            CreatePolicyThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' ClientForm and DealerForm are both forwarded as given, so one of them may be Nothing. This
    ''' method does not choose between them.
    ''' </summary>
    Public Sub RequestCreateUser(ByVal model As CreateUpdateUserModel, ByVal ClientForm As frmNewEditClient, ByVal DealerForm As frmNewEditDealer)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.CreateUser(model, ClientForm, DealerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' Creating, deleting and listing amount units each start their own thread. A
    ''' RequestGetAmountUnits issued right after a create can run alongside it, with no guarantee
    ''' which finishes first.
    ''' </summary>
    Public Sub RequestCreateAmountUnit(ByVal model As AmountUnitModel, ByVal CallerForm As frmAmountUnits)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.CreateAmountUnit(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' The announcement model is forwarded unchanged, with no length or content check here.
    ''' </summary>
    Public Sub RequestSendAnnounceNote(ByVal model As SendAnnounceNoteModel, ByVal CallerForm As frmAnnounceNote)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.sendAnnounceNote(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' Generic policies are identified by a String ID, while the currency, robo, copier and
    ''' commission policy deletes below use Long IDs. The ID is not validated before the thread
    ''' starts.
    ''' </summary>
    Public Sub RequestDeleteClientGenericPolicy(ByVal PolicyID As String, ByVal CallerForm As frmClientsPolicies)
        Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteClientsGenericPolicy(PolicyID, CallerForm))
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub
    ''' <summary>
    ''' currenciesNames travels as a separate String next to the model. Nothing here checks that it
    ''' matches the currencies listed in the model.
    ''' </summary>
    Public Sub RequestDeleteCurrencies(ByVal model As DeleteCurrenciesModel, ByVal currenciesNames As String, ByVal CallerForm As frmSymbolsManager)
        Dim DeleteCurrencyThread As Thread = New Thread(Sub() FrmLoading.DeleteCurrencies(model, currenciesNames, CallerForm))
        DeleteCurrencyThread.IsBackground = True
        DeleteCurrencyThread.Start()
    End Sub
    Public Sub RequestDeleteDealerGenericPolicy(ByVal PolicyID As String, ByVal CallerForm As frmDealersPolicies)
        Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteDealersGenericPolicy(PolicyID, CallerForm))
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub
    Public Sub RequestDeleteAmountUnit(ByVal unitId As Long, ByVal CallerForm As frmAmountUnits)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.DeleteAmountUnit(unitId, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestDeleteMoneyTransactions(ByVal trxIds As List(Of Long), ByVal CallerForm As Form)
        ' The cap is checked before any thread exists: a list of 3000 IDs starts the delete, while
        ' 3001 shows the message and stops. A Nothing list fails here on Count, on the calling
        ' thread.
        If trxIds.Count > 3000 Then
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouCannotDeleteMoreThan3000Records)
        Else
            ' The worker reads the caller's own List object rather than a snapshot taken here, so
            ' it sees whatever the list holds when it actually reads it.
            Dim DeleteTransactionsThread As Thread = New Thread(Sub() FrmLoading.DeleteDealersTransfers(trxIds, CallerForm))
            DeleteTransactionsThread.IsBackground = True
            DeleteTransactionsThread.Start()
        End If
    End Sub
    Public Sub RequestDeleteDealerCurrenciesPolicy(ByVal PolicyID As Long, ByVal CallerForm As frmDealersPolicies, ByVal IsUpdate As Boolean)
        ' IsUpdate is forwarded untouched. A plain delete and a delete made as part of an update
        ' look the same to this method.
        Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteDealersCurrencyPolicy(PolicyID, CallerForm, IsUpdate))
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub
    Public Sub RequestDeleteClientCurrenciesPolicy(ByVal PolicyID As Long, ByVal CallerForm As frmClientsPolicies, ByVal IsUpdate As Boolean)
        Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteClientsCurrencyPolicy(PolicyID, CallerForm, IsUpdate))
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub

    ''' <summary>
    ''' Gated by the same EnableRobo flag as the robo create, so with the flag off neither creating
    ''' nor deleting a robo policy starts a thread.
    ''' </summary>
    Public Sub RequestDeleteRoboDealerPolicy(ByVal PolicyID As Long, ByVal CallerForm As frmClientsPolicies, ByVal IsUpdate As Boolean)
        If mGeneral.EnableRobo Then
            Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteRoboDealersPolicy(PolicyID, CallerForm, IsUpdate))
            DeletePolicyThread.IsBackground = True
            DeletePolicyThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' EnableAccountCopier gate, matching the copier create; with the flag off the call is dropped
    ''' silently.
    ''' </summary>
    Public Sub RequestDeleteAccountCopierPolicy(ByVal PolicyID As Long, ByVal CallerForm As frmClientsPolicies, ByVal IsUpdate As Boolean)
        If mGeneral.EnableAccountCopier Then
            Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteAccountCopierPolicy(PolicyID, CallerForm, IsUpdate))
            DeletePolicyThread.IsBackground = True
            DeletePolicyThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' EnableAgentCommission gate, matching the commission create; with the flag off the call is
    ''' dropped silently.
    ''' </summary>
    Public Sub RequestDeleteAgentCommissionPolicy(ByVal PolicyID As Long, ByVal CallerForm As frmClientsPolicies, ByVal IsUpdate As Boolean)
        If mGeneral.EnableAgentCommission Then
            Dim DeletePolicyThread As Thread = New Thread(Sub() FrmLoading.DeleteAgentCommissionPolicy(PolicyID, CallerForm, IsUpdate))
            DeletePolicyThread.IsBackground = True
            DeletePolicyThread.Start()
        End If
    End Sub
    ''' <summary>
    ''' There are three user-removal paths: a single ID here, a DeleteUsersModel, and an ID list for
    ''' hard deletion. Unlike RequestDeleteMoneyTransactions, none of them caps how many users can
    ''' be sent.
    ''' </summary>
    Public Sub RequestDeleteUser(ByVal UserID As Long, CallerForm As Form)
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.DeleteUser(UserID, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub
    Public Sub RequestDeleteUsers(ByVal model As DeleteUsersModel, ByVal CallerForm As Form)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.DeleteUsers(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' The UserIDs list is the caller's own object and is read later on the worker thread, not
    ''' copied here.
    ''' </summary>
    Public Sub RequestHardDeleteUsers(ByVal UserIDs As List(Of Long), CallerForm As Form)
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.HardDeleteUsers(UserIDs, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub
    ''' <summary>
    ''' Disconnect runs on its own thread like everything else. It can overlap with requests still
    ''' running from earlier calls, because nothing here waits for them or cancels them.
    ''' </summary>
    Public Sub RequestDisconnectSystem(CallerForm As Form)
        Dim DisconnectThread As Thread = New Thread(Sub() FrmLoading.DisconnectFromTheServer(CallerForm))
        DisconnectThread.IsBackground = True
        DisconnectThread.Start()
    End Sub
    ''' <summary>
    ''' Takes one user ID, while RequestDisconnectUsers below takes a DisconnectUsersModel; each
    ''' calls a different worker.
    ''' </summary>
    Public Sub RequestDisconnectUsersInside(ByVal UserID As Long, CallerForm As Form)
        Dim DisconnectThread As Thread = New Thread(Sub() FrmLoading.DisconnectUsersInside(UserID, CallerForm))
        DisconnectThread.IsBackground = True
        DisconnectThread.Start()
    End Sub
    Public Sub RequestDisconnectUsers(ByVal model As DisconnectUsersModel, CallerForm As Form)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.DisconnectUsers(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestGetAmountUnits(ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetAmountUnits(CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' The list of items and branches is fetched on its own thread. A create, update or delete
    ''' issued right after it is not ordered relative to this fetch.
    ''' </summary>
    Public Sub RequestGetGaldaRixItemsBranches(ByVal CallerForm As Form)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.GetGaldaRixItemsBranches(CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' Branch create, update and delete all take FrmGaldaRixManager as the calling form. Each
    ''' starts a separate thread, so an update issued right after a create does not wait for the
    ''' create to finish.
    ''' </summary>
    Public Sub RequestCreateGaldaRixBranch(ByVal model As SouqBranchForm, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.CreateGaldaRixBranches(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestUpdateGaldaRixBranch(ByVal model As UpdateSouqBranchModel, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.UpdateGaldaRixBranches(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestDeleteGaldaRixBranch(ByVal model As DeleteSouqBranchModel, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.DeleteGaldaRixBranches(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
#Region "SouqItems"
    ''' <summary>
    ''' Item requests follow the same pattern as the branch requests, with one thread per call and
    ''' the model forwarded unchanged.
    ''' </summary>
    Public Sub RequestCreateGaldaRixItem(ByVal model As SouqItemForm, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.CreateGaldaRixItem(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestUpdateGaldaRixItem(ByVal model As UpdateSouqItemModel, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.UpdateGaldaRixItems(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    Public Sub RequestDeleteGaldaRixItem(ByVal model As DeleteSouqItemModel, ByVal CallerForm As FrmGaldaRixManager)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.DeleteGaldaRixItemModel(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
    ''' <summary>
    ''' Checkout takes frmGaldaRix as the calling form, not the manager form used by the item and
    ''' branch requests above.
    ''' </summary>
    Public Sub RequestCheckoutGaldarixItems(ByVal model As CheckoutModel, ByVal CallerForm As frmGaldaRix)
        Dim thrSend As Thread = New Thread(Sub() FrmLoading.CheckoutEsouqitems(model, CallerForm))
        thrSend.IsBackground = True
        thrSend.Start()
    End Sub
#End Region
    ''' <summary>
    ''' fromDate and toDate are forwarded as given. Nothing here checks that fromDate is not after
    ''' toDate, so a reversed range reaches the worker unchanged.
    ''' </summary>
    Public Sub RequestGetMails(ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetMails(fromDate, toDate, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' Fetches a single mail by ID; it is independent of RequestGetMails, so it can be called
    ''' without a list fetch having finished first.
    ''' </summary>
    Public Sub RequestGetMailBody(mailId As Long, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetMailBody(mailId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetSpacestationSettings(ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetSpacestationInfo(CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub

    ''' <summary>
    ''' Starts the terms acceptance on a background thread; the method returns before the acceptance
    ''' has completed.
    ''' </summary>
    Public Sub RequestAcceptTerms(ByVal CallerForm As frmAcceptTerms)
        Dim AcceptThread As Thread = New Thread(Sub() FrmLoading.AcceptTermsV2(CallerForm))
        AcceptThread.IsBackground = True
        AcceptThread.Start()
    End Sub
    ''' <summary>
    ''' Takes two forms: the specific report form and a general Form. Both are forwarded, and either
    ''' could be a different window from the other.
    ''' </summary>
    Public Sub RequestGetFinancialStandingsReport(ByVal userId As List(Of Long), ByVal withDemo As Boolean, ByVal withTotals As Boolean, ByVal isMoneySettlement As Boolean, ByVal CallerForm As frmFinancialStandingsReport, ByVal generalCallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetFinancialStandingsReport(userId, withDemo, withTotals, isMoneySettlement, CallerForm, generalCallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' userId is a list despite the singular name. An empty list is forwarded like any other, and
    ''' the date range is not checked here.
    ''' </summary>
    Public Sub RequestGetFinancialStandingsHistoryReport(ByVal userId As List(Of Long),
                                                         ByVal fromDate As DateTime,
                                                         ByVal toDate As DateTime,
                                                         ByVal CallerForm As frmFinancialStandingsHistoryReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetFinancialStandingsHistoryReport(userId, fromDate, toDate, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetUsersDetailsReport(ByVal userId As List(Of Long), ByVal withDemo As Boolean, ByVal CallerForm As frmUsersDetailsReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetUsersDetailsReport(userId, withDemo, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub

    ''' <summary>
    ''' withDemo is passed straight through; this method does not filter demo users itself.
    ''' </summary>
    Public Sub RequestGetMoneyTransactionReport(ByVal userId As List(Of Long), ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal withDemo As Boolean, ByVal CallerForm As frmMoneyTransactionsReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetMoneyTransactionReport(userId, fromDate, toDate, withDemo, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' status is a free String with no check against allowed values at this point.
    ''' </summary>
    Public Sub RequestGetCashRequestsReport(ByVal userId As List(Of Long), ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal status As String, ByVal CallerForm As frmCashRequestsReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetCashRequestsReport(userId, fromDate, toDate, status, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' action, actionType and ip are free Strings forwarded without validation; whatever filtering
    ''' they imply happens in the worker.
    ''' </summary>
    Public Sub RequestGetJournalReport(ByVal userId As List(Of Long), ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal action As String, ByVal actionType As String, ByVal ip As String, ByVal withDemo As Boolean, CallerForm As frmJournalReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetJournalReport(userId, fromDate, toDate, action, actionType, ip, withDemo, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetCreditLoansReport(ByVal userId As List(Of Long), ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal status As String, ByVal CallerForm As frmCreditLoansReport)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetCreditLoansReport(userId, fromDate, toDate, status, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    ''' <summary>
    ''' Single-user lookup taking a Long ID, unlike the report methods above, which take ID lists.
    ''' </summary>
    Public Sub RequestGetFinancialStandings(ByVal userId As Long, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetFinancialStandings(userId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub

    Public Sub RequestGetPriceAlerts(ByVal userId As Long, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetPriceAlerts(userId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetFrequentPriceAlerts(ByVal userId As Long, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetFrequentPriceAlerts(userId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetCashRequests(ByVal userId As Long, ByVal CallerForm As Form)
        ' Runs for any logged user type other than Client or Office. Client and Office users need
        ' loggedUserEnableCashDelivery. For example, a Client with delivery disabled gets nothing,
        ' while any other type runs even with it disabled. When skipped, no message is shown.
        If (mGeneral.loggedUserTypeID <> General.UsersTypes_Enum.Client And mGeneral.loggedUserTypeID <> General.UsersTypes_Enum.Office) OrElse mGeneral.loggedUserEnableCashDelivery Then
            Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetCashRequests(userId, CallerForm))
            GetThread.IsBackground = True
            GetThread.Start()
        End If
    End Sub
    Public Sub RequestGetPendingCashRequests(ByVal userId As Long, ByVal CallerForm As Form)
        ' Not gated like RequestGetCashRequests: the pending list is fetched for every user type,
        ' whatever the cash delivery setting.
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetPendingCashRequests(userId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetCreditLoans(ByVal userId As Long, ByVal CallerForm As Form)
        ' Same type gate as cash requests, but a Client or Office user needs a non-zero
        ' loggedUserCreditLoanPercentage. A Client at 0 is skipped silently, while any other type
        ' at 0 still runs.
        If (mGeneral.loggedUserTypeID <> General.UsersTypes_Enum.Client And mGeneral.loggedUserTypeID <> General.UsersTypes_Enum.Office) OrElse mGeneral.loggedUserCreditLoanPercentage <> 0 Then
            Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetCreditLoans(userId, CallerForm))
            GetThread.IsBackground = True
            GetThread.Start()
        End If
    End Sub
    Public Sub RequestGetPendingCreditLoans(ByVal userId As Long, ByVal CallerForm As Form)
        ' No type or percentage gate here, unlike RequestGetCreditLoans.
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetPendingCreditLoans(userId, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub

    ''' <summary>
    ''' The two enum filters and withDemo are forwarded as given; which positions they select is
    ''' decided by the worker.
    ''' </summary>
    Public Sub RequestGetPendingPositions(ByVal handlingModeType As General.RoboHandling_Enum, ByVal posType As General.NewOrClose_Enum, ByVal withDemo As Boolean, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetPendingPositions(handlingModeType, posType, withDemo, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub


    ''' <summary>
    ''' The new alert is created on its own thread. A RequestGetPriceAlerts issued right after may
    ''' run before the create has finished.
    ''' </summary>
    Public Sub RequestCreatePriceAlert(ByVal model As NewPriceAlertModel, ByVal CallerForm As Form)
        Dim CreateThread As Thread = New Thread(Sub() FrmLoading.CreatePriceAlert(model, CallerForm))
        CreateThread.IsBackground = True
        CreateThread.Start()
    End Sub

    ''' <summary>
    ''' Settlement runs on a background thread, so if the application exits while it is in progress,
    ''' the runtime stops the thread before it completes.
    ''' </summary>
    Public Sub RequestDoSettlement(ByVal model As SettlementModel, ByVal CallerForm As frmSettlement)
        Dim SettlementThread As Thread = New Thread(Sub() FrmLoading.DoSettlement(model, CallerForm))
        SettlementThread.IsBackground = True
        SettlementThread.Start()
    End Sub

    ''' <summary>
    ''' Cash request creation is not gated by the cash delivery check that RequestGetCashRequests
    ''' applies; any caller reaching this method starts the thread.
    ''' </summary>
    Public Sub RequestCreateCashRequest(ByVal model As NewCashRequestModel, ByVal CallerForm As frmCreateUpdateCashRequest)
        Dim CreateThread As Thread = New Thread(Sub() FrmLoading.CreateCashRequest(model, CallerForm))
        CreateThread.IsBackground = True
        CreateThread.Start()
    End Sub
    Public Sub RequestCreateCreditLoan(ByVal model As NewCreditLoanModel, ByVal CallerForm As frmCreateUpdateCreditLoan)
        Dim CreateThread As Thread = New Thread(Sub() FrmLoading.CreateCreditLoan(model, CallerForm))
        CreateThread.IsBackground = True
        CreateThread.Start()
    End Sub

    ''' <summary>
    ''' Accept/reject and accept-and-withdraw share AcceptRejectCashRequestModel but call different
    ''' workers; which action happens depends on the method chosen, not on the model.
    ''' </summary>
    Public Sub RequestAcceptRejectCashRequest(ByVal model As AcceptRejectCashRequestModel, ByVal CallerForm As frmPendingCashRequests)
        Dim AcceptRejectThread As Thread = New Thread(Sub() FrmLoading.AcceptRejectCashRequest(model, CallerForm))
        AcceptRejectThread.IsBackground = True
        AcceptRejectThread.Start()
    End Sub
    Public Sub RequestAcceptAndWitdhdrawCashRequest(ByVal model As AcceptRejectCashRequestModel, ByVal CallerForm As frmPendingCashRequests)
        Dim AcceptThread As Thread = New Thread(Sub() FrmLoading.AcceptAndWitdhdrawCashRequest(model, CallerForm))
        AcceptThread.IsBackground = True
        AcceptThread.Start()
    End Sub

    ''' <summary>
    ''' Full accept, partial accept and reject each use their own model type and worker. All three
    ''' take frmPendingCreditLoans as the calling form.
    ''' </summary>
    Public Sub RequestAcceptCreditLoan(ByVal model As AcceptCreditLoanModel, ByVal CallerForm As frmPendingCreditLoans)
        Dim AcceptThread As Thread = New Thread(Sub() FrmLoading.AcceptCreditLoan(model, CallerForm))
        AcceptThread.IsBackground = True
        AcceptThread.Start()
    End Sub
    ''' <summary>
    ''' Pending-position acceptance takes frmChattingScreen as its calling form, unlike the other
    ''' accept requests, which take pending-list forms.
    ''' </summary>
    Public Sub RequestAcceptPendingPosition(ByVal model As AcceptPendingPositionModel, ByVal CallerForm As frmChattingScreen)
        Dim AcceptThread As Thread = New Thread(Sub() FrmLoading.AcceptPendingPosition(model, CallerForm))
        AcceptThread.IsBackground = True
        AcceptThread.Start()
    End Sub
    Public Sub RequestPartialAcceptCreditLoan(ByVal model As PartialAcceptCreditLoanModel, ByVal CallerForm As frmPendingCreditLoans)
        ' Partial acceptance has its own model type, PartialAcceptCreditLoanModel, rather than
        ' reusing AcceptCreditLoanModel.
        Dim AcceptThread As Thread = New Thread(Sub() FrmLoading.PartialAcceptCreditLoan(model, CallerForm))
        AcceptThread.IsBackground = True
        AcceptThread.Start()
    End Sub
    Public Sub RequestRejectCreditLoan(ByVal model As RejectCreditLoanModel, ByVal CallerForm As frmPendingCreditLoans)
        Dim RejectThread As Thread = New Thread(Sub() FrmLoading.RejectCreditLoan(model, CallerForm))
        RejectThread.IsBackground = True
        RejectThread.Start()
    End Sub

    ''' <summary>
    ''' Frequent alerts have their own create, update and delete models and workers, separate from
    ''' one-off price alerts.
    ''' </summary>
    Public Sub RequestCreateFrequentPriceAlert(ByVal model As NewFrequentPriceAlertModel, ByVal CallerForm As Form)
        Dim CreateThread As Thread = New Thread(Sub() FrmLoading.CreateFrequentPriceAlert(model, CallerForm))
        CreateThread.IsBackground = True
        CreateThread.Start()
    End Sub
    ''' <summary>
    ''' Updates are not ordered relative to earlier creates or deletes on the same alert; each call
    ''' is an independent thread.
    ''' </summary>
    Public Sub RequestUpdatePriceAlert(ByVal model As UpdatePriceAlertModel, ByVal CallerForm As Form)
        Dim UpdateThread As Thread = New Thread(Sub() FrmLoading.UpdatePriceAlert(model, CallerForm))
        UpdateThread.IsBackground = True
        UpdateThread.Start()
    End Sub
    Public Sub RequestUpdateCashRequest(ByVal model As UpdateCashRequestModel, ByVal CallerForm As frmCreateUpdateCashRequest)
        ' Takes the same form type as RequestCreateCashRequest, so one form can drive both create
        ' and update.
        Dim UpdateThread As Thread = New Thread(Sub() FrmLoading.UpdateCashRequest(model, CallerForm))
        UpdateThread.IsBackground = True
        UpdateThread.Start()
    End Sub

    Public Sub RequestUpdateCreditLoan(ByVal model As UpdateCreditLoanModel, ByVal CallerForm As frmCreateUpdateCreditLoan)
        ' Shares frmCreateUpdateCreditLoan with RequestCreateCreditLoan; only the model type and
        ' worker differ.
        Dim UpdateThread As Thread = New Thread(Sub() FrmLoading.UpdateCreditLoan(model, CallerForm))
        UpdateThread.IsBackground = True
        UpdateThread.Start()
    End Sub
    Public Sub RequestUpdateFrequentPriceAlert(ByVal model As UpdateFrequentPriceAlertModel, ByVal CallerForm As Form)
        Dim UpdateThread As Thread = New Thread(Sub() FrmLoading.UpdateFrequentPriceAlert(model, CallerForm))
        UpdateThread.IsBackground = True
        UpdateThread.Start()
    End Sub

    ''' <summary>
    ''' Delete requests take a general Form, so they can be started from any window rather than from
    ''' one specific form type.
    ''' </summary>
    Public Sub RequestDeletePriceAlert(ByVal model As DeletePriceAlertModel, ByVal CallerForm As Form)
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.DeletePriceAlert(model, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub

    Public Sub RequestDeleteCashRequest(ByVal model As DeleteCashRequestModel, ByVal CallerForm As Form)
        ' No cash delivery gate here; the delete starts for any caller.
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.DeleteCashRequest(model, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub

    Public Sub RequestDeleteCreditLoan(ByVal model As DeleteCreditLoanModel, ByVal CallerForm As Form)
        ' No credit-loan percentage gate here, unlike RequestGetCreditLoans.
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.DeleteCreditLoan(model, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub

    Public Sub RequestDeleteFrequentPriceAlert(ByVal model As DeleteFrequentPriceAlertModel, ByVal CallerForm As Form)
        ' Frequent-alert deletion is separate from RequestDeletePriceAlert and uses its own model
        ' and worker.
        Dim DeleteThread As Thread = New Thread(Sub() FrmLoading.DeleteFrequentPriceAlert(model, CallerForm))
        DeleteThread.IsBackground = True
        DeleteThread.Start()
    End Sub

    ''' <summary>
    ''' withDetails is forwarded to choose between a plain and a detailed fetch; this method adds no
    ''' logic of its own.
    ''' </summary>
    Public Sub RequestGetClientGenericPolicies(ByVal withDetails As Boolean, ByVal CallerForm As Form)
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetClientGenericPolicies(withDetails, CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
    Public Sub RequestGetCurrencies(ByVal CallerForm As Form)
        ' Fetches the currency list on its own thread. After RequestCreateCurrency or
        ' RequestDeleteCurrencies, a refresh issued here is not guaranteed to see the change,
        ' because the threads are not ordered.
        Dim GetThread As Thread = New Thread(Sub() FrmLoading.GetCurrencies(CallerForm))
        GetThread.IsBackground = True
        GetThread.Start()
    End Sub
End Module
