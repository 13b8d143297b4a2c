' Applies user list settings (search row, grouping, font) across the grids of many forms, switches
' status labels on the main MDI form, and exports a grid to PDF or a spreadsheet file. Most
' methods read the shared systemSettings object and the form instances directly, so those must
' exist before any call. Export runs in order: ExportGridView starts a background thread,
' CallExportGridView renders into memory, writes the file, opens it, and then notifies through the
' grid's thread. Summary helpers rebuild module-level dictionaries and binding sources. Report
' helpers replay the last requested report parameters.
#Region " Imports "

Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Web
Imports Telerik.WinControls
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export

#End Region

Partial Module mGeneral

#Region " Variables "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Sets AllowSearchRow on every listed grid except the market-watch grid. That grid only has
    ''' its search-row behavior configured below, and this happens on every call whatever
    ''' searchEnabled is.
    ''' </summary>
    Sub ApplyListsSearch(searchEnabled As Boolean)
        frmAmountUnits.dgrdAmountUnits.AllowSearchRow = searchEnabled
        frmClosedSummary.dgrdClosedSummary.AllowSearchRow = searchEnabled
        FrmHistory.dgrdHistory.AllowSearchRow = searchEnabled
        frmLiveTransactions.dgrdTransactionsLog.AllowSearchRow = searchEnabled
        frmMarginCall.dgrdMarginCall.AllowSearchRow = searchEnabled
        frmPendingCashRequests.dgrdItems.AllowSearchRow = searchEnabled
        frmPendingCreditLoans.dgrdItems.AllowSearchRow = searchEnabled
        frmChattingScreen.dgrdItems.AllowSearchRow = searchEnabled
        frmPendingRoboOrders.dgrdItems.AllowSearchRow = searchEnabled
        FrmLiveUsers.dgrdLiveUsers.AllowSearchRow = searchEnabled
        FrmMailBox.dgrdMailbox.AllowSearchRow = searchEnabled
        frmNetTrade.dgrdNetDeals.AllowSearchRow = searchEnabled
        FrmNews.dgrdNews.AllowSearchRow = searchEnabled
        frmOpenedSummary.dgrdOpenedSummary.AllowSearchRow = searchEnabled
        frmOrders.dgrdOrders.AllowSearchRow = searchEnabled
        FrmReports.dgrdReport.AllowSearchRow = searchEnabled
        frmTrade.dgrdOpenPositions.AllowSearchRow = searchEnabled
        frmLiquidationCockpit.dgrdRules.AllowSearchRow = searchEnabled
        FrmSessionMonitorCockpit.dgrdAddresses.AllowSearchRow = searchEnabled
        FrmAlerts.dgrdAlerts.AllowSearchRow = searchEnabled
        frmCashRequests.dgrdItems.AllowSearchRow = searchEnabled
        frmCreditLoans.dgrdItems.AllowSearchRow = searchEnabled

        ' The market-watch search row is case-insensitive and pinned to the top. It searches
        ' asynchronously after a 500 ms pause in typing, highlights matches and selects the first
        ' result.
        With FrmMarketWatch.dgrdSymbols.MasterView.TableSearchRow
            .CaseSensitive = False
            .AutomaticallySelectFirstResult = True
            .CloseOnEscape = True
            .HighlightResults = True
            .IsPinned = True
            .IsSearchAsync = True
            .PinPosition = PinnedRowPosition.Top
            .SearchDelay = 500
            .ShowClearButton = True
            .ShowCloseButton = True
        End With

    End Sub

    ''' <summary>
    ''' Unlike ApplyListsSearch, this also sets the market-watch grid, so grouping there follows the
    ''' flag.
    ''' </summary>
    Sub ApplyListsGrouping(groupingEnabled As Boolean)
        frmAmountUnits.dgrdAmountUnits.EnableGrouping = groupingEnabled
        frmClosedSummary.dgrdClosedSummary.EnableGrouping = groupingEnabled
        FrmHistory.dgrdHistory.EnableGrouping = groupingEnabled
        frmLiveTransactions.dgrdTransactionsLog.EnableGrouping = groupingEnabled
        frmMarginCall.dgrdMarginCall.EnableGrouping = groupingEnabled
        frmPendingCashRequests.dgrdItems.EnableGrouping = groupingEnabled
        frmPendingCreditLoans.dgrdItems.EnableGrouping = groupingEnabled
        frmChattingScreen.dgrdItems.EnableGrouping = groupingEnabled
        frmPendingRoboOrders.dgrdItems.EnableGrouping = groupingEnabled
        FrmLiveUsers.dgrdLiveUsers.EnableGrouping = groupingEnabled
        FrmMailBox.dgrdMailbox.EnableGrouping = groupingEnabled
        FrmMarketWatch.dgrdSymbols.EnableGrouping = groupingEnabled
        frmNetTrade.dgrdNetDeals.EnableGrouping = groupingEnabled
        FrmNews.dgrdNews.EnableGrouping = groupingEnabled
        frmOpenedSummary.dgrdOpenedSummary.EnableGrouping = groupingEnabled
        frmOrders.dgrdOrders.EnableGrouping = groupingEnabled
        FrmReports.dgrdReport.EnableGrouping = groupingEnabled
        frmTrade.dgrdOpenPositions.EnableGrouping = groupingEnabled
        frmLiquidationCockpit.dgrdRules.EnableGrouping = groupingEnabled
        FrmSessionMonitorCockpit.dgrdAddresses.EnableGrouping = groupingEnabled
        FrmAlerts.dgrdAlerts.EnableGrouping = groupingEnabled
        frmCashRequests.dgrdItems.EnableGrouping = groupingEnabled
        frmCreditLoans.dgrdItems.EnableGrouping = groupingEnabled
    End Sub

    ''' <summary>
    ''' The margin-level, total-values and assets groups each need both their setting and a trading
    ''' type other than Physical_Trading. Time and GMT offset depend only on their own settings.
    ''' Each group shows or collapses its description, value and separator together.
    ''' </summary>
    Sub ApplyStatusLabels()

        ' The trading type is read once, so all three checks below use the same value.
        Dim isPhysicalTrading As Boolean = GetSelectedUserTradingType() = General.TradingType_Enum.Physical_Trading

        If systemSettings.ShowMarginLevel AndAlso Not isPhysicalTrading Then
            frmMDI.lblMarginLevelDesc.Visibility = ElementVisibility.Visible
            frmMDI.lblMarginLevelValue.Visibility = ElementVisibility.Visible
            frmMDI.CommandBarSeparatorMarginLevel.Visibility = ElementVisibility.Visible
        Else
            frmMDI.lblMarginLevelDesc.Visibility = ElementVisibility.Collapsed
            frmMDI.lblMarginLevelValue.Visibility = ElementVisibility.Collapsed
            frmMDI.CommandBarSeparatorMarginLevel.Visibility = ElementVisibility.Collapsed
        End If

        If systemSettings.ShowTotalValues AndAlso Not isPhysicalTrading Then
            frmMDI.lblTotalValuesDesc.Visibility = ElementVisibility.Visible
            frmMDI.lblTotalValuesValue.Visibility = ElementVisibility.Visible
            frmMDI.TotalValuesSeperator.Visibility = ElementVisibility.Visible
        Else
            frmMDI.lblTotalValuesDesc.Visibility = ElementVisibility.Collapsed
            frmMDI.lblTotalValuesValue.Visibility = ElementVisibility.Collapsed
            frmMDI.TotalValuesSeperator.Visibility = ElementVisibility.Collapsed
        End If

        If systemSettings.ShowAssetsValue AndAlso Not isPhysicalTrading Then
            frmMDI.lblAssetsValueDesc.Visibility = ElementVisibility.Visible
            frmMDI.lblAssetsValueValue.Visibility = ElementVisibility.Visible
            frmMDI.AssetsSeperator.Visibility = ElementVisibility.Visible
        Else
            frmMDI.lblAssetsValueDesc.Visibility = ElementVisibility.Collapsed
            frmMDI.lblAssetsValueValue.Visibility = ElementVisibility.Collapsed
            frmMDI.AssetsSeperator.Visibility = ElementVisibility.Collapsed
        End If

        If systemSettings.ShowTime Then
            frmMDI.lblServerTime.Visibility = ElementVisibility.Visible
            frmMDI.TimeSeperator.Visibility = ElementVisibility.Visible
        Else
            frmMDI.lblServerTime.Visibility = ElementVisibility.Collapsed
            frmMDI.TimeSeperator.Visibility = ElementVisibility.Collapsed
        End If

        If systemSettings.ShowGMTOffset Then
            frmMDI.lblGMTOffset.Visibility = ElementVisibility.Visible
            frmMDI.GMTSeperator.Visibility = ElementVisibility.Visible
        Else
            frmMDI.lblGMTOffset.Visibility = ElementVisibility.Collapsed
            frmMDI.GMTSeperator.Visibility = ElementVisibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' Reads systemSettings with no null check, so settings must already be loaded. Auto-arrange
    ''' loading runs first, then the search and grouping flags are applied to the grids.
    ''' </summary>
    Sub ApplyListsSettings()
        LoadAutoArrangeGridViews("")

        ApplyListsSearch(systemSettings.SearchEnabled)
        ApplyListsGrouping(systemSettings.GroupingEnabled)
    End Sub

    ''' <summary>
    ''' The dialog is owned by frmMDI and defaults to the first button. Right-to-left layout follows
    ''' AppIsRightToLeft; IIf returns an Object that is converted to the RightToLeft value.
    ''' </summary>
    Function Message(body As String, subject As String, buttons As MessageBoxButtons, icon As RadMessageIcon) As DialogResult
        Return RadMessageBox.Show(frmMDI, body, subject, buttons, icon, MessageBoxDefaultButton.Button1, IIf(AppIsRightToLeft, RightToLeft.Yes, RightToLeft.No))
    End Function

    ''' <summary>
    ''' Visits every row and cell of the market-watch, open-positions and orders grids. Each cell's
    ''' style gets the grid element's back color and then Reset.
    ''' </summary>
    Public Sub ResetRowsStyles()
        For Each r In FrmMarketWatch.dgrdSymbols.Rows
            For Each c As GridViewCellInfo In r.Cells
                c.Style.BackColor = FrmMarketWatch.dgrdSymbols.GridViewElement.BackColor
                c.Style.Reset()
            Next c
        Next r

        For Each r In frmTrade.dgrdOpenPositions.Rows
            For Each c As GridViewCellInfo In r.Cells
                c.Style.BackColor = frmTrade.dgrdOpenPositions.GridViewElement.BackColor
                c.Style.Reset()
            Next c
        Next r


        For Each r In frmOrders.dgrdOrders.Rows
            For Each c As GridViewCellInfo In r.Cells
                c.Style.BackColor = frmOrders.dgrdOrders.GridViewElement.BackColor
                c.Style.Reset()
            Next c
        Next r
    End Sub

    ''' <summary>
    ''' Same cell-style pass as ResetRowsStyles, applied only to the live transactions grid.
    ''' </summary>
    Sub ResetLiveTrxRowsStyles()
        For Each r In frmLiveTransactions.dgrdTransactionsLog.Rows
            For Each c As GridViewCellInfo In r.Cells
                c.Style.BackColor = frmLiveTransactions.dgrdTransactionsLog.GridViewElement.BackColor
                c.Style.Reset()
            Next c
        Next r
    End Sub

    ''' <summary>
    ''' Maps a user type to a short prefix. Any type not listed returns an empty string.
    ''' </summary>
    Function CreatedByType(type As General.UsersTypes_Enum) As String

        Dim txt As String = ""
        Select Case type
            Case General.UsersTypes_Enum.Client
                txt = "CLT-"
            Case General.UsersTypes_Enum.Dealer
                txt = "DLR-"
            Case General.UsersTypes_Enum.Department
                txt = "DEP-"
            Case General.UsersTypes_Enum.Office
                txt = "OFC-"
        End Select
        Return txt
    End Function

    ''' <summary>
    ''' Has no declared return type, so callers receive an Object holding "Yes" or "No".
    ''' </summary>
    Public Function GetYesNoString(value As Boolean)
        Return IIf(value, "Yes", "No")
    End Function

    ''' <summary>
    ''' Starts the export on a background thread so the caller returns at once. IsBackground keeps
    ''' the thread from holding the process open at exit. The Try only covers creating and starting
    ''' the thread; CallExportGridView handles its own errors.
    ''' </summary>
    Public Sub ExportGridView(gridView As RadGridView, ExportFormat As SpreadExportFormat, Optional fileName As String = "")
        Try
            Dim t As New Thread(Sub() CallExportGridView(gridView, ExportFormat, fileName)) With {.IsBackground = True}
            t.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the export in a MemoryStream and writes it to disk only after rendering finishes. If
    ''' rendering throws, no file is created or overwritten. The file is then opened, and the export
    ''' notification runs afterwards whether the export succeeded or failed.
    ''' </summary>
    Public Sub CallExportGridView(gridView As RadGridView, ExportFormat As SpreadExportFormat, Optional fileName As String = "")

        Try
            Try
                ' A failure here is only logged, and the export continues.
                SetProcessDpiAwareness(Process_DPI_Awareness.Process_DPI_Unaware)
            Catch ex As Exception
                AddLog("SetProcessDpiAwareness Exception maybe old windows: " & ex.Message, General.LogType_Enum._Error, ex)
            End Try

            Dim filePath As String
            ' With no file name, the path is commonAppDataFolder\exports\ plus the grid name, a
            ' yyyyMMddHHmmss stamp and the format's enum name as extension. For example, grid
            ' dgrdOrders with Pdf gives dgrdOrders followed by 14 digits and ".Pdf".
            If fileName = "" Then
                filePath = commonAppDataFolder & "\exports\" & gridView.Name & GetDateString(AppNow, "yyyyMMddHHmmss") & "." & ExportFormat.ToString()
            Else
                filePath = fileName
            End If

            ' Defaults to no visual styling when systemSettings has not been created yet.
            Dim exportVisualSettings = False

            If systemSettings IsNot Nothing Then
                exportVisualSettings = systemSettings.ExportVisualSettings
            End If

            Using stream As New MemoryStream()
                If ExportFormat = SpreadExportFormat.Pdf Then
                    Dim pdfExporter As GridViewPdfExport = New GridViewPdfExport(gridView)
                    pdfExporter.ExportVisualSettings = exportVisualSettings
                    pdfExporter.HiddenColumnOption = HiddenOption.DoNotExport
                    pdfExporter.PagingExportOption = PagingExportOption.AllPages
                    pdfExporter.RadGridViewToExport = gridView

                    pdfExporter.FitToPageWidth = True
                    pdfExporter.ShowHeaderAndFooter = True
                    Dim logoImage As Image = Nothing
                    ' The logo is optional and loaded only when the file exists. It is disposed in
                    ' the Finally after RunExport, so the image file is released even if rendering
                    ' throws.
                    If IO.File.Exists(loginLogoPath) Then
                        logoImage = Image.FromFile(loginLogoPath)
                        pdfExporter.Logo = logoImage
                        pdfExporter.LogoAlignment = ContentAlignment.TopCenter
                        pdfExporter.LogoLayout = LogoLayout.None
                    End If

                    pdfExporter.ShowHeaderAndFooter = True
                    pdfExporter.Scale = 1.2
                    ' Pages are fixed at 500 by 500, with content scaled by 1.2 and fitted to the
                    ' page width.
                    pdfExporter.PageSize = New Drawing.SizeF(500, 500)

                    pdfExporter.SummariesExportOption = SummariesOption.ExportAll

                    Dim pdfRenderer = New PdfExportRenderer()

                    Try
                        pdfExporter.RunExport(stream, pdfRenderer)
                    Finally
                        If logoImage IsNot Nothing Then logoImage.Dispose()
                    End Try
                Else
                    Dim spreadExporter As GridViewSpreadExport = New GridViewSpreadExport(gridView)
                    spreadExporter.ExportFormat = ExportFormat
                    spreadExporter.ExportVisualSettings = exportVisualSettings
                    ' The file mode is set on the exporter, but output goes to the MemoryStream;
                    ' the FileStream below does the actual create-or-overwrite.
                    spreadExporter.FileExportMode = FileExportMode.CreateOrOverrideFile
                    spreadExporter.FreezeHeaderRow = True
                    spreadExporter.HiddenColumnOption = HiddenOption.DoNotExport
                    spreadExporter.PagingExportOption = PagingExportOption.AllPages
                    spreadExporter.RadGridViewToExport = gridView
                    spreadExporter.SummariesExportOption = SummariesOption.ExportAll
                    ' Spreadsheet sheet names are limited to 31 characters, so longer grid names
                    ' are cut. For example, a 40-character name keeps its first 31 characters.
                    If gridView.Name.Length > 31 Then
                        spreadExporter.SheetName = gridView.Name.Substring(0, 31)
                    Else
                        spreadExporter.SheetName = gridView.Name
                    End If
                    Dim spreadRenderer = New SpreadExportRenderer()
                    spreadExporter.RunExport(stream, spreadRenderer)
                End If
                ' Creates the target folder when missing, which is what lets the default exports
                ' folder work on first use. FileMode.Create overwrites an existing file of the
                ' same name.
                Dim fi = New FileInfo(filePath)
                If Not fi.Directory.Exists Then Directory.CreateDirectory(fi.DirectoryName)
                Using fs As New FileStream(filePath, FileMode.Create, FileAccess.Write)
                    stream.WriteTo(fs)
                End Using

            End Using
            ' StartProcess runs only when the file is present after writing; otherwise the full
            ' path is shown to the user.
            If File.Exists(filePath) Then
                StartProcess(filePath)
            Else
                Message("Export File Does Not Exist! " & vbCrLf & filePath, "Export File Does Not Exist", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If


        Catch ex As Exception
            ' When there is an inner exception, its full text (including stack) is added ahead of
            ' the outer message.
            If ex.InnerException IsNot Nothing Then
                Message("Exception while exporting list: " & vbCrLf & "Inner: " & ex.InnerException.ToString & vbCrLf & "Exception message: " & ex.Message, "Exception while exporting list", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
            Else
                Message("Exception while exporting list: " & vbCrLf & "Exception message: " & ex.Message, "Exception while exporting list", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
            End If
        End Try
        Try
            ' Runs ShowExportNotification on the grid's thread, since this code is on the export
            ' thread. Any failure in that call is ignored.
            gridView.InvokeIfRequired(AddressOf ShowExportNotification)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips the value in the named column of the current row when the user is on a different
    ''' column of that row. It does nothing with no current row or column, or when the named column
    ''' itself is current.
    ''' </summary>
    Sub FocusOnCheckBoxCell(dgrd As RadGridView, ColumnName As String)
        Try

            If dgrd.CurrentRow Is Nothing OrElse dgrd.CurrentColumn Is Nothing OrElse dgrd.CurrentColumn.Name = ColumnName Then
                Return
            End If
            ' Not is applied to the cell's Object value, so the value must convert to Boolean.
            ' Otherwise the exception is logged below.
            dgrd.CurrentRow.Cells(ColumnName).Value = Not (dgrd.CurrentRow.Cells(ColumnName).Value)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped while finalizingSystem is set. Otherwise every record is disposed and the dictionary
    ''' and binding source are replaced by new empty instances. Anything still holding the old
    ''' instances keeps the old, cleared ones, so bindings must be pointed at the new binding
    ''' source.
    ''' </summary>
    Sub DisposeClosedSummaries()
        If finalizingSystem Then
            Exit Sub
        End If
        For Each item As CloseSummaryRecord In closedSummaryDic.Values
            item.Dispose()
        Next
        closedSummaryDic.Clear()
        closedSummaryBindingSource.Clear()
        closedSummaryDic = Nothing
        closedSummaryBindingSource = Nothing

        closedSummaryDic = New Dictionary(Of String, CloseSummaryRecord)
        closedSummaryBindingSource = New SafeBindingSource
    End Sub

    ''' <summary>
    ''' Same rebuild as DisposeClosedSummaries. It also replaces the totals record with a fresh one
    ''' whose CurrencyId is -1.
    ''' </summary>
    Sub DisposeOpenedSummaries()
        If finalizingSystem Then
            Exit Sub
        End If
        For Each item As OpenSummaryRecord In openedSummaryDic.Values
            item.Dispose()
        Next
        openedSummaryDic.Clear()
        openedSummaryBindingSource.Clear()
        openedSummaryDic = Nothing
        openSummaryTotalsObject = Nothing
        openSummaryTotalsObject = New OpenSummaryRecord() With {.CurrencyId = -1}
        openedSummaryBindingSource = Nothing

        openedSummaryDic = New Dictionary(Of String, OpenSummaryRecord)
        openedSummaryBindingSource = New SafeBindingSource
    End Sub

    ''' <summary>
    ''' Assigns the same Font instance to each listed grid. Unlike the search and grouping lists,
    ''' this list leaves out the amount-units, liquidation-cockpit and session-monitor grids.
    ''' </summary>
    Public Sub ApplyFontOnAllForms(font As Font)
        FrmMarketWatch.dgrdSymbols.Font = font
        frmClosedSummary.dgrdClosedSummary.Font = font
        FrmHistory.dgrdHistory.Font = font
        frmLiveTransactions.dgrdTransactionsLog.Font = font
        frmMarginCall.dgrdMarginCall.Font = font
        frmPendingCashRequests.dgrdItems.Font = font
        frmPendingCreditLoans.dgrdItems.Font = font
        frmChattingScreen.dgrdItems.Font = font
        frmPendingRoboOrders.dgrdItems.Font = font
        FrmLiveUsers.dgrdLiveUsers.Font = font
        FrmMailBox.dgrdMailbox.Font = font
        frmNetTrade.dgrdNetDeals.Font = font
        FrmNews.dgrdNews.Font = font
        frmOpenedSummary.dgrdOpenedSummary.Font = font
        frmOrders.dgrdOrders.Font = font
        FrmReports.dgrdReport.Font = font
        FrmTrade.dgrdOpenPositions.Font = font
        FrmAlerts.dgrdAlerts.Font = font
        frmCashRequests.dgrdItems.Font = font
        frmCreditLoans.dgrdItems.Font = font
    End Sub

    ''' <summary>
    ''' Logs the message, then shows a new frmMultiMessage owned by frmMDI on every call.
    ''' </summary>
    Public Sub ShowPopupMessage(message As String, Optional title As String = "", Optional isSimpleMessage As Boolean = False)
        AddLog("Popup Shown: " & message, General.LogType_Enum._Info, Nothing)
        Dim multiMessageForm As New frmMultiMessage()
        multiMessageForm.ShowForm(frmMDI, message, title, isSimpleMessage)
    End Sub

    ''' <summary>
    ''' Saves the reports layout, then re-requests the detailed open-positions report with the
    ''' stored last ids, currency, type, date range and demo flag. Clearing IsNetOpenPositions
    ''' selects the non-net report.
    ''' </summary>
    Public Sub GetOpenPositionsReportWithLastRequestedData(CallerForm As Form)
        FrmReports.SaveLayout()
        IsNetOpenPositions = False
        RequestGetOpenPositionsReport(GetLastReportedIdsClientsOffices, lastOpenPositionsReportCurrencyId, lastOpenPositionsReportType, lastReportedFromDate, lastReportedToDate, lastReportedWithDemo, Nothing, CallerForm)
    End Sub

    ''' <summary>
    ''' Replays the financial standings request with the stored ids, demo and totals flags. Only
    ''' isMoneySettlement comes from the caller, and IsNetFinancialStanding is cleared first.
    ''' </summary>
    Public Sub GetDetailedFinancialStandingsWithLastRequestedData(CallerForm As Form, isMoneySettlement As Boolean)
        FrmReports.SaveLayout()
        IsNetFinancialStanding = False
        RequestGetFinancialStandingsReport(GetLastReportedIdsClientsOffices, lastReportedWithDemo, lastReportedWithTotals, isMoneySettlement, Nothing, CallerForm)
    End Sub

    ''' <summary>
    ''' Replays the orders report with the stored ids, date range, currency, type and demo flag,
    ''' after saving the reports layout.
    ''' </summary>
    Public Sub GetOrdersReportWithLastRequestedData(CallerForm As Form)
        FrmReports.SaveLayout()
        RequestGetOrdersReport(GetLastReportedIdsClientsOffices, lastReportedFromDate, lastReportedToDate, lastOrdersReportCurrencyId, lastOrdersReportType, lastReportedWithDemo, Nothing, CallerForm)
    End Sub

#End Region

    ''' <summary>
    ''' An in-memory copy of the image file, so the file is not kept open while the image is shown.
    ''' </summary>
    Public Function LoadLogoCopy(ByVal path As String) As Image
        ' The Using disposes the file-backed image after the Bitmap copy is made, even though
        ' Return leaves the block. Image.FromFile throws when the path is missing or is not a
        ' valid image.
        Using fileImage As Image = Image.FromFile(path)
            Return New Bitmap(fileImage)
        End Using
    End Function

End Module
