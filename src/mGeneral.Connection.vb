''' <summary>
''' The work that the Request* subs of mServer start on their own threads: each hands its
''' arguments to the matching Call* of mServer (directly, or through the argument holders of
''' mServer.QueuedCalls.vb), which puts the answer back on the form.
''' </summary>
Partial Module mGeneral

#Region "Login"

    'The login model and form of the last 2FA code sent, for CheckLoginResult
    Private otpLoginModel As LoginModel
    ''' <summary>
    ''' Holds the form that asked for the last 2FA check, set together with otpLoginModel in
    ''' VerifyOTP. Only one pending check is kept, so a second VerifyOTP before the first answer
    ''' replaces both fields, and CheckLoginResult then finishes the login for the later request.
    ''' </summary>
    Private otpCallerForm As Form

    ''' <summary>
    ''' The credentials go straight to CallConnectSystem, which handles the server's answer on
    ''' CallerForm; nothing is stored here.
    ''' </summary>
    Public Sub ConnectToTheServer(CallerForm As Form, Username As String, Password As String)
        CallConnectSystem(CallerForm, Username, Password)
    End Sub

    ''' <summary>
    ''' The model and form must be stored before the call starts, because CheckLoginResult only
    ''' receives the result and reads the rest from these two fields.
    ''' </summary>
    Public Sub VerifyOTP(CallerForm As Form, loginModel As LoginModel, code As String)
        otpLoginModel = loginModel
        otpCallerForm = CallerForm
        CallVerifyOTP(CallerForm, loginModel, code)
    End Sub

    'The answer to a 2FA code; runs on the caller form's thread
    Public Sub CheckLoginResult(result As Row(Of LoginResult))
        ' A Nothing result means no answer came back at all; it takes the failure branch with a
        ' fixed connection message instead of the server's message.
        If result IsNot Nothing AndAlso result.Success Then
            ' The 2FA form is closed before ManageSuccessLogin runs, using the model and form that
            ' VerifyOTP stored.
            frm2FAVerification.Close()
            ManageSuccessLogin(otpLoginModel, result, otpCallerForm)
        Else
            ' On failure the 2FA form stays open with its note set and its controls unfrozen, so
            ' the user can type the code again.
            SetNote(frm2FAVerification.lblNote, If(result Is Nothing, "Unable to connect to the server now", result.Message), False)
            frm2FAVerification.FreezeUnFreezeControls(False)
        End If
        ' The null-conditional call is needed because the failure branch also runs for a Nothing
        ' result.
        result?.Dispose()
        ' The login form is unfrozen in both branches, whether the code was accepted or not.
        frmLogin.FreezeUnFreezeControls(False)
    End Sub

    ''' <summary>
    ''' The argument holder carries the caller form into the call, and Run starts that call.
    ''' </summary>
    Public Sub CheckSession(CallerForm As Form)
        Dim target As New mServer.CheckSessionCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    'The heartbeat's answer; runs on the caller form's thread. An expired session is offered a relogin.
    Public Sub getCheckSessionAnswer(answer As MultiRows(Of Dummy), CallerForm As Form)
        ' A missing answer is ignored here: no alert and no relogin offer follow.
        If answer Is Nothing Then Exit Sub
        Dim mustExit As Boolean
        ' mustExit starts as False, and the alert below appears only when GlobalHTTPResult has set
        ' it from the answer's HTTP status.
        GlobalHTTPResult(answer.HttpStatus, mustExit, True)
        ' The answer is disposed once its status has been read; the alert below needs nothing from
        ' it.
        answer.Dispose()
        If mustExit Then frmAlert.ShowForm(CallerForm, My.Resources.GeneralStrings.SessionHasExpired, My.Resources.GeneralStrings.Alert, CallerForm)
    End Sub

#End Region

#Region "Redis"

    ''' <summary>
    ''' Receives the messages of the subscribed channels on Redis' own threads and hands them to
    ''' the actions of mGeneral.DefaultUIAndChannelActions.vb with the form that subscribed.
    ''' </summary>
    Friend NotInheritable Class Manager
        ''' <summary>
        ''' One form shared by all four handlers; each Subscribe* method below overwrites it, so
        ''' messages from every channel go to the form that subscribed last.
        ''' </summary>
        Public Shared CallerForm As Form
        ''' <summary>
        ''' The handler takes the channel and the message in the shape of a Redis subscription
        ''' callback; the channel is not used, because each handler serves one channel.
        ''' </summary>
        Public Shared Sub OnPrices(channel As StackExchange.Redis.RedisChannel, message As StackExchange.Redis.RedisValue)
            PricesAction(message, CallerForm)
        End Sub
        Public Shared Sub OnDealersReflection(channel As StackExchange.Redis.RedisChannel, message As StackExchange.Redis.RedisValue)
            DealersReflectionAction(message, CallerForm)
        End Sub
        Public Shared Sub OnClientsReflection(channel As StackExchange.Redis.RedisChannel, message As StackExchange.Redis.RedisValue)
            ClientsReflectionAction(message, CallerForm)
        End Sub
        Public Shared Sub OnTrxLogReflection(channel As StackExchange.Redis.RedisChannel, message As StackExchange.Redis.RedisValue)
            TrxLogReflectionAction(message, CallerForm)
        End Sub
    End Class

    'Connects, then subscribes to prices, the transactions log and the reflections of the logged user's side
    Public Sub ConnectToRedis(CallerForm As Form)
        ' The connection is checked only after CallConnectRedis returns, and no channel is
        ' subscribed when it is missing or not connected.
        CallConnectRedis(CallerForm)
        If connection Is Nothing OrElse Not connection.IsConnected Then Exit Sub
        ' Prices and the transactions log are subscribed for every user type; only the reflection
        ' channel below depends on the type.
        mServer.RequestSubscribePrices(CallerForm)
        mServer.RequestSubscribeTrxLogReflection(CallerForm)
        ' Client and Office users get the clients reflection, and Dealer and Department users get
        ' the dealers reflection; any other type gets neither. Or evaluates both comparisons,
        ' which gives the same result as OrElse here.
        If loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office Then
            mServer.RequestSubscribeClientsReflection(CallerForm)
        ElseIf loggedUserTypeID = UsersTypes_Enum.Dealer Or loggedUserTypeID = UsersTypes_Enum.Department Then
            mServer.RequestSubscribeDealersReflection(CallerForm)
        End If
    End Sub

    Public Sub SubscribeChannels(CallerForm As Form)
        ' The form is set before subscribing, so a message that arrives right after the
        ' subscription already finds its target.
        Manager.CallerForm = CallerForm
        ' The attempt is counted before the call, so a failed subscription still adds one to the
        ' count.
        PricesChannelTries += 1
        SubscribePrices(CallerForm)
    End Sub

    Public Sub SubscribeClientsReflectionChannel(CallerForm As Form)
        Manager.CallerForm = CallerForm
        ' The clients reflection channel keeps its own attempt count, raised once for each call
        ' here.
        ClientsChannelTries += 1
        SubscribeClientsReflection(CallerForm)
    End Sub

    Public Sub SubscribeDealersReflectionChannel(CallerForm As Form)
        Manager.CallerForm = CallerForm
        ' The dealers reflection channel keeps its own attempt count, raised once for each call
        ' here.
        DealersChannelTries += 1
        SubscribeDealersReflection(CallerForm)
    End Sub

    Public Sub SubscribeTrxLogReflectionChannel(CallerForm As Form)
        Manager.CallerForm = CallerForm
        ' The transactions log channel keeps its own attempt count, raised once for each call
        ' here.
        TransactionsChannelTries += 1
        SubscribeTrxLogReflection(CallerForm)
    End Sub

#End Region

#Region "Policies"

    ''' <summary>
    ''' Like every Get* that builds an mServer *Call, this copies its arguments into the holder's
    ''' properties and calls Run; withDetails travels as WithDetails.
    ''' </summary>
    Public Sub GetDealerGenericPolicies(withDetails As Boolean, CallerForm As Form)
        Dim target As New mServer.GetDealerGenericPoliciesCall With {.WithDetails = withDetails, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetDealerCurrenciesPolicies(CallerForm As Form)
        Dim target As New mServer.GetDealerCurrenciesPoliciesCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetClientCurrenciesPolicies(CallerForm As Form)
        Dim target As New mServer.GetClientCurrenciesPoliciesCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetRoboDealerPolicies(CallerForm As Form)
        Dim target As New mServer.GetRoboDealerPoliciesCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetAccountCopierPolicies(CallerForm As Form)
        Dim target As New mServer.GetAccountCopierPoliciesCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetAgentCommissionPolicies(CallerForm As Form)
        Dim target As New mServer.GetAgentCommissionPoliciesCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    ''' <summary>
    ''' The parameters follow a different order than the holder's properties, but they are matched
    ''' by name, so policyId still reaches PolicyId.
    ''' </summary>
    Public Sub GetCurrenciesPolicyDetails(policyId As Long, UserType As UsersTypes_Enum, selectedUserId As Long, CallerForm As Form)
        Dim target As New mServer.GetCurrenciesPolicyDetailsCall With {.UserType = UserType, .PolicyId = policyId, .SelectedUserId = selectedUserId, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetRoboDealerPolicyDetails(policyId As Long, CallerForm As Form)
        Dim target As New mServer.GetRoboDealerPolicyDetailsCall With {.PolicyId = policyId, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetAccountCopierPolicyDetails(policyId As Long, CallerForm As Form)
        Dim target As New mServer.GetAccountCopierPolicyDetailsCall With {.PolicyId = policyId, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetAgentCommissionPolicyDetails(policyId As Long, CallerForm As Form)
        Dim target As New mServer.GetAgentCommissionPolicyDetailsCall With {.PolicyId = policyId, .CallerForm = CallerForm}
        target.Run()
    End Sub

    ''' <summary>
    ''' isInitializingCall travels to the call along with the user type and the selected user, so
    ''' the answer can tell a first load from a later one.
    ''' </summary>
    Public Sub GetGenericPolicyDetails(policyId As Long, UserType As UsersTypes_Enum, selectedUserId As Long, isInitializingCall As Boolean, CallerForm As Form)
        Dim target As New mServer.GetGenericPolicyDetailsCall With {.UserType = UserType, .PolicyId = policyId, .SelectedUserId = selectedUserId, .IsInitializingCall = isInitializingCall, .CallerForm = CallerForm}
        target.Run()
    End Sub

    ''' <summary>
    ''' Each Override* passes the user id and form unchanged to its matching Call*; this one is for
    ''' the client currencies policy.
    ''' </summary>
    Public Sub OverrideClientCurrenciesPolicy(UserId As Long, CallerForm As Form)
        CallOverrideClientCurrenciesPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideRoboDealerPolicy(UserId As Long, CallerForm As Form)
        CallOverrideRoboDealerPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideAccountCopierPolicy(UserId As Long, CallerForm As Form)
        CallOverrideAccountCopierPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideAgentCommissionPolicy(UserId As Long, CallerForm As Form)
        CallOverrideAgentCommissionPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideClientGenericPolicy(UserId As Long, CallerForm As Form)
        CallOverrideClientGenericPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideDealerCurrenciesPolicy(UserId As Long, CallerForm As Form)
        CallOverrideDealerCurrenciesPolicy(UserId, CallerForm)
    End Sub

    Public Sub OverrideDealerGenericPolicy(UserId As Long, CallerForm As Form)
        CallOverrideDealerGenericPolicy(UserId, CallerForm)
    End Sub

    ''' <summary>
    ''' The Transfer* methods take a typed form, frmClientsPolicies for client-side policies and
    ''' frmDealersPolicies for the dealer policy, so the answer can reach that form.
    ''' </summary>
    Public Sub TransferClientCurrencyPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        CallTransferClientCurrencyPolicy(model, CallerForm)
    End Sub

    Public Sub TransferRoboPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        CallTransferRoboPolicy(model, CallerForm)
    End Sub

    Public Sub TransferCopierPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        CallTransferCopierPolicy(model, CallerForm)
    End Sub

    Public Sub TransferAgentPolicy(model As TransferPolicyModel, CallerForm As frmClientsPolicies)
        CallTransferAgentPolicy(model, CallerForm)
    End Sub

    Public Sub TransferDealerCurrencyPolicy(model As TransferPolicyModel, CallerForm As frmDealersPolicies)
        CallTransferDealerCurrencyPolicy(model, CallerForm)
    End Sub

    ''' <summary>
    ''' The whole edited model is passed along; the matching Call* does all the work.
    ''' </summary>
    Public Sub UpdateClientGenericPolicy(model As ClientGenericPolicyModel, CallerForm As frmClientsPolicies)
        CallUpdateClientGenericPolicy(model, CallerForm)
    End Sub

    Public Sub UpdateDealerGenericPolicy(model As DealerGenericPolicyModel, CallerForm As frmDealersPolicies)
        CallUpdateDealerGenericPolicy(model, CallerForm)
    End Sub

