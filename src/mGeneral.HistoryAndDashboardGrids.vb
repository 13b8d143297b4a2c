' Rebinds the application's Telerik grids (trade history, opened and closed summaries, live
' transactions, margin calls, pending cash requests, credit loans, chatting and robo orders) to
' module-level dictionaries through their BindingSources. Each Bind routine returns at once while
' finalizingSystem is set. Otherwise it clears its source when the dictionary is empty, or sets
' AllowNew and assigns the values, some sorted into a list. It then swaps the grid's DataSource
' inside BeginUpdate/EndUpdate and calls its matching Set...Text routine. History binding also
' resets and reshapes columns per mode and filters rows, and the opened summary gets a totals row
' pinned by PinTotalsRow.
Imports Telerik.WinControls.UI
Imports log4net
Imports NDde.Client
Imports Telerik.WinControls
Imports StackExchange.Redis
Imports System.Reflection
Imports Telerik.WinControls.Data

Partial Module mGeneral


#Region "variables from database"

#End Region



    'utils

    Public Sub BindHistoryGridView(ByVal mode As General.HistoryMode_Enum, ByVal isInitialization As Boolean)

        ' A bind started while the system is finalizing is dropped before it touches any form,
        ' setting or binding source.
        If finalizingSystem Then
            Exit Sub
        End If

        ' The current grid layout is saved before columns are rebound, and LoadLayout reapplies it
        ' after the new data source is set. On initialization this save is skipped.
        If isInitialization = False Then
            frmHistory.SaveLayout()
        End If

        ' The chosen mode is stored in systemSettings before anything else depends on it.
        systemSettings.SelectedHistoryMode = mode

        ' Exactly one mode menu item ends up checked, the one equal to mode; the others are
        ' cleared.
        frmHistory.RadMenuItemClassicMode.IsChecked = mode = General.HistoryMode_Enum.Classic
        frmHistory.RadMenuItemSimpleMode.IsChecked = mode = General.HistoryMode_Enum.Simple
        frmHistory.RadMenuItemPositionsMode.IsChecked = mode = General.HistoryMode_Enum.Positions
        frmHistory.RadMenuItemDealsMode.IsChecked = mode = General.HistoryMode_Enum.Deals
        frmHistory.RadMenuItemOrdersMode.IsChecked = mode = General.HistoryMode_Enum.Orders
        frmHistory.RadMenuItemOrdersAndDealsMode.IsChecked = mode = General.HistoryMode_Enum.OrdersAndDeals
        ' The type filter menu only applies to Classic and Simple, the two modes whose row
        ' selection reads the type check items; all other modes hide it.
        frmHistory.RadMenuItemFilter.Visibility = CInt(IIf(mode = General.HistoryMode_Enum.Classic Or mode = General.HistoryMode_Enum.Simple, Telerik.WinControls.ElementVisibility.Visible, Telerik.WinControls.ElementVisibility.Collapsed))
        ' Totals are hidden for Orders and OrdersAndDeals and always during initialization. VB And
        ' on Booleans evaluates every operand, which is harmless here.
        frmHistory.RadStatusStripTotals.Visible = mode <> General.HistoryMode_Enum.Orders And mode <> General.HistoryMode_Enum.OrdersAndDeals And isInitialization = False

        frmHistory.SetHistoryTotals()

        ' Every call first resets the column FieldNames, visibility and headers to one baseline,
        ' and the mode branches below only override it. Settings persist on the grid columns
        ' between calls, so without this reset a switch from Positions back to Classic would keep
        ' the PositionModeClosePrice binding.
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.CloseProfit).FieldName = "CloseProfitString"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Commission).FieldName = "CommissionString"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.ClosePrice).FieldName = "ClosePriceString"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPrice).FieldName = "OpenPriceString"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).FieldName = "OpenFormattedDateTime"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.DateTime).FieldName = "FormattedDateTime"
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).FieldName = "ShownAmount"

        ' HistoryType and Direction start hidden and out of the column chooser; only Classic and
        ' Deals turn them back on.
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.HistoryType).IsVisible = False
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.HistoryType).VisibleInColumnChooser = False
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Direction).IsVisible = False
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Direction).VisibleInColumnChooser = False
        ' These two columns start hidden but stay in the column chooser, so the user can still add
        ' them.
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.RefCurrencyPrice).IsVisible = False
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.RefCurrencyPrice).VisibleInColumnChooser = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.UserCurrencyBidPrice).IsVisible = False
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.UserCurrencyBidPrice).VisibleInColumnChooser = True

        ' Open-position columns start visible; Simple hides all five and Positions hides
        ' OpenCommission and OpenPositionId.
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).IsVisible = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).IsVisible = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).IsVisible = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).IsVisible = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).IsVisible = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).VisibleInColumnChooser = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).VisibleInColumnChooser = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).VisibleInColumnChooser = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).VisibleInColumnChooser = True
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).VisibleInColumnChooser = True

        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Type).FieldName = "ShownType"

        'default
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPrice).HeaderText = My.Resources.GeneralStrings.OpenPrice
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.ClosePrice).HeaderText = My.Resources.GeneralStrings.ClosePrice
        frmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount

        ' Only one branch runs, chosen by mode; OrdersAndDeals has none and keeps the baseline
        ' columns unchanged.
        If mode = General.HistoryMode_Enum.Classic Then
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.HistoryType).IsVisible = True
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.HistoryType).VisibleInColumnChooser = True

        ElseIf mode = General.HistoryMode_Enum.Simple Then

            ' Simple mode reuses the open and close price columns for buy and sell prices, and the
            ' headers are renamed to match below.
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPrice).FieldName = "SimpleModeBuyPriceString"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.ClosePrice).FieldName = "SimpleModeSellPriceString"

            frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.SL).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.TP).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).VisibleInColumnChooser = False

            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPrice).HeaderText = My.Resources.GeneralStrings.BuyPrice
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.ClosePrice).HeaderText = My.Resources.GeneralStrings.SellPrice
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).HeaderText = My.Resources.GeneralStrings.AmountQuantity

        ElseIf mode = General.HistoryMode_Enum.Positions Then

            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).VisibleInColumnChooser = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).IsVisible = False
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionId).VisibleInColumnChooser = False

            ' Positions mode binds profit, commission, close price and dates to PositionMode
            ' fields, which SetPositionsModeFields is called for before each kept row is added.
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.CloseProfit).FieldName = "PositionModeCloseProfit"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Commission).FieldName = "PositionModeCommission"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.ClosePrice).FieldName = "PositionModeClosePrice"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).FieldName = "PositionModeOpenDate"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.DateTime).FieldName = "PositionModeDateTime"

        ElseIf mode = General.HistoryMode_Enum.Deals Then
            ' The Direction column takes the width of the Type column when it becomes visible.
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Direction).Width = frmHistory.dgrdHistory.Columns(frmHistoryColumns.Type).Width
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Direction).IsVisible = True
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Direction).VisibleInColumnChooser = True

            'fields formed
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Type).FieldName = "DirectionType"

        ElseIf mode = General.HistoryMode_Enum.Orders Then
            ' Orders mode shares the DirectionType field with Deals and also rebinds amount and
            ' the open-date column to OrdersMode fields.
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Type).FieldName = "DirectionType"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).FieldName = "OrdersModeAmount"
            frmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenPositionCreatedDate).FieldName = "OrdersModeDateTime"

        End If


        ' With no history at all the source is cleared and the filtering below is skipped.
        If vSelectedUser.HistoryDic.Count = 0 Then
            vSelectedUser.HistoryBindingSource.DataSource = Nothing
        Else
            ' Rows are gathered into a new dictionary on each call; HistoryDic itself is never
            ' changed. Add throws if two kept items give the same key from GetHistoryKey.
            Dim tRows As New Dictionary(Of String, History)

            Select Case mode
                Case General.HistoryMode_Enum.Classic
                    For Each historyItem As History In vSelectedUser.HistoryDic.Values
                        ' And binds tighter than Or, so each line pairs a history type with its
                        ' menu check item. For example, a Money row is kept only while
                        ' RadMenuItemMoneyType is checked, and nothing is kept when all five items
                        ' are unchecked.
                        If historyItem.HistoryType = General.History_Enum.Open And frmHistory.RadMenuItemOpenType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Close And frmHistory.RadMenuItemCloseType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Entry And frmHistory.RadMenuItemEntryType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.SLTP And frmHistory.RadMenuItemSLTPType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Money And frmHistory.RadMenuItemMoneyType.IsChecked Then

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        End If

                    Next
                Case General.HistoryMode_Enum.Simple
                    For Each historyItem As History In vSelectedUser.HistoryDic.Values
                        If historyItem.HistoryType = General.History_Enum.Open And frmHistory.RadMenuItemOpenType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Close And frmHistory.RadMenuItemCloseType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Entry And frmHistory.RadMenuItemEntryType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.SLTP And frmHistory.RadMenuItemSLTPType.IsChecked Or
                        historyItem.HistoryType = General.History_Enum.Money And frmHistory.RadMenuItemMoneyType.IsChecked Then

                            ' Simple rows get SetSimpleModeFields before binding, as the Simple
                            ' columns read the SimpleModeBuyPriceString and
                            ' SimpleModeSellPriceString fields.
                            historyItem.SetSimpleModeFields()

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        End If

                    Next
                Case General.HistoryMode_Enum.Positions
                    For Each historyItem As History In vSelectedUser.HistoryDic.Values
                        ' Positions mode keeps Money rows and only those Open rows whose Amount
                        ' equals CloseAmount. For example, an Open row with Amount 10 and
                        ' CloseAmount 4 is left out, and Close, Entry and SLTP rows are never
                        ' shown.
                        If historyItem.HistoryType = General.History_Enum.Money Then

                            historyItem.SetPositionsModeFields()

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        ElseIf historyItem.HistoryType = General.History_Enum.Open AndAlso historyItem.Amount = historyItem.CloseAmount Then

                            historyItem.SetPositionsModeFields()

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        End If
                    Next
                Case General.HistoryMode_Enum.Deals
                    For Each historyItem As History In vSelectedUser.HistoryDic.Values
                        ' Deals mode ignores the type menu and keeps every Money, Open and Close
                        ' row.
                        If historyItem.HistoryType = General.History_Enum.Money Or
                        historyItem.HistoryType = General.History_Enum.Open Or
                        historyItem.HistoryType = General.History_Enum.Close Then

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        End If

                    Next
                Case General.HistoryMode_Enum.Orders
                    For Each historyItem As History In vSelectedUser.HistoryDic.Values
                        ' VB Or does not short-circuit, so historyItem.Comment.ToLower runs for every row,
                        ' Open and Close included; in Orders mode every history row must have a
                        ' non-Nothing Comment. Entry and SLTP rows are kept only if the comment
                        ' contains "canceled" or "filled", case-insensitively.
                        If historyItem.HistoryType = General.History_Enum.Open Or historyItem.HistoryType = General.History_Enum.Close Or
                            historyItem.HistoryType = General.History_Enum.Entry And (historyItem.Comment.ToLower.Contains("canceled") Or historyItem.Comment.ToLower.Contains("filled")) Or
                            historyItem.HistoryType = General.History_Enum.SLTP And (historyItem.Comment.ToLower.Contains("canceled") Or historyItem.Comment.ToLower.Contains("filled")) Then

                            ' Each kept Orders row gets SetOrdersModeFields, since the Orders
                            ' columns bind OrdersModeAmount and OrdersModeDateTime.
                            historyItem.SetOrdersModeFields()

                            tRows.Add(GetHistoryKey(historyItem.id, historyItem.HistoryType), historyItem)
                        End If
                    Next
            End Select

            ' When the filters keep no rows, the source is cleared the same way as for empty
            ' history.
            If tRows.Count = 0 Then
                vSelectedUser.HistoryBindingSource.DataSource = Nothing
            Else
                vSelectedUser.HistoryBindingSource.AllowNew = True
                ' The source is given the dictionary's Values collection directly, so rows appear
                ' in the dictionary's enumeration order and no sort is applied here.
                vSelectedUser.HistoryBindingSource.DataSource = tRows.Values
            End If

        End If

        ' BeginUpdate and EndUpdate suspend grid redraws while the data source is swapped.
        frmHistory.dgrdHistory.BeginUpdate()
        frmHistory.dgrdHistory.DataSource = vSelectedUser.HistoryBindingSource
        frmHistory.dgrdHistory.EndUpdate()

        SetHistoryText()

        frmHistory.LoadLayout()

        ' Pinning is set after LoadLayout, so these settings are the ones left in effect. The grid
        ' must have at least one summary row, or SummaryRows(0) throws.
        frmHistory.dgrdHistory.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
        frmHistory.dgrdHistory.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed

        ' The first row is selected only when rows exist.
        If vSelectedUser.HistoryBindingSource.Count > 0 Then
            vSelectedUser.HistoryBindingSource.Position = 0
        End If

    End Sub

    ''' <summary>
    ''' The opened summary is rebuilt in market-watch order, and PinTotalsRow then appends the
    ''' totals row to the end.
    ''' </summary>
    Public Sub BindOpenedSummaryGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If openedSummaryDic.Count = 0 Then
            openedSummaryBindingSource.DataSource = Nothing
        Else
            openedSummaryBindingSource.AllowNew = True
            ' The ordered rows are taken into a list here, as the binding source can't restart an
            ' OrderBy. Every CurrencyId must be a key in symbolsDic, or the lookup throws KeyNotFoundException.
            openedSummaryBindingSource.DataSource = openedSummaryDic.Values.OrderBy(Function(l) symbolsDic(l.CurrencyId).IndexInMarketWatch).ToList()
        End If

        frmOpenedSummary.dgrdOpenedSummary.BeginUpdate()
        frmOpenedSummary.dgrdOpenedSummary.DataSource = openedSummaryBindingSource
        frmOpenedSummary.dgrdOpenedSummary.EndUpdate()

        ' The form's DoRefreshVisibleRecords flag is raised after every rebind, whether or not
        ' rows were bound.
        frmOpenedSummary.DoRefreshVisibleRecords = True

        SetOpenedSummaryText()

        ' The totals row must be added after the data source is set, because PinTotalsRow appends
        ' it to the freshly built list. When the list is empty Count is 0, so no totals row
        ' appears.
        PinTotalsRow()

    End Sub

    ''' <summary>
    ''' Appends openSummaryTotalsObject to the opened summary source and pins its row to the bottom.
    ''' Any exception is caught and logged instead of reaching the caller.
    ''' </summary>
    Public Sub PinTotalsRow()
        Try
            If openedSummaryBindingSource.Count > 0 Then
                ' The totals object goes into the same source as the symbol rows, so it also
                ' counts in openedSummaryBindingSource.Count.
                openedSummaryBindingSource.Add(openSummaryTotalsObject)
                ' The totals row is identified by a currencyId cell value of -1, so
                ' openSummaryTotalsObject must carry that id. If no row matches, FirstOrDefault
                ' gives Nothing, and the resulting exception is caught below.
                frmOpenedSummary.dgrdOpenedSummary.Rows.Where(Function(xx) xx.Cells(frmOpenedSummaryColumns.currencyId).Value = -1).FirstOrDefault.PinPosition = PinnedRowPosition.Bottom
                frmOpenedSummary.dgrdOpenedSummary.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
        Catch ex As Exception
            ' The log text names the method through reflection, as "Error in PinTotalsRow: "
            ' followed by the exception message.
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Live transactions are bound newest first by createdDate.
    ''' </summary>
    Public Sub BindLiveTransactionsGridView()
        If finalizingSystem Then
            Exit Sub
        End If

        If liveTransactionsDic.Count = 0 Then
            LiveTransactionsBindingSource.DataSource = Nothing
        Else
            ' tDic refers to the same dictionary as liveTransactionsDic; it is not a copy.
            Dim tDic As Dictionary(Of String, LiveTransaction) = liveTransactionsDic
            If tDic.Count = 0 Then
                LiveTransactionsBindingSource.DataSource = Nothing
            Else
                LiveTransactionsBindingSource.AllowNew = True
                ' Newest transactions are listed first, taken into a list (the binding source can't restart an OrderBy).
                LiveTransactionsBindingSource.DataSource = tDic.Values.OrderByDescending(Function(l) l.createdDate).ToList()
            End If
        End If

        ' The grid is rebound inside BeginUpdate/EndUpdate, and SetLiveTransactionsText runs after
        ' it in both the empty and filled cases.
        frmLiveTransactions.dgrdTransactionsLog.BeginUpdate()
        frmLiveTransactions.dgrdTransactionsLog.DataSource = LiveTransactionsBindingSource
        frmLiveTransactions.dgrdTransactionsLog.EndUpdate()

        SetLiveTransactionsText()

    End Sub

    ''' <summary>
    ''' Margin calls are bound newest first, ordered by descending marginCallTime and taken into a
    ''' list.
    ''' </summary>
    Public Sub BindMarginCallGridView()
        If finalizingSystem Then
            Exit Sub
        End If

        If marginCallDic.Count = 0 Then
            MarginCallBindingSource.DataSource = Nothing
        Else

            ' As with live transactions, tDic is the same dictionary as marginCallDic.
            Dim tDic As Dictionary(Of Long, MarginCall) = marginCallDic
            If tDic.Count = 0 Then
                MarginCallBindingSource.DataSource = Nothing
            Else
                MarginCallBindingSource.AllowNew = True
                MarginCallBindingSource.DataSource = tDic.Values.OrderByDescending(Function(l) l.marginCallTime).ToList()
            End If
        End If

        frmMarginCall.dgrdMarginCall.BeginUpdate()
        frmMarginCall.dgrdMarginCall.DataSource = MarginCallBindingSource
        frmMarginCall.dgrdMarginCall.EndUpdate()

        SetMarginCallText()

    End Sub

    ''' <summary>
    ''' Closed summaries use the same market-watch ordering as opened summaries, so every CurrencyId
    ''' must also be a key in symbolsDic here. Unlike the opened summary, no totals row is added.
    ''' </summary>
    Public Sub BindClosedSummaryGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If closedSummaryDic.Count = 0 Then
            closedSummaryBindingSource.DataSource = Nothing
        Else
            closedSummaryBindingSource.AllowNew = True
            closedSummaryBindingSource.DataSource = closedSummaryDic.Values.OrderBy(Function(l) symbolsDic(l.CurrencyId).IndexInMarketWatch).ToList()
        End If

        frmClosedSummary.dgrdClosedSummary.BeginUpdate()
        frmClosedSummary.dgrdClosedSummary.DataSource = closedSummaryBindingSource
        frmClosedSummary.dgrdClosedSummary.EndUpdate()

        SetClosedSummaryText()

    End Sub

    ''' <summary>
    ''' Pending cash requests are bound straight from the dictionary's Values, unsorted, in
    ''' enumeration order.
    ''' </summary>
    Public Sub BindPendingCashRequestsGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If pendingCashRequestsDic.Count = 0 Then
            pendingCashRequestsBindingSource.DataSource = Nothing
        Else
            pendingCashRequestsBindingSource.AllowNew = True
            pendingCashRequestsBindingSource.DataSource = pendingCashRequestsDic.Values
        End If

        frmPendingCashRequests.dgrdItems.BeginUpdate()
        frmPendingCashRequests.dgrdItems.DataSource = pendingCashRequestsBindingSource
        frmPendingCashRequests.dgrdItems.EndUpdate()

        SetPendingCashRequestsText()

    End Sub

    ''' <summary>
    ''' Pending credit loans are bound the same way: cleared when empty, else the dictionary's
    ''' Values unsorted.
    ''' </summary>
    Public Sub BindPendingCreditLoansGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If pendingCreditLoansDic.Count = 0 Then
            pendingCreditLoansBindingSource.DataSource = Nothing
        Else
            pendingCreditLoansBindingSource.AllowNew = True
            pendingCreditLoansBindingSource.DataSource = pendingCreditLoansDic.Values
        End If

        frmPendingCreditLoans.dgrdItems.BeginUpdate()
        frmPendingCreditLoans.dgrdItems.DataSource = pendingCreditLoansBindingSource
        frmPendingCreditLoans.dgrdItems.EndUpdate()

        SetPendingCreditLoansText()

    End Sub

    ''' <summary>
    ''' Chat items are bound from chattingDic.Values in enumeration order, with no sort.
    ''' </summary>
    Public Sub BindChattingGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If chattingDic.Count = 0 Then
            ChattingBindingSource.DataSource = Nothing
        Else
            ChattingBindingSource.AllowNew = True
            ChattingBindingSource.DataSource = chattingDic.Values
        End If

        frmChattingScreen.dgrdItems.BeginUpdate()
        frmChattingScreen.dgrdItems.DataSource = ChattingBindingSource
        frmChattingScreen.dgrdItems.EndUpdate()

        SetChattingText()

    End Sub

    ''' <summary>
    ''' Pending robo orders follow the same unsorted pattern, and SetPendingRoboOrdersText runs
    ''' after every rebind.
    ''' </summary>
    Public Sub BindPendingRoboOrdersGridView()

        If finalizingSystem Then
            Exit Sub
        End If

        If pendingRoboOrdersDic.Count = 0 Then
            PendingRoboOrdersBindingSource.DataSource = Nothing
        Else
            PendingRoboOrdersBindingSource.AllowNew = True
            PendingRoboOrdersBindingSource.DataSource = pendingRoboOrdersDic.Values
        End If

        frmPendingRoboOrders.dgrdItems.BeginUpdate()
        frmPendingRoboOrders.dgrdItems.DataSource = PendingRoboOrdersBindingSource
        frmPendingRoboOrders.dgrdItems.EndUpdate()

        SetPendingRoboOrdersText()

    End Sub

End Module
