' Holds the in-memory state of the account selected in the navigator: open positions, per-currency
' netted trades, orders, history entries, price alerts, cash requests and credit loans. Each
' collection is a keyed dictionary paired with a SafeBindingSource that feeds a grid, and the Add
' and Delete methods keep the two in step, rebinding the grid when the first item arrives and
' clearing its data source when the last one leaves. Changes to netted trades flow into
' CalculateUsedMargin, which combines the buy and sell sides of each currency under the current
' policies into FinancialStandings.UsedMargin. Assigning either policy triggers a margin
' recalculation, and dicLock serializes writes to the position and net-trade dictionaries with the
' recalculation loops. The add, delete and hit methods return early while finalizingSystem is set.
Imports Newtonsoft.Json

Public Class SelectedUser
    ''' <summary>
    ''' Setting the id also copies it into lastSelectedUserId. If the navigator tree has a node
    ''' whose name matches, the setter selects that node, scrolls it into view and records its text
    ''' as lastSelectedUserName; if no node matches, the name is left as it was.
    ''' </summary>
    Public Property UserId As Long
        Set(value As Long)
            _userId = value
            lastSelectedUserId = _userId
            ' The lookup reads the id through vSelectedUser rather than through this instance, so
            ' it sees the new value only when this object is the one held in vSelectedUser.
            Dim userNode As Telerik.WinControls.UI.RadTreeNode = frmNavigator.TreeViewAccounts.GetNodeByName(vSelectedUser.UserId)
            If Not userNode Is Nothing Then
                lastSelectedUserName = userNode.Text
                userNode.Selected = True
                frmNavigator.TreeViewAccounts.BringIntoView(userNode)
            End If
        End Set
        Get
            Return _userId
        End Get
    End Property
    Private _userId As Long
    ''' <summary>
    ''' Together with LatestHistoryToDate, starts as the widest possible Date range until it is
    ''' assigned.
    ''' </summary>
    Public LatestHistoryFromDate As Date = Date.MinValue
    Public LatestHistoryToDate As Date = Date.MaxValue
    ''' <summary>
    ''' string Key is Order Id
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OrdersDic As Dictionary(Of String, Order)
        Get
            Return _OrdersDic
        End Get
        Set(value As Dictionary(Of String, Order))
            _OrdersDic = value
        End Set
    End Property
    Private _OrdersDic As Dictionary(Of String, Order)
    ''' <summary>
    ''' string Key is History Id
    ''' </summary>
    ''' <remarks></remarks>
    Public Property HistoryDic As Dictionary(Of String, History)
        Get
            Return _HistoryDic
        End Get
        Set(value As Dictionary(Of String, History))
            _HistoryDic = value
        End Set
    End Property
    Private _HistoryDic As Dictionary(Of String, History)

    ''' <summary>
    ''' Keyed by the ticket id that AddOpenPosition takes from NewMarketRef, which is also stored as
    ''' PosId.
    ''' </summary>
    Public OpenPositionsDic As Dictionary(Of String, OpenPosition)

    Public Property OpenPositionBindingSource As SafeBindingSource
        Get
            Return _OpenPositionBindingSource
        End Get
        Set(value As SafeBindingSource)
            _OpenPositionBindingSource = value
        End Set
    End Property
    Private _OpenPositionBindingSource As SafeBindingSource
    Public Property PriceAlertsBindingSource As SafeBindingSource
        Get
            Return _PriceAlertsBindingSource
        End Get
        Set(value As SafeBindingSource)
            _PriceAlertsBindingSource = value
        End Set
    End Property
    Private _PriceAlertsBindingSource As SafeBindingSource
    Public Property CashRequestsBindingSource As SafeBindingSource
        Get
            Return _CashRequestsBindingSource
        End Get
        Set(value As SafeBindingSource)
            _CashRequestsBindingSource = value
        End Set
    End Property
    Private _CashRequestsBindingSource As SafeBindingSource
    Public Property CreditLoansBindingSource As SafeBindingSource
        Get
            Return _CreditLoansBindingSource
        End Get
        Set(value As SafeBindingSource)
            _CreditLoansBindingSource = value
        End Set
    End Property
    Private _CreditLoansBindingSource As SafeBindingSource
    ''' <summary>
    ''' Keyed by the alert's ID, while cash requests and credit loans below are keyed by RequestId.
    ''' </summary>
    Public PriceAlertsDic As Dictionary(Of Long, Alert)
    Public CashRequestsDic As Dictionary(Of Long, CashRequest)
    Public CreditLoansDic As Dictionary(Of Long, CreditLoan)
    Public netTradeDic As Dictionary(Of String, NetTradeRecord) 'key is the netcurrencyId_NetType
    Public netTradeBindingSource As SafeBindingSource
    ''' <summary>
    ''' Taken around changes to OpenPositionsDic and netTradeDic and around the recalculation loops
    ''' over them. The alert, cash-request, credit-loan, order and history dictionaries are changed
    ''' without it.
    ''' </summary>
    Private ReadOnly dicLock As New Object

    ''' <summary>
    ''' Every dictionary and binding source is created up front so the Add and Delete methods can
    ''' call ContainsKey, Add and Remove without null checks. FinancialStandings is created here
    ''' because AddOpenPosition and CalculateUsedMargin write Balance and UsedMargin into it.
    ''' </summary>
    Public Sub New()
        OpenPositionsDic = New Dictionary(Of String, OpenPosition)
        netTradeDic = New Dictionary(Of String, NetTradeRecord)
        OrdersDic = New Dictionary(Of String, Order)
        HistoryDic = New Dictionary(Of String, History)
        PriceAlertsDic = New Dictionary(Of Long, Alert)
        CashRequestsDic = New Dictionary(Of Long, CashRequest)
        CreditLoansDic = New Dictionary(Of Long, CreditLoan)
        OpenPositionBindingSource = New SafeBindingSource
        netTradeBindingSource = New SafeBindingSource
        HistoryBindingSource = New SafeBindingSource
        OrderBindingSource = New SafeBindingSource
        PriceAlertsBindingSource = New SafeBindingSource
        CashRequestsBindingSource = New SafeBindingSource
        CreditLoansBindingSource = New SafeBindingSource
        Me.FinancialStandings = New FinancialStandings
    End Sub

    ''' <summary>
    ''' The key has the form currencyId_NetType. An unknown key does nothing. After the removal, the
    ''' counter text is refreshed.
    ''' </summary>
    Private Sub DeleteNetTradeRecord(currencyIDNetType As String)
        If finalizingSystem Then Exit Sub
        If netTradeDic.ContainsKey(currencyIDNetType) Then
            ' The record leaves the grid's binding source while it is still intact, before Dispose
            ' runs on it. Only the dispose and dictionary removal happen inside the lock.
            netTradeBindingSource.Remove(netTradeDic(currencyIDNetType))
            SyncLock dicLock
                netTradeDic(currencyIDNetType).Dispose()
                netTradeDic.Remove(currencyIDNetType)
            End SyncLock
            ' An empty dictionary unbinds the grid. The next AddNetTradeRecord then appends to an
            ' unbound source.
            If netTradeDic.Count = 0 Then
                netTradeBindingSource.DataSource = Nothing
            End If
            SetNetTradeText()
        End If
    End Sub
    ''' <summary>
    ''' The key is built in the same currencyId_NetType form that AddUpdateNetTradeRecord looks up.
    ''' A record whose key already exists is ignored silently.
    ''' </summary>
    Private Sub AddNetTradeRecord(netRecord As NetTradeRecord)
        If finalizingSystem Then Exit Sub
        If Not netTradeDic.ContainsKey(netRecord.NetCurrencyId & "_" & netRecord.NetType) Then
            SyncLock dicLock
                netTradeDic.Add(netRecord.NetCurrencyId & "_" & netRecord.NetType, netRecord)
            End SyncLock
            netTradeBindingSource.Add(netRecord)
            SetNetTradeText()
        End If
    End Sub

    ''' <summary>
    ''' Folds one transaction into the netted record for a currency and direction. For an existing
    ''' record, a _Delete is applied by negating amount and commission so that the same
    ''' weighted-average formula subtracts; any other action adds. When no record exists, only _New
    ''' creates one, and other actions for an unknown key change nothing. Used margin is recomputed
    ''' on every call, even when nothing changed.
    ''' </summary>
    Public Sub AddUpdateNetTradeRecord(TrxType As TrxLogAction_Enum, currencyID As Long, NetPosType As NewPosition_Enum, amount As Decimal, price As Decimal, commission As Decimal, userCurrencyBidPrice As Decimal, refPrice As Decimal)
        If finalizingSystem Then Exit Sub
        If netTradeDic.ContainsKey(currencyID & "_" & NetPosType) Then
            Dim netRecord As NetTradeRecord = netTradeDic(currencyID & "_" & NetPosType)
            If TrxType = TrxLogAction_Enum._Delete Then
                amount = -amount
                commission = -commission
            End If
            Dim newNetAvgPrice As Decimal
            Dim newNetAvgRefScriptPrice As Decimal
            ' If the transaction brings the net amount to exactly zero, the averages are set to 0
            ' instead of dividing by zero, and the record is then deleted below.
            If (netRecord.NetAmount + amount) = 0 Then
                newNetAvgPrice = 0
                newNetAvgRefScriptPrice = 0
            Else
                ' Weighted by amount. For example, 2 lots at 1.10 plus 1 lot at 1.40 gives (2.20 +
                ' 1.40) / 3 = 1.20, and deleting that lot again gives (3 × 1.20 − 1.40) / 2 =
                ' 1.10.
                newNetAvgPrice = (netRecord.NetAmount * netRecord.NetAvgPrice + amount * price) / (netRecord.NetAmount + amount)
                newNetAvgRefScriptPrice = (netRecord.NetAmount * netRecord.NetAvgRefScriptPrice + amount * refPrice) / (netRecord.NetAmount + amount)
                ' The bid average is weighted the same way, so a delete backs out exactly what the
                ' matching add put in.
                If userCurrencyBidPrice <> 0 Then netRecord.UserCurrencyBidAvgPrice = (netRecord.NetAmount * netRecord.UserCurrencyBidAvgPrice + amount * userCurrencyBidPrice) / (netRecord.NetAmount + amount)
            End If
            ' The averages are written before NetAmount changes, because the formulas above need
            ' the old amount.
            netRecord.NetAvgPrice = newNetAvgPrice
            netRecord.NetAvgRefScriptPrice = newNetAvgRefScriptPrice
            netRecord.NetAmount += amount
            netRecord.NetOpenCommission += commission
            ' Using <= 0 also removes a record that a delete pushes below zero.
            If netRecord.NetAmount <= 0 Then
                DeleteNetTradeRecord(currencyID & "_" & NetPosType)
            End If
        ElseIf TrxType = TrxLogAction_Enum._New Then
            Dim netRecord As New NetTradeRecord
            netRecord.NetCurrencyId = currencyID
            netRecord.NetAmount = amount
            netRecord.NetAvgPrice = price
            netRecord.NetAvgRefScriptPrice = refPrice
            netRecord.NetOpenCommission = commission
            netRecord.NetType = NetPosType
            ' The bid-price tracking fields (Count, the sum and the average) are set only when a
            ' bid price is supplied. Otherwise they keep the defaults of a new NetTradeRecord.
            If userCurrencyBidPrice <> 0 Then
                netRecord.Count = 1
                netRecord.UserCurrencyBidPriceSum = userCurrencyBidPrice
                netRecord.UserCurrencyBidAvgPrice = userCurrencyBidPrice
            End If
            AddNetTradeRecord(netRecord)
        End If
        CalculateUsedMargin()
    End Sub

    ''' <summary>
    ''' Also skipped while CallingOpenPosition is set. Builds an OpenPosition from the market
    ''' reference, charges its open commission against the balance, shows it in the trade grid and
    ''' refreshes the market trading instances. A ticket id that is already present is ignored, so
    ''' the commission is charged at most once per ticket.
    ''' </summary>
    Public Sub AddOpenPosition(positionRef As NewMarketRef)
        If finalizingSystem Or CallingOpenPosition Then Exit Sub
        If Not OpenPositionsDic.ContainsKey(positionRef.TicketId) Then
            ' A reference currency price of 0 is stored as 1. IIf evaluates both branches and
            ' returns Object, which is then converted for PosRefCurrencyPrice.
            Dim positionClass As New OpenPosition With {.PosId = positionRef.TicketId, .PosCurrencyId = positionRef.PosCurrencyId, .PosDate = positionRef.PosDate, .PosAmount = positionRef.PosAmount, .PosPrice = positionRef.PosPrice, .PosType = positionRef.PosType, .PosComment = positionRef.PosComment, .PosOpenCommission = positionRef.OpenCommission, .PosRefCurrencyPrice = IIf(positionRef.refCurrencyPrice = 0, 1, positionRef.refCurrencyPrice), .UserCurrencyBidPrice = positionRef.UserCurrencyBidPrice}
            SyncLock dicLock
                OpenPositionsDic.Add(positionClass.PosId, positionClass)
            End SyncLock
            ' The commission is deducted from vSelectedUser's FinancialStandings, not necessarily
            ' this instance's. For example, a balance of 1000 with a commission of 2.5 becomes
            ' 997.5.
            vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - positionClass.PosOpenCommission
            ' The first position rebuilds the grid through BindTradeGridView, because
            ' DeleteOpenPosition clears the DataSource when the last position goes. Later
            ' positions are appended to the existing source.
            If OpenPositionsDic.Count = 1 Then
                BindTradeGridView()
            Else
                OpenPositionBindingSource.Add(positionClass)
                SetTradeText()
            End If
            ConfigureMarketTradingInstances()
            ' Only raises a flag; FrmTrade performs the refresh of visible positions itself.
            FrmTrade.DoRefreshVisiblePositions = True
        End If
    End Sub
    ''' <summary>
    ''' Removes the position from the grid before disposing it, refreshes the counter text and the
    ''' trading instances, and closes frmManualNewPosition if it is open on this same position.
    ''' Netted trade records and the balance are not changed here.
    ''' </summary>
    Public Sub DeleteOpenPosition(positionId As String)
        If finalizingSystem Then Exit Sub
        If OpenPositionsDic.ContainsKey(positionId) Then
            OpenPositionBindingSource.Remove(OpenPositionsDic(positionId))
            SyncLock dicLock
                OpenPositionsDic(positionId).Dispose()
                OpenPositionsDic.Remove(positionId)
            End SyncLock
            SetTradeText()
            If OpenPositionsDic.Count = 0 Then
                OpenPositionBindingSource.DataSource = Nothing
            End If
            ConfigureMarketTradingInstances()
            If frmManualNewPosition.UpdatedPositionId = positionId And frmManualNewPosition.Visible = True Then frmManualNewPosition.Close()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as AddOpenPosition: the first alert binds the grid and later ones
    ''' are appended. A duplicate ID is ignored, and any exception is logged under this method's
    ''' name instead of being raised.
    ''' </summary>
    Public Sub AddPriceAlert(alertRef As Alert)
        Try
            If finalizingSystem Then Exit Sub
            If Not PriceAlertsDic.ContainsKey(alertRef.ID) Then
                PriceAlertsDic.Add(alertRef.ID, alertRef)
                If PriceAlertsDic.Count = 1 Then
                    BindPriceAlertsGridView()
                Else
                    PriceAlertsBindingSource.Add(alertRef)
                    SetAlertsText()
                End If
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same first-item bind and later-item append pattern as AddPriceAlert, keyed by RequestId,
    ''' with exceptions logged rather than raised.
    ''' </summary>
    Public Sub AddCashRequest(cashRef As CashRequest)
        Try
            If finalizingSystem Then Exit Sub
            If Not CashRequestsDic.ContainsKey(cashRef.RequestId) Then
                CashRequestsDic.Add(cashRef.RequestId, cashRef)
                If CashRequestsDic.Count = 1 Then
                    BindCashRequestsGridView()
                Else
                    CashRequestsBindingSource.Add(cashRef)
                    SetCashRequestsText()
                End If
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as AddCashRequest, applied to the credit-loan dictionary and grid.
    ''' </summary>
    Public Sub AddCreditLoan(loanRef As CreditLoan)
        Try
            If finalizingSystem Then Exit Sub
            If Not CreditLoansDic.ContainsKey(loanRef.RequestId) Then
                CreditLoansDic.Add(loanRef.RequestId, loanRef)
                If CreditLoansDic.Count = 1 Then
                    BindCreditLoansGridView()
                Else
                    CreditLoansBindingSource.Add(loanRef)
                    SetCreditLoansText()
                End If
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinds the alert from the grid, disposes it, and clears the DataSource when no alerts
    ''' remain. FrmPriceAlert is closed only when it is visible and editing this alert ID.
    ''' </summary>
    Public Sub DeletePriceAlert(alertId As Long)
        Try
            If finalizingSystem Then Exit Sub
            If PriceAlertsDic.ContainsKey(alertId) Then
                PriceAlertsBindingSource.Remove(PriceAlertsDic(alertId))
                PriceAlertsDic(alertId).Dispose()
                PriceAlertsDic.Remove(alertId)
                SetAlertsText()
                If PriceAlertsDic.Count = 0 Then
                    PriceAlertsBindingSource.DataSource = Nothing
                End If
                If FrmPriceAlert.UpdatedAlertId = alertId And FrmPriceAlert.Visible = True Then FrmPriceAlert.Close()
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors DeletePriceAlert for cash requests, closing frmCreateUpdateCashRequest when it is
    ''' visible and editing the removed id.
    ''' </summary>
    Public Sub DeleteCashRequest(Id As Long)
        Try
            If finalizingSystem Then Exit Sub
            If CashRequestsDic.ContainsKey(Id) Then
                CashRequestsBindingSource.Remove(CashRequestsDic(Id))
                CashRequestsDic(Id).Dispose()
                CashRequestsDic.Remove(Id)
                SetCashRequestsText()
                If CashRequestsDic.Count = 0 Then
                    CashRequestsBindingSource.DataSource = Nothing
                End If
                If frmCreateUpdateCashRequest.UpdatedId = Id And frmCreateUpdateCashRequest.Visible = True Then frmCreateUpdateCashRequest.Close()
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors DeletePriceAlert for credit loans, closing frmCreateUpdateCreditLoan when it is
    ''' visible and editing the removed id.
    ''' </summary>
    Public Sub DeleteCreditLoan(Id As Long)
        Try
            If finalizingSystem Then Exit Sub
            If CreditLoansDic.ContainsKey(Id) Then
                CreditLoansBindingSource.Remove(CreditLoansDic(Id))
                CreditLoansDic(Id).Dispose()
                CreditLoansDic.Remove(Id)
                SetCreditLoansText()
                If CreditLoansDic.Count = 0 Then
                    CreditLoansBindingSource.DataSource = Nothing
                End If
                If frmCreateUpdateCreditLoan.UpdatedId = Id And frmCreateUpdateCreditLoan.Visible = True Then frmCreateUpdateCreditLoan.Close()
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Marks a triggered alert as disabled, stamps its hit date and pops up a notification. The
    ''' alert stays in the dictionary and the grid, and an unknown id is ignored.
    ''' </summary>
    Public Sub HitPriceAlert(ref As PriceAlertForm)
        Try
            If finalizingSystem Then Exit Sub
            If PriceAlertsDic.ContainsKey(ref.Id) Then
                PriceAlertsDic(ref.Id).Enable = False
                PriceAlertsDic(ref.Id).HitDate = ref.HitDate
                ' The message reads as the Alert label, then #id, the alert's script in brackets,
                ' and the "executed successfully" text, shown with the success icon and popup
                ' sound.
                frmMDI.ShowAlert(My.Resources.GeneralStrings.PriceAlertHit, String.Format("{0} #{1} [{2}] {3}", My.Resources.GeneralStrings.Alert, ref.Id, PriceAlertsDic(ref.Id).Script, My.Resources.GeneralStrings.ExecutedSuccessfully), My.Resources.AlertSuccess, Sounds_Enum.Popup)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A duplicate OrderId is ignored. After the grid update, the one-click trading instances are
    ''' refreshed: an SLTP order refreshes against its opened ticket once for each non-zero SL and
    ''' TP level, and an entry order refreshes by its price and currency.
    ''' </summary>
    Public Sub AddOrder(order As Order)
        If finalizingSystem Then Exit Sub
        If Not OrdersDic.ContainsKey(order.OrderId) Then
            OrdersDic.Add(order.OrderId, order)
            If OrdersDic.Count = 1 Then
                BindOrdersGridView()
            Else
                OrderBindingSource.Add(order)
                SetOrdersText()
            End If
            frmOrders.DoRefreshVisibleOrders = True
            If order.OrderType = OrderType_Enum.SLTP Then
                ' Val parses the SL text, and text that is blank or does not start with a number
                ' yields 0, so that level is skipped.
                If Val(order.OrderSl) <> 0 Then
                    UpdateSLTPOneClickMarketTradingInstances(Val(order.OrderSl), order.OpenTicketId)
                End If
                If Val(order.OrderTp) <> 0 Then
                    UpdateSLTPOneClickMarketTradingInstances(Val(order.OrderTp), order.OpenTicketId)
                End If
            ElseIf IsEntryOrder(order.OrderType) Then
                UpdateOneClickMarketTradingInstances(order.OrderPrice, order.OrderCurrencyId)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverses AddOrder. The type, currency, ticket, price and SL/TP levels are copied into locals
    ''' first, because the order is disposed and removed from the dictionary before the one-click
    ''' trading instances are refreshed with those values.
    ''' </summary>
    Public Sub DeleteOrder(orderId As String)
        If finalizingSystem Then Exit Sub
        If OrdersDic.ContainsKey(orderId) Then
            Dim orderType = OrdersDic(orderId).OrderType
            Dim orderCurrencyId = OrdersDic(orderId).OrderCurrencyId
            Dim orderOpenTicketID = OrdersDic(orderId).OpenTicketId
            Dim orderPrice As Decimal = OrdersDic(orderId).OrderPrice
            Dim orderSL As Decimal = Val(OrdersDic(orderId).OrderSl)
            Dim orderTP As Decimal = Val(OrdersDic(orderId).OrderTp)
            OrderBindingSource.Remove(OrdersDic(orderId))
            ' Runs while the order object is still intact, before Dispose is called on it.
            SetOpenPositionSLTP(OrdersDic(orderId), True, True)
            OrdersDic(orderId).Dispose()
            OrdersDic.Remove(orderId)
            SetOrdersText()
            ' An empty dictionary unbinds the grid, so the next AddOrder rebuilds it through
            ' BindOrdersGridView.
            If OrdersDic.Count = 0 Then
                OrderBindingSource.DataSource = Nothing
            End If
            If orderType = OrderType_Enum.SLTP Then
                If orderSL <> 0 Then
                    UpdateSLTPOneClickMarketTradingInstances(orderSL, orderOpenTicketID)
                End If
                If orderTP <> 0 Then
                    UpdateSLTPOneClickMarketTradingInstances(orderTP, orderOpenTicketID)
                End If
            ElseIf IsEntryOrder(orderType) Then
                UpdateOneClickMarketTradingInstances(orderPrice, orderCurrencyId)
            End If
        End If
    End Sub
    ''' <summary>
    ''' string key is history ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddHistory(history As History)
        ' Entries whose date falls outside lastHistoryRequestedFromDate to
        ' lastHistoryRequestedToDate (both ends inclusive) are dropped without being stored.
        If finalizingSystem Then Exit Sub
        If history.FormattedDateTime < lastHistoryRequestedFromDate Or history.FormattedDateTime > lastHistoryRequestedToDate Then Exit Sub
        ' GetHistoryKey combines id and type, so entries of different history types that share an
        ' id are stored separately.
        If Not HistoryDic.ContainsKey(GetHistoryKey(history.id, history.HistoryType)) Then
            HistoryDic.Add(GetHistoryKey(history.id, history.HistoryType), history)
            If HistoryDic.Count = 1 Then
                BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
            Else
                ' After the first entry, the entry is stored in HistoryDic but shown only when
                ' HandleHistoryShouldAddOrRemove leaves addedToBindingSource True. Entries
                ' filtered out stay in the dictionary without appearing in the grid.
                Dim addedToBindingSource As Boolean = False
                HandleHistoryShouldAddOrRemove(history, addedToBindingSource)
                If addedToBindingSource = True Then
                    ' The binding source can be empty while HistoryDic is not, when every earlier
                    ' entry was filtered out. In that case the grid is rebuilt rather than
                    ' appended to.
                    If HistoryBindingSource.Count = 0 Then
                        BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
                    Else
                        HistoryBindingSource.Add(history)
                    End If
                    SetHistoryText()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The entry is taken out of the grid only if it is currently bound. For Money entries that
    ''' also appear in HistoryTotals, DeleteHistoryTotal receives the entry before it is removed
    ''' from HistoryDic, since it needs the object. The DataSource is cleared when either the grid
    ''' or the dictionary becomes empty.
    ''' </summary>
    Public Sub DeleteHistory(historyId As Long, historyType As History_Enum)
        If finalizingSystem Then Exit Sub
        If HistoryDic.ContainsKey(GetHistoryKey(historyId, historyType)) Then
            If HistoryBindingSource.Contains(HistoryDic(GetHistoryKey(historyId, historyType))) Then
                HistoryBindingSource.Remove(HistoryDic(GetHistoryKey(historyId, historyType)))
                If HistoryBindingSource.Count = 0 Then
                    HistoryBindingSource.DataSource = Nothing
                End If
                SetHistoryText()
            End If
            If historyType = History_Enum.Money AndAlso Not HistoryTotals Is Nothing AndAlso HistoryTotals.TransactionsDic.ContainsKey(historyId) Then
                DeleteHistoryTotal(HistoryDic(GetHistoryKey(historyId, historyType)))
            End If
            HistoryDic.Remove(GetHistoryKey(historyId, historyType))
            If HistoryDic.Count = 0 Then
                HistoryBindingSource.DataSource = Nothing
            End If
        End If
    End Sub

    Public Property HistoryBindingSource As SafeBindingSource
        Get
            Return _HistoryBindingSource
        End Get
        Set(value As SafeBindingSource)
            _HistoryBindingSource = value
        End Set
    End Property
    Private _HistoryBindingSource As SafeBindingSource
    Public Property OrderBindingSource As SafeBindingSource
        Get
            Return _OrderBindingSource
        End Get
        Set(value As SafeBindingSource)
            _OrderBindingSource = value
        End Set
    End Property
    Private _OrderBindingSource As SafeBindingSource

    Public Property AccountId As Long
        Get
            Return _AccountId
        End Get
        Set(value As Long)
            _AccountId = value
        End Set
    End Property
    Dim _AccountId As Long
    Public Property UserCurrencyId As Long
        Get
            Return _UserCurrencyId
        End Get
        Set(value As Long)
            _UserCurrencyId = value
        End Set
    End Property
    Dim _UserCurrencyId As Long
    ''' <summary>
    ''' Setting the sign also copies it into SelectedUserScriptSign.
    ''' </summary>
    Public Property ScriptSign() As String
        Get
            Return _ScriptSign
        End Get
        Set(ByVal Value As String)
            _ScriptSign = Value
            SelectedUserScriptSign = Value
        End Set
    End Property
    Private _ScriptSign As String

    ''' <summary>
    ''' Clears the currency references on every open position and on the netted record that matches
    ''' each position's currency and type, running in parallel across positions. The dictionaries
    ''' and the position binding source are then replaced with new instances, so anything still
    ''' holding the old ones keeps their contents.
    ''' </summary>
    Public Sub DisposeOpenPositions()
        Parallel.ForEach(OpenPositionsDic.Values, Sub(openpos As OpenPosition)
                                                       openpos.refCurrency = Nothing
                                                       openpos.currency = Nothing
                                                       ' Uses the same currencyId_type key that
                                                       ' AddUpdateNetTradeRecord writes.
                                                       If netTradeDic.ContainsKey(openpos.PosCurrencyId & "_" & openpos.PosType) Then
                                                           If Not netTradeDic(openpos.PosCurrencyId & "_" & openpos.PosType).currency Is Nothing Then
                                                               netTradeDic(openpos.PosCurrencyId & "_" & openpos.PosType).currency = Nothing
                                                           End If
                                                       End If
                                                   End Sub)
        OpenPositionsDic = New Dictionary(Of String, OpenPosition)
        OpenPositionBindingSource = New SafeBindingSource
        netTradeDic = New Dictionary(Of String, NetTradeRecord)
    End Sub
    ''' <summary>
    ''' Only clears each order's currency reference. The orders themselves stay in OrdersDic.
    ''' </summary>
    Public Sub DisposeOrders()
        Parallel.ForEach(OrdersDic.Values, Sub(order As Order)
                                               order.currency = Nothing
                                           End Sub)
    End Sub
    ''' <summary>
    ''' Releases position references first, then order references.
    ''' </summary>
    Public Sub Dispose()
        DisposeOpenPositions()
        DisposeOrders()
    End Sub
    'permanent
    Public Property TradingType As TradingType_Enum = TradingType_Enum.Margin_Trading
    ''' <summary>
    ''' Created in the constructor. AddOpenPosition changes Balance, and CalculateUsedMargin and
    ''' RecalculateReqMargin write UsedMargin.
    ''' </summary>
    Public FinancialStandings As FinancialStandings

    ''' <summary>
    ''' Under dicLock, recomputes PnL and value only for the positions and net records in the given
    ''' currency, and leaves every other currency untouched.
    ''' </summary>
    Public Sub RecalculatePnLAndValueForSpecificCurrency(currencyId As Long)
        If finalizingSystem Then Exit Sub
        'dont need to check for vselected user since it is called from calculation thread and always should be recalculated (even when no open positions for selected user) 
        SyncLock dicLock
            For Each openPos In OpenPositionsDic.Values
                If openPos.PosCurrencyId = currencyId Then
                    openPos.PosPnL = openPos.CalculatePosPnL()
                    openPos.PosValue = openPos.CalculatePosValue()
                End If
            Next
            For Each netTrade In netTradeDic.Values
                If netTrade.NetCurrencyId = currencyId Then
                    netTrade.NetPnL = netTrade.CalculateNetPnL()
                    netTrade.NetValue = netTrade.CalculateNetValue()
                End If
            Next
        End SyncLock
    End Sub
    ''' <summary>
    ''' With ForceReset, every position's and netted record's required margin and UsedMargin are
    ''' zeroed first. All of them are then recomputed and UsedMargin is rebuilt, all inside dicLock.
    ''' CalculateUsedMargin is called from inside the lock here but from outside it in
    ''' AddUpdateNetTradeRecord.
    ''' </summary>
    Public Sub RecalculateReqMargin(ForceReset As Boolean)
        SyncLock dicLock
            If ForceReset Then
                For Each openPos In OpenPositionsDic.Values
                    openPos.PosRequiredMargin = 0
                Next
                For Each netTrade In netTradeDic.Values
                    netTrade.NetRequiredMargin = 0
                Next
                FinancialStandings.UsedMargin = 0
            End If
            For Each openPos In OpenPositionsDic.Values
                openPos.PosRequiredMargin = openPos.CalculatePosRequiredMargin()
            Next
            For Each netTrade In netTradeDic.Values
                netTrade.NetRequiredMargin = netTrade.CalculateNetRequiredMargin()
            Next
            CalculateUsedMargin()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Groups the netted records by currency into one buy side and one sell side. Each dictionary
    ''' key holds one record per currency and type, so the sides are assigned rather than summed,
    ''' and any type other than Buy fills the sell side. Each currency's margin is rounded to 2
    ''' decimals, and the sum replaces UsedMargin.
    ''' </summary>
    Public Sub CalculateUsedMargin()
        Dim netTotals As New Dictionary(Of Long, OpenPositionsNettingTotals)
        Dim netTotal As OpenPositionsNettingTotals
        For Each netTrade In netTradeDic.Values
            If netTotals.ContainsKey(netTrade.NetCurrencyId) Then
                netTotal = netTotals(netTrade.NetCurrencyId)
            Else
                netTotal = New OpenPositionsNettingTotals
                netTotals.Add(netTrade.NetCurrencyId, netTotal)
                ' A currency missing from symbolsDic leaves netCurrency as Nothing and is skipped
                ' below, so it adds no margin. The same happens to a currency with no entry in
                ' CurrencyPolicy.
                If symbolsDic.ContainsKey(netTrade.NetCurrencyId) Then
                    netTotal.netCurrency = symbolsDic(netTrade.NetCurrencyId)
                End If
            End If
            If netTrade.NetType = NewPosition_Enum.Buy Then
                netTotal.BuyAmounts = CType(netTrade.NetAmount, Double)
                netTotal.BuyAvgPrices = CType(netTrade.NetAvgPrice, Double)
                netTotal.BuyAvgRefScriptPrices = CType(netTrade.NetAvgRefScriptPrice, Double)
            Else
                netTotal.SellAmounts = CType(netTrade.NetAmount, Double)
                netTotal.SellAvgPrices = CType(netTrade.NetAvgPrice, Double)
                netTotal.SellAvgRefScriptPrices = CType(netTrade.NetAvgRefScriptPrice, Double)
            End If
        Next
        Dim requiredMargin As Double = 0
        For Each netTotalItem In netTotals.Values
            If Not netTotalItem.netCurrency Is Nothing Then
                If CurrencyPolicy.CurrenciesPropsDic.ContainsKey(netTotalItem.netCurrency.CurrencyId) Then
                    Dim baseMargin As Double = CType(CurrencyPolicy.CurrenciesPropsDic(netTotalItem.netCurrency.CurrencyId).RequiredMargin, Double)
                    ' With a fixed margin, each lot costs baseMargin. For buy 3, sell 1 and a
                    ' margin of 100, Dont_Compute charges |3 − 1| × 100 = 200, One_of_Two charges
                    ' the larger side at 3 × 100 = 300, and Compute_Each charges (3 + 1) × 100 =
                    ' 400.
                    If CurrencyPolicy.CurrenciesPropsDic(netTotalItem.netCurrency.CurrencyId).RequiredMarginType = RequiredMarginType_Enum.Fixed Then
                        If GenericPolicy.HedgeCalculationType = HedgeCalculationType_Enum.Dont_Compute_Hedge_Positions Then
                            requiredMargin = requiredMargin + CType(MathRound(CType(Math.Abs(netTotalItem.BuyAmounts - netTotalItem.SellAmounts) * baseMargin, Decimal), 2, False), Double)
                        ElseIf GenericPolicy.HedgeCalculationType = HedgeCalculationType_Enum.Compute_One_of_Two_Hedge_Positions Then
                            If netTotalItem.BuyAmounts > netTotalItem.SellAmounts Then
                                requiredMargin = requiredMargin + CType(MathRound(CType(netTotalItem.BuyAmounts * baseMargin, Decimal), 2, False), Double)
                            Else
                                requiredMargin = requiredMargin + CType(MathRound(CType(netTotalItem.SellAmounts * baseMargin, Decimal), 2, False), Double)
                            End If
                        Else
                            'Compute_Each_Hedge_Positions 
                            requiredMargin = requiredMargin + CType(MathRound(CType((netTotalItem.BuyAmounts + netTotalItem.SellAmounts) * baseMargin, Decimal), 2, False), Double)
                        End If
                    Else 'percentage
                        ' A percentage margin values a side as amount × average price ×
                        ' ContractSize × baseMargin/100 × the reference-price factor. For example,
                        ' 1 lot at 1.20 with a ContractSize of 100000 and 1% gives 1200 before
                        ' that factor is applied.
                        Dim reqMarginUsd As Decimal = 0
                        ' In this mode, only the excess of the larger side is charged, priced at
                        ' that side's average. Equal buy and sell amounts leave the margin at 0.
                        If GenericPolicy.HedgeCalculationType = HedgeCalculationType_Enum.Dont_Compute_Hedge_Positions Then
                            If netTotalItem.BuyAmounts > netTotalItem.SellAmounts Then
                                reqMarginUsd = MathRound(CType((netTotalItem.BuyAmounts - netTotalItem.SellAmounts) * netTotalItem.BuyAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.BuyAvgRefScriptPrices), Decimal), 2, False)
                            ElseIf netTotalItem.SellAmounts > netTotalItem.BuyAmounts Then
                                reqMarginUsd = MathRound(CType((netTotalItem.SellAmounts - netTotalItem.BuyAmounts) * netTotalItem.SellAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.SellAvgRefScriptPrices), Decimal), 2, False)
                            End If
                        ElseIf GenericPolicy.HedgeCalculationType = HedgeCalculationType_Enum.Compute_One_of_Two_Hedge_Positions Then
                            ' Compares the full margin of each side and charges the larger one;
                            ' when the two are equal, the sell side is used.
                            Dim buyMarget As Double = netTotalItem.BuyAmounts * netTotalItem.BuyAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.BuyAvgRefScriptPrices)
                            Dim sellMargin As Double = netTotalItem.SellAmounts * netTotalItem.SellAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.SellAvgRefScriptPrices)
                            If buyMarget > sellMargin Then
                                reqMarginUsd = MathRound(CType(buyMarget, Decimal), 2, False)
                            Else
                                reqMarginUsd = MathRound(CType(sellMargin, Decimal), 2, False)
                            End If
                        Else
                            'Compute_Each_Hedge_Positions 
                            reqMarginUsd = MathRound(CType((netTotalItem.BuyAmounts * netTotalItem.BuyAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.BuyAvgRefScriptPrices)) + (netTotalItem.SellAmounts * netTotalItem.SellAvgPrices * netTotalItem.netCurrency.ContractSize * (baseMargin / 100) * netTotalItem.netCurrency.IsRefDirectCalculationPrice(netTotalItem.SellAvgRefScriptPrices)), Decimal), 2, False)
                        End If
                        requiredMargin = requiredMargin + CType(reqMarginUsd, Double)
                    End If
                End If
            End If
        Next
        ' Replaces the previous UsedMargin instead of adding to it.
        FinancialStandings.UsedMargin = CType(requiredMargin, Decimal)
    End Sub

    ''' <summary>
    ''' Acts only when a different object is assigned. The policy is also copied into spreadsPolicy,
    ''' and a non-null policy triggers a margin recalculation without reset on vSelectedUser.
    ''' Assigning Nothing stores it but recalculates nothing.
    ''' </summary>
    Public Property CurrencyPolicy As ClientCurrenciesPolicy
        Get
            Return _currencyPolicy
        End Get
        Set(value As ClientCurrenciesPolicy)
            If Not _currencyPolicy Is value Then
                _currencyPolicy = value
                spreadsPolicy = value
                If Not _currencyPolicy Is Nothing Then
                    vSelectedUser.RecalculateReqMargin(False)
                End If
            End If
        End Set
    End Property
    Private _currencyPolicy As ClientCurrenciesPolicy
    Public PnlCalculating As Boolean = False
    Public Property GenericPolicy As ClientGenericPolicy
        Get
            Return _genericPolicy
        End Get
        Set(value As ClientGenericPolicy)
            ' A different, non-null generic policy triggers RecalculateReqMargin on vSelectedUser
            ' with ForceReset True, so all required margins and UsedMargin are zeroed before they
            ' are recomputed under the new hedge calculation type.
            If Not _genericPolicy Is value Then
                _genericPolicy = value
                If Not _genericPolicy Is Nothing Then
                    vSelectedUser.RecalculateReqMargin(True)
                End If
            End If
        End Set
    End Property
    Private _genericPolicy As ClientGenericPolicy
End Class