#End Region

#Region "Users, currencies and mails"

    Public Sub GetLiveUsers(CallerForm As Form)
        Dim target As New mServer.GetLiveUsersCall With {.CallerForm = CallerForm}
        target.Run()
    End Sub

    ''' <summary>
    ''' The user id is a string here, and the tree node travels with it so the answer can be tied to
    ''' the node that asked.
    ''' </summary>
    Public Sub GetUserByID(UserID As String, CallerForm As Form, CurrentNode As Telerik.WinControls.UI.RadTreeNode)
        Dim target As New mServer.GetUserByIDCall With {.UserID = UserID, .CallerForm = CallerForm, .CurrentNode = CurrentNode}
        target.Run()
    End Sub

    ''' <summary>
    ''' isForcePwProcess is carried to the call so the answer can take the forced password path.
    ''' </summary>
    Public Sub GetProfileInfo(isForcePwProcess As Boolean, CallerForm As Form)
        Dim target As New mServer.GetProfileInfoCall With {.IsForcePwProcess = isForcePwProcess, .CallerForm = CallerForm}
        target.Run()
    End Sub

    ''' <summary>
    ''' usersOnly travels as UsersOnly to the holder.
    ''' </summary>
    Public Sub GetUsersAndPolicies(CallerForm As Form, usersOnly As Boolean)
        Dim target As New mServer.GetUsersAndPoliciesCall With {.CallerForm = CallerForm, .UsersOnly = usersOnly}
        target.Run()
    End Sub

    Public Sub TransferUser(model As TransferUserModel, CallerForm As Form)
        CallTransferUser(model, CallerForm)
    End Sub

    ''' <summary>
    ''' The sign-up, verify, forgot and reset password calls each take the form that owns that step,
    ''' for the answer to return to.
    ''' </summary>
    Public Sub SignUp(model As SignUpModel, CallerForm As frmDemoAccount)
        CallSignup(model, CallerForm)
    End Sub

    Public Sub ResendVerificationToken(email As String, CallerForm As frmVerify)
        CallResendVerificationToken(email, CallerForm)
    End Sub

    Public Sub VerifyAccount(model As VerifyAccountModel, CallerForm As frmVerify)
        CallVerifyAccount(model, CallerForm)
    End Sub

    Public Sub ForgotPassword(email As String, CallerForm As frmForgotPassword)
        CallForgotPassword(email, CallerForm)
    End Sub

    Public Sub ResetPassword(model As ResetPasswordModel, CallerForm As frmResetPassword)
        CallResetPassword(model, CallerForm)
    End Sub

    Public Sub TransferCurrency(model As TransferCurrencyModel, CallerForm As frmSymbolsManager)
        CallTransferCurrency(model, CallerForm)
    End Sub

    Public Sub UpdateCurrency(model As UpdateCurrencyModel, CallerForm As frmSymbolsManager)
        CallUpdateCurrency(model, CallerForm)
    End Sub

    ''' <summary>
    ''' Only the id of the symbol to copy is sent.
    ''' </summary>
    Public Sub CopyCurrency(CurrenciesID As Long, CallerForm As frmSymbolsManager)
        CallCopyCurrency(CurrenciesID, CallerForm)
    End Sub

    Public Sub SendMail(model As SendMailModel, CallerForm As RichTextEditor.FirstLook.frmMailEditor)
        CallSendMail(model, CallerForm)
    End Sub

    ''' <summary>
    ''' The whole list of mail ids is sent in a single call.
    ''' </summary>
    Public Sub DeleteMails(mailsList As List(Of Long), CallerForm As Form)
        CallDeleteMails(mailsList, CallerForm)
    End Sub

