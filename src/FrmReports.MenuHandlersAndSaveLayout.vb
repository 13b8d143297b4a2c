' Handles the reports form's menu, grid and layout work. Right-clicking the report grid opens its
' context menu, each report menu item opens the matching report form by calling ShowForm with
' frmMDI, and double-clicking a row opens that row's user. Some menu pairs open the same report
' form and differ only in a flag set just before ShowForm, so the assignment has to come first.
' SaveLayout maps LastRequestedReport to a layout key and saves the grid's layout under it.
' ClearDgrd calls SaveLayout before resetting that value, so the outgoing report's layout is
' stored before its columns are removed.
Imports Telerik.WinControls.UI

Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Only the right button shows the menu. It opens at the click point, because e.X and e.Y are
    ''' relative to the grid, which is passed as the control to show it on.
    ''' </summary>
    Private Sub dgrdReport_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrdReport.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.RadContextMenuReports.Show(dgrdReport, e.X, e.Y)
        End If
    End Sub

    Private Sub RadMenuItemFinancialStandings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFinancialStandings.Click
        ' Sets the flag to False explicitly so an earlier Net choice does not carry over; the Net
        ' item below opens the same form with the flag set to True.
        IsNetFinancialStanding = False
        frmFinancialStandingsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemFinancialStandingsHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFinancialStandingsHistory.Click
        frmFinancialStandingsHistoryReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemFinancialStandingNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFinancialStandingNet.Click
        IsNetFinancialStanding = True
        frmFinancialStandingsReport.ShowForm(frmMDI)
    End Sub

    ''' <summary>
    ''' Empties the grid after saving the current report's layout.
    ''' </summary>
    Public Sub ClearDgrd()
        ' Must run first, because SaveLayout picks its key from LastRequestedReport and needs the
        ' columns still present to capture them.
        SaveLayout()
        ' Resetting after the save means any later SaveLayout call uses this value rather than the
        ' report that was just cleared.
        LastRequestedReport = 0
        dgrdReport.Columns.Clear()
        SetReportsText(0)
    End Sub

    Private Sub RadMenuItemUsersDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemUsersDetails.Click
        frmUsersDetailsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemMoneyTransactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemMoneyTransactions.Click
        frmMoneyTransactionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemCashRequests_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemCashRequests.Click
        frmCashRequestsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemJournal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemJournal.Click
        frmJournalReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemCreditLoans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemCreditLoans.Click
        frmCreditLoansReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemTradeBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemTradeBook.Click
        frmTradeBookReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemLiveTransactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemLiveTransactions.Click
        frmTransactionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemOpenPositions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemOpenPositions.Click
        IsNetOpenPositions = False
        frmOpenPositionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemNetOpenPositions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemNetOpenPositions.Click
        ' Opens the same form as the detailed open-positions item; only the flag value differs.
        IsNetOpenPositions = True
        frmOpenPositionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemDetailedClosedPositionsReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemDetailedClosedPositionsReports.Click
        IsNetClosedPositions = False
        frmClosedPositionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemNetClosedPositionsReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemNetClosedPositionsReports.Click
        ' Opens the same form as the detailed closed-positions item; only the flag value differs.
        IsNetClosedPositions = True
        frmClosedPositionsReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemOrdersReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemOrdersReport.Click
        frmOrdersReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemFontSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFontSettings.Click
        ' Passes the grid itself, so the font dialog works on this grid, together with the Reports
        ' title string.
        frmFontSettings.ShowForm(frmMDI, dgrdReport, My.Resources.GeneralStrings.Reports)
    End Sub

    Private Sub RadMenuItemLoginHistoryReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemLoginHistoryReport.Click
        frmLoginHistoryReport.ShowForm(frmMDI)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    ''' <summary>
    ''' Sets the chooser's position and title on every call, building the title from two resource
    ''' strings joined by " - ". It calls Show only when the chooser is hidden, so a second click
    ''' leaves the open window in place.
    ''' </summary>
    Private Sub ShowColumnChooser()
        dgrdReport.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdReport.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.Reports
        If dgrdReport.ColumnChooser.Visible = False Then
            dgrdReport.ColumnChooser.Show(Me)
        End If
    End Sub

    Private Sub dgrdReport_CellDoubleClick(ByVal sender As Object, ByVal e As GridViewCellEventArgs) Handles dgrdReport.CellDoubleClick
        If e.RowIndex > -1 And e.ColumnIndex > -1 Then 'only if the double click wasn't on the header on the empty space
            Dim _SelectedRow As GridViewRowInfo = e.Row
            ' The current report's columns must include one named UserID. Its value is converted
            ' with CLng and passed with two False flags and this form.
            SelectUser(CLng(_SelectedRow.Cells("UserID").Value), False, False, Me)
        End If
    End Sub


    ''' <summary>
    ''' Stores the grid's current column layout under a key chosen from LastRequestedReport. Most
    ''' report types get their own cLayoutsURLS key, and each net or detailed variant has a separate
    ''' one. For example, OpenPositionsReport saves to DetailedOpenPositionsReport, while
    ''' NetOpenPositionsReport saves to NetOpenPositions.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            ' The empty value is never used for saving, because any report type not listed below
            ' takes Case Else and returns first.
            Dim ReportKey As String = ""

            ' A new report type needs its own case here; otherwise its layout is silently skipped.
            Select Case LastRequestedReport
                Case General.ReportType_Enum.FinancialStandingsHistoryReport
                    ReportKey = cLayoutsURLS.FSHistoryReport
                Case General.ReportType_Enum.FinancialStandingsReport
                    ReportKey = cLayoutsURLS.DetailedFSReport
                Case General.ReportType_Enum.LiveTransactionsReport
                    ReportKey = cLayoutsURLS.TransactionsReport
                Case General.ReportType_Enum.LoginHistoryReport
                    ReportKey = cLayoutsURLS.LoginHistoryReport
                Case General.ReportType_Enum.MoneyTransactionReport
                    ReportKey = cLayoutsURLS.MoneyTransactionsReport
                Case General.ReportType_Enum.CashRequestsReport
                    ReportKey = cLayoutsURLS.CashRequestsReport
                Case General.ReportType_Enum.CreditLoansReport
                    ReportKey = cLayoutsURLS.CreditLoansReport
                Case General.ReportType_Enum.JournalReport
                    ReportKey = cLayoutsURLS.JournalReport
                Case General.ReportType_Enum.NetFinancialStandingsReport
                    ReportKey = cLayoutsURLS.NetFSReport
                Case General.ReportType_Enum.NetOpenPositionsReport
                    ReportKey = cLayoutsURLS.NetOpenPositions
                Case General.ReportType_Enum.OpenPositionsReport
                    ReportKey = cLayoutsURLS.DetailedOpenPositionsReport
                Case General.ReportType_Enum.OpenHistoryReport
                    ReportKey = cLayoutsURLS.OpenHistoryReport
                Case General.ReportType_Enum.NetOpenHistoryReport
                    ReportKey = cLayoutsURLS.NetOpenHistoryReport
                Case General.ReportType_Enum.ClosedPositionsReport
                    ReportKey = cLayoutsURLS.ClosedPositionsReport
                Case General.ReportType_Enum.NetClosedPositionsReport
                    ReportKey = cLayoutsURLS.NetClosedPositionsReport
                Case General.ReportType_Enum.OrdersReport
                    ReportKey = cLayoutsURLS.OrdersReport
                Case General.ReportType_Enum.UsersDetailsReport
                    ReportKey = cLayoutsURLS.UsersDetailsReport
                Case General.ReportType_Enum.Settlement
                    ReportKey = cLayoutsURLS.SettlementReport
                Case General.ReportType_Enum.OpenMarketHistoryReport
                    ReportKey = cLayoutsURLS.OpenMarketHistoryReport
                Case General.ReportType_Enum.CloseMarketHistoryReport
                    ReportKey = cLayoutsURLS.CloseMarketHistoryReport
                Case General.ReportType_Enum.TradeBookReport
                    ReportKey = cLayoutsURLS.TradeBookReport
                Case Else
                    Return
            End Select

            ' Any exception from the mapping or the save is caught and ignored. A failed save
            ' therefore does not stop a caller such as ClearDgrd from going on to clear the grid.
            dgrdReport.SaveLayout(ReportKey)
        Catch ex As Exception

        End Try

    End Sub

End Class
