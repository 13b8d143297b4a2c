<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMarketWatch
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMarketWatch))
        Dim GridViewImageColumn1 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn21 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn22 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn23 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn24 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdSymbols = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuMarketWatch = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemManualNewPosition = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNewPosition = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNewPendingOrder = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemRemoveFromMarketWatch = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemShowHideCurrencies = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemGroupedQuotes = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemNewChartWindow = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.txtFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.searchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBoxCompany = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPoweredBy = New System.Windows.Forms.PictureBox()
        Me.ImagesPanel = New Telerik.WinControls.UI.RadPanel()
        Me.radLabelCompanyName = New Telerik.WinControls.UI.RadLabel()
        Me.ControlsPanel = New Telerik.WinControls.UI.RadPanel()
        Me.dgrdSymbolsPanel = New System.Windows.Forms.Panel()
        Me.RadMenuItemMinimizeMaximize = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSymbols.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPoweredBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImagesPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImagesPanel.SuspendLayout()
        CType(Me.radLabelCompanyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlsPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlsPanel.SuspendLayout()
        Me.dgrdSymbolsPanel.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdSymbols
        '
        resources.ApplyResources(Me.dgrdSymbols, "dgrdSymbols")
        Me.dgrdSymbols.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdSymbols, "dgrdSymbols")
        '
        '
        '
        Me.dgrdSymbols.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdSymbols.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdSymbols.EnableSorting = False
        Me.dgrdSymbols.MasterTemplate.AllowDeleteRow = False
        Me.dgrdSymbols.MasterTemplate.AllowEditRow = False
        Me.dgrdSymbols.MasterTemplate.AllowRowReorder = True
        Me.dgrdSymbols.MasterTemplate.AllowRowResize = False
        Me.dgrdSymbols.MasterTemplate.AutoExpandGroups = True
        Me.dgrdSymbols.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdSymbols.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewImageColumn1.AllowFiltering = False
        GridViewImageColumn1.AllowHide = False
        GridViewImageColumn1.AllowNaturalSort = False
        GridViewImageColumn1.AllowReorder = False
        GridViewImageColumn1.AllowResize = False
        GridViewImageColumn1.AllowSearching = False
        GridViewImageColumn1.FieldName = "StatusImage"
        resources.ApplyResources(GridViewImageColumn1, "GridViewImageColumn1")
        GridViewImageColumn1.Name = "StatusImage"
        GridViewImageColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewImageColumn1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        GridViewImageColumn1.VisibleInColumnChooser = False
        GridViewImageColumn1.Width = 25
        GridViewTextBoxColumn1.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "CurrencyId"
        GridViewTextBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 925
        GridViewTextBoxColumn2.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "CurrencyName"
        GridViewTextBoxColumn2.Width = 136
        GridViewTextBoxColumn3.FieldName = "BidString"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Name = "Bid"
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Width = 141
        GridViewTextBoxColumn4.FieldName = "AskString"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Name = "Ask"
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Width = 150
        GridViewTextBoxColumn5.FieldName = "HighString"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Name = "High"
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Width = 154
        GridViewTextBoxColumn6.FieldName = "LowString"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Name = "Low"
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Width = 183
        GridViewTextBoxColumn7.FieldName = "Time"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Name = "Time"
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Width = 159
        GridViewTextBoxColumn8.FieldName = "FormattedExpiry"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.IsVisible = False
        GridViewTextBoxColumn8.Name = "Expiry"
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Width = 150
        GridViewTextBoxColumn9.FieldName = "LastPrice"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Name = "LastPrice"
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Width = 176
        GridViewTextBoxColumn10.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.IsVisible = False
        GridViewTextBoxColumn10.Name = "ParentName"
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.VisibleInColumnChooser = False
        GridViewTextBoxColumn10.Width = 47
        GridViewTextBoxColumn11.FieldName = "StringSpread"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Name = "StringSpread"
        GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Width = 136
        GridViewTextBoxColumn12.FieldName = "StringOpenCommission"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.IsVisible = False
        GridViewTextBoxColumn12.Name = "StringOpenCommission"
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Width = 69
        GridViewTextBoxColumn13.FieldName = "StringCloseCommission"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.IsVisible = False
        GridViewTextBoxColumn13.Name = "StringCloseCommission"
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Width = 75
        GridViewTextBoxColumn23.FieldName = "StringIntradayCommission"
        resources.ApplyResources(GridViewTextBoxColumn23, "GridViewTextBoxColumn23")
        GridViewTextBoxColumn23.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn23.IsVisible = False
        GridViewTextBoxColumn23.Name = "StringIntradayCommission"
        GridViewTextBoxColumn23.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn23.Width = 75
        GridViewTextBoxColumn14.FieldName = "StringMinimumAmount"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.IsVisible = False
        GridViewTextBoxColumn14.Name = "StringMinimumAmount"
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Width = 82
        GridViewTextBoxColumn15.FieldName = "StringMaximumAmount"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.IsVisible = False
        GridViewTextBoxColumn15.Name = "StringMaximumAmount"
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Width = 97
        GridViewTextBoxColumn16.FieldName = "StringMaximumQuantity"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.IsVisible = False
        GridViewTextBoxColumn16.Name = "StringMaximumQuantity"
        GridViewTextBoxColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Width = 105
        GridViewTextBoxColumn17.FieldName = "ContractSize"
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.IsVisible = False
        GridViewTextBoxColumn17.Name = "StringContractSize"
        GridViewTextBoxColumn17.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Width = 115
        GridViewTextBoxColumn18.FieldName = "StringInitialMargin"
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.IsVisible = False
        GridViewTextBoxColumn18.Name = "StringInitialMargin"
        GridViewTextBoxColumn18.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Width = 110
        GridViewTextBoxColumn19.FieldName = "OpenString"
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.IsVisible = False
        GridViewTextBoxColumn19.Name = "Open"
        GridViewTextBoxColumn19.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.Width = 183
        GridViewTextBoxColumn20.FieldName = "CloseString"
        resources.ApplyResources(GridViewTextBoxColumn20, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn20.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn20.IsVisible = False
        GridViewTextBoxColumn20.Name = "Close"
        GridViewTextBoxColumn20.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn20.Width = 183
        GridViewTextBoxColumn21.FieldName = "NetChange"
        resources.ApplyResources(GridViewTextBoxColumn21, "GridViewTextBoxColumn21")
        GridViewTextBoxColumn21.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn21.IsVisible = False
        GridViewTextBoxColumn21.Name = "NetChange"
        GridViewTextBoxColumn21.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn21.Width = 183
        GridViewTextBoxColumn22.FieldName = "PercentageChange"
        resources.ApplyResources(GridViewTextBoxColumn22, "GridViewTextBoxColumn22")
        GridViewTextBoxColumn22.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn22.IsVisible = False
        GridViewTextBoxColumn22.Name = "PercentageChange"
        GridViewTextBoxColumn22.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn22.Width = 183
        GridViewTextBoxColumn24.FieldName = "CurrencyFeederName"
        resources.ApplyResources(GridViewTextBoxColumn24, "GridViewTextBoxColumn24")
        GridViewTextBoxColumn24.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn24.IsVisible = False
        GridViewTextBoxColumn24.Name = "CurrencyFeederName"
        GridViewTextBoxColumn24.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn24.Width = 183
        Me.dgrdSymbols.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewImageColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn23, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18, GridViewTextBoxColumn19, GridViewTextBoxColumn20, GridViewTextBoxColumn21, GridViewTextBoxColumn22, GridViewTextBoxColumn24})
        Me.dgrdSymbols.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdSymbols.MasterTemplate.EnableGrouping = False
        Me.dgrdSymbols.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdSymbols.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdSymbols.Name = "dgrdSymbols"
        Me.dgrdSymbols.ShowGroupPanel = False
        Me.dgrdSymbols.ThemeName = "ControlDefault"
        '
        'RadContextMenuMarketWatch
        '
        Me.RadContextMenuMarketWatch.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemManualNewPosition, Me.RadMenuItemNewPosition, Me.RadMenuItemNewPendingOrder, Me.RadMenuSeparatorItem1, Me.RadMenuItemRemoveFromMarketWatch, Me.RadMenuItemShowHideCurrencies, Me.RadMenuItemGroupedQuotes, Me.RadMenuSeparatorItem2, Me.RadMenuItemNewChartWindow, Me.RadMenuSeparatorItem3, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemMinimizeMaximize, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuMarketWatch.ThemeName = "ControlDefault"
        '
        '
        '
        Me.RadContextMenuMarketWatch.DropDown.AnimationEnabled = False
        '
        'RadMenuItemManualNewPosition
        '
        Me.RadMenuItemManualNewPosition.Image = My.Resources.MWManualDeal
        Me.RadMenuItemManualNewPosition.Name = "RadMenuItemManualNewPosition"
        resources.ApplyResources(Me.RadMenuItemManualNewPosition, "RadMenuItemManualNewPosition")
        Me.RadMenuItemManualNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemNewPosition
        '
        Me.RadMenuItemNewPosition.Image = My.Resources.MWNewDeal
        Me.RadMenuItemNewPosition.Name = "RadMenuItemNewPosition"
        resources.ApplyResources(Me.RadMenuItemNewPosition, "RadMenuItemNewPosition")
        '
        'RadMenuItemNewPendingOrder
        '
        Me.RadMenuItemNewPendingOrder.Image = My.Resources.MWEntryOrder
        Me.RadMenuItemNewPendingOrder.Name = "RadMenuItemNewPendingOrder"
        resources.ApplyResources(Me.RadMenuItemNewPendingOrder, "RadMenuItemNewPendingOrder")
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        '
        'RadMenuItemRemoveFromMarketWatch
        '
        Me.RadMenuItemRemoveFromMarketWatch.Image = My.Resources.MWRemoveFromMW
        Me.RadMenuItemRemoveFromMarketWatch.Name = "RadMenuItemRemoveFromMarketWatch"
        resources.ApplyResources(Me.RadMenuItemRemoveFromMarketWatch, "RadMenuItemRemoveFromMarketWatch")
        '
        'RadMenuItemShowHideCurrencies
        '
        Me.RadMenuItemShowHideCurrencies.Image = My.Resources.MWQouteScree
        Me.RadMenuItemShowHideCurrencies.Name = "RadMenuItemShowHideCurrencies"
        resources.ApplyResources(Me.RadMenuItemShowHideCurrencies, "RadMenuItemShowHideCurrencies")
        '
        'RadMenuItemGroupedQuotes
        '
        Me.RadMenuItemGroupedQuotes.Name = "RadMenuItemGroupedQuotes"
        resources.ApplyResources(Me.RadMenuItemGroupedQuotes, "RadMenuItemGroupedQuotes")
        Me.RadMenuItemGroupedQuotes.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        '
        'RadMenuItemNewChartWindow
        '
        Me.RadMenuItemNewChartWindow.Image = My.Resources.MWNewChart
        Me.RadMenuItemNewChartWindow.Name = "RadMenuItemNewChartWindow"
        resources.ApplyResources(Me.RadMenuItemNewChartWindow, "RadMenuItemNewChartWindow")
        '
        'RadMenuSeparatorItem3
        '
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        resources.ApplyResources(Me.RadMenuSeparatorItem3, "RadMenuSeparatorItem3")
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
        'txtFilter
        '
        resources.ApplyResources(Me.txtFilter, "txtFilter")
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.ShowClearButton = True
        '
        'searchTimer
        '
        Me.searchTimer.Interval = 1000
        '
        'PictureBoxCompany
        '
        resources.ApplyResources(Me.PictureBoxCompany, "PictureBoxCompany")
        Me.PictureBoxCompany.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PictureBoxCompany.Name = "PictureBoxCompany"
        Me.PictureBoxCompany.TabStop = False
        '
        'PictureBoxPoweredBy
        '
        resources.ApplyResources(Me.PictureBoxPoweredBy, "PictureBoxPoweredBy")
        Me.PictureBoxPoweredBy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPoweredBy.Name = "PictureBoxPoweredBy"
        Me.PictureBoxPoweredBy.TabStop = False
        '
        'ImagesPanel
        '
        Me.ImagesPanel.Controls.Add(Me.radLabelCompanyName)
        Me.ImagesPanel.Controls.Add(Me.PictureBoxCompany)
        Me.ImagesPanel.Controls.Add(Me.PictureBoxPoweredBy)
        resources.ApplyResources(Me.ImagesPanel, "ImagesPanel")
        Me.ImagesPanel.Name = "ImagesPanel"
        '
        'radLabelCompanyName
        '
        resources.ApplyResources(Me.radLabelCompanyName, "radLabelCompanyName")
        Me.radLabelCompanyName.Name = "radLabelCompanyName"
        '
        'ControlsPanel
        '
        Me.ControlsPanel.Controls.Add(Me.dgrdSymbolsPanel)
        Me.ControlsPanel.Controls.Add(Me.txtFilter)
        resources.ApplyResources(Me.ControlsPanel, "ControlsPanel")
        Me.ControlsPanel.Name = "ControlsPanel"
        '
        'dgrdSymbolsPanel
        '
        Me.dgrdSymbolsPanel.Controls.Add(Me.dgrdSymbols)
        resources.ApplyResources(Me.dgrdSymbolsPanel, "dgrdSymbolsPanel")
        Me.dgrdSymbolsPanel.Name = "dgrdSymbolsPanel"
        '
        'RadMenuItemMinimizeMaximize
        '
        Me.RadMenuItemMinimizeMaximize.Name = "RadMenuItemMinimizeMaximize"
        resources.ApplyResources(Me.RadMenuItemMinimizeMaximize, "RadMenuItemMinimizeMaximize")
        '
        'FrmMarketWatch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ControlsPanel)
        Me.Controls.Add(Me.ImagesPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMarketWatch"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdSymbols.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPoweredBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImagesPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImagesPanel.ResumeLayout(False)
        Me.ImagesPanel.PerformLayout()
        CType(Me.radLabelCompanyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlsPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlsPanel.ResumeLayout(False)
        Me.ControlsPanel.PerformLayout()
        Me.dgrdSymbolsPanel.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdSymbols As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuMarketWatch As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemRemoveFromMarketWatch As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemShowHideCurrencies As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemGroupedQuotes As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents searchTimer As System.Windows.Forms.Timer
    Friend WithEvents RadMenuItemManualNewPosition As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNewPosition As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNewPendingOrder As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemNewChartWindow As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents txtFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents PictureBoxCompany As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxPoweredBy As System.Windows.Forms.PictureBox
    Friend WithEvents ImagesPanel As Telerik.WinControls.UI.RadPanel
    Friend WithEvents ControlsPanel As Telerik.WinControls.UI.RadPanel
    Friend WithEvents radLabelCompanyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdSymbolsPanel As System.Windows.Forms.Panel
    Friend WithEvents RadMenuItemMinimizeMaximize As Telerik.WinControls.UI.RadMenuItem
End Class