#End Region

#Region "Trading"

    Public Sub GetOpenPositions(UserId As Long, CallerForm As Form)
        ' The open positions of one user are asked through an argument holder, like the Get* calls
        ' of the policies region.
        Dim target As New mServer.GetOpenPositionsCall With {.UserId = UserId, .CallerForm = CallerForm}
        target.Run()
    End Sub

    'Exit orders come last: they end the user's selection and bind the orders grid
    Public Async Sub GetEntryAndExitOrders(UserId As Long, CallerForm As Form)
        ' As an Async Sub it returns to its caller at the first Await, so callers cannot wait for
        ' it; the three calls then run one after another, never side by side.
        Await CallGetEntryOrders(UserId, CallerForm)
        ' With robo disabled the pending robo orders are skipped, but the exit orders are still
        ' fetched.
        If EnableRobo Then Await CallGetUserPendingRoboOrders(UserId, CallerForm)
        Await CallGetExitOrders(UserId, CallerForm)
    End Sub

    Public Sub GetHistory(UserId As Long, fromDate As DateTime, toDate As DateTime, CallerForm As Form)
        ' Both ends of the date range go to the holder unchanged.
        Dim target As New mServer.GetHistoryCall With {.UserId = UserId, .FromDate = fromDate, .ToDate = toDate, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetStatementForAllUsersInside(UserId As Long, fromDate As Date, toDate As Date, CallerForm As Form, CheckClient As List(Of Long), hideOrdersFromStatement As Boolean)
        ' The checked user ids arrive as CheckClient and travel as CheckedUserIds.
        Dim target As New mServer.GetStatementForAllUsersInsideCall With {.UserId = UserId, .CheckedUserIds = CheckClient, .FromDate = fromDate, .ToDate = toDate, .HideOrdersFromStatement = hideOrdersFromStatement, .CallerForm = CallerForm}
        target.Run()
    End Sub

    Public Sub GetClosedSummary(UserId As Long, fromDate As DateTime, toDate As DateTime, CallerForm As Form)
        CallGetClosedSummary(UserId, fromDate, toDate, CallerForm)
    End Sub

    'The overload of mServer.PolicyOverridesLoginHistoryAndOpenedSummary.vb handles the opened summary, for the user RequestGetOpenedSummary stored
    Public Sub GetOpenedSummary(UserId As Long, CallerForm As Form)
        CallGetOpenedSummary(Nothing)
    End Sub

    Public Sub GetLiveTransactions(UserId As Long, fromDate As DateTime, toDate As DateTime, numberOfRecordsLimit As Long, CallerForm As Form)
        ' numberOfRecordsLimit goes unchanged to the call, which applies it.
        CallGetLiveTransactions(UserId, fromDate, toDate, numberOfRecordsLimit, CallerForm)
    End Sub

    Public Sub GetMarginCall(UserId As List(Of Long), CallerForm As Form)
        ' Despite its name, UserId is a list, so one call covers several users.
        CallGetMarginCall(UserId, CallerForm)
    End Sub

    Public Sub CreateNewMoneyTransaction(model As NewMoneyTransactionModel, isReportMoney As Boolean, CallerForm As frmMoneyTransactions, generalCallerForm As Form)
        ' Two forms travel with the call: the money transactions form that sent it and a general
        ' form; isReportMoney goes along unchanged.
        CallNewMoneyTransaction(model, isReportMoney, CallerForm, generalCallerForm)
    End Sub

    Public Sub CreateManualNewPosition(model As ManualNewMarketModel, isReportOpen As Boolean, CallerForm As frmManualNewPosition, generalCallerForm As Form)
        ' Like the money transaction, this passes the sending form and a general form, with
        ' isReportOpen going along unchanged.
        CallManualNewPosition(model, isReportOpen, CallerForm, generalCallerForm)
    End Sub

    Public Sub ResetFinancialStandings(userIds As List(Of Long), isMoneySettlement As Boolean, CallerForm As Form)
        ' isMoneySettlement goes along with the list of users to reset.
        CallResetFinancialStandings(userIds, isMoneySettlement, CallerForm)
    End Sub

    Public Sub CreateNewMarketPosition(model As NewMarketModel, CallerForm As frmMarketTrading, generalCallerForm As Form, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        ' The route depends only on CallerForm: with an frmMarketTrading the order goes through
        ' NewFXMarketOrder, and with Nothing (for example when sent from a PriroVel or legacy view
        ' form) it goes to CallNewMarketPosition with the same five arguments.
        If CallerForm IsNot Nothing Then NewFXMarketOrder(model, CallerForm, generalCallerForm, PriroVelCallerForm, LegacyViewCallerForm) Else CallNewMarketPosition(model, CallerForm, generalCallerForm, PriroVelCallerForm, LegacyViewCallerForm)
    End Sub

    Public Sub CreateNewEntryOrder(model As NewEntryOrderModel, CallerForm As frmMarketTrading, PriroVelCallerForm As frmPriroVelBuySellOrders, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        ' All three possible forms are passed; the ones that did not send the order are expected
        ' to be Nothing.
        CallNewEntryOrder(model, CallerForm, PriroVelCallerForm, LegacyViewCallerForm)
    End Sub

    Public Sub CreateNewExitOrder(model As NewExitOrderModel, CallerForm As frmExitOrder, oneClickCallerForm As frmMarketTrading)
        ' The exit order form and the one-click market form both travel, so the answer can reach
        ' whichever sent it.
        CallNewExitOrder(model, CallerForm, oneClickCallerForm)
    End Sub

    'No settlement travels with a close from the manual close form
    Public Sub CreateManualClosePosition(model As ManualCloseMarketModel, CallerForm As frmManualClosePosition, generalCallerForm As Form)
        ' The two middle arguments are always Nothing and False for this form.
        CallManualClosePosition(model, Nothing, False, CallerForm, generalCallerForm)
    End Sub

    Public Sub CreateMarketClosePosition(model As CloseMarketModel, CallerForm As frmMarketTrading, generalCallerForm As Form, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        ' Passes the model, the trading form, the general form and the legacy view form to
        ' CallMarketClosePosition unchanged.
        CallMarketClosePosition(model, CallerForm, generalCallerForm, LegacyViewCallerForm)
    End Sub

    Public Sub CreateCloseByHedgePosition(model As CloseMarketByHedgeModel, CallerForm As frmMarketTrading, generalCallerForm As Form, LegacyViewCallerForm As frmLegacyViewMarketTrading)
        ' The hedge close takes the same set of forms as a market close.
        CallCreateCloseByHedge(model, CallerForm, generalCallerForm, LegacyViewCallerForm)
    End Sub

    'The money tickets travel with the positions' delete and go once it has answered
    Public Async Sub DeleteOpenPositions(PositionIds As List(Of Long), moneyTicketsList As List(Of Long), CallerForm As Form)
        ' The Await makes sure the positions' delete has answered before any money ticket is
        ' deleted.
        Await CallDeleteOpenPosition(PositionIds, CallerForm)
        ' A Nothing or empty ticket list skips the second call; CallDeleteMoneyTransaction is not
        ' awaited, so this sub ends without waiting for it.
        If moneyTicketsList IsNot Nothing AndAlso moneyTicketsList.Count > 0 Then CallDeleteMoneyTransaction(moneyTicketsList, CallerForm)
    End Sub

    Public Async Sub DeleteClosePositions(PositionIds As List(Of Long), moneyTicketsIds As List(Of Long), CallerForm As Form)
        ' The same order holds as for open positions: closed positions first, then the money
        ' tickets once that call has answered.
        Await CallDeleteClosePosition(PositionIds, CallerForm)
        ' Tickets are deleted only when the list is not Nothing and not empty.
        If moneyTicketsIds IsNot Nothing AndAlso moneyTicketsIds.Count > 0 Then CallDeleteMoneyTransaction(moneyTicketsIds, CallerForm)
    End Sub

    Public Sub DeleteEntryOrder(deleteEntryOrderModel As DeleteEntryOrderModel, isGoToMarket As Boolean, newMarketModel As NewMarketModel, CallerForm As Form)
        ' isGoToMarket travels with a new market model, so the call has what it needs to place a
        ' market order after the delete.
        CallDeleteEntryOrder(deleteEntryOrderModel, isGoToMarket, newMarketModel, CallerForm)
    End Sub

    Public Sub DeleteExitOrder(deleteExitOrderModel As DeleteExitOrderModel, isGoToMarket As Boolean, closeMarketModel As CloseMarketModel, CallerForm As Form)
        ' isGoToMarket travels with a close market model, mirroring the entry order delete.
        CallDeleteExitOrder(deleteExitOrderModel, isGoToMarket, closeMarketModel, CallerForm)
    End Sub

#End Region

#Region "Reports"

    Public Sub GetLiveTransactionsReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, ticketOrderId As String, trxLogActionTypeId As String, trxLogTransTypeId As String, trxSubTypeId As String, currencyId As String, ipAddress As String, createdById As String, withDemo As Boolean, method As String, CallerForm As frmTransactionsReport)
        ' Every filter is passed as given, most as strings, for several users at once.
        CallGetLiveTransactionsReport(UserId, fromDate, toDate, ticketOrderId, trxLogActionTypeId, trxLogTransTypeId, trxSubTypeId, currencyId, ipAddress, createdById, withDemo, method, CallerForm)
    End Sub

    Public Sub GetOpenPositionsReport(UserId As List(Of Long), currencyId As String, posType As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, CallerForm As frmOpenPositionsReport, generalCallerForm As Form)
        ' Besides its own report form, a general form is passed, whose answer setFormResult
        ' handles.
        CallGetOpenPositionsReport(UserId, currencyId, posType, fromDate, toDate, withDemo, CallerForm, generalCallerForm)
    End Sub

    'The open positions report asked again from a screen other than its own form
    Public Sub setFormResult(CallerForm As Form, result As MultiRows(Of OpenPositionsReportItem))
        ' A Nothing result shows a fixed message and nothing is disposed.
        If result IsNot Nothing Then
            If result.Success Then
                ' When a successful answer has no data, the previous openPositionsReportDic is
                ' kept but still bound again.
                If result.Data IsNot Nothing Then openPositionsReportDic = result.Data
                BindOpenPositionsReport()
            Else
                ShowGeneralMessage(result.Message)
            End If
            ' Disposed in both the success and failure branches, once its data and message have
            ' been read.
            result.Dispose()
        Else
            ShowGeneralMessage("Unable To Get Open Positions Report, Please Try Again Later.")
        End If
    End Sub

    Public Sub GetOpenHistoryReport(UserId As List(Of Long), currencyId As String, posType As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroCommission As Boolean, CallerForm As frmOpenHistoryReport)
        ' ignoreZeroCommission travels with the other filters unchanged.
        CallGetOpenHistoryReport(UserId, currencyId, posType, fromDate, toDate, withDemo, ignoreZeroCommission, CallerForm)
    End Sub

    Public Sub GetClosedPositionsReport(UserId As List(Of Long), currencyId As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroOpenCommission As Boolean, ignoreZeroCloseCommission As Boolean, ignoreZeroOpenCloseCommission As Boolean, CallerForm As frmClosedPositionsReport)
        ' The three zero-commission flags go along separately to the closed positions call.
        CallGetClosedPositionsReport(UserId, currencyId, fromDate, toDate, withDemo, ignoreZeroOpenCommission, ignoreZeroCloseCommission, ignoreZeroOpenCloseCommission, CallerForm)
    End Sub

    Public Sub GetTradeBookReport(UserId As List(Of Long), currencyId As String, fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreZeroOpenCommission As Boolean, ignoreZeroCloseCommission As Boolean, ignoreZeroOpenCloseCommission As Boolean, ignoreSettlementRecords As Boolean, CallerForm As frmTradeBookReport)
        ' The trade book adds ignoreSettlementRecords to the closed positions filters.
        CallGetTradeBookReport(UserId, currencyId, fromDate, toDate, withDemo, ignoreZeroOpenCommission, ignoreZeroCloseCommission, ignoreZeroOpenCloseCommission, ignoreSettlementRecords, CallerForm)
    End Sub

    Public Sub GetOrdersReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, currencyId As String, orderType As Long, withDemo As Boolean, CallerForm As frmOrdersReport, generalCallerForm As Form)
        ' orderType is a number, unlike the string filters of the other reports, and a general
        ' form travels too.
        CallGetOrdersReport(UserId, fromDate, toDate, currencyId, orderType, withDemo, CallerForm, generalCallerForm)
    End Sub

    Public Sub GetOpenMarketHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreSamePrice As Boolean, CallerForm As frmMarketOrderHistoryReport)
        ' The open and close market history reports take the same arguments and the same form
        ' type.
        CallGetOpenMarketHistoryReport(UserId, fromDate, toDate, withDemo, ignoreSamePrice, CallerForm)
    End Sub

    Public Sub GetCloseMarketHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, withDemo As Boolean, ignoreSamePrice As Boolean, CallerForm As frmMarketOrderHistoryReport)
        CallGetCloseMarketHistoryReport(UserId, fromDate, toDate, withDemo, ignoreSamePrice, CallerForm)
    End Sub

    Public Sub GetLoginHistoryReport(UserId As List(Of Long), fromDate As DateTime, toDate As DateTime, ip As String, withDemo As Boolean, CallerForm As frmLoginHistoryReport)
        ' The ip filter is passed as a string with the date range.
        CallGetLoginHistoryReport(UserId, fromDate, toDate, ip, withDemo, CallerForm)
    End Sub

