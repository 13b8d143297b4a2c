Partial Class FrmReports
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReports))
        Dim TableViewDefinition7 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdReport = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuReports = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemCancelAllOrders = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDeleteSelected = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseAllByHedge = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseAllAsSettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseAllAsExpiry = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenSettledPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSettledReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMoneySettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemLiveTransactions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMoneyTransactions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCashRequests = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemJournal = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCreditLoans = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemTradeBook = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemUsersDetails = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemClosedPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedClosedPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetClosedPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedOpenHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetOpenHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOrdersReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFSReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemHistoryReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFinancialStandings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFinancialStandingsHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFinancialStandingNet = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLoginHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMarketOrderHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadStatusStripTotals = New Telerik.WinControls.UI.RadStatusStrip()
        Me.lblTotals = New Telerik.WinControls.UI.RadLabelElement()
        CType(Me.dgrdReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdReport.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStripTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdReport
        '
        Me.dgrdReport.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdReport, "dgrdReport")
        Me.dgrdReport.MasterTemplate.AllowAddNewRow = False
        Me.dgrdReport.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdReport.MasterTemplate.AllowDeleteRow = False
        Me.dgrdReport.MasterTemplate.AllowEditRow = False
        Me.dgrdReport.MasterTemplate.AllowRowResize = False
        Me.dgrdReport.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdReport.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdReport.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdReport.MasterTemplate.EnableGrouping = False
        Me.dgrdReport.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdReport.MasterTemplate.ViewDefinition = TableViewDefinition7
        Me.dgrdReport.MasterTemplate.AutoExpandGroups = True
        Me.dgrdReport.Name = "dgrdReport"
        Me.dgrdReport.ThemeName = "ControlDefault"
        '
        'RadContextMenuReports
        '
        Me.RadContextMenuReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDeleteSelected, Me.RadMenuItemCancelAllOrders, Me.RadMenuItemCloseAllByHedge, Me.RadMenuItemCloseAllAsSettlement, Me.RadMenuItemCloseAllAsExpiry, Me.RadMenuItemOpenSettledPositions, Me.RadMenuItemSettledReport, Me.RadMenuItemMoneySettlement, Me.RadMenuSeparatorItem2, Me.RadMenuItemLiveTransactions, Me.RadMenuItemMoneyTransactions, Me.RadMenuItemUsersDetails, Me.RadMenuItemOpenPositionsReports, Me.RadMenuItemHistoryReports, Me.RadMenuItemOrdersReport, Me.RadMenuItemFSReports, Me.RadMenuItemLoginHistoryReport, Me.RadMenuItemMarketOrderHistoryReport, Me.RadMenuItemCashRequests, Me.RadMenuItemCreditLoans, Me.RadMenuItemTradeBook, Me.RadMenuItemJournal, Me.RadMenuSeparatorItem1, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuReports.ThemeName = "ControlDefault"
        '
        'RadContextMenuReports.DropDown
        '
        Me.RadContextMenuReports.DropDown.AnimationEnabled = False
        '
        'RadMenuItemCancelAllOrders
        '
        Me.RadMenuItemCancelAllOrders.Name = "RadMenuItemCancelAllOrders"
        resources.ApplyResources(Me.RadMenuItemCancelAllOrders, "RadMenuItemCancelAllOrders")
        Me.RadMenuItemCancelAllOrders.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemDeleteSelected
        '
        Me.RadMenuItemDeleteSelected.Name = "RadMenuItemDeleteSelected"
        resources.ApplyResources(Me.RadMenuItemDeleteSelected, "RadMenuItemDeleteSelected")
        Me.RadMenuItemDeleteSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemCloseAllByHedge
        '
        Me.RadMenuItemCloseAllByHedge.Name = "RadMenuItemCloseAllByHedge"
        resources.ApplyResources(Me.RadMenuItemCloseAllByHedge, "RadMenuItemCloseAllByHedge")
        Me.RadMenuItemCloseAllByHedge.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemCloseAllAsSettlement
        '
        Me.RadMenuItemCloseAllAsSettlement.Name = "RadMenuItemCloseAllAsSettlement"
        resources.ApplyResources(Me.RadMenuItemCloseAllAsSettlement, "RadMenuItemCloseAllAsSettlement")
        Me.RadMenuItemCloseAllAsSettlement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemCloseAllAsExpiry
        '
        Me.RadMenuItemCloseAllAsExpiry.Name = "RadMenuItemCloseAllAsExpiry"
        resources.ApplyResources(Me.RadMenuItemCloseAllAsExpiry, "RadMenuItemCloseAllAsExpiry")
        Me.RadMenuItemCloseAllAsExpiry.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemOpenSettledPositions
        '
        Me.RadMenuItemOpenSettledPositions.Name = "RadMenuItemOpenSettledPositions"
        resources.ApplyResources(Me.RadMenuItemOpenSettledPositions, "RadMenuItemOpenSettledPositions")
        Me.RadMenuItemOpenSettledPositions.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemSettledReport
        '
        Me.RadMenuItemSettledReport.Name = "RadMenuItemSettledReport"
        resources.ApplyResources(Me.RadMenuItemSettledReport, "RadMenuItemSettledReport")
        Me.RadMenuItemSettledReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemMoneySettlement
        '
        Me.RadMenuItemMoneySettlement.Name = "RadMenuItemMoneySettlement"
        resources.ApplyResources(Me.RadMenuItemMoneySettlement, "RadMenuItemMoneySettlement")
        Me.RadMenuItemMoneySettlement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        '
        'RadMenuItemLiveTransactions
        '
        Me.RadMenuItemLiveTransactions.Name = "RadMenuItemLiveTransactions"
        resources.ApplyResources(Me.RadMenuItemLiveTransactions, "RadMenuItemLiveTransactions")
        '
        'RadMenuItemMoneyTransactions
        '
        Me.RadMenuItemMoneyTransactions.Name = "RadMenuItemMoneyTransactions"
        resources.ApplyResources(Me.RadMenuItemMoneyTransactions, "RadMenuItemMoneyTransactions")
        '
        'RadMenuItemCashRequests
        '
        Me.RadMenuItemCashRequests.Name = "RadMenuItemCashRequests"
        resources.ApplyResources(Me.RadMenuItemCashRequests, "RadMenuItemCashRequests")
        '
        'RadMenuItemJournal
        '
        Me.RadMenuItemJournal.Name = "RadMenuItemJournal"
        resources.ApplyResources(Me.RadMenuItemJournal, "RadMenuItemJournal")
        '
        'RadMenuItemCreditLoans
        '
        Me.RadMenuItemCreditLoans.Name = "RadMenuItemCreditLoans"
        resources.ApplyResources(Me.RadMenuItemCreditLoans, "RadMenuItemCreditLoans")
        '
        'RadMenuItemTradeBook
        '
        Me.RadMenuItemTradeBook.Name = "RadMenuItemTradeBook"
        resources.ApplyResources(Me.RadMenuItemTradeBook, "RadMenuItemTradeBook")
        '
        'RadMenuItemUsersDetails
        '
        Me.RadMenuItemUsersDetails.Name = "RadMenuItemUsersDetails"
        resources.ApplyResources(Me.RadMenuItemUsersDetails, "RadMenuItemUsersDetails")
        '
        'RadMenuItemOpenPositionsReports
        '
        Me.RadMenuItemOpenPositionsReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemOpenPositions, Me.RadMenuItemNetOpenPositions})
        Me.RadMenuItemOpenPositionsReports.Name = "RadMenuItemOpenPositionsReports"
        resources.ApplyResources(Me.RadMenuItemOpenPositionsReports, "RadMenuItemOpenPositionsReports")
        '
        'RadMenuItemOpenPositions
        '
        Me.RadMenuItemOpenPositions.Name = "RadMenuItemOpenPositions"
        resources.ApplyResources(Me.RadMenuItemOpenPositions, "RadMenuItemOpenPositions")
        '
        'RadMenuItemNetOpenPositions
        '
        Me.RadMenuItemNetOpenPositions.Name = "RadMenuItemNetOpenPositions"
        resources.ApplyResources(Me.RadMenuItemNetOpenPositions, "RadMenuItemNetOpenPositions")
        '
        'RadMenuItemClosedPositionsReport
        '
        Me.RadMenuItemClosedPositionsReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedClosedPositionsReports, Me.RadMenuItemNetClosedPositionsReports})
        Me.RadMenuItemClosedPositionsReport.Name = "RadMenuItemClosedPositionsReport"
        resources.ApplyResources(Me.RadMenuItemClosedPositionsReport, "RadMenuItemClosedPositionsReport")
        '
        'RadMenuItemDetailedClosedPositionsReports
        '
        Me.RadMenuItemDetailedClosedPositionsReports.Name = "RadMenuItemDetailedClosedPositionsReports"
        resources.ApplyResources(Me.RadMenuItemDetailedClosedPositionsReports, "RadMenuItemDetailedClosedPositionsReports")
        '
        'RadMenuItemNetClosedPositionsReports
        '
        Me.RadMenuItemNetClosedPositionsReports.Name = "RadMenuItemNetClosedPositionsReports"
        resources.ApplyResources(Me.RadMenuItemNetClosedPositionsReports, "RadMenuItemNetClosedPositionsReports")
        '
        'RadMenuItemOpenHistory
        '
        Me.RadMenuItemOpenHistory.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedOpenHistory, Me.RadMenuItemNetOpenHistory})
        Me.RadMenuItemOpenHistory.Name = "RadMenuItemOpenHistory"
        resources.ApplyResources(Me.RadMenuItemOpenHistory, "RadMenuItemOpenHistory")
        '
        'RadMenuItemDetailedOpenHistory
        '
        Me.RadMenuItemDetailedOpenHistory.Name = "RadMenuItemDetailedOpenHistory"
        resources.ApplyResources(Me.RadMenuItemDetailedOpenHistory, "RadMenuItemDetailedOpenHistory")
        '
        'RadMenuItemNetOpenHistory
        '
        Me.RadMenuItemNetOpenHistory.Name = "RadMenuItemNetOpenHistory"
        resources.ApplyResources(Me.RadMenuItemNetOpenHistory, "RadMenuItemNetOpenHistory")
        '
        'RadMenuItemOrdersReport
        '
        Me.RadMenuItemOrdersReport.Name = "RadMenuItemOrdersReport"
        resources.ApplyResources(Me.RadMenuItemOrdersReport, "RadMenuItemOrdersReport")
        '
        'RadMenuItemFSReports
        '
        Me.RadMenuItemFSReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFinancialStandings, Me.RadMenuItemFinancialStandingNet, Me.RadMenuItemFinancialStandingsHistory})
        Me.RadMenuItemFSReports.Name = "RadMenuItemFSReports"
        resources.ApplyResources(Me.RadMenuItemFSReports, "RadMenuItemFSReports")
        '
        'RadMenuItemHistoryReports
        '
        Me.RadMenuItemHistoryReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemClosedPositionsReport, Me.RadMenuItemOpenHistory})
        Me.RadMenuItemHistoryReports.Name = "RadMenuItemHistoryReports"
        resources.ApplyResources(Me.RadMenuItemHistoryReports, "RadMenuItemHistoryReports")
        '
        'RadMenuItemFinancialStandings
        '
        Me.RadMenuItemFinancialStandings.Name = "RadMenuItemFinancialStandings"
        resources.ApplyResources(Me.RadMenuItemFinancialStandings, "RadMenuItemFinancialStandings")
        '
        'RadMenuItemFinancialStandingsHistory
        '
        Me.RadMenuItemFinancialStandingsHistory.Name = "RadMenuItemFinancialStandingsHistory"
        resources.ApplyResources(Me.RadMenuItemFinancialStandingsHistory, "RadMenuItemFinancialStandingsHistory")
        '
        'RadMenuItemFinancialStandingNet
        '
        Me.RadMenuItemFinancialStandingNet.Name = "RadMenuItemFinancialStandingNet"
        resources.ApplyResources(Me.RadMenuItemFinancialStandingNet, "RadMenuItemFinancialStandingNet")
        '
        'RadMenuItemLoginHistoryReport
        '
        Me.RadMenuItemLoginHistoryReport.Name = "RadMenuItemLoginHistoryReport"
        resources.ApplyResources(Me.RadMenuItemLoginHistoryReport, "RadMenuItemLoginHistoryReport")
        '
        'RadMenuItemMarketOrderHistoryReport
        '
        Me.RadMenuItemMarketOrderHistoryReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemOpenMarketHistory, Me.RadMenuItemCloseMarketHistory})
        Me.RadMenuItemMarketOrderHistoryReport.Name = "RadMenuItemMarketOrderHistoryReport"
        resources.ApplyResources(Me.RadMenuItemMarketOrderHistoryReport, "RadMenuItemMarketOrderHistoryReport")
        '
        'RadMenuItemOpenMarketHistory
        '
        Me.RadMenuItemOpenMarketHistory.Name = "RadMenuItemOpenMarketHistory"
        resources.ApplyResources(Me.RadMenuItemOpenMarketHistory, "RadMenuItemOpenMarketHistory")
        '
        'RadMenuItemCloseMarketHistory
        '
        Me.RadMenuItemCloseMarketHistory.Name = "RadMenuItemCloseMarketHistory"
        resources.ApplyResources(Me.RadMenuItemCloseMarketHistory, "RadMenuItemCloseMarketHistory")
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        '
        'RadMenuItemFontSettings
        '
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        '
        'RadMenuItemColumnChooser
        '
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        '
        'RadMenuItemExport
        '
        Me.RadMenuItemExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemExportXLSX, Me.RadMenuItemExportPDF, Me.RadMenuItemExportCSV, Me.RadMenuItemExportTXT})
        Me.RadMenuItemExport.Name = "RadMenuItemExport"
        resources.ApplyResources(Me.RadMenuItemExport, "RadMenuItemExport")
        '
        'RadMenuItemExportXLSX
        '
        Me.RadMenuItemExportXLSX.Name = "RadMenuItemExportXLSX"
        resources.ApplyResources(Me.RadMenuItemExportXLSX, "RadMenuItemExportXLSX")
        '
        'RadMenuItemExportPDF
        '
        Me.RadMenuItemExportPDF.Name = "RadMenuItemExportPDF"
        resources.ApplyResources(Me.RadMenuItemExportPDF, "RadMenuItemExportPDF")
        '
        'RadMenuItemExportCSV
        '
        Me.RadMenuItemExportCSV.Name = "RadMenuItemExportCSV"
        resources.ApplyResources(Me.RadMenuItemExportCSV, "RadMenuItemExportCSV")
        '
        'RadMenuItemExportTXT
        '
        Me.RadMenuItemExportTXT.Name = "RadMenuItemExportTXT"
        resources.ApplyResources(Me.RadMenuItemExportTXT, "RadMenuItemExportTXT")
        '
        'RadMenuItemAutoArrange
        '
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        '
        'RadStatusStripTotals
        '
        Me.RadStatusStripTotals.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblTotals})
        Me.RadStatusStripTotals.LayoutStyle = Telerik.WinControls.UI.RadStatusBarLayoutStyle.Overflow
        resources.ApplyResources(Me.RadStatusStripTotals, "RadStatusStripTotals")
        Me.RadStatusStripTotals.Name = "RadStatusStripTotals"
        Me.RadStatusStripTotals.ThemeName = "ControlDefault"
        Me.RadStatusStripTotals.Visible = False
        '
        'lblTotals
        '
        resources.ApplyResources(Me.lblTotals, "lblTotals")
        Me.lblTotals.CanFocus = False
        Me.lblTotals.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotals.Name = "lblTotals"
        Me.RadStatusStripTotals.SetSpring(Me.lblTotals, False)
        Me.lblTotals.TextWrap = True
        Me.lblTotals.UseCompatibleTextRendering = False
        '
        'FrmReports
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdReport)
        Me.Controls.Add(Me.RadStatusStripTotals)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReports"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdReport.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStripTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgrdReport As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuReports As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemLiveTransactions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMoneyTransactions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCashRequests As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemJournal As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCreditLoans As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemTradeBook As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOrdersReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemUsersDetails As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFSReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemHistoryReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFinancialStandings As Telerik.WinControls.UI.RadMenuItem
End Class
