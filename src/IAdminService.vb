Imports CyteTro.AdminService.Forms

Public Interface IAdminService

#Region "  Variables  "

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Disposes the http client
    ''' </summary>
    Sub Dispose()

    ''' <summary>
    ''' Will update the access token to be send to server
    ''' </summary>
    ''' <param name="value"></param>
    Sub UpdateToken(value As String)

    ''' <summary>
    ''' For maintaining the session 
    ''' </summary>

    ''' <returns></returns>
    Function HeartbeatAsync() As Task(Of MultiRows(Of Dummy))

    ''' <summary>
    ''' To assign a client generic policy for a user. If the insertion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">ClientPolicyGenericModel</param>
    ''' <returns></returns>
    Function CreateClientGenericPolicyAsync(model As ClientGenericPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create new currency information needed for currency trading. If the insertion is completed successfully, the result will contain DATA with the inserted data ID. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CurrencyBasicModel</param>
    ''' <returns></returns>
    Function CreateCurrencyAsync(model As CreateCurrencyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To assign a currency policy for a dealer. If the insertion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DealerPolicyGenericModel</param>
    ''' <returns></returns>
    Function CreateDealerGenericPolicyAsync(model As DealerGenericPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To register a new user on the system. If the insertion is completed successfully, the result will contain DATA with the inserted data ID. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateUserModel</param>
    ''' <returns></returns>
    Function CreateUserAsync(model As CreateUpdateUserModel) As Task(Of Row(Of CreateUserResult))

    ''' <summary>
    ''' To update profile information of the user. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="UserID">Long</param>
    ''' <param name="model">UpdateUserModel</param>
    ''' <returns></returns>
    Function UpdateUserAsync(UserID As Long, model As CreateUpdateUserModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mass update profile information of users. 
    ''' </summary>
    ''' <param name="model">UpdateUsersModel</param>
    ''' <returns></returns>
    Function UpdateUsersAsync(model As UpdateUsersModel) As Task(Of MultiRows(Of UserIdMessageResult))

    ''' <summary>
    ''' To create Amount Unit information needed for trading. If the insertion is completed successfully, the result will contain DATA with the inserted data ID. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">AmountUnitBasicModel</param>
    ''' <returns></returns>
    Function CreateAmountUnitAsync(model As AmountUnitModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To send announcement note to a specific user or all users. If the insertion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">SendAnnounceNoteModel</param>
    ''' <returns></returns>
    Function SendAnnounceNoteAsync(model As SendAnnounceNoteModel) As Task(Of MultiRows(Of UserIdMessageResult))

    ''' <summary>
    ''' To delete client code policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteClientGenericPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete currency information from system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DeleteCurrenciesModel</param>
    ''' <returns></returns>
    Function DeleteCurrenciesAsync(model As DeleteCurrenciesModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete dealer code policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteDealerGenericPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete Amount Unit information from system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="unitId">Long</param>
    ''' <returns></returns>
    Function DeleteAmountUnitAsync(unitId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete money transaction from the system. If the deletion is completed successfully, the result will be empty DATA with number of transactions deleted and the related users count.
    ''' </summary>
    ''' <param name="trxIds">List (Of Long)</param>
    ''' <returns></returns>
    Function DeleteMoneyTransactionAsync(trxIds As List(Of Long)) As Task(Of MultiRows(Of DeleteMoneyTransactionResult))

    ''' <summary>
    ''' To delete a dealer currencies policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteDealerCurrenciesPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete a client currencies policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteClientCurrenciesPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete a robo-dealer policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteRoboDealerPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete a mirror account policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteAccountCopierPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete an agent commission policy from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="PolicyID">Long</param>
    ''' <returns></returns>
    Function DeleteAgentCommissionPolicyAsync(PolicyID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete user information from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="UserID">Long</param>
    ''' <returns></returns>
    Function DeleteUserAsync(UserID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mass delete user information.
    ''' </summary>
    ''' <param name="model">DeleteUsersModel</param>
    ''' <returns></returns>
    Function DeleteUsersAsync(model As DeleteUsersModel) As Task(Of MultiRows(Of UserIdMessageResult))

    ''' <summary>
    ''' To hard delete user information from the system.
    ''' </summary>
    ''' <param name="UserIDs">List of User IDs</param>
    ''' <returns></returns>
    Function HardDeleteUsersAsync(UserIDs As List(Of Long)) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To disconnect a logged in user from inside. If the disconnection is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="UserID">Long</param>
    ''' <returns></returns>
    Function DisconnectUsersInsideAsync(UserID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To get information on all available amount units on the system. If there is no error occurred, the result will contain DATA with all amount units information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetAmountUnitsAsync() As Task(Of MultiRows(Of AmountUnit))

    ''' <summary>
    ''' To get list of user mails. If there is no error occurred, the result will contain DATA with all user mails information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="FromDate"></param>
    ''' <param name="ToDate"></param>
    ''' <returns></returns>
    Function GetMailsAsync(FromDate As Date, ToDate As Date) As Task(Of MultiRows(Of Mail))

    ''' <summary>
    ''' To get information on mail body. If there is no error occurred, the result will contain DATA with all mail body information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="mailId">Long</param>
    ''' <returns></returns>
    Function GetMailBodyAsync(mailId As Long) As Task(Of Row(Of Mail))

    ''' <summary>
    ''' To get information on Spacestation setting. If there is no error occurred, the result will contain DATA with all setting information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <returns></returns>
    Function GetSpacestationSettingsAsync() As Task(Of MultiRows(Of SpacestationSetting))

    ''' <summary>
    ''' To accept Terms.
    ''' </summary>
    ''' <returns></returns>
    Function AcceptTermsAsync() As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To load users details report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <returns></returns>
    Function GetUsersDetailsReportAsync(userId As List(Of Long)) As Task(Of MultiRows(Of UsersDetailsReportItem))

    ''' <summary>
    ''' To get money transaction report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="FromDate">From Date</param>
    ''' <param name="ToDate">To Date</param>
    ''' <param name="WithDemo">With Demo</param>
    ''' <returns></returns>
    Function GetMoneyTransactionsReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, WithDemo As Boolean) As Task(Of MultiRows(Of MoneyTransactionsReportItem))

    ''' <summary>
    ''' To get cash request report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="FromDate">From Date</param>
    ''' <param name="ToDate">To Date</param>
    ''' <param name="status">Status</param>
    ''' <returns></returns>
    Function GetCashRequestsReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, status As String) As Task(Of MultiRows(Of CashRequestReportItem))

    ''' <summary>
    ''' To get journal report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="FromDate">From Date</param>
    ''' <param name="ToDate">To Date</param>
    ''' <param name="action">Action Name</param>
    ''' <param name="ip">IP Address</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetJournalReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, action As String, actionType As String, ip As String, withDemo As Boolean) As Task(Of MultiRows(Of JournalReportItem))

    ''' <summary>
    ''' To get credit loans report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="FromDate">From Date</param>
    ''' <param name="ToDate">To Date</param>
    ''' <param name="status">Status</param>
    ''' <returns></returns>
    Function GetCreditLoansReportAsync(userId As List(Of Long), FromDate As Date, ToDate As Date, status As String) As Task(Of MultiRows(Of CreditLoanReportItem))

    ''' <summary>
    ''' To get list of client code policies from the system. If there is no error occurred, the result will contain DATA with all client genetic policies information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="withDetails">Boolean</param>
    ''' <returns></returns>
    Function GetClientGenericPoliciesAsync(withDetails As Boolean) As Task(Of MultiRows(Of ClientGenericPolicy))

    ''' <summary>
    ''' To get list of currencies from system. If there is no error occurred, the result will contain DATA with all currency information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetCurrenciesAsync() As Task(Of MultiRows(Of Currency))

    ''' <summary>
    ''' To get list of dealer code policies from the system. If there is no error occurred, the result will contain DATA with all dealer genetic policies information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="withDetails">Boolean</param>
    ''' <returns></returns>
    Function GetDealerGenericPoliciesAsync(withDetails As Boolean) As Task(Of MultiRows(Of DealerGenericPolicy))

    ''' <summary>
    ''' To get list of dealer currencies policies from the system. If there is no error occurred, the result will contain DATA with all dealer currencies policy information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetDealerCurrenciesPoliciesAsync() As Task(Of MultiRows(Of DealerCurrenciesPolicy))

    ''' <summary>
    ''' To get list of client currencies policies from the system. If there is no error occurred, the result will contain DATA with all client currencies policy information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetClientCurrenciesPoliciesAsync() As Task(Of MultiRows(Of ClientCurrenciesPolicy))

    ''' <summary>
    ''' To get list of robo-dealer policies from the system. If there is no error occurred, the result will contain DATA with all robo-dealer policy information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetRoboDealerPoliciesAsync() As Task(Of MultiRows(Of RoboDealerPolicy))

    ''' <summary>
    ''' To get list of mirror account policies from the system. If there is no error occurred, the result will contain DATA with all account copier policy information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetAccountCopierPoliciesAsync() As Task(Of MultiRows(Of AccountCopierPolicy))

    ''' <summary>
    ''' To get list of agent commission policies from the system. If there is no error occurred, the result will contain DATA with all agent commission policy information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>

    ''' <returns></returns>
    Function GetAgentCommissionPoliciesAsync() As Task(Of MultiRows(Of AgentCommissionPolicy))

    ''' <summary>
    ''' To get details of a specific currencies policy from the system. If there is no error occurred, the result will contain DATA with all requested currencies policy details information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="policyId">Long</param>
    ''' <returns></returns>
    Function GetCurrenciesPolicyDetailsAsync(Of T As IDisposable)(policyId As Long) As Task(Of MultiRows(Of T))

    ''' <summary>
    ''' To get details of a specific robo-dealer policy from the system. If there is no error occurred, the result will contain DATA with all requested robo-dealer policy details information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="policyId">Long</param>
    ''' <returns></returns>
    Function GetRoboDealerPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of RoboDealerPolicyDetails))

    ''' <summary>
    ''' To get details of a specific mirror account policy from the system. If there is no error occurred, the result will contain DATA with all requested account copier policy details information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="policyId">Long</param>
    ''' <returns></returns>
    Function GetAccountCopierPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of AccountCopierPolicyDetails))

    ''' <summary>
    ''' To get details of a specific agent commission policy from the system. If there is no error occurred, the result will contain DATA with all requested agent commission policy details information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="policyId">Long</param>
    ''' <returns></returns>
    Function GetAgentCommissionPolicyDetailsAsync(policyId As Long) As Task(Of MultiRows(Of AgentCommissionPolicyDetails))

    ''' <summary>
    ''' To get details of a specific genetic policy from the system. If there is no error occurred, the result will contain DATA with all client genetic policy details information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="policyId">Long</param>
    ''' <returns></returns>
    Function GetGenericPolicyDetailsAsync(Of T As IDisposable)(policyId As Long) As Task(Of Row(Of T))

    ''' <summary>
    ''' To get list of current logged in users. 
    ''' </summary>
    ''' <returns></returns>
    Function GetLiveUsersAsync() As Task(Of MultiRows(Of GetLiveUsersResult))

    ''' <summary>
    ''' To get information on a specific user by his/her system ID.
    ''' </summary>
    ''' <param name="UserID">Long</param>
    ''' <returns></returns>
    Function GetUserByIDAsync(UserID As Long) As Task(Of Row(Of GetUserByIDResult))

    ''' <summary>
    ''' To get current logged in user profile information.
    ''' </summary>

    ''' <returns></returns>
    Function GetProfileInfoAsync() As Task(Of Row(Of GetProfileInfoResult))

    ''' <summary>
    ''' To get list of users.
    ''' </summary>
    ''' <returns></returns>
    Function GetUsersAsync() As Task(Of MultiRows(Of User))

    ''' <summary>
    ''' To get generate live transactions for specific user.
    ''' </summary>
    ''' <param name="userId">User Id</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="numberOfRecordsLimit">Number Of Records Limit</param>
    ''' <returns></returns>
    Function GetLiveTransactionsAsync(userId As Long, fromDate As Date, toDate As Date, numberOfRecordsLimit As Long) As Task(Of MultiRows(Of LiveTransaction))

    ''' <summary>
    ''' To get live transactions by report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="ticketOrderId">Ticket/Order Id</param>
    ''' <param name="trxLogActionTypeId">Action Type Id</param>
    ''' <param name="trxLogTransTypeId">Trans Type Id</param>
    ''' <param name="trxSubTypeId">Sub Type Id</param>
    ''' <param name="currencyId">Currency Id</param>
    ''' <param name="ipAddress">IP Address</param>
    ''' <param name="createdById">Created By Id</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <param name="method">Optional REST API method (GET, POST, PUT, DELETE)</param>
    ''' <returns></returns>
    Function GetLiveTransactionsReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, ticketOrderId As String, trxLogActionTypeId As String, trxLogTransTypeId As String, trxSubTypeId As String, currencyId As String, ipAddress As String, createdById As String, withDemo As Boolean, method As String) As Task(Of MultiRows(Of LiveTransaction))

    ''' <summary>
    ''' To get open history report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="currencyId">Currency ID</param>
    ''' <param name="posType">Position Type</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetOpenHistoryReportAsync(userId As List(Of Long), currencyId As String, posType As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of OpenHistoryReportItem))

    ''' <summary>
    ''' To get closed positions report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="currencyId">Currency ID</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetClosedPositionsReportAsync(userId As List(Of Long), currencyId As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of ClosedPositionsReportItem))

    ''' <summary>
    ''' To get orders report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="currencyId">Currency ID</param>
    ''' <param name="orderType">Order Type</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetOrdersReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, currencyId As String, orderType As Long, withDemo As Boolean) As Task(Of MultiRows(Of OrdersReportItem))

    ''' <summary>
    ''' To get open market history report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetOpenMarketHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of OpenMarketHistoryReportItem))

    ''' <summary>
    ''' To get close market history report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetCloseMarketHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of CloseMarketHistoryReportItem))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned currencies policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideClientCurrenciesPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideRoboDealerPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideAccountCopierPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideAgentCommissionPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned currencies policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideDealerCurrenciesPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideClientGenericPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To mark a user to use custom policy instead of only using the assigned policy. If the marking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function OverrideDealerGenericPolicyAsync(userId As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To get login history report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <param name="ip">IP Address</param>
    ''' <param name="withDemo">With Demo</param>
    ''' <returns></returns>
    Function GetLoginHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, ip As String, withDemo As Boolean) As Task(Of MultiRows(Of LoginHistoryReportItem))

    ''' <summary>
    ''' To make a new money transaction based on the passed input. If the transaction is completed successfully, the result will be empty\filled DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">MultiMoneyTransactionModel</param>
    ''' <returns></returns>
    Function NewMoneyTransactionAsync(model As NewMoneyTransactionModel) As Task(Of MultiRows(Of NewMoneyTransactionResult))

    ''' <summary>
    ''' To accept or reject a cash request depending on the passed decision. If the request is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">AcceptRejectCashRequestModel</param>
    ''' <returns></returns>
    Function AcceptRejectCashRequestAsync(model As AcceptRejectCashRequestModel) As Task(Of MultiRows(Of CashRequestResult))

    ''' <summary>
    ''' To accept and withdraw cash request.
    ''' </summary>
    ''' <param name="model">AcceptRejectCashRequestModel</param>
    ''' <returns></returns>
    Function AcceptAndWitdhdrawCashRequestAsync(model As AcceptRejectCashRequestModel) As Task(Of MultiRows(Of CashRequestResult))

    ''' <summary>
    ''' To accept a credit loan. If the loan is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">AcceptCreditLoanModel</param>
    ''' <returns></returns>
    Function AcceptCreditLoanAsync(model As AcceptCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To partially accept a credit loan. If the loan is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">PartialAcceptCreditLoanModel</param>
    ''' <returns></returns>
    Function PartialAcceptCreditLoanAsync(model As PartialAcceptCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To reject a credit loan. If the loan is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">RejectCreditLoanModel</param>
    ''' <returns></returns>
    Function RejectCreditLoanAsync(model As RejectCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To accept or modify or reject pending position If the decision for accepting the position is completed successfully, the result will be empty or modified DATA. If the decision for rejecting the position is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">AcceptPendingPositionModel</param>
    ''' <returns></returns>
    Function AcceptPendingPositionAsync(model As AcceptPendingPositionModel) As Task(Of MultiRows(Of AcceptPendingPositionForm))

    ''' <summary>
    ''' To send a mail to the recipients up to 30 per user in one bulk. If the mail is sent successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">SendMailModel</param>
    ''' <returns></returns>
    Function SendMailAsync(model As SendMailModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To sends mail with forgot password data. If the db value updated and sent successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="email">email</param>
    ''' <returns></returns>
    Function ForgotPasswordAsync(email As String) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To reset a user password. If the password is reset successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">ResetPasswordModel</param>
    ''' <returns></returns>
    Function ResetPasswordAsync(model As ResetPasswordModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To delete mails from the system. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="mailsList">List of Long</param>
    ''' <returns></returns>
    Function DeleteMailsAsync(mailsList As List(Of Long)) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer currency to another one with the same value in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferCurrencyModel</param>
    ''' <returns></returns>
    Function TransferCurrencyAsync(model As TransferCurrencyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer client currencies policy to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferPolicyModel</param>
    ''' <returns></returns>
    Function TransferClientCurrencyPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer robo-dealer policy to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferPolicyModel</param>
    ''' <returns></returns>
    Function TransferRoboPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer mirror account policy to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferPolicyModel</param>
    ''' <returns></returns>
    Function TransferCopierPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer agent commission policy to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferPolicyModel</param>
    ''' <returns></returns>
    Function TransferAgentPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer dealer currencies policy to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferPolicyModel</param>
    ''' <returns></returns>
    Function TransferDealerCurrencyPolicyAsync(model As TransferPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer user to another one in Work Database. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferUserModel</param>
    ''' <returns></returns>
    Function TransferUserAsync(model As TransferUserModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update client genetic policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">ClientGenericPolicyModel</param>
    ''' <returns></returns>
    Function UpdateClientGenericPolicyAsync(model As ClientGenericPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To copy currency imformation of the system based on the passed currencies ID. If the copy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="currenciesID">Long</param>
    ''' <returns></returns>
    Function CopyCurrencyAsync(currenciesID As Long) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update a Currency information. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateCurrencyModel</param>
    ''' <returns></returns>
    Function UpdateCurrencyAsync(model As UpdateCurrencyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update a dealer genetic policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DealerGenericPolicyModel</param>
    ''' <returns></returns>
    Function UpdateDealerGenericPolicyAsync(model As DealerGenericPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To  update amount unit information for trading. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="UnitId">Long</param>
    ''' <param name="model">AmountUnitBasicModel</param>
    ''' <returns></returns>
    Function UpdateAmountUnitAsync(UnitId As Long, model As AmountUnitModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update spacestation setting for trading. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateSpacestationSettingsModel</param>
    ''' <returns></returns>
    Function UpdateSpacestationSettingsAsync(model As UpdateSpacestationSettingsModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update the mails isRead to be read. If the seen mail is updated successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateMailsReadModel</param>
    ''' <returns></returns>
    Function UpdateMailsReadAsync(model As UpdateMailsReadModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update money transaction. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="trxId">Long</param>
    ''' <param name="model">NewMoneyTransactionModel</param>
    ''' <returns></returns>
    Function UpdateMoneyTransactionAsync(trxId As Long, model As MultiMoneyTransaction) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To transfer money from account to account or user to user. If the transfer is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">TransferMoneyModel</param>
    ''' <returns></returns>
    Function TransferMoneyAsync(model As TransferMoneyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To update user profile information. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateUserProfileModel</param>
    ''' <returns></returns>
    Function UpdateProfileAsync(model As UpdateUserProfileModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create a new Dealer Currencies Policy. If the policy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateDealersCurrencyPolicyModel</param>
    ''' <returns></returns>
    Function CreateDealerCurrenciesPolicyAsync(model As CreateDealersCurrencyPolicyModel) As Task(Of Row(Of CreateDealersCurrencyPolicyResult))

    ''' <summary>
    ''' To update a dealer currencies policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateDealerCurrencyPolicyModel</param>
    ''' <returns></returns>
    Function UpdateDealerCurrenciesPolicyAsync(model As UpdateDealerCurrencyPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create a new client currencies policy. If the policy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateClientCurrencyPolicyModel</param>
    ''' <returns></returns>
    Function CreateClientCurrenciesPolicyAsync(model As CreateClientCurrencyPolicyModel) As Task(Of Row(Of CreateClientCurrenciesPolicyResult))

    ''' <summary>
    ''' To update a client currencies policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateClientCurrenciesPolicyModel</param>
    ''' <returns></returns>
    Function UpdateClientCurrenciesPolicyAsync(model As UpdateClientCurrenciesPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create a new mirror account policy. If the policy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateAccountMirroringPolicyModel</param>
    ''' <returns></returns>
    Function CreateAccountCopierPolicyAsync(model As CreateAccountMirroringPolicyModel) As Task(Of Row(Of CreateAccountMirroringPolicyResult))

    ''' <summary>
    ''' To update a mirror account policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateAccountMirroringPolicyModel</param>
    ''' <returns></returns>
    Function UpdateAccountCopierPolicyAsync(model As UpdateAccountMirroringPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create a new agent commission policy. If the policy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateAgentCommissionPolicyModel</param>
    ''' <returns></returns>
    Function CreateAgentCommissionPolicyAsync(model As CreateAgentCommissionPolicyModel) As Task(Of Row(Of CreateAgentCommissionPolicyResult))

    ''' <summary>
    ''' To update an agent commission policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateAgentCommissionPolicyModel</param>
    ''' <returns></returns>
    Function UpdateAgentCommissionPolicyAsync(model As UpdateAgentCommissionPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To create a new robo dealer policy. If the policy is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CreateRoboDealerPolicyModel</param>
    ''' <returns></returns>
    Function CreateRoboDealerPolicyAsync(model As CreateRoboDealerPolicyModel) As Task(Of Row(Of CreateRoboDealerPolicyResult))

    ''' <summary>
    ''' To update a robo dealer policy. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateRoboDealerPolicyModel</param>
    ''' <returns></returns>
    Function UpdateRoboDealerPolicyAsync(model As UpdateRoboDealerPolicyModel) As Task(Of Row(Of Dummy))

    ''' <summary>
    ''' To get souq branches information from the system. If there is no error occurred, the result will contain DATA with all souq branches information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <returns></returns>
    Function GetSouqBranchsAsync() As Task(Of MultiRows(Of SouqBranchForm))

    ''' <summary>
    ''' To create a new souq branch information. If the creation is completed successfully, the result will contain DATA with the inserted souq branch information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">SouqBranchForm</param>
    ''' <returns></returns>
    Function CreateSouqBranchAsync(model As SouqBranchForm) As Task(Of Row(Of SouqBranchResult))

    ''' <summary>
    ''' To update souq branch information. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateSouqBranchModel</param>
    ''' <returns></returns>
    Function UpdateSouqBranchAsync(model As UpdateSouqBranchModel) As Task(Of MultiRows(Of SouqBranchResult))

    ''' <summary>
    ''' To delete souq branch information. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DeleteSouqBranchModel</param>
    ''' <returns></returns>
    Function DeleteSouqBranchAsync(model As DeleteSouqBranchModel) As Task(Of MultiRows(Of SouqBranchResult))

    ''' <summary>
    ''' To checkout the order. If the checking is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">CheckoutModel</param>
    ''' <returns></returns>
    Function CheckoutAsync(model As CheckoutModel) As Task(Of MultiRows(Of CheckoutResult))

    ''' <summary>
    ''' To get souq items information from the system. If there is no error occurred, the result will contain DATA with all souq items information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <returns></returns>
    Function GetSouqItemsAsync() As Task(Of MultiRows(Of SouqItemForm))

    ''' <summary>
    ''' To create a new souq item information. If the creation is completed successfully, the result will contain DATA with the inserted souq item information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">SouqItemForm</param>
    ''' <returns></returns>
    Function CreateSouqItemAsync(model As SouqItemForm) As Task(Of Row(Of SouqItemResult))

    ''' <summary>
    ''' To update souq item information. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateSouqItemModel</param>
    ''' <returns></returns>
    Function UpdateSouqItemAsync(model As UpdateSouqItemModel) As Task(Of MultiRows(Of SouqItemResult))

    ''' <summary>
    ''' To delete souq item information. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DeleteSouqItemModel</param>
    ''' <returns></returns>
    Function DeleteSouqItemAsync(model As DeleteSouqItemModel) As Task(Of MultiRows(Of SouqItemResult))

    ''' <summary>
    ''' To get list of pending cash requests to accept or reject. If the request is completed successfully, the result will contain DATA with requests information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function GetPendingCashRequestsAsync(userId As Long) As Task(Of MultiRows(Of CashRequestForm))

    ''' <summary>
    ''' To get list of credit loans. If the request is completed successfully, the result will contain DATA with credit loans information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function GetCreditLoansAsync(userId As Long) As Task(Of MultiRows(Of CreditLoanForm))

    ''' <summary>
    ''' To get list of pending credit loans. If the request is completed successfully, the result will contain DATA with pending credit loans information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="userId">Long</param>
    ''' <returns></returns>
    Function GetPendingCreditLoansAsync(userId As Long) As Task(Of MultiRows(Of CreditLoanForm))

    ''' <summary>
    ''' To get list of pending positions to accept. If the request is completed successfully, the result will contain DATA with position information. Otherwise, the result will be a corresponding MESSAGE with appropriate STATUS.
    ''' </summary>
    ''' <param name="handlingModeType">RoboHandling_Enum</param>
    ''' <param name="posType">NewOrClose_Enum</param>
    ''' <param name="withDemo">Boolean</param>
    ''' <returns></returns>
    Function GetPendingPositionsAsync(handlingModeType As General.RoboHandling_Enum, posType As General.NewOrClose_Enum, withDemo As Boolean) As Task(Of Row(Of GetPendingPositionsResult))

    ''' <summary>
    ''' To create credit loan. If the loan is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">NewCreditLoanModel</param>
    ''' <returns></returns>
    Function CreateCreditLoanAsync(model As NewCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To update credit loan information. If the update is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">UpdateCreditLoanModel</param>
    ''' <returns></returns>
    Function UpdateCreditLoanAsync(model As UpdateCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To delete credit loan information. If the deletion is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DeleteCreditLoanModel</param>
    ''' <returns></returns>
    Function DeleteCreditLoanAsync(model As DeleteCreditLoanModel) As Task(Of MultiRows(Of CreditLoanResult))

    ''' <summary>
    ''' To disconnect a logged in user. If the disconnection is completed successfully, the result will be empty DATA. Otherwise, the result will be a corresponding MESSAGE.
    ''' </summary>
    ''' <param name="model">DisconnectUsersModel</param>
    ''' <returns></returns>
    Function DisconnectUsersAsync(model As DisconnectUsersModel) As Task(Of MultiRows(Of UserIdMessageResult))

    ''' <summary>
    ''' To enable/disable 2FA (Two-Factor Authentication) method
    ''' </summary>
    ''' <param name="isEnable">True to enable false to disable</param>
    ''' <returns>OTP KEY code</returns>
    Function Update2FAAsync(isEnable As Boolean) As Task(Of Row(Of Update2FAResult))

    ''' <summary>
    ''' To verify OTP CODE and disable/enable 2FA
    ''' </summary>
    ''' <param name="otpCode">OTP Code</param>
    ''' <returns>OTP KEY code</returns>
    Function VerifyUpdate2FAAsync(otpCode As String) As Task(Of Row(Of Dummy))

#End Region


End Interface