#End Region

#Region "Statement"

    Public Sub InitializeStatementHTML()
        ' This starts StatementHTML afresh; it must run before the other Statement methods, which
        ' only append, or a new statement would follow the previous one.
        StatementHTML = "<html><head><meta charset=""utf-8""><title>" & My.Resources.GeneralStrings.AccountStatement & "</title></head><body><div>"
    End Sub

    Public Sub StartUserStatement(UserId As Long, fromDate As Date, toDate As Date, statementHeader As String)
        ' The user name is HTML-encoded, and both dates use the same minute-precision format, for
        ' example "2024-01-31 18:00".
        StatementHTML &= "<hr><h3><strong>" & Web.HttpUtility.HtmlEncode(GetUserNodeName(UserId, False, False)) & "</strong></h3><p>" &
            GetDateString(fromDate, "yyyy-MM-dd HH:mm") & " - " & GetDateString(toDate, "yyyy-MM-dd HH:mm") & "</p>"
    End Sub

    Public Sub AddStatementHeader(statementHeader As String)
        ' In Visual Basic a Nothing string compares equal to "", so both Nothing and empty headers
        ' add nothing.
        If statementHeader <> "" Then StatementHTML &= "<p>" & statementHeader & "</p>"
    End Sub

    Public Sub AddStatementFooter(statementFooter As String)
        ' Nothing and empty footers add nothing, as with the header.
        If statementFooter <> "" Then StatementHTML &= "<p>" & statementFooter & "</p>"
    End Sub

    Public Sub AddNoteIntoStatement(note As String)
        ' Unlike header and footer, a note is always added, even when empty.
        StatementHTML &= "<p><small>* " & note & "</small></p>"
    End Sub

    'Opened here, closed by CloseStatementHTMLTable
    Public Sub CreateStatementHTMLTable(headers As List(Of String), title As String)
        ' Headers are written in list order; each row added later must give cells in that same
        ' order and count.
        StatementHTML &= "<br><h4><strong>" & title & "</strong></h4><table class=""table table-hover table table-striped""><thead><tr>" &
            String.Concat(headers.Select(Function(x) "<th>" & x & "</th>")) & "</tr></thead><tbody>"
    End Sub

    'One row under the headers that CreateStatementHTMLTable wrote for the same table type, adding it to the totals
    Public Sub AddStatementHTMLRow(item As History, tableType As StatementTableType, Optional totals As StatementTotal = Nothing)
        ' A flagged item gets " *" after its id, so id 1052 shows as "1052 *", which a note added
        ' through AddNoteIntoStatement can explain.
        Dim ticket As String = item.id & IIf(item.shouldAddStarInStatement, " *", "")
        Dim time As String = GetDateString(item.DateTime, "yyyy-MM-dd HH:mm:ss")
        ' The item's own currency name wins; only when it is Nothing is the name looked up by
        ' currency id.
        Dim script As String = If(item.CurrencyName, GetCurrencyName(CStr(item.CurrencyId)))
        Dim cells As Object()
        Select Case tableType
            Case StatementTableType.ClosedTransactions
                Dim money As String = ""
                ' The close profit is converted to the user's base currency at the item's bid
                ' price before formatting, and that same value is both shown and totaled.
                Dim profit As Decimal = FormatMoney(convertToUserBaseCurrency(item.CloseProfit, item.UserCurrencyBidPrice))
                If item.HistoryType = History_Enum.Money Then
                    money = item.ShownAmount
                    ' item.Type is matched case-insensitively against five money keys; a type
                    ' matching none adds to no total but still gets a row. Money and close rows
                    ' use totals, so callers pass it for this table type.
                    Dim key = {statementDepositeKey, statementWithdrawaleKey, statementAdjustmenteKey, statementCreditInKey, statementCreditOutKey}.FirstOrDefault(Function(x) x.ToLower = item.Type.ToLower)
                    ' A key not yet in the dictionary starts from 0, so a deposit of 100 and then
                    ' one of 50 leave 150 under the deposit key.
                    If key IsNot Nothing Then totals.moneyTypesTotalsDic(key) = If(totals.moneyTypesTotalsDic.ContainsKey(key), totals.moneyTypesTotalsDic(key), 0) + CDec(money)
                ElseIf item.HistoryType = History_Enum.Close Then
                    totals.commission += item.CommissionString
                    totals.openCommission += item.OpenCommissionString
                    totals.profit += profit
                End If
                ' Money rows leave the amount column blank and fill the money column; other rows
                ' do the reverse, with 14 cells in all.
                cells = {time, item.DirectionType, ticket, script, IIf(money = "", item.ShownAmount, ""), item.HistoryType.ToString(), item.OpenFormattedDateTime,
                         item.OpenPrice, item.ClosePrice, money, item.CommissionString, item.OpenCommissionString, FormatMoneyString(profit), item.Comment}
            Case StatementTableType.PendingOrders
                ' Pending order rows have 10 cells and add nothing to the totals.
                cells = {item.id, item.ShownType, item.HistoryType.ToString(), FormatAmount(item.Amount), script, item.OpenPrice, item.OrderSLPrice, item.OrderTPPrice, time, item.Comment}
            Case Else
                ' Any type other than "buy", in any case, is treated as a sell.
                Dim posType As NewPosition_Enum = IIf(item.Type.ToLower = "buy", NewPosition_Enum.Buy, NewPosition_Enum.Sell)
                ' Only the part still open is shown: an amount of 10 with 4 closed gives 6.
                Dim openAmount As Decimal = FormatAmount(item.Amount - item.CloseAmount)
                Dim currentPrice, pnl, value As Decimal
                ' For a symbol not in symbolsDic the current price, PnL and value stay 0, yet the
                ' row is still written and its amount and commission still added to the totals.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(item.CurrencyId) Then
                    currentPrice = GetClientExecutionPrice(posType, item.CurrencyId, True)
                    pnl = symbolsDic(item.CurrencyId).CalculatePnL(openAmount, item.OpenPrice, posType, True)
                    value = symbolsDic(item.CurrencyId).CalculateValue(openAmount, item.OpenPrice, posType)
                End If
                ' The commission is negated before conversion, so a stored 5 shows and totals as
                ' -5 in the base currency.
                Dim commission As Decimal = FormatMoney(convertToUserBaseCurrency(item.Commission * -1, item.UserCurrencyBidPrice))
                totals.amount += openAmount
                totals.commission += commission
                totals.profit += pnl
                totals.value += value
                cells = {ticket, time, item.Type, openAmount, script, item.OpenPrice, item.OrderSLPrice, item.OrderTPPrice, currentPrice,
                         FormatMoneyString(commission), FormatMoneyString(pnl), FormatMoneyString(value), item.Comment}
        End Select
        ' Every cell goes through CStr and HTML encoding, whatever its type.
        StatementHTML &= "<tr>" & String.Concat(cells.Select(Function(x) "<td>" & Web.HttpUtility.HtmlEncode(CStr(x)) & "</td>")) & "</tr>"
    End Sub

