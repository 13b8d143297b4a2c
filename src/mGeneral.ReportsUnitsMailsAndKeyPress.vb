' Binds report dictionaries into the one shared report grid on FrmReports. It also keeps the
' amount-unit and mail dictionaries in step with their grid binding sources, and filters key
' presses for text boxes. Each Bind…Report method follows the same order: skip while
' finalizingSystem is set, detach reportsBindingSource, rebuild the screen for the report type,
' attach the data and build a pinned bottom summary row only when entries exist, then hand the
' binding source to dgrdReport and show the row count. The Add and Delete methods use each
' dictionary for duplicate checks and lookups, and the binding source as the list the grid shows.
Imports Telerik.WinControls.UI

Partial Module mGeneral
#Region "Variables"


#End Region

#Region "Private Subs"

    ''' <summary>
    ''' Chooses between the net and plain closed-positions layouts using IsNetClosedPositions. Both
    ''' branches give the same ten-item summary row: four summed money columns plus six identity
    ''' fields. The net branch binds the dictionary's Values collection, while the plain branch
    ''' binds the dictionary object itself.
    ''' </summary>
    Public Sub BindClosedPositionsReport()
        If Not finalizingSystem Then
            ' Detaching first means that when the dictionary is empty, the grid is later handed a
            ' source with no data rather than the previous report's rows.
            reportsBindingSource.DataSource = Nothing
            If IsNetClosedPositions Then
                FrmReports.BuildReportScreen(General.ReportType_Enum.NetClosedPositionsReport)
                ' With no entries, no summary row is built and AllowNew is left as it was.
                ' SetReportsText is still called, with zero.
                If netClosedPositionsReportDic.Count > 0 Then
                    reportsBindingSource.AllowNew = True
                    reportsBindingSource.DataSource = netClosedPositionsReportDic.Values
                    ' The clear must come before the Add, so that SummaryRows(0) below is the row
                    ' just added. Without it, each rebind would stack another summary row and
                    ' index 0 would point at an older one.
                    FrmReports.dgrdReport.SummaryRowsBottom.Clear()
                    Dim closeAmount = New GridViewSummaryItem("closeAmount", "{0}", GridAggregateFunction.Sum)
                    Dim closeCommission = New GridViewSummaryItem("closeCommission", "{0}", GridAggregateFunction.Sum)
                    Dim openCommission = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                    Dim closeProfit = New GridViewSummaryItem("closeProfit", "{0}", GridAggregateFunction.Sum)

                    ' The First aggregate shows one row's value with a label rather than a total.
                    ' For example, if the first bound row has Account "A1", the cell reads
                    ' "Account Name: A1".
                    Dim accountSummary = New GridViewSummaryItem("Account", "Account Name: {0}", GridAggregateFunction.First)
                    Dim usernameSummary = New GridViewSummaryItem("Username", "Username: {0}", GridAggregateFunction.First)
                    Dim CurPolicySummary = New GridViewSummaryItem("CurPolicy", "Cur Policy: {0}", GridAggregateFunction.First)
                    Dim GenPolicySummary = New GridViewSummaryItem("GenPolicy", "Gen Policy: {0}", GridAggregateFunction.First)
                    Dim ParentSummary = New GridViewSummaryItem("Parent", "Parent: {0}", GridAggregateFunction.First)
                    Dim PercentageSummary = New GridViewSummaryItem("Percentage", "Percentage: {0}", GridAggregateFunction.First)

                    Dim groupSummaryRowItem = New GridViewSummaryRowItem({closeAmount, closeCommission, openCommission, closeProfit, accountSummary, usernameSummary, CurPolicySummary, GenPolicySummary, ParentSummary, PercentageSummary})
                    FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                    ' Pinning to the bottom with the Fixed mode keeps the totals row visible below
                    ' the scrolled rows instead of letting it scroll away.
                    FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                    FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
                End If
                SetReportsText(netClosedPositionsReportDic.Count)
            Else
                FrmReports.BuildReportScreen(General.ReportType_Enum.ClosedPositionsReport)
                If closedPositionsReportDic.Count > 0 Then
                    reportsBindingSource.AllowNew = True
                    reportsBindingSource.DataSource = closedPositionsReportDic
                    FrmReports.dgrdReport.SummaryRowsBottom.Clear()
                    Dim closeAmount = New GridViewSummaryItem("closeAmount", "{0}", GridAggregateFunction.Sum)
                    Dim closeCommission = New GridViewSummaryItem("closeCommission", "{0}", GridAggregateFunction.Sum)
                    Dim openCommission = New GridViewSummaryItem("openCommission", "{0}", GridAggregateFunction.Sum)
                    Dim closeProfit = New GridViewSummaryItem("closeProfit", "{0}", GridAggregateFunction.Sum)

                    Dim accountSummary = New GridViewSummaryItem("Account", "Account Name: {0}", GridAggregateFunction.First)
                    Dim usernameSummary = New GridViewSummaryItem("Username", "Username: {0}", GridAggregateFunction.First)
                    Dim CurPolicySummary = New GridViewSummaryItem("CurPolicy", "Cur Policy: {0}", GridAggregateFunction.First)
                    Dim GenPolicySummary = New GridViewSummaryItem("GenPolicy", "Gen Policy: {0}", GridAggregateFunction.First)
                    Dim ParentSummary = New GridViewSummaryItem("Parent", "Parent: {0}", GridAggregateFunction.First)
                    Dim PercentageSummary = New GridViewSummaryItem("Percentage", "Percentage: {0}", GridAggregateFunction.First)

                    Dim groupSummaryRowItem = New GridViewSummaryRowItem({closeAmount, closeCommission, openCommission, closeProfit, accountSummary, usernameSummary, CurPolicySummary, GenPolicySummary, ParentSummary, PercentageSummary})
                    FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                    FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                    FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
                End If
                SetReportsText(closedPositionsReportDic.Count)
            End If
            ' The grid is pointed at the binding source only after the screen, summary row and
            ' data are set up. This happens in both branches, even when the source was left with
            ' no data.
            FrmReports.dgrdReport.DataSource = reportsBindingSource
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the closed-positions report, with Commission and posPnlString summed.
    ''' Afterwards the rows are grouped by openTicketID, so trades sharing an opening ticket appear
    ''' together.
    ''' </summary>
    Public Sub BindTradeBookReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.TradeBookReport)
            If tradeBookReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = tradeBookReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()
                Dim Commission = New GridViewSummaryItem("Commission", "{0}", GridAggregateFunction.Sum)
                Dim posPnlString = New GridViewSummaryItem("posPnlString", "{0}", GridAggregateFunction.Sum)

                Dim accountSummary = New GridViewSummaryItem("Account", "Account Name: {0}", GridAggregateFunction.First)
                Dim usernameSummary = New GridViewSummaryItem("Username", "Username: {0}", GridAggregateFunction.First)
                Dim CurPolicySummary = New GridViewSummaryItem("CurPolicy", "Cur Policy: {0}", GridAggregateFunction.First)
                Dim GenPolicySummary = New GridViewSummaryItem("GenPolicy", "Gen Policy: {0}", GridAggregateFunction.First)
                Dim ParentSummary = New GridViewSummaryItem("Parent", "Parent: {0}", GridAggregateFunction.First)
                Dim PercentageSummary = New GridViewSummaryItem("Percentage", "Percentage: {0}", GridAggregateFunction.First)

                Dim groupSummaryRowItem = New GridViewSummaryRowItem({Commission, posPnlString, accountSummary, usernameSummary, CurPolicySummary, GenPolicySummary, ParentSummary, PercentageSummary})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            SetReportsText(tradeBookReportDic.Count)
            ' Grouping is enabled while the group panel is hidden, so the grouping is set by code
            ' and not dragged in by the user. The old descriptors are cleared first, so
            ' openTicketID is the only grouping after each bind.
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            FrmReports.dgrdReport.EnableGrouping = True
            FrmReports.dgrdReport.ShowGroupPanel = False
            ClearGroupDescriptor(FrmReports.dgrdReport)
            AddGroupDescriptor(FrmReports.dgrdReport, "openTicketID", "")
        End If
    End Sub

    ''' <summary>
    ''' Only orderAmount is totalled. Here the grid is bound before the count text is set, which is
    ''' the reverse of the closed-positions order.
    ''' </summary>
    Public Sub BindOrdersReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.OrdersReport)
            If ordersReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = ordersReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim orderAmount = New GridViewSummaryItem("orderAmount", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({orderAmount})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(ordersReportDic.Count)
        End If

    End Sub

    ''' <summary>
    ''' Totals the AmountString column in a single pinned summary row. The rest of the sequence
    ''' matches the other report binders.
    ''' </summary>
    Public Sub BindOpenMarketHistoryReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.OpenMarketHistoryReport)
            If OpenMarketHistoryReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = OpenMarketHistoryReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim marketAmount = New GridViewSummaryItem("AmountString", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({marketAmount})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(OpenMarketHistoryReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Sums two columns, ClosedAmountString and CloseProfitString, into one pinned bottom row.
    ''' </summary>
    Public Sub BindCloseMarketHistoryReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.CloseMarketHistoryReport)
            If CloseMarketHistoryReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = CloseMarketHistoryReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim closedAmount = New GridViewSummaryItem("ClosedAmountString", "{0}", GridAggregateFunction.Sum)
                Dim closedProfit = New GridViewSummaryItem("CloseProfitString", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({closedAmount, closedProfit})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(CloseMarketHistoryReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Binds the Values collection of settledReportDic rather than the dictionary itself, and sums
    ''' amount and commission.
    ''' </summary>
    Public Sub BindSettlementReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.Settlement)
            If settledReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = settledReportDic.Values
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim amountSummary = New GridViewSummaryItem("amount", "{0}", GridAggregateFunction.Sum)
                Dim commissionSummary = New GridViewSummaryItem("commission", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({amountSummary, commissionSummary})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(settledReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Builds no summary row and does not clear SummaryRowsBottom. Only the data and the row count
    ''' change here.
    ''' </summary>
    Public Sub BindLoginHistoryReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.LoginHistoryReport)
            If loginHistoryReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = loginHistoryReportDic
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(loginHistoryReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' SetMoneyReportTotals runs right after the screen is rebuilt and before any data is bound.
    ''' Summary rows are cleared when data exists, but none are added back.
    ''' </summary>
    Public Sub BindMoneyTransactionsReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.MoneyTransactionReport)
            FrmReports.SetMoneyReportTotals()
            If moneyTransactionsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = moneyTransactionsReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(moneyTransactionsReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Sums the Amount column of the cash requests into the pinned bottom row.
    ''' </summary>
    Public Sub BindCashRequestsReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.CashRequestsReport)
            If cashRequestsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = cashRequestsReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()

                Dim amountSummary = New GridViewSummaryItem("Amount", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({amountSummary})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(cashRequestsReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Like the login history report, this binds the data and count without touching the summary
    ''' rows.
    ''' </summary>
    Public Sub BindJournalReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.JournalReport)
            If JournalReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = JournalReportDic
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(JournalReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Totals the Amount column of the credit loans into a single pinned summary row.
    ''' </summary>
    Public Sub BindCreditLoansReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.CreditLoansReport)
            If creditLoansReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = creditLoansReportDic
                FrmReports.dgrdReport.SummaryRowsBottom.Clear()
                Dim amountLoans = New GridViewSummaryItem("Amount", "{0}", GridAggregateFunction.Sum)
                Dim groupSummaryRowItem = New GridViewSummaryRowItem({amountLoans})
                FrmReports.dgrdReport.SummaryRowsBottom.Add(groupSummaryRowItem)
                FrmReports.dgrdReport.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
                FrmReports.dgrdReport.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.[Fixed]
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(creditLoansReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' Binds the users' details without summary rows, in the same order as the journal report.
    ''' </summary>
    Public Sub BindUsersDetailsReport()
        If Not finalizingSystem Then
            reportsBindingSource.DataSource = Nothing
            FrmReports.BuildReportScreen(General.ReportType_Enum.UsersDetailsReport)
            If usersDetailsReportDic.Count > 0 Then
                reportsBindingSource.AllowNew = True
                reportsBindingSource.DataSource = usersDetailsReportDic
            End If
            FrmReports.dgrdReport.DataSource = reportsBindingSource
            SetReportsText(usersDetailsReportDic.Count)
        End If
    End Sub

    ''' <summary>
    ''' A unit whose UnitId is already stored is ignored, and so is any unit while finalizingSystem
    ''' is set. The first unit, which takes the count from 0 to 1, goes through
    ''' BindAmountUnitsGridView instead of amountUnitsBindingSource.Add, because the delete path
    ''' clears the source's DataSource when it empties. For example, adding to an empty dictionary
    ''' gives count 1 and a call to BindAmountUnitsGridView; a second add gives count 2 and a direct
    ''' Add.
    ''' </summary>
    Public Sub AddAmountUnitToDictionary(ByVal amountUnit As AmountUnit)
        If finalizingSystem Then Return
        If amountUnitsDic.ContainsKey(amountUnit.UnitId) Then Return

        amountUnitsDic.Add(amountUnit.UnitId, amountUnit)

        If amountUnitsDic.Count = 1 Then
            BindAmountUnitsGridView()
            Return
        End If

        ' This runs only when the dictionary already held at least one unit before this call.
        amountUnitsBindingSource.Add(amountUnit)
    End Sub

    ''' <summary>
    ''' Follows the same first-item rule as amount units. SetMailboxText is called here only for the
    ''' second and later mails. MarkMailRead and ShowMailPopup run for every newly stored mail, but
    ''' not for duplicate MailIds or while finalizing.
    ''' </summary>
    Public Sub AddMailToDictionary(ByVal mail As Mail)
        If finalizingSystem Then Return
        If mailsDic.ContainsKey(mail.MailId) Then Return

        mailsDic.Add(mail.MailId, mail)

        If mailsDic.Count = 1 Then
            BindMailsGridView()
        Else
            mailsBindingSource.Add(mail)
            SetMailboxText()
        End If

        MarkMailRead(mail, mail.MailRead)
        ShowMailPopup(mail)
    End Sub

    ''' <summary>
    ''' An unknown unitId does nothing.
    ''' </summary>
    Public Sub DeleteAmountUnitFromDictionary(ByVal unitId As Long)
        If finalizingSystem Then Return
        If Not amountUnitsDic.ContainsKey(unitId) Then Return

        ' The object is removed from the binding source while the dictionary still holds it.
        ' Reversing these two lines would make amountUnitsDic(unitId) throw, because the key would
        ' already be gone.
        amountUnitsBindingSource.Remove(amountUnitsDic(unitId))
        amountUnitsDic.Remove(unitId)

        ' Dropping the DataSource when the last unit goes is what makes the next
        ' AddAmountUnitToDictionary take its Count = 1 rebind path.
        If amountUnitsDic.Count = 0 Then
            amountUnitsBindingSource.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Uses the same remove-then-forget order as unit deletion. SetMailboxText runs on every
    ''' successful delete, before the check that clears the DataSource when the mailbox becomes
    ''' empty.
    ''' </summary>
    Public Sub DeleteMailFromDictionary(ByVal mailId As Long)
        If finalizingSystem Then Return
        If Not mailsDic.ContainsKey(mailId) Then Return

        mailsBindingSource.Remove(mailsDic(mailId))
        mailsDic.Remove(mailId)
        SetMailboxText()

        If mailsDic.Count = 0 Then
            mailsBindingSource.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Lets through digits, control characters such as backspace, and at most one '.', marking
    ''' everything else as handled so it never reaches the box. TextBox is typed Object, so .Text is
    ''' resolved late at run time, and sender is not read. For example, with "12.5" already typed,
    ''' '3' passes while 'a' and a second '.' are blocked. A Nothing TextBox lets every key through.
    ''' </summary>
    Public Sub DontAllowLettersOnTextKeyPress(ByVal TextBox As Object, ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'Dynamic TextBox object to declare if a textBox and one where text is aloud have to target
        If TextBox IsNot Nothing Then
            ' Char.IsNumber accepts any Unicode numeric character, not only 0–9. A minus sign is
            ' rejected by this test.
            If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "." Then
                e.Handled = True
            Else
                ' The plain And evaluates both sides. The decimal-point check looks at the text
                ' before this key is inserted, so a selected '.' about to be replaced still counts
                ' as present.
                If e.KeyChar = "." And TextBox.Text.Contains(".") Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks every key, including backspace and other control characters, whenever a TextBox is
    ''' given, which makes the box read-only for typing. With Nothing, no key is blocked.
    ''' </summary>
    Public Sub DontAllowTypingOnTextKeyPress(ByVal TextBox As Object, ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If TextBox IsNot Nothing Then e.Handled = True
    End Sub

#End Region

End Module
