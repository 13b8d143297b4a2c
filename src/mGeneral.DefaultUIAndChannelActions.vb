' Applies messages from the live channels (price broadcasts and transaction, dealer and client
' reflections) and builds the default docked layout of the main window. Each message handler
' passes its work through the caller form's InvokeIfRequired, so parsing, dictionary lookups and
' object updates run through that form rather than directly on the receiving thread. For prices,
' binding on the selected user's standings and the open summary totals is switched off,
' CallBroadcastPrices patches the Currency objects held in symbolsDic in place, and binding is
' switched back on through the form. Transaction reflections pass a filter on system state, known
' users and already-seen ids before AddLiveTransaction sees them. LoadDefaultUI turns every panel
' form into a borderless child of its own dock host, then gives all hosts the same close behaviour
' and floating size.
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Telerik.WinControls.UI.Docking
Imports System.Drawing.Printing
Imports StackExchange.Redis

Partial Module mGeneral

#Region "Reflection"
    ''' <summary>
    ''' Binding is turned off on the calling thread before the prices are applied and turned back on
    ''' through the caller form afterwards. The null-conditional chains make both steps do nothing
    ''' when no user is selected, the user has no FinancialStandings, or no open summary totals
    ''' object exists.
    ''' </summary>
    Private Sub PricesAction(ByVal message As String, ByVal callerForm As System.Windows.Forms.Form)
        vSelectedUser?.FinancialStandings?.DisableBind()
        openSummaryTotalsObject?.DisableBind()
        Call CallBroadcastPrices(message, callerForm)
        ' Rebinding is queued only after CallBroadcastPrices has returned, so it follows the price
        ' writes in the order they were requested.
        callerForm.InvokeIfRequired(Sub()
                                        vSelectedUser?.FinancialStandings?.BindProperties()
                                        openSummaryTotalsObject?.BindProperties()
                                    End Sub)
    End Sub
    ''' <summary>
    ''' The message must be a JSON array whose elements are objects with an "id" field readable as a
    ''' Long. JArray.Parse throws on any other text, and a non-object element fails the JObject cast
    ''' in the loop. Example: for an array holding one object with id 5 and other fields, entry 5 of
    ''' symbolsDic is looked up and only the fields present in that object are copied onto it.
    ''' </summary>
    Sub CallBroadcastPrices(ByVal message As String, ByVal callerForm As System.Windows.Forms.Form)

        callerForm.InvokeIfRequired(Sub()
                                        For Each price As Newtonsoft.Json.Linq.JObject In Newtonsoft.Json.Linq.JArray.Parse(message)
                                            Dim symbol As Currency = Nothing
                                            ' PopulateObject writes into the existing Currency
                                            ' instance rather than replacing the dictionary entry,
                                            ' so every view or object holding that reference sees
                                            ' the new values. Ids with no entry in symbolsDic are
                                            ' skipped. While symbolsDic is still Nothing, the
                                            ' message is parsed but nothing is applied.
                                            If symbolsDic IsNot Nothing AndAlso symbolsDic.TryGetValue(price.Value(Of Long)("id"), symbol) Then JsonConvert.PopulateObject(price.ToString(), symbol)
                                        Next
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Must run after the frmMDI hosts and the panel forms exist. Each form follows the same steps:
    ''' borderless, TopLevel False, docked to fill, then added to a cleared host and shown. A Form
    ''' must stop being top-level before WinForms lets it be added to another control's Controls
    ''' collection. Clearing first leaves each host holding only its one form, also when the method
    ''' runs again.
    ''' </summary>
    Sub LoadDefaultUI()

        ' Lets the dock manager take the whole client area of the main window, so the hosts below
        ' size against it.
        frmMDI.DockManager.Dock = DockStyle.Fill


        frmNavigator.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmNavigator.TopLevel = False
        frmNavigator.Dock = DockStyle.Fill
        frmMDI.navigatorHost.Controls.Clear()
        frmMDI.navigatorHost.Controls.Add(frmNavigator)
        frmNavigator.Show()

        FrmMarketWatch.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmMarketWatch.TopLevel = False
        FrmMarketWatch.Dock = DockStyle.Fill
        frmMDI.marketWatchHost.Controls.Clear()
        frmMDI.marketWatchHost.Controls.Add(FrmMarketWatch)
        ' Market watch is the one host shown explicitly here. The other hosts keep whatever
        ' visibility the layout gives them.
        frmMDI.marketWatchHost.Show()
        FrmMarketWatch.Show()
        ' With SizeMode Fill, the tab strip holding market watch takes the space left over in its
        ' split panel rather than a fixed size.
        frmMDI.marketWatchHost.DockTabStrip.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill


        FrmReports.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmReports.TopLevel = False
        FrmReports.Dock = DockStyle.Fill
        frmMDI.reportsHost.Controls.Clear()
        frmMDI.reportsHost.Controls.Add(FrmReports)
        FrmReports.Show()

        frmLiveTransactions.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmLiveTransactions.TopLevel = False
        frmLiveTransactions.Dock = DockStyle.Fill
        frmMDI.transactionsLogHost.Controls.Clear()
        frmMDI.transactionsLogHost.Controls.Add(frmLiveTransactions)
        frmLiveTransactions.Show()

        frmMarginCall.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmMarginCall.TopLevel = False
        frmMarginCall.Dock = DockStyle.Fill
        frmMDI.marginCallHost.Controls.Clear()
        frmMDI.marginCallHost.Controls.Add(frmMarginCall)
        frmMarginCall.Show()

        frmPendingCashRequests.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmPendingCashRequests.TopLevel = False
        frmPendingCashRequests.Dock = DockStyle.Fill
        frmMDI.pendingCashRequestsHost.Controls.Clear()
        frmMDI.pendingCashRequestsHost.Controls.Add(frmPendingCashRequests)
        frmPendingCashRequests.Show()

        frmPendingCreditLoans.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmPendingCreditLoans.TopLevel = False
        frmPendingCreditLoans.Dock = DockStyle.Fill
        frmMDI.pendingCreditLoansHost.Controls.Clear()
        frmMDI.pendingCreditLoansHost.Controls.Add(frmPendingCreditLoans)
        frmPendingCreditLoans.Show()

        frmChattingScreen.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmChattingScreen.TopLevel = False
        frmChattingScreen.Dock = DockStyle.Fill
        frmMDI.chattingHost.Controls.Clear()
        frmMDI.chattingHost.Controls.Add(frmChattingScreen)
        frmChattingScreen.Show()

        frmPendingRoboOrders.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmPendingRoboOrders.TopLevel = False
        frmPendingRoboOrders.Dock = DockStyle.Fill
        frmMDI.pendingRoboOrdersHost.Controls.Clear()
        frmMDI.pendingRoboOrdersHost.Controls.Add(frmPendingRoboOrders)
        frmPendingRoboOrders.Show()

        frmClosedSummary.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmClosedSummary.TopLevel = False
        frmClosedSummary.Dock = DockStyle.Fill
        frmMDI.closedSummaryHost.Controls.Clear()
        frmMDI.closedSummaryHost.Controls.Add(frmClosedSummary)
        frmClosedSummary.Show()

        FrmLiveUsers.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmLiveUsers.TopLevel = False
        FrmLiveUsers.Dock = DockStyle.Fill
        frmMDI.liveUsersHost.Controls.Clear()
        frmMDI.liveUsersHost.Controls.Add(FrmLiveUsers)
        FrmLiveUsers.Show()

        frmOpenedSummary.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmOpenedSummary.TopLevel = False
        frmOpenedSummary.Dock = DockStyle.Fill
        frmMDI.openedSummaryHost.Controls.Clear()
        frmMDI.openedSummaryHost.Controls.Add(frmOpenedSummary)
        frmOpenedSummary.Show()

        FrmMailBox.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmMailBox.TopLevel = False
        FrmMailBox.Dock = DockStyle.Fill
        frmMDI.mailBoxHost.Controls.Clear()
        frmMDI.mailBoxHost.Controls.Add(FrmMailBox)
        FrmMailBox.Show()

        FrmAlerts.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmAlerts.TopLevel = False
        FrmAlerts.Dock = DockStyle.Fill
        frmMDI.alertsHost.Controls.Clear()
        frmMDI.alertsHost.Controls.Add(FrmAlerts)
        FrmAlerts.Show()

        frmCashRequests.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmCashRequests.TopLevel = False
        frmCashRequests.Dock = DockStyle.Fill
        frmMDI.cashrequestsHost.Controls.Clear()
        frmMDI.cashrequestsHost.Controls.Add(frmCashRequests)
        frmCashRequests.Show()

        frmCreditLoans.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmCreditLoans.TopLevel = False
        frmCreditLoans.Dock = DockStyle.Fill
        frmMDI.creditLoansHost.Controls.Clear()
        frmMDI.creditLoansHost.Controls.Add(frmCreditLoans)
        frmCreditLoans.Show()

        FrmNews.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmNews.TopLevel = False
        FrmNews.Dock = DockStyle.Fill
        frmMDI.newsHost.Controls.Clear()
        frmMDI.newsHost.Controls.Add(FrmNews)
        FrmNews.Show()

        frmNetTrade.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmNetTrade.TopLevel = False
        frmNetTrade.Dock = DockStyle.Fill
        frmMDI.netTradeHost.Controls.Clear()
        frmMDI.netTradeHost.Controls.Add(frmNetTrade)
        frmNetTrade.Show()

        FrmHistory.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmHistory.TopLevel = False
        FrmHistory.Dock = DockStyle.Fill
        frmMDI.historyHost.Controls.Clear()
        frmMDI.historyHost.Controls.Add(FrmHistory)
        FrmHistory.Show()

        frmOrders.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frmOrders.TopLevel = False
        frmOrders.Dock = DockStyle.Fill
        frmMDI.entryOrdersHost.Controls.Clear()
        frmMDI.entryOrdersHost.Controls.Add(frmOrders)
        frmOrders.Show()

        FrmTrade.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmTrade.TopLevel = False
        FrmTrade.Dock = DockStyle.Fill
        frmMDI.tradeHost.Controls.Clear()
        frmMDI.tradeHost.Controls.Add(FrmTrade)
        FrmTrade.Show()


        ' Hide means that closing a host only hides it, so its embedded form is not disposed and
        ' can be shown again without repeating the embedding steps above. This holds for every
        ' host filled in this method.
        frmMDI.closedSummaryHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.openedSummaryHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.liveUsersHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.transactionsLogHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.marginCallHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.pendingCashRequestsHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.pendingCreditLoansHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.chattingHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.pendingRoboOrdersHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.reportsHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.marketWatchHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.navigatorHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.mailBoxHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.historyHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.tradeHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.netTradeHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.entryOrdersHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.newsHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.alertsHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.cashrequestsHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide
        frmMDI.creditLoansHost.CloseAction = Telerik.WinControls.UI.Docking.DockWindowCloseAction.Hide


        ' My.Computer.Screen is the primary screen. The "/" operator gives Doubles, and the Size
        ' constructor narrows them to Integer with banker's rounding. Example: on a 1366 by 768
        ' screen each host floats at 683 by 256. A width of 1365 gives 682.5, which rounds to 682.
        frmMDI.closedSummaryHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.openedSummaryHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.liveUsersHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.transactionsLogHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.marginCallHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.pendingCashRequestsHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.pendingCreditLoansHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.chattingHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.pendingRoboOrdersHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.reportsHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.marketWatchHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.navigatorHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.mailBoxHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.historyHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.tradeHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.netTradeHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.entryOrdersHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.newsHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.alertsHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.cashrequestsHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)
        frmMDI.creditLoansHost.DefaultFloatingSize = New System.Drawing.Size(My.Computer.Screen.Bounds.Size.Width / 2, My.Computer.Screen.Bounds.Size.Height / 3)

    End Sub

    ''' <summary>
    ''' Adds the transaction only while the system is not finalizing, only for a user already in
    ''' usersDictionary, and only once per transaction id. A repeated reflection with the same id is
    ''' ignored, and transactions for users not loaded here are dropped. The raw message is passed
    ''' on with the parsed row.
    ''' </summary>
    Private Sub TransactionLogReflection(ByVal LiveTransactionRef As LiveTransaction, ByVal message As String)
        If Not finalizingSystem AndAlso usersDictionary.ContainsKey(LiveTransactionRef.userId) AndAlso Not liveTransactionsDic.ContainsKey(LiveTransactionRef.id) Then
            Call AddLiveTransaction(LiveTransactionRef, message)
        End If
    End Sub
    ''' <summary>
    ''' The reflection text is read as a Row wrapping a LiveTransaction. Extraction and filtering
    ''' both happen inside the form invoke, so the dictionary checks and the add in
    ''' TransactionLogReflection happen in the same pass.
    ''' </summary>
    Private Sub TrxLogReflectionAction(ByVal message As String, ByVal CallerForm As System.Windows.Forms.Form)
        CallerForm.InvokeIfRequired(Sub()
                                        Dim trx As Row(Of LiveTransaction) = _LannoVia.ExctractReflection(Of Row(Of LiveTransaction))(message)
                                        ' Skips the message when extraction yields Nothing or a
                                        ' row without Data.
                                        If trx?.Data IsNot Nothing Then TransactionLogReflection(trx.Data, message)
                                    End Sub)
    End Sub
    ''' <summary>
    ''' Dealer reflections go to UpdateReflectionProcessing, run through the caller form, which is
    ''' also passed on to it.
    ''' </summary>
    Sub DealersReflectionAction(ByVal message As String, ByVal CallerForm As System.Windows.Forms.Form)
        CallerForm.InvokeIfRequired(Sub()
                                        UpdateReflectionProcessing(message, CallerForm)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Client reflections go to InsertReflectionProcessing in the same way.
    ''' </summary>
    Sub ClientsReflectionAction(ByVal message As String, ByVal CallerForm As System.Windows.Forms.Form)
        CallerForm.InvokeIfRequired(Sub()
                                        InsertReflectionProcessing(message, CallerForm)
                                    End Sub)
    End Sub

#End Region

End Module
