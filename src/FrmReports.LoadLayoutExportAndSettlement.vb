' Builds the report window's grid setup and runs its bulk settlement and order actions. LoadLayout
' picks a saved layout file from mGeneral.LastRequestedReport, loads it when it exists, then
' rewrites column header text according to mGeneral.CommissionAsPremium and hides or exposes
' percentage-related columns according to mGeneral.EnablePercentageFeature. The export menu items
' hand dgrdReport to ExportGridView with the chosen format. The settlement, cancel and close
' actions each ask for a Yes/No confirmation first, then build a request and pass it to mServer or
' Server together with Me; three of them make that call on a background thread. LoadLayout should
' run after LastRequestedReport is set and the grid has its columns, because every later step
' reads columns by name.
Imports CyteTro.Dictionaries
Imports System.Runtime.InteropServices
Imports Telerik.WinControls.UI
Imports CyteTro.ManagersShared
Partial Public Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

#Region " Form Designer "
    ''' <summary>
    ''' Loads Layout file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadLayout()
        ' Any exception in the layout work is caught and dropped with no message. The grid is left
        ' in whatever state it reached, and the remaining steps of that case are skipped, for
        ' example when a named column is absent.
        Try
            Dim LayoutFileCompleteURL As String = ""
            ' Only the report types listed below are handled. For any other value of
            ' LastRequestedReport the grid is left as it is and LayoutFileCompleteURL is never
            ' used.
            Select Case mGeneral.LastRequestedReport
                Case General.ReportType_Enum.FinancialStandingsHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.FSHistoryReport
                    ' A missing layout file is not an error: the grid simply keeps its current
                    ' columns. The header and visibility changes below still run either way, and
                    ' because they run after LoadLayout they override any header text or
                    ' visibility saved in the file.
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    ' Both branches set every header explicitly, so when CommissionAsPremium
                    ' changes between loads the labels follow it and no value from the saved file
                    ' or an earlier load survives.
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Trust ' renaming credit to trust if As_Premium
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Value ' renaming equity to value if As_Premium
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedValue ' renaming UsedMargin to Uses Value if As_Premium
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeValue ' renaming FreeMargin to Free Value if As_Premium
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.ValueLevel ' renaming MarginLevel to Value Level if As_Premium
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.MarketDifference ' renaming CurrentPL to Market Difference if As_Premium
                    Else
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Credit
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Equity
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedMargin
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeMargin
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.MarginLevel
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.Pnl
                    End If
                    ' When the feature is on, the columns are only offered in the column chooser
                    ' and their visibility is left to the layout or the user. When it is off they
                    ' are hidden and also removed from the chooser, so the user cannot turn them
                    ' back on.
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = True
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = True
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("AssetsValueBR").IsVisible = False
                        dgrdReport.Columns("AssetsValueSB").IsVisible = False
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = False
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If

                ' Same pattern as the history case, with two more commission headers, and
                ' CurrentPL takes the "current" wording instead of the plain one.
                Case General.ReportType_Enum.FinancialStandingsReport
                    LayoutFileCompleteURL = cLayoutsURLS.DetailedFSReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("TotalOpenCommission").HeaderText = My.Resources.GeneralStrings.TotalOpenPremium ' renaming Total Open Commission to Total Open Premium if As_Premium
                        dgrdReport.Columns("TotalCloseCommission").HeaderText = My.Resources.GeneralStrings.TotalClosePremium ' renaming Total CLose Commission to Total CLose Premium if As_Premium
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Trust ' renaming credit to trust if As_Premium
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Value ' renaming equity to value if As_Premium
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedValue ' renaming UsedMargin to Uses Value if As_Premium
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeValue ' renaming FreeMargin to Free Value if As_Premium
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.ValueLevel ' renaming MarginLevel to Value Level if As_Premium
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference ' renaming CurrentPL to Market Difference if As_Premium
                    Else
                        dgrdReport.Columns("TotalOpenCommission").HeaderText = My.Resources.GeneralStrings.TotalOpenCommission
                        dgrdReport.Columns("TotalCloseCommission").HeaderText = My.Resources.GeneralStrings.TotalCloseCommission
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Credit
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Equity
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedMargin
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeMargin
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.MarginLevel
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                    ' Same three percentage-related columns as the history report, handled in the
                    ' same way.
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = True
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = True
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("AssetsValueBR").IsVisible = False
                        dgrdReport.Columns("AssetsValueSB").IsVisible = False
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = False
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If


                ' The transactions report only relabels the three commission and profit headers
                ' and has no percentage handling.
                Case General.ReportType_Enum.LiveTransactionsReport
                    LayoutFileCompleteURL = cLayoutsURLS.TransactionsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.ClosePremium ' renaming Close Commission to CLose Premium if As_Premium
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalMarketDifference ' renaming [CLose Profit to Total Market Difference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.CloseCommission
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalPnl
                    End If

                ' The next four report types only restore their saved layout. They keep the header
                ' text stored in the file or the grid's default.
                Case General.ReportType_Enum.LoginHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.LoginHistoryReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                Case General.ReportType_Enum.CashRequestsReport
                    LayoutFileCompleteURL = cLayoutsURLS.CashRequestsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                Case General.ReportType_Enum.CreditLoansReport
                    LayoutFileCompleteURL = cLayoutsURLS.CreditLoansReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                Case General.ReportType_Enum.JournalReport
                    LayoutFileCompleteURL = cLayoutsURLS.JournalReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                ' In this report the percentage feature controls the AmountBR and AmountSB
                ' columns, not AssetsValue or Percentage.
                Case General.ReportType_Enum.MoneyTransactionReport
                    LayoutFileCompleteURL = cLayoutsURLS.MoneyTransactionsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    ' Same rule as above: when enabled the columns are only made choosable, and
                    ' when disabled they are hidden and removed from the chooser.
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("AmountBR").VisibleInColumnChooser = True
                        dgrdReport.Columns("AmountSB").VisibleInColumnChooser = True

                    Else

                        dgrdReport.Columns("AmountBR").IsVisible = False
                        dgrdReport.Columns("AmountSB").IsVisible = False
                        dgrdReport.Columns("AmountBR").VisibleInColumnChooser = False
                        dgrdReport.Columns("AmountSB").VisibleInColumnChooser = False
                    End If
                ' Same headers as the detailed standings report, but the percentage feature here
                ' covers only the two AssetsValue columns, never "Percentage".
                Case General.ReportType_Enum.NetFinancialStandingsReport
                    LayoutFileCompleteURL = cLayoutsURLS.NetFSReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("TotalOpenCommission").HeaderText = My.Resources.GeneralStrings.TotalOpenPremium ' renaming Total Open Commission to Total Open Premium if As_Premium
                        dgrdReport.Columns("TotalCloseCommission").HeaderText = My.Resources.GeneralStrings.TotalClosePremium ' renaming Total CLose Commission to Total CLose Premium if As_Premium
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Trust ' renaming credit to trust if As_Premium
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Value ' renaming equity to value if As_Premium
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedValue ' renaming UsedMargin to Uses Value if As_Premium
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeValue ' renaming FreeMargin to Free Value if As_Premium
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.ValueLevel ' renaming MarginLevel to Value Level if As_Premium
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference ' renaming CurrentPL to Market Difference if As_Premium
                    Else
                        dgrdReport.Columns("TotalOpenCommission").HeaderText = My.Resources.GeneralStrings.TotalOpenCommission
                        dgrdReport.Columns("TotalCloseCommission").HeaderText = My.Resources.GeneralStrings.TotalCloseCommission
                        dgrdReport.Columns("Credit").HeaderText = My.Resources.GeneralStrings.Credit
                        dgrdReport.Columns("Equity").HeaderText = My.Resources.GeneralStrings.Equity
                        dgrdReport.Columns("UsedMargin").HeaderText = My.Resources.GeneralStrings.UsedMargin
                        dgrdReport.Columns("FreeMargin").HeaderText = My.Resources.GeneralStrings.FreeMargin
                        dgrdReport.Columns("MarginLevel").HeaderText = My.Resources.GeneralStrings.MarginLevel
                        dgrdReport.Columns("CurrentPL").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = True
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("AssetsValueBR").IsVisible = False
                        dgrdReport.Columns("AssetsValueSB").IsVisible = False
                        dgrdReport.Columns("AssetsValueBR").VisibleInColumnChooser = False
                        dgrdReport.Columns("AssetsValueSB").VisibleInColumnChooser = False
                    End If

                ' The net and detailed open positions reports relabel only the open commission and
                ' the position P&L headers. They have no percentage handling.
                Case General.ReportType_Enum.NetOpenPositionsReport
                    LayoutFileCompleteURL = cLayoutsURLS.NetOpenPositions
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                Case General.ReportType_Enum.OpenPositionsReport
                    LayoutFileCompleteURL = cLayoutsURLS.DetailedOpenPositionsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then

                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                ' The open history reports add the single Percentage column on top of the open
                ' positions headers.
                Case General.ReportType_Enum.OpenHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.OpenHistoryReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If
                Case General.ReportType_Enum.NetOpenHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.NetOpenHistoryReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If
                ' The closed positions reports use the same three headers as the transactions
                ' report, plus the Percentage column rule.
                Case General.ReportType_Enum.ClosedPositionsReport
                    LayoutFileCompleteURL = cLayoutsURLS.ClosedPositionsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.ClosePremium ' renaming Close Commission to CLose Premium if As_Premium
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalMarketDifference ' renaming [CLose Profit to Total Market Difference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.CloseCommission
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalPnl
                    End If

                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If

                Case General.ReportType_Enum.NetClosedPositionsReport
                    LayoutFileCompleteURL = cLayoutsURLS.NetClosedPositionsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenPremium ' renaming open Commission to open Premium if As_Premium
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.ClosePremium ' renaming Close Commission to CLose Premium if As_Premium
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalMarketDifference ' renaming [CLose Profit to Total Market Difference
                    Else
                        dgrdReport.Columns("openCommission").HeaderText = My.Resources.GeneralStrings.OpenCommission
                        dgrdReport.Columns("closeCommission").HeaderText = My.Resources.GeneralStrings.CloseCommission
                        dgrdReport.Columns("closeProfit").HeaderText = My.Resources.GeneralStrings.TotalPnl
                    End If
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If

                ' The orders and user details reports only restore their saved layout.
                Case General.ReportType_Enum.OrdersReport
                    LayoutFileCompleteURL = cLayoutsURLS.OrdersReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If

                Case General.ReportType_Enum.UsersDetailsReport
                    LayoutFileCompleteURL = cLayoutsURLS.UsersDetailsReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If

                ' In the settlement report a single "commission" column is relabelled. The name is
                ' lower-case here, while the trade book case uses "Commission".
                Case General.ReportType_Enum.Settlement
                    LayoutFileCompleteURL = cLayoutsURLS.SettlementReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("commission").HeaderText = My.Resources.GeneralStrings.Premium ' renaming  Commission to  Premium if As_Premium
                    Else
                        dgrdReport.Columns("commission").HeaderText = My.Resources.GeneralStrings.Commission
                    End If
                ' The market history reports use their own string columns. The open variant
                ' relabels only the commission column, and the close variant also relabels the
                ' profit column.
                Case General.ReportType_Enum.OpenMarketHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.OpenMarketHistoryReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("OpenCommissionString").HeaderText = My.Resources.GeneralStrings.Premium ' renaming  Commission to  Premium if As_Premium
                    Else
                        dgrdReport.Columns("OpenCommissionString").HeaderText = My.Resources.GeneralStrings.Commission
                    End If

                Case General.ReportType_Enum.CloseMarketHistoryReport
                    LayoutFileCompleteURL = cLayoutsURLS.CloseMarketHistoryReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("CloseCommissionString").HeaderText = My.Resources.GeneralStrings.Premium ' renaming  Commission to  Premium if As_Premium
                        dgrdReport.Columns("CloseProfitString").HeaderText = My.Resources.GeneralStrings.TotalMarketDifference
                    Else
                        dgrdReport.Columns("CloseCommissionString").HeaderText = My.Resources.GeneralStrings.Commission
                        dgrdReport.Columns("CloseProfitString").HeaderText = My.Resources.GeneralStrings.TotalPnl
                    End If

                ' The trade book combines the commission and P&L header switch with the Percentage
                ' column rule.
                Case General.ReportType_Enum.TradeBookReport
                    LayoutFileCompleteURL = cLayoutsURLS.TradeBookReport
                    If IO.File.Exists(LayoutFileCompleteURL) Then
                        dgrdReport.LoadLayout(LayoutFileCompleteURL)
                    End If
                    If mGeneral.CommissionAsPremium Then
                        dgrdReport.Columns("Commission").HeaderText = My.Resources.GeneralStrings.Premium ' renaming  Commission to  Premium if As_Premium
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
                    Else
                        dgrdReport.Columns("Commission").HeaderText = My.Resources.GeneralStrings.Commission
                        dgrdReport.Columns("posPnlString").HeaderText = My.Resources.GeneralStrings.CurrentPnl
                    End If
                    If mGeneral.EnablePercentageFeature = True Then
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = True
                    Else
                        dgrdReport.Columns("Percentage").IsVisible = False
                        dgrdReport.Columns("Percentage").VisibleInColumnChooser = False
                    End If
            End Select
        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Each export handler sends the whole dgrdReport to ExportGridView and differs only in the
    ''' SpreadExportFormat value. The third argument is always passed as an empty string.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdReport, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")

    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdReport, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")

    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdReport, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdReport, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")

    End Sub

#End Region
    ''' <summary>
    ''' this is a bulk open settlement for all settled closed positions
    ''' </summary>
    Public Sub OpenSettledPositions()
        ' The ReOpenSettlementInProcess flag is only read here, before the confirmation prompt, so
        ' a second request is refused with a popup instead of a prompt. This method never sets or
        ' clears the flag.
        If ReOpenSettlementInProcess Then
            mGeneral.ShowPopupMessage("Open Settlement In Process, Please Wait.", "", True)
            Exit Sub
        End If
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToReOpenSettledPositions, My.Resources.GeneralStrings.OpenSettlement, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
            ' The dictionary is created here and filled by LoadSettlementDic. The Nothing check
            ' after the call can only succeed if that method receives it by reference and replaces
            ' it.
            Dim settlementDic As New Dictionary(Of String, Settlement)
            mGeneral.LoadSettlementDic(settlementDic, "") ' for all symbols
            If settlementDic Is Nothing Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.CouldNotLoadSettlementList)
                Exit Sub
            End If
            ' Collects one manual new-position entry per settlement record, so that all of them go
            ' to the server in a single RequestCreateManualNewPosition call.
            Dim manualMarketModel As New ManualNewMarketModel
            manualMarketModel.ManualMultiNewMarketForm = New DisposableList(Of MultiManualNewPosition)
            For Each settlementItem In settlementDic.Values
                ' Each entry reuses the settled record's amount, currency, type, user and
                ' commission, and the close price becomes the new open price. The comment is
                ' settlementOpenComment plus " - " and the record's own comment when that is not
                ' empty: with "S" and "abc" it becomes "S - abc", and with "" it is just "S". In
                ' VB a Nothing comment also compares equal to "". The date is AppNow formatted for
                ' the server.
                manualMarketModel.ManualMultiNewMarketForm.Add(New MultiManualNewPosition With {.PosAmount = settlementItem.amount, .PosComment = $"{settlementOpenComment}{IIf(settlementItem.comment = "", "", $" - {settlementItem.comment}")}", .PosCurrencyId = settlementItem.currencyId, .PosDate = mGeneral.FormatSystemDateTime(mGeneral.AppNow(), General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True), .PosOpenCommission = settlementItem.commission, .PosPrice = settlementItem.closePrice, .PosType = settlementItem.type, .UserId = settlementItem.UserId})
            Next
            ' An empty settlement list sends no request and shows no message.
            If manualMarketModel.ManualMultiNewMarketForm.Count > 0 Then
                mServer.RequestCreateManualNewPosition(manualMarketModel, True, Nothing, Me)
            End If
            ' The model is disposed on every path after confirmation, including when nothing was
            ' sent, as soon as the request call returns.
            manualMarketModel.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' this method will create for every open asset other side to make open position net zero
    ''' </summary>
    Public Sub ProcessMoneySettlement()
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToProcessMoneySettlement, My.Resources.GeneralStrings.MoneySettlement, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
            ' The client ids come from the last report shown. An empty list means no reset request
            ' and no message.
            Dim clientsIdsCS As List(Of Long) = GetLastReportedIdsClientsOffices()
            If clientsIdsCS.Count > 0 Then
                mServer.RequestResetFinancialStandings(clientsIdsCS, True, Me)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Cancels the orders listed in the current grid, split by kind, because SL/TP orders and entry
    ''' orders use different server requests.
    ''' </summary>
    Private Sub RadMenuItemCancelAllOrders_Click(sender As Object, e As EventArgs) Handles RadMenuItemCancelAllOrders.Click
        If mGeneral.Message(String.Format("{0}?", My.Resources.GeneralStrings.DoYouWantToCancelAllOrders), My.Resources.GeneralStrings.Orders, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
            Dim slTpOrdersIdsLst As List(Of String) = New List(Of String)
            Dim entryOrdersIdsLst As List(Of String) = New List(Of String)
            ' Every row of dgrdReport is walked. The cells "OrderType" and "orderID" must exist,
            ' and OrderType must convert with CInt, because this handler has no Try.
            For Each row As GridViewRowInfo In dgrdReport.Rows
                Dim orderType As CyteTro.General.OrderType_Enum = CInt(row.Cells("OrderType").Value)
                ' SL/TP orders and entry orders, as decided by IsEntryOrder, are collected
                ' separately. Any other order type is ignored.
                If orderType = General.OrderType_Enum.SLTP Then
                    slTpOrdersIdsLst.Add(row.Cells("orderID").Value)
                ElseIf IsEntryOrder(orderType) Then
                    entryOrdersIdsLst.Add(row.Cells("orderID").Value)
                End If
            Next
            ' The permission checks run after the lists are built. A denied permission empties
            ' only its own list, so the other kind can still be cancelled. When no policy is
            ' loaded, neither list is cleared.
            If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManagePosition)
                slTpOrdersIdsLst.Clear()
            End If
            If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteEntry)
                entryOrdersIdsLst.Clear()
            End If
            ' The thread is started only when at least one list has ids left after the permission
            ' checks.
            If slTpOrdersIdsLst.Count > 0 Or entryOrdersIdsLst.Count > 0 Then

                ' The requests run on a background thread, so the UI stays responsive. The SL/TP
                ' cancel is sent before the entry cancel, and both are sent from the same thread
                ' one after the other. The lists are captured by the lambda and are not touched
                ' again on the UI thread.
                Dim thrd As New System.Threading.Thread(Sub()
                                                            If slTpOrdersIdsLst.Count > 0 Then
                                                                ' The second argument is left at its default in both
                                                                ' cancel calls, and the form is passed as the last
                                                                ' argument.
                                                                Server.RequestCancelSLTPOrder(slTpOrdersIdsLst,, Me)
                                                            End If
                                                            If entryOrdersIdsLst.Count > 0 Then
                                                                Server.RequestCancelMultiEntryOrder(entryOrdersIdsLst,, Me)
                                                            End If
                                                        End Sub) With {.IsBackground = True}
                thrd.Start()
            End If
        End If
    End Sub


    ''' <summary>
    ''' After confirmation, the hedge close for all users runs on a background thread with this form
    ''' passed in. Nothing from the grid is read here.
    ''' </summary>
    Private Sub RadMenuItemCloseAllByHedge_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseAllByHedge.Click

        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToCloseAllByHedge, My.Resources.GeneralStrings.CloseAllByHedge, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
            Dim thrd As New Threading.Thread(Sub() CloseAllByHedgeForAllUsers(Me)) With {.IsBackground = True}
            thrd.Start()
        End If

    End Sub

    Private Sub RadMenuItemCloseAllAsSettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseAllAsSettlement.Click
        ' Local settlement must be enabled before the confirmation prompt is shown. Otherwise a
        ' popup explains this and nothing else happens.
        If Not mGeneral.isEnableLocalSettlement Then
            mGeneral.ShowPopupMessage(My.Resources.GeneralStrings.LocalSettlementMessage, My.Resources.GeneralStrings.YourTimeMatters, False)
            Exit Sub
        End If
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToCloseAllAsSettlement, My.Resources.GeneralStrings.OpenSettlement, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then
            ' The bulk close runs on a background thread with this form and False as arguments.
            ' Reopening those positions later goes through OpenSettledPositions.
            Dim thrd As New Threading.Thread(Sub() CloseAllPositionsAsSettlement(Me, False)) With {.IsBackground = True}
            thrd.Start()

        End If
    End Sub
End Class