#End Region

#Region "Others"

    'The logged user's news, from the generic policy
    Public Sub FillPrivateNewsTicker()
        ' The ticker is hidden when loggedUserNews is empty.
        frmMDI.PrivateNT.News = loggedUserNews
        frmMDI.PrivateNT.Visible = loggedUserNews <> ""
    End Sub

    'The public news of the logged user's side, from the spacestation settings
    Public Sub FillPublicNewsTicker()
        ' Client and Office users read the client public news; every other type reads the dealer
        ' public news.
        Dim key As String = IIf(loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office, SpaceStationProperties.clientpublicnews, SpaceStationProperties.dealerpublicnews)
        Dim news As String = ""
        ' A missing dictionary or key leaves the news empty, which hides the ticker.
        If SpacestationSettingsDic IsNot Nothing AndAlso SpacestationSettingsDic.ContainsKey(key) Then news = SpacestationSettingsDic(key).value
        frmMDI.PublicNT.News = news
        frmMDI.PublicNT.Visible = news <> ""
    End Sub

    Public Sub HideNewsTickers()
        frmMDI.PrivateNT.Visible = False
        frmMDI.PublicNT.Visible = False
    End Sub

    'Called off the UI thread: the box is shown on the main form's thread
    Public Sub ShowMessage_Warning(body As String, subject As String)
        ' When frmMDI is not open, OpenForms gives Nothing and no message is shown.
        Dim mainForm As Form = Application.OpenForms("frmMDI")
        mainForm?.InvokeIfRequired(Sub() Message(body, subject, MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation))
    End Sub

    'The selected user's policy values of one symbol, in the market watch's columns; blank when the policy lacks the symbol
    Public Sub FillAvailableCurrency(currency As Currency, currencyPolicy As ClientCurrenciesPolicy)
        Dim details As ClientCurrenciesPolicyDetails = Nothing
        ' The values come from the policy's entry for this currency id; with no policy or no
        ' entry, all seven columns become empty strings.
        If currencyPolicy IsNot Nothing AndAlso currencyPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then details = currencyPolicy.CurrenciesPropsDic(currency.CurrencyId)
        currency.StringOpenCommission = If(details Is Nothing, "", CStr(details.OpenCommissionValue))
        currency.StringIntradayCommission = If(details Is Nothing, "", CStr(details.IntraDayCommissionValue))
        currency.StringCloseCommission = If(details Is Nothing, "", CStr(details.ClosedCommissionValue))
        currency.StringMinimumAmount = If(details Is Nothing, "", CStr(details.MinimumAmountPerDeal))
        currency.StringMaximumAmount = If(details Is Nothing, "", CStr(details.MaximumAmountPerDeal))
        currency.StringMaximumQuantity = If(details Is Nothing, "", CStr(details.MaximumQuantity))
        currency.StringInitialMargin = If(details Is Nothing, "", CStr(details.RequiredMargin))
    End Sub

    'Loads the chart library that frmChart downloaded (its type with InitializeControls becomes chObj), then opens the chart again
    Public Sub InitChartingObjects(scriptName As String, isFSCharting As Boolean, callerForm As Form)
        Try
            ' The first exported type with a method named InitializeControls is created; if there
            ' is none, First throws, and the catch below logs it.
            chObj = Activator.CreateInstance(Reflection.Assembly.LoadFrom(ChartDllPath).GetExportedTypes().First(Function(x) x.GetMethod("InitializeControls") IsNot Nothing))
            callerForm.InvokeIfRequired(Sub() frmMDI.NewChartWindow(isFSCharting, scriptName))
        Catch ex As Exception
            AddLog("Error while loading the chart library: " & ex.Message, LogType_Enum._Error, ex)
        End Try
        ' Runs after both success and failure, so the waiting bar always stops.
        callerForm.InvokeIfRequired(Sub() StopWaitingBar())
    End Sub

    'After an export, on the grid's thread
    Public Sub ShowExportNotification()
        ' The notification is only a sound; no message is shown.
        PlaySound(Sounds_Enum.Popup)
    End Sub

    'The newest event goes first
    Public Sub AddTextSubOnTop(TextEventLog As RichTextBox, EventText As String)
        ' The whole text is rebuilt on each call, with the new line placed before the old ones.
        TextEventLog.Text = EventText & vbNewLine & TextEventLog.Text
    End Sub

#End Region

End Module
