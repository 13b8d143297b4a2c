Imports CyteTro.General
Imports log4net
Imports CyteTro.clsProgramSetting
Imports CyteTro.mTCPClient
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json

Partial Module mGeneral
#Region " Bind Dictionaries To Data Grids "

    Public Sub BindMarketWatchGridView(ByVal BindGridView As Boolean, Optional initialDic As Dictionary(Of Long, Currency) = Nothing, Optional ByVal sortOrder As Windows.Forms.SortOrder = Windows.Forms.SortOrder.None, Optional ByVal propertyName As General.MWSortProperty = General.MWSortProperty.CurrencyName)

        ' Every binder in this region returns at once while finalizingSystem is set, so no grid or
        ' binding source is touched during shutdown.
        If finalizingSystem Then Exit Sub

        Dim _shownSymbolsDic = New Dictionary(Of Long, Currency)

        If initialDic Is Nothing Then
            ' Without initialDic, only currencies marked IsShown in symbolsDic are bound, keyed by
            ' CurrencyId. ToDictionary throws if two shown currencies share a CurrencyId.
            _shownSymbolsDic = symbolsDic.Values.Where(Function(Currency) Currency.IsShown = True).ToDictionary(Function(x) x.CurrencyId)
        Else
            ' A caller-supplied dictionary is bound as given and is not filtered by IsShown.
            _shownSymbolsDic = initialDic
        End If

        ' lastMwSortOrder is left unchanged on this branch, so it keeps the order of the last
        ' non-empty binding.
        If _shownSymbolsDic.Count = 0 Then 'if there are no items to bind, clear the binding source datasource
            MarketWatchBindingSource.DataSource = Nothing
        Else
            MarketWatchBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
            ' The sort key is boxed with CObj so one lambda can return either the name or the
            ' index. propertyName is fixed for the whole call, so every key in one sort has the
            ' same type and the default comparer can compare them.
            If sortOrder = SortOrder.Ascending Then
                MarketWatchBindingSource.DataSource = _shownSymbolsDic.Values.OrderBy(Function(c) If(propertyName = General.MWSortProperty.CurrencyName, CObj(c.CurrencyName), CObj(c.IndexInMarketWatch))).ToList()
            ElseIf sortOrder = SortOrder.Descending Then
                MarketWatchBindingSource.DataSource = _shownSymbolsDic.Values.OrderByDescending(Function(c) If(propertyName = General.MWSortProperty.CurrencyName, CObj(c.CurrencyName), CObj(c.IndexInMarketWatch))).ToList()
            Else
                ' SortOrder.None ignores propertyName and always falls back to ascending
                ' IndexInMarketWatch, the user's own arrangement.
                MarketWatchBindingSource.DataSource = _shownSymbolsDic.Values.OrderBy(Function(l) l.IndexInMarketWatch).ToList()
            End If

            lastMwSortOrder = sortOrder
        End If

        ' When BindGridView is False, only the binding source gets the new list. A grid already
        ' bound to MarketWatchBindingSource follows it, so reassigning the grid is needed only on
        ' first bind or rebind.
        If BindGridView Then
            ' BeginUpdate and EndUpdate suspend grid layout while the data source is swapped, so
            ' the grid redraws once instead of per row.
            FrmMarketWatch.dgrdSymbols.BeginUpdate()
            FrmMarketWatch.dgrdSymbols.DataSource = MarketWatchBindingSource
            FrmMarketWatch.dgrdSymbols.EndUpdate()
            ' Row colors are reapplied after binding because rebinding recreates the grid rows and
            ' drops any per-row styling.
            ApplyAllScriptRowColors()
        End If

        ' These three steps run whether or not the grid was rebound, so the visible-record
        ' refresh, the caption and the script filter always match the new list.
        FrmMarketWatch.DoRefreshMWVisibleRecords = True
        SetMWText()
        FrmMarketWatch.FilterScripts()

    End Sub

    ''' <summary>
    ''' Adds one currency to the market watch, doing nothing if it is already bound.
    ''' </summary>
    Public Sub AddMarketWatchCurrencyToBindingSource(ByVal Currency As Currency)

        If finalizingSystem Then Exit Sub

        ' The Contains check keeps a currency from appearing twice. When it is already present
        ' nothing is saved or recolored.
        If MarketWatchBindingSource.Contains(Currency) = False Then

            ' After the list was emptied the DataSource is Nothing and Add cannot be used. The
            ' full rebind rebuilds from symbolsDic filtered by IsShown, so the currency appears
            ' only if it is already marked IsShown there.
            If MarketWatchBindingSource.DataSource Is Nothing Then
                BindMarketWatchGridView(True)
            Else
                ' Add appends at the end of the current list whatever sort order is active. The
                ' new row is not placed by name or IndexInMarketWatch.
                MarketWatchBindingSource.Add(Currency)
            End If

            ' The shown set is persisted right after each change, before the row is colored and
            ' the caption updated.
            SaveShownCurrencies("")
            ApplySingleScriptColor(Currency, False)
            FrmMarketWatch.DoRefreshMWVisibleRecords = True
            SetMWText()
        End If

    End Sub

    ''' <summary>
    ''' Removes one currency from the market watch. IsShown on the Currency is not changed here.
    ''' </summary>
    Public Sub DeleteMarketWatchCurrencyFromBindingSource(ByVal Currency As Currency)

        If finalizingSystem Then Exit Sub

        If MarketWatchBindingSource.Contains(Currency) Then

            MarketWatchBindingSource.Remove(Currency)

            If MarketWatchBindingSource.Count = 0 Then MarketWatchBindingSource.DataSource = Nothing 'If BindingSource is empty set the datasource property of BindingSource to Nothing, to clear its inner list that contains the deleted item. Because even if there are no items in BindingSource, and the DataGridView is empty, the DataGridView still allows you to add new rows.

            SaveShownCurrencies("")
            SetMWText()

        End If
    End Sub

    ''' <summary>
    ''' Binds all amount units. An empty dictionary clears the data source instead of binding an
    ''' empty collection.
    ''' </summary>
    Public Sub BindAmountUnitsGridView()

        If finalizingSystem Then Exit Sub

        If amountUnitsDic.Count = 0 Then 'if there are no items to bind, clear the binding source datasource
            amountUnitsBindingSource.DataSource = Nothing
        Else
            amountUnitsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
            amountUnitsBindingSource.DataSource = amountUnitsDic.Values
        End If

        FrmAmountUnits.dgrdAmountUnits.BeginUpdate()
        FrmAmountUnits.dgrdAmountUnits.DataSource = amountUnitsBindingSource
        FrmAmountUnits.dgrdAmountUnits.EndUpdate()

    End Sub

    ''' <summary>
    ''' Binds all mails and then refreshes the mailbox caption, which runs even when the list is
    ''' empty.
    ''' </summary>
    Public Sub BindMailsGridView()

        If finalizingSystem Then Exit Sub

        If mailsDic.Count = 0 Then 'if there are no items to bind, clear the binding source datasource
            mailsBindingSource.DataSource = Nothing
        Else
            mailsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
            mailsBindingSource.DataSource = mailsDic.Values
        End If

        FrmMailBox.dgrdMailbox.BeginUpdate()
        FrmMailBox.dgrdMailbox.DataSource = mailsBindingSource
        FrmMailBox.dgrdMailbox.EndUpdate()
        SetMailboxText()

    End Sub

    ''' <summary>
    ''' Binds the financial standings report. The net view gets no totals row, and the plain view
    ''' gets a pinned bottom row of sums.
    ''' </summary>
    Public Sub BindFinancialStandingsReport()

        If finalizingSystem Then Exit Sub

        ' The previous report's list is detached before BuildReportScreen rebuilds the columns, so
        ' the grid never holds old rows under new columns.
        reportsBindingSource.DataSource = Nothing

        If IsNetFinancialStanding Then

            FrmReports.BuildReportScreen(ReportType_Enum.NetFinancialStandingsReport)
            If netFinancialStandingsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = netFinancialStandingsReportDic.Values
                ' The net view adds no summary row. Clearing removes the totals row left over from
                ' an earlier plain report.
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()
            End If
            SetReportsText(netFinancialStandingsReportDic.Count)

        Else

            FrmReports.BuildReportScreen(ReportType_Enum.FinancialStandingsReport)
            If financialStandingsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = financialStandingsReportDic
                ' Any totals row from a previous binding is cleared before one is added. This
                ' keeps SummaryRows(0) below pointing at the row just built.
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                ' Each summary item's name must match a column name created by BuildReportScreen
                ' for this report type, or that total has no column to appear under.
                Dim balanceSummaryItem = New GridViewSummaryItem("Balance", "{0}", GridAggregateFunction.Sum)
                Dim curPLSummaryItem = New GridViewSummaryItem("CurrentPL", "{0}", GridAggregateFunction.Sum)
                Dim creditSummaryItem = New GridViewSummaryItem("Credit", "{0}", GridAggregateFunction.Sum)
                Dim equitySummaryItem = New GridViewSummaryItem("Equity", "{0}", GridAggregateFunction.Sum)
                Dim usedMarginSummaryItem = New GridViewSummaryItem("UsedMargin", "{0}", GridAggregateFunction.Sum)
                Dim freeMarginSummaryItem = New GridViewSummaryItem("FreeMargin", "{0}", GridAggregateFunction.Sum)
                Dim mlSummaryItem = New GridViewSummaryItem("MarginLevel", "{0}", GridAggregateFunction.Sum)

                Dim assetsValueSummaryItem = New GridViewSummaryItem("AssetsValue", "{0}", GridAggregateFunction.Sum)
                Dim assetsValueBRSummaryItem = New GridViewSummaryItem("AssetsValueBR", "{0}", GridAggregateFunction.Sum)
                Dim assetsValueSBSummaryItem = New GridViewSummaryItem("AssetsValueSB", "{0}", GridAggregateFunction.Sum)

                Dim totalOpenCommissionSummaryItem = New GridViewSummaryItem("TotalOpenCommission", "{0}", GridAggregateFunction.Sum)
                Dim totalCloseCommissionSummaryItem = New GridViewSummaryItem("TotalCloseCommission", "{0}", GridAggregateFunction.Sum)
                Dim totalCloseProfitSymmaryItem = New GridViewSummaryItem("TotalCloseProfit", "{0}", GridAggregateFunction.Sum)

                Dim summaryRowItem = New GridViewSummaryRowItem({balanceSummaryItem, curPLSummaryItem, creditSummaryItem, equitySummaryItem, usedMarginSummaryItem, freeMarginSummaryItem, mlSummaryItem, assetsValueSummaryItem, assetsValueBRSummaryItem, assetsValueSBSummaryItem, totalOpenCommissionSummaryItem, totalCloseCommissionSummaryItem, totalCloseProfitSymmaryItem})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
                ' Fixed mode keeps the pinned totals row at the bottom of the grid area while the
                ' rows scroll, rather than directly under the last row.
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
            ' The caption count comes from the source list, so it matches the bound rows even when
            ' no totals row was added.
            SetReportsText(financialStandingsReportDic.Count)

        End If

        ' The grid is reassigned even for an empty report, so it shows the freshly built columns
        ' with no rows.
        FrmReports.dgrdReport.DataSource = reportsBindingSource

    End Sub

    ''' <summary>
    ''' Binds the financial standings history report with the same totals as the plain financial
    ''' standings report, minus the three commission and close-profit sums.
    ''' </summary>
    Public Sub BindFinancialStandingsHistoryReport()

        If finalizingSystem Then Exit Sub

        reportsBindingSource.DataSource = Nothing

        FrmReports.BuildReportScreen(ReportType_Enum.FinancialStandingsHistoryReport)
        If financialStandingsHistoryReportDic.Count > 0 Then
            reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
            reportsBindingSource.DataSource = financialStandingsHistoryReportDic
            FrmReports.dgrdReport.SummaryRowsBottom.Clear()

            Dim balanceSummaryItem = New GridViewSummaryItem("Balance", "{0}", GridAggregateFunction.Sum)
            Dim curPLSummaryItem = New GridViewSummaryItem("CurrentPL", "{0}", GridAggregateFunction.Sum)
            Dim creditSummaryItem = New GridViewSummaryItem("Credit", "{0}", GridAggregateFunction.Sum)
            Dim equitySummaryItem = New GridViewSummaryItem("Equity", "{0}", GridAggregateFunction.Sum)
            Dim usedMarginSummaryItem = New GridViewSummaryItem("UsedMargin", "{0}", GridAggregateFunction.Sum)
            Dim freeMarginSummaryItem = New GridViewSummaryItem("FreeMargin", "{0}", GridAggregateFunction.Sum)
            Dim mlSummaryItem = New GridViewSummaryItem("MarginLevel", "{0}", GridAggregateFunction.Sum)

            Dim assetsValueSummaryItem = New GridViewSummaryItem("AssetsValue", "{0}", GridAggregateFunction.Sum)
            Dim assetsValueBRSummaryItem = New GridViewSummaryItem("AssetsValueBR", "{0}", GridAggregateFunction.Sum)
            Dim assetsValueSBSummaryItem = New GridViewSummaryItem("AssetsValueSB", "{0}", GridAggregateFunction.Sum)

            Dim summaryRowItem = New GridViewSummaryRowItem({balanceSummaryItem, curPLSummaryItem, creditSummaryItem, equitySummaryItem, usedMarginSummaryItem, freeMarginSummaryItem, mlSummaryItem, assetsValueSummaryItem, assetsValueBRSummaryItem, assetsValueSBSummaryItem})
            FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
            FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
            FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
        End If

        SetReportsText(financialStandingsHistoryReportDic.Count)
        FrmReports.dgrdReport.DataSource = reportsBindingSource

    End Sub

    ''' <summary>
    ''' Binds the live transactions report. Amount and close profit are summed over the rows, while
    ''' the two commission totals come from liveTransactionsTotals.
    ''' </summary>
    Public Sub BindLiveTransacstionsReport()

        If finalizingSystem Then Exit Sub

        reportsBindingSource.DataSource = Nothing

        FrmReports.BuildReportScreen(ReportType_Enum.LiveTransactionsReport)
        If liveTransactionsReportDic.Count > 0 Then

            ' Both commission values stay empty strings when liveTransactionsTotals is Nothing.
            Dim closeCommissionSummaryValue = ""
            Dim openCommissionSummaryValue = ""
            If liveTransactionsTotals IsNot Nothing Then
                openCommissionSummaryValue = mGeneral.FormatMoney(liveTransactionsTotals.TotalOpenCommission)
                closeCommissionSummaryValue = mGeneral.FormatMoney(liveTransactionsTotals.TotalCloseCommission)
            End If

            reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
            reportsBindingSource.DataSource = liveTransactionsReportDic
            FrmReports.dgrdReport.SummaryRowsBottom.Clear()

            Dim amountSummaryItem = New GridViewSummaryItem("amount", "{0}", GridAggregateFunction.Sum)
            Dim closeProfitSummaryItem = New GridViewSummaryItem("closeProfit", "{0}", GridAggregateFunction.Sum)

            ' These two items take the string built above where the other items use
            ' GridAggregateFunction.Sum, so their totals come from liveTransactionsTotals rather
            ' than from the bound rows.
            Dim openCommissionSummaryItem = New GridViewSummaryItem("openCommission", "{0}", openCommissionSummaryValue)
            Dim closeCommissionSummaryItem = New GridViewSummaryItem("closeCommission", "{0}", closeCommissionSummaryValue)

            Dim summaryRowItem = New GridViewSummaryRowItem({amountSummaryItem, closeProfitSummaryItem, openCommissionSummaryItem, closeCommissionSummaryItem})
            FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
            FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
            FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
        End If

        FrmReports.dgrdReport.DataSource = reportsBindingSource
        SetReportsText(liveTransactionsReportDic.Count)

    End Sub

    ''' <summary>
    ''' Binds the open positions report. The net and plain views build the same four-column totals
    ''' row over different lists.
    ''' </summary>
    Public Sub BindOpenPositionsReport()

        If finalizingSystem Then Exit Sub

        reportsBindingSource.DataSource = Nothing

        If IsNetOpenPositions Then

            FrmReports.BuildReportScreen(ReportType_Enum.NetOpenPositionsReport)
            If netOpenPositionsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = netOpenPositionsReportDic.Values
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim openAmountSummaryItem = New GridViewSummaryItem("openAmount", "{0}", GridAggregateFunction.Sum)
                Dim openCommissionSummaryItem = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                Dim posPnlSummaryItem = New GridViewSummaryItem("posPnlString", "{0}", GridAggregateFunction.Sum)
                Dim posValueSummaryItem = New GridViewSummaryItem("posValueString", "{0}", GridAggregateFunction.Sum)

                Dim summaryRowItem = New GridViewSummaryRowItem({openAmountSummaryItem, openCommissionSummaryItem, posPnlSummaryItem, posValueSummaryItem})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
            SetReportsText(netOpenPositionsReportDic.Count)

        Else

            FrmReports.BuildReportScreen(ReportType_Enum.OpenPositionsReport)
            If openPositionsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = openPositionsReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim openAmountSummaryItem = New GridViewSummaryItem("openAmount", "{0}", GridAggregateFunction.Sum)
                Dim openCommissionSummaryItem = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                Dim posPnlSummaryItem = New GridViewSummaryItem("posPnlString", "{0}", GridAggregateFunction.Sum)
                Dim posValueSummaryItem = New GridViewSummaryItem("posValueString", "{0}", GridAggregateFunction.Sum)

                Dim summaryRowItem = New GridViewSummaryRowItem({openAmountSummaryItem, openCommissionSummaryItem, posPnlSummaryItem, posValueSummaryItem})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
            SetReportsText(openPositionsReportDic.Count)

        End If

        FrmReports.dgrdReport.DataSource = reportsBindingSource

    End Sub

    ''' <summary>
    ''' Binds the open history report. Both views sum the amount, commission and value columns and
    ''' show the first row's account details in the totals row.
    ''' </summary>
    Public Sub BindOpenHistoryReport()

        If finalizingSystem Then Exit Sub

        reportsBindingSource.DataSource = Nothing

        If IsNetOpenHistory Then

            FrmReports.BuildReportScreen(ReportType_Enum.NetOpenHistoryReport)
            If netOpenHistoryReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = netOpenHistoryReportDic.Values
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim openAmountSummaryItem = New GridViewSummaryItem("openAmount", "{0}", GridAggregateFunction.Sum)
                Dim closeAmountSummaryItem = New GridViewSummaryItem("closeAmount", "{0}", GridAggregateFunction.Sum)
                Dim openCommissionSummaryItem = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                Dim posPnlSummaryItem = New GridViewSummaryItem("posPnlString", "{0}", GridAggregateFunction.Sum)
                Dim posValueSummaryItem = New GridViewSummaryItem("posValueString", "{0}", GridAggregateFunction.Sum)
                ' GridAggregateFunction.First shows the value from the first row under a label,
                ' for example "Account Name: " followed by that row's account. It is not a total
                ' across the rows.
                Dim AccountSummaryItem = New GridViewSummaryItem("Account", "Account Name: {0}", GridAggregateFunction.First)
                Dim UsernameSummaryItem = New GridViewSummaryItem("Username", "Username: {0}", GridAggregateFunction.First)
                Dim CurPolicySummaryItem = New GridViewSummaryItem("CurPolicy", "Cur Policy: {0}", GridAggregateFunction.First)
                Dim GenPolicySummaryItem = New GridViewSummaryItem("GenPolicy", "Gen Policy: {0}", GridAggregateFunction.First)
                Dim ParentSummaryItem = New GridViewSummaryItem("Parent", "Parent: {0}", GridAggregateFunction.First)
                Dim PercentageSummaryItem = New GridViewSummaryItem("Percentage", "Percentage: {0}", GridAggregateFunction.First)

                Dim summaryRowItem = New GridViewSummaryRowItem({openAmountSummaryItem, closeAmountSummaryItem, openCommissionSummaryItem, posPnlSummaryItem, posValueSummaryItem, AccountSummaryItem, UsernameSummaryItem, CurPolicySummaryItem, GenPolicySummaryItem, ParentSummaryItem, PercentageSummaryItem})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
            SetReportsText(netOpenHistoryReportDic.Count)

        Else

            FrmReports.BuildReportScreen(ReportType_Enum.OpenHistoryReport)
            If openHistoryReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True 'The AllowNew property is set to false by default when binding to a list of Strings. This is why, even after adding the DefaultValuesNeeded event, the Add new row element did not appear in the grid. Must set AllowNew = True on the binding source.
                reportsBindingSource.DataSource = openHistoryReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim openAmountSummaryItem = New GridViewSummaryItem("openAmount", "{0}", GridAggregateFunction.Sum)
                Dim closeAmountSummaryItem = New GridViewSummaryItem("closeAmount", "{0}", GridAggregateFunction.Sum)
                Dim openCommissionSummaryItem = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                Dim posPnlSummaryItem = New GridViewSummaryItem("posPnlString", "{0}", GridAggregateFunction.Sum)
                Dim posValueSummaryItem = New GridViewSummaryItem("posValueString", "{0}", GridAggregateFunction.Sum)
                Dim AccountSummaryItem = New GridViewSummaryItem("Account", "Account Name: {0}", GridAggregateFunction.First)
                Dim UsernameSummaryItem = New GridViewSummaryItem("Username", "Username: {0}", GridAggregateFunction.First)
                Dim CurPolicySummaryItem = New GridViewSummaryItem("CurPolicy", "Cur Policy: {0}", GridAggregateFunction.First)
                Dim GenPolicySummaryItem = New GridViewSummaryItem("GenPolicy", "Gen Policy: {0}", GridAggregateFunction.First)
                Dim ParentSummaryItem = New GridViewSummaryItem("Parent", "Parent: {0}", GridAggregateFunction.First)
                Dim PercentageSummaryItem = New GridViewSummaryItem("Percentage", "Percentage: {0}", GridAggregateFunction.First)

                Dim summaryRowItem = New GridViewSummaryRowItem({openAmountSummaryItem, closeAmountSummaryItem, openCommissionSummaryItem, posPnlSummaryItem, posValueSummaryItem, AccountSummaryItem, UsernameSummaryItem, CurPolicySummaryItem, GenPolicySummaryItem, ParentSummaryItem, PercentageSummaryItem})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(summaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom  'PinnedRowPosition.Bottom says, that the whole row with totals will be visible in the corresponding cases.
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
            End If
            SetReportsText(openHistoryReportDic.Count)

        End If

        FrmReports.dgrdReport.DataSource = reportsBindingSource

    End Sub
#End Region

End Module
