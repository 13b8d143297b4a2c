' Menu and grid handlers for the reports form: settlement actions, summary-row styling, column
' auto-sizing, opening history forms, the money totals label, deleting checked live-transaction
' rows, and cancelling orders in batches. The delete handler walks the grid, sorts the ids of
' checked rows into one list per transaction type, empties the lists the logged dealer's policy
' forbids, then sends one request per non-empty list. CancelAllOrders sends exit orders first,
' then entry orders, in batches of settlementPackageSize, awaiting each batch before reusing its
' list. Row selection and deletion only act while LastRequestedReport is the live transactions
' report.
Imports System.Data.SqlClient
Imports System.Threading
Imports ArkCore.Models.Transaction
Imports NDde.Client
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

#Region "Fields"
    ''' <summary>
    ''' Cached bold font for summary cells, reused across formatting events and rebuilt only when
    ''' the grid's font name or size changes, so each event does not allocate a new Font.
    ''' </summary>
    Private summaryFont As Font
#End Region
#Region "Settlement"
    ''' <summary>
    ''' Does nothing unless local settlement is enabled and the user confirms. The close-all work
    ''' then runs on a background thread so the UI stays responsive, and IsBackground lets the
    ''' process exit without waiting for it.
    ''' </summary>
    Private Sub RadMenuItemCloseAllAsExpiry_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseAllAsExpiry.Click
        If Not isEnableLocalSettlement Then
            ShowPopupMessage(My.Resources.GeneralStrings.LocalSettlementMessage, My.Resources.GeneralStrings.YourTimeMatters, False)
            Exit Sub
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToCloseAllAsExpiry, My.Resources.GeneralStrings.OpenSettlement, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
            Dim newThread = New Thread(Sub()
                                           CloseAllPositionsAsSettlement(Me, True)
                                       End Sub)
            newThread.IsBackground = True
            newThread.Start()
        End If
    End Sub
    Private Sub RadMenuItemOpenSettledPositions_Click(sender As Object, e As EventArgs) Handles RadMenuItemOpenSettledPositions.Click
        OpenSettledPositions()
    End Sub
    Private Sub RadMenuItemSettledReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemSettledReport.Click

        ' Loads into a fresh dictionary and checks it for Nothing. Only a successful load replaces
        ' settledReportDic, and SaveLayout is called before the settlement report is bound.
        Dim _settlementDic As Dictionary(Of String, Settlement) = New Dictionary(Of String, Settlement)
        LoadSettlementDic(_settlementDic, "")
        If _settlementDic Is Nothing Then
            ShowGeneralMessage(My.Resources.GeneralStrings.CouldNotLoadSettlementList)
        Else
            settledReportDic = _settlementDic
            SaveLayout()
            BindSettlementReport()
        End If
    End Sub
    Private Sub RadMenuItemMoneySettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemMoneySettlement.Click
        ' Same local-settlement gate as closing all as expiry; the money settlement form opens
        ' only when it is enabled.
        If Not isEnableLocalSettlement Then
            ShowPopupMessage(My.Resources.GeneralStrings.LocalSettlementMessage, My.Resources.GeneralStrings.YourTimeMatters, False)
            Exit Sub
        End If

        frmMoneySettlement.ShowForm(frmMDI)
    End Sub
#End Region
#Region "dgrd :: dgrdReport"
    Private Sub dgrdReport_ViewCellFormatting(sender As Object, e As CellFormattingEventArgs) Handles dgrdReport.ViewCellFormatting
        If e.CellElement IsNot Nothing AndAlso TypeOf e.CellElement Is GridSummaryCellElement Then
            Dim fontStyle As FontStyle
            fontStyle = FontStyle.Regular
            fontStyle = fontStyle Or FontStyle.Bold
            ' The style is Regular Or Bold, which is just Bold. The font is recreated when the
            ' cache is empty or when the grid's font name or size differs, so summary cells follow
            ' font changes in the grid.
            If summaryFont Is Nothing OrElse summaryFont.Name <> dgrdReport.Font.Name OrElse summaryFont.Size <> dgrdReport.Font.Size Then
                summaryFont = New Font(dgrdReport.Font.Name, dgrdReport.Font.Size, fontStyle)
            End If
            e.CellElement.Font = summaryFont
        End If
    End Sub
    Private Sub dgrdReport_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdReport.KeyDown
        ' On the live transactions report, Space moves focus to the selection checkbox cell. Every
        ' key is then passed to AutoSizeColumns, and the Auto Arrange check mark is synced to
        ' whether the grid ended in Fill mode.
        If e.KeyCode = Keys.Space Then
            If LastRequestedReport = ReportType_Enum.LiveTransactionsReport Then
                FocusOnCheckBoxCell(dgrdReport, SelectioncheckBoxColumnName)
            End If
        End If
        AutoSizeColumns(dgrdReport, e)
        RadMenuItemAutoArrange.IsChecked = dgrdReport.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub
    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Passes Nothing as the key arguments so AutoSizeColumns acts as a menu toggle, not a
        ' keystroke; the check mark then mirrors the resulting mode.
        AutoSizeColumns(dgrdReport, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdReport.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub
#End Region
#Region "Market History"
    Private Sub RadMenuItemOpenMarketHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemOpenMarketHistory.Click
        frmMarketOrderHistoryReport.ShowForm(frmMDI, True)
    End Sub
    Private Sub RadMenuItemCloseMarketHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseMarketHistory.Click
        frmMarketOrderHistoryReport.ShowForm(frmMDI, False)
    End Sub
#End Region
#Region "Open/Net History"
    Private Sub RadMenuItemDetailedOpenHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemDetailedOpenHistory.Click
        ' The same form serves detailed and net views, so IsNetOpenHistory must be set before
        ' ShowForm.
        IsNetOpenHistory = False
        frmOpenHistoryReport.ShowForm(frmMDI)
    End Sub
    Private Sub RadMenuItemNetOpenHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemNetOpenHistory.Click
        IsNetOpenHistory = True
        frmOpenHistoryReport.ShowForm(frmMDI)
    End Sub
#End Region
#Region "Money Totals"
    Public Sub SetMoneyReportTotals()
        ' Each label switches with CommissionAsPremium: Advance/Refund/Trust In/Trust Out when it
        ' is true, Deposit/Withdraw/Credit In/Credit Out when it is false. Adjustment is always
        ' shown, and each amount comes from MoneyReportTotals through FormatMoney.
        lblTotals.Text = IIf(CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit) & ": " & FormatMoney(MoneyReportTotals.TotalDeposits) & " " & IIf(CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw) & ": " & FormatMoney(MoneyReportTotals.TotalWithdrawals) & " " & My.Resources.GeneralStrings.Adjustment & ": " & FormatMoney(MoneyReportTotals.TotalAdjustments) & " " & IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustIn, My.Resources.GeneralStrings.CreditIn) & ": " & FormatMoney(MoneyReportTotals.TotalCreditIn) & " " & IIf(CommissionAsPremium, My.Resources.GeneralStrings.TrustOut, My.Resources.GeneralStrings.CreditOut) & ": " & FormatMoney(MoneyReportTotals.TotalCreditOut)
    End Sub
#End Region
#Region "Delete"
    Private Sub RadMenuItemDeleteSelected_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeleteSelected.Click
        ' AndAlso short-circuits, so on any other report no confirmation is shown and nothing
        ' happens.
        If LastRequestedReport = ReportType_Enum.LiveTransactionsReport AndAlso Message(My.Resources.GeneralStrings.DoYouWantToDeleteChecked, My.Resources.GeneralStrings.LiveTransactions, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
            Dim openPositionsToBeDeleted As New List(Of Long)
            Dim closePositionsToBeDeleted As New List(Of Long)
            Dim entryOrdersToBeDeleted As New List(Of Long)
            Dim exitOrdersToBeDeleted As New List(Of Long)
            Dim moneyTransactionsToBeDeleted As New List(Of Long)
            Dim cashRequestsTobeDeleted As New List(Of Long)
            Dim creditLoanRequestTobeDeleted As New List(Of Long)

            Dim noPositionDeleteSent As Boolean = True
            ' Rows are skipped when unchecked or when their action is already Delete. Cell values
            ' are compared against enum descriptions, and a type matching none of the seven is
            ' ignored.
            For Each selectedDatarow As GridViewRowInfo In dgrdReport.Rows
                If Not selectedDatarow.Cells(SelectioncheckBoxColumnName).Value Then Continue For
                If selectedDatarow.Cells("trxLogActionTypeId").Value = GetEnumDescription(TrxLogAction_Enum._Delete, True) Then Continue For

                If selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._New, True) Then
                    openPositionsToBeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._Liquidate, True) Then
                    closePositionsToBeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._Entry, True) Then
                    entryOrdersToBeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._SLTP, True) Then
                    exitOrdersToBeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._Money, True) Then
                    moneyTransactionsToBeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._Cash, True) Then
                    cashRequestsTobeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                ElseIf selectedDatarow.Cells("trxLogTransTypeId").Value = GetEnumDescription(TrxLogTransTypes_Enum._Loan, True) Then
                    creditLoanRequestTobeDeleted.Add(selectedDatarow.Cells("ticketOrderId").Value)
                End If
            Next
            ' With no policy loaded, the ?. yields Nothing and the comparison is not True, so
            ' nothing is cleared. Open and closed positions share one permission, and exit orders
            ' are governed by CanManagePosition.
            If loggedDealerGenericPolicy?.CanUpdateDeletePosition = False Then
                openPositionsToBeDeleted.Clear()
                closePositionsToBeDeleted.Clear()
            End If

            If loggedDealerGenericPolicy?.CanUpdateDeleteMoneyTransaction = False Then
                moneyTransactionsToBeDeleted.Clear()
            End If

            If loggedDealerGenericPolicy?.CanUpdateDeleteEntryOrder = False Then
                entryOrdersToBeDeleted.Clear()
            End If

            If loggedDealerGenericPolicy?.CanManagePosition = False Then
                exitOrdersToBeDeleted.Clear()
            End If

            ' The money ids travel with each position delete request.
            If openPositionsToBeDeleted.Count > 0 Then
                RequestDeleteOpenPositions(openPositionsToBeDeleted, moneyTransactionsToBeDeleted, Me)
                noPositionDeleteSent = False
            End If
            If closePositionsToBeDeleted.Count > 0 Then
                RequestDeleteClosePositions(closePositionsToBeDeleted, moneyTransactionsToBeDeleted, Me)
                noPositionDeleteSent = False
            End If

            If moneyTransactionsToBeDeleted.Count > 0 Then
                ' A separate money delete is sent only when no position request went out, so the
                ' ids are not sent twice. Example: one checked New row and two Money rows means
                ' RequestDeleteOpenPositions gets both lists and RequestDeleteMoneyTransactions is
                ' not called.
                If noPositionDeleteSent Then
                    RequestDeleteMoneyTransactions(moneyTransactionsToBeDeleted, Me)
                End If
            End If

            ' Entry, exit, cash and loan deletes are independent of the position and money
            ' requests and are each sent when their list is non-empty.
            If entryOrdersToBeDeleted.Count > 0 Then
                RequestDeleteEntryOrder(New DeleteEntryOrderModel With {.EntryOrderIds = entryOrdersToBeDeleted}, False, Nothing, Me)
            End If
            If exitOrdersToBeDeleted.Count > 0 Then
                RequestDeleteExitOrder(New DeleteExitOrderModel With {.ExitOrderIds = exitOrdersToBeDeleted}, False, Nothing, Me)
            End If
            If cashRequestsTobeDeleted.Count > 0 Then
                RequestDeleteCashRequest(New DeleteCashRequestModel With {.RequestIds = cashRequestsTobeDeleted}, Me)
            End If
            If creditLoanRequestTobeDeleted.Count > 0 Then
                RequestDeleteCreditLoan(New DeleteCreditLoanModel With {.RequestIds = creditLoanRequestTobeDeleted}, Me)
            End If

        End If
    End Sub
#End Region

#Region "CancelAll"
    ''' <summary>
    ''' Ids arrive as strings and are converted with CLng, which throws on non-numeric text. Async
    ''' Sub means callers cannot await completion.
    ''' </summary>
    Async Sub CancelAllOrders(exitOrders As List(Of String), entryOrders As List(Of String), callerForm As Form)
        Dim i As Integer
        If exitOrders.Count > 0 Then
            i = 0
            Dim exitOrderModel = New DeleteExitOrderModel()
            exitOrderModel.ExitOrderIds = New List(Of Long)
            For Each orderTicketNumber As String In exitOrders
                exitOrderModel.ExitOrderIds.Add(CLng(orderTicketNumber))
                i += 1
                ' Example: with settlementPackageSize 3 and 7 exit ids, batches of 3 and 3 go out
                ' in the loop and the remaining 1 after it. A size of 0 or less sends each id
                ' alone.
                If i >= settlementPackageSize Then
                    i = 0
                    Await CallDeleteExitOrder(exitOrderModel, False, Nothing, Me)
                    ' One model is reused for every batch, so the list is cleared only after the
                    ' awaited call returns; clearing earlier would empty the ids of the batch in
                    ' flight.
                    exitOrderModel.ExitOrderIds.Clear()
                End If
            Next
            ' Sends the remainder left when the count is not a multiple of the package size.
            If exitOrderModel.ExitOrderIds.Count > 0 Then
                Await CallDeleteExitOrder(exitOrderModel, False, Nothing, Me)
            End If
        End If

        ' Entry orders are processed only after every exit batch has been awaited, using the same
        ' batching and remainder rule.
        If entryOrders.Count > 0 Then
            i = 0

            Dim entryOrderModel = New DeleteEntryOrderModel()
            entryOrderModel.EntryOrderIds = New List(Of Long)
            For Each orderTicketNumber As String In entryOrders
                entryOrderModel.EntryOrderIds.Add(CLng(orderTicketNumber))
                i += 1
                If i >= settlementPackageSize Then
                    i = 0
                    Await CallDeleteEntryOrder(entryOrderModel, False, Nothing, Me)
                    entryOrderModel.EntryOrderIds.Clear()
                End If
            Next
            If entryOrderModel.EntryOrderIds.Count > 0 Then
                Await CallDeleteEntryOrder(entryOrderModel, False, Nothing, Me)
            End If

            entryOrderModel.Dispose()
        End If

        ' Marshals to the caller form's thread for the popup. It runs even when both lists were
        ' empty.
        callerForm.InvokeIfRequired(Sub()
                                        ShowPopupMessage("Cancel all orders finished successfully.", "", True)
                                    End Sub)
    End Sub
#End Region


    Private Sub dgrdReport_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdReport.CellClick
        Try
            ' RowIndex > -1 excludes header and other non-data rows. The click flips the checkbox
            ' on the current row, and only on the live transactions report.
            If e.RowIndex > -1 AndAlso LastRequestedReport = ReportType_Enum.LiveTransactionsReport AndAlso e.Column.Name = SelectioncheckBoxColumnName Then
                If dgrdReport.CurrentRow IsNot Nothing Then
                    dgrdReport.CurrentRow.Cells(SelectioncheckBoxColumnName).Value = Not dgrdReport.CurrentRow.Cells(SelectioncheckBoxColumnName).Value
                End If
            End If
        Catch ex As Exception
            ' Errors are logged with the method name and swallowed, so a failed toggle does not
            ' reach the grid's event loop.
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
