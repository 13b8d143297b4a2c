<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTrade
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTrade))
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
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
        Dim GridViewSummaryItem1 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem2 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdOpenPositions = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuTrade = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemUpdatePosition = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDeleteChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemManualClose = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemPlaceExitOrder = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemTransferPosition = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemCloseChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemHedgeChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDuplicateChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelect = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectProfitable = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectUnprofitable = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemGroupedDeals = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.lblCloseChecked = New Telerik.WinControls.UI.RadLabelElement()
        Me.CloseCheckedSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblDuplicateChecked = New Telerik.WinControls.UI.RadLabelElement()
        Me.DuplicateSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblHedgeChecked = New Telerik.WinControls.UI.RadLabelElement()
        CType(Me.dgrdOpenPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdOpenPositions.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdOpenPositions
        '
        resources.ApplyResources(Me.dgrdOpenPositions, "dgrdOpenPositions")
        Me.dgrdOpenPositions.AutoSizeRows = True
        '
        '
        '
        Me.dgrdOpenPositions.MasterTemplate.AllowAddNewRow = False
        Me.dgrdOpenPositions.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdOpenPositions.MasterTemplate.AllowDeleteRow = False
        Me.dgrdOpenPositions.MasterTemplate.AllowRowResize = False
        Me.dgrdOpenPositions.MasterTemplate.AutoExpandGroups = True
        Me.dgrdOpenPositions.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdOpenPositions.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn1.AllowResize = False
        GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "PosSelected"
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn1.FieldName = "PosCurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "PosCurrencyId"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 103
        GridViewTextBoxColumn2.FieldName = "PosId"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "PosId"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Width = 107
        GridViewTextBoxColumn3.FieldName = "PosFormattedDateTime"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "PosDate"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Width = 134
        GridViewTextBoxColumn4.FieldName = "PosType"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "PosType"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Width = 83
        GridViewTextBoxColumn5.FieldName = "PosOpenAmount"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Name = "PosOpenAmount"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Width = 86
        GridViewTextBoxColumn6.FieldName = "PosPriceString"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Name = "PosPrice"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Width = 86
        GridViewTextBoxColumn7.FieldName = "PosCurrentPriceString"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Name = "PosCurrentPrice"
        GridViewTextBoxColumn7.ReadOnly = True
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Width = 86
        GridViewTextBoxColumn7.AllowSort = False
        GridViewTextBoxColumn8.FieldName = "PosOpenCommissionString"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Name = "PosOpenCommission"
        GridViewTextBoxColumn8.ReadOnly = True
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Width = 128
        GridViewTextBoxColumn9.FieldName = "PosRequiredMarginString"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Name = "PosRequiredMargin"
        GridViewTextBoxColumn9.ReadOnly = True
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Width = 86
        GridViewTextBoxColumn10.FieldName = "PosSl"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Name = "PosSl"
        GridViewTextBoxColumn10.ReadOnly = True
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Width = 48
        GridViewTextBoxColumn11.FieldName = "PosTp"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Name = "PosTp"
        GridViewTextBoxColumn11.ReadOnly = True
        GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Width = 47
        GridViewTextBoxColumn12.FieldName = "PosPnLString"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.MinWidth = 20
        GridViewTextBoxColumn12.Name = "PosPnL"
        GridViewTextBoxColumn12.ReadOnly = True
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Width = 73
        GridViewTextBoxColumn12.AllowSort = False
        GridViewTextBoxColumn13.FieldName = "PosComment"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn13.Name = "PosComment"
        GridViewTextBoxColumn13.ReadOnly = True
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn13.Width = 86
        GridViewTextBoxColumn14.FieldName = "PosValueString"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Name = "PosValue"
        GridViewTextBoxColumn14.ReadOnly = True
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Width = 39
        GridViewTextBoxColumn14.AllowSort = False
        GridViewTextBoxColumn15.FieldName = "PosCurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.IsVisible = False
        GridViewTextBoxColumn15.Name = "CurrencyId"
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.VisibleInColumnChooser = False
        Me.dgrdOpenPositions.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15})
        Me.dgrdOpenPositions.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdOpenPositions.MasterTemplate.EnableGrouping = False
        Me.dgrdOpenPositions.MasterTemplate.ShowRowHeaderColumn = False
        GridViewSummaryItem1.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem1.AggregateExpression = Nothing
        GridViewSummaryItem1.FormatString = "{0}"
        GridViewSummaryItem1.Name = "PosOpenCommission"
        GridViewSummaryItem2.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem2.AggregateExpression = Nothing
        GridViewSummaryItem2.FormatString = "{0}"
        GridViewSummaryItem2.Name = "PosValue"
        Me.dgrdOpenPositions.MasterTemplate.SummaryRowsBottom.Add(New Telerik.WinControls.UI.GridViewSummaryRowItem(New Telerik.WinControls.UI.GridViewSummaryItem() {GridViewSummaryItem1, GridViewSummaryItem2}))
        Me.dgrdOpenPositions.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdOpenPositions.Name = "dgrdOpenPositions"
        Me.dgrdOpenPositions.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdOpenPositions.ThemeName = "ControlDefault"
        '
        'RadContextMenuTrade
        '
        Me.RadContextMenuTrade.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemUpdatePosition, Me.RadMenuItemDeleteChecked, Me.RadMenuItemManualClose, Me.RadMenuItemPlaceExitOrder, Me.RadMenuItemTransferPosition, Me.RadMenuSeparatorItem2, Me.RadMenuItemCloseChecked, Me.RadMenuItemHedgeChecked, Me.RadMenuItemDuplicateChecked, Me.RadMenuItemSelect, Me.RadMenuSeparatorItem3, Me.RadMenuItemGroupedDeals, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuTrade.ThemeName = "ControlDefault"
        Me.RadContextMenuTrade.DropDown.AnimationEnabled = False
        '
        'RadMenuItemUpdatePosition
        '
        Me.RadMenuItemUpdatePosition.Name = "RadMenuItemUpdatePosition"
        resources.ApplyResources(Me.RadMenuItemUpdatePosition, "RadMenuItemUpdatePosition")
        Me.RadMenuItemUpdatePosition.UseCompatibleTextRendering = False
        '
        'RadMenuItemDeleteChecked
        '
        Me.RadMenuItemDeleteChecked.Name = "RadMenuItemDeleteChecked"
        resources.ApplyResources(Me.RadMenuItemDeleteChecked, "RadMenuItemDeleteChecked")
        '
        'RadMenuItemManualClose
        '
        Me.RadMenuItemManualClose.Name = "RadMenuItemManualClose"
        resources.ApplyResources(Me.RadMenuItemManualClose, "RadMenuItemManualClose")
        Me.RadMenuItemManualClose.UseCompatibleTextRendering = False
        '
        'RadMenuItemPlaceExitOrder
        '
        Me.RadMenuItemPlaceExitOrder.Name = "RadMenuItemPlaceExitOrder"
        resources.ApplyResources(Me.RadMenuItemPlaceExitOrder, "RadMenuItemPlaceExitOrder")
        Me.RadMenuItemPlaceExitOrder.UseCompatibleTextRendering = False
        '
        'RadMenuItemTransferPosition
        '
        Me.RadMenuItemTransferPosition.Name = "RadMenuItemTransferPosition"
        resources.ApplyResources(Me.RadMenuItemTransferPosition, "RadMenuItemTransferPosition")
        Me.RadMenuItemTransferPosition.UseCompatibleTextRendering = False
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        '
        'RadMenuItemCloseChecked
        '
        Me.RadMenuItemCloseChecked.Name = "RadMenuItemCloseChecked"
        resources.ApplyResources(Me.RadMenuItemCloseChecked, "RadMenuItemCloseChecked")
        Me.RadMenuItemCloseChecked.UseCompatibleTextRendering = False
        Me.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemHedgeChecked
        '
        Me.RadMenuItemHedgeChecked.Name = "RadMenuItemHedgeChecked"
        resources.ApplyResources(Me.RadMenuItemHedgeChecked, "RadMenuItemHedgeChecked")
        Me.RadMenuItemHedgeChecked.UseCompatibleTextRendering = False
        Me.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemDuplicateChecked
        '
        Me.RadMenuItemDuplicateChecked.Name = "RadMenuItemDuplicateChecked"
        resources.ApplyResources(Me.RadMenuItemDuplicateChecked, "RadMenuItemDuplicateChecked")
        Me.RadMenuItemDuplicateChecked.UseCompatibleTextRendering = False
        Me.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemSelect
        '
        Me.RadMenuItemSelect.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemSelectAll, Me.RadMenuItemSelectProfitable, Me.RadMenuItemSelectUnprofitable})
        Me.RadMenuItemSelect.Name = "RadMenuItemSelect"
        resources.ApplyResources(Me.RadMenuItemSelect, "RadMenuItemSelect")
        Me.RadMenuItemSelect.UseCompatibleTextRendering = False
        '
        'RadMenuItemSelectAll
        '
        Me.RadMenuItemSelectAll.Name = "RadMenuItemSelectAll"
        resources.ApplyResources(Me.RadMenuItemSelectAll, "RadMenuItemSelectAll")
        Me.RadMenuItemSelectAll.UseCompatibleTextRendering = False
        '
        'RadMenuItemSelectProfitable
        '
        Me.RadMenuItemSelectProfitable.Name = "RadMenuItemSelectProfitable"
        resources.ApplyResources(Me.RadMenuItemSelectProfitable, "RadMenuItemSelectProfitable")
        Me.RadMenuItemSelectProfitable.UseCompatibleTextRendering = False
        '
        'RadMenuItemSelectUnprofitable
        '
        Me.RadMenuItemSelectUnprofitable.Name = "RadMenuItemSelectUnprofitable"
        resources.ApplyResources(Me.RadMenuItemSelectUnprofitable, "RadMenuItemSelectUnprofitable")
        Me.RadMenuItemSelectUnprofitable.UseCompatibleTextRendering = False
        '
        'RadMenuSeparatorItem3
        '
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        resources.ApplyResources(Me.RadMenuSeparatorItem3, "RadMenuSeparatorItem3")
        '
        'RadMenuItemGroupedDeals
        '
        Me.RadMenuItemGroupedDeals.Name = "RadMenuItemGroupedDeals"
        resources.ApplyResources(Me.RadMenuItemGroupedDeals, "RadMenuItemGroupedDeals")
        Me.RadMenuItemGroupedDeals.UseCompatibleTextRendering = False
        Me.RadMenuItemGroupedDeals.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemFontSettings
        '
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
        '
        'RadMenuItemAutoArrange
        '
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        '
        'RadMenuItemColumnChooser
        '
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        Me.RadMenuItemColumnChooser.UseCompatibleTextRendering = False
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
        'RadStatusStrip1
        '
        resources.ApplyResources(Me.RadStatusStrip1, "RadStatusStrip1")
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblCloseChecked, Me.CloseCheckedSeperator, Me.lblDuplicateChecked, Me.DuplicateSeperator, Me.lblHedgeChecked})
        Me.RadStatusStrip1.LayoutStyle = Telerik.WinControls.UI.RadStatusBarLayoutStyle.Overflow
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.ThemeName = "ControlDefault"
        '
        'lblCloseChecked
        '
        Me.lblCloseChecked.CanFocus = False
        Me.lblCloseChecked.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloseChecked.Name = "lblCloseChecked"
        Me.RadStatusStrip1.SetSpring(Me.lblCloseChecked, False)
        resources.ApplyResources(Me.lblCloseChecked, "lblCloseChecked")
        Me.lblCloseChecked.TextWrap = True
        Me.lblCloseChecked.UseCompatibleTextRendering = False
        Me.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'CloseCheckedSeperator
        '
        Me.CloseCheckedSeperator.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CloseCheckedSeperator.Name = "CloseCheckedSeperator"
        Me.RadStatusStrip1.SetSpring(Me.CloseCheckedSeperator, False)
        Me.CloseCheckedSeperator.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CloseCheckedSeperator.UseCompatibleTextRendering = False
        Me.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.CloseCheckedSeperator.VisibleInOverflowMenu = False
        '
        'lblDuplicateChecked
        '
        Me.lblDuplicateChecked.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuplicateChecked.Name = "lblDuplicateChecked"
        Me.RadStatusStrip1.SetSpring(Me.lblDuplicateChecked, False)
        resources.ApplyResources(Me.lblDuplicateChecked, "lblDuplicateChecked")
        Me.lblDuplicateChecked.TextWrap = True
        Me.lblDuplicateChecked.UseCompatibleTextRendering = False
        Me.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'DuplicateSeperator
        '
        Me.DuplicateSeperator.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.DuplicateSeperator.Name = "DuplicateSeperator"
        Me.RadStatusStrip1.SetSpring(Me.DuplicateSeperator, False)
        Me.DuplicateSeperator.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.DuplicateSeperator.UseCompatibleTextRendering = False
        Me.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.DuplicateSeperator.VisibleInOverflowMenu = False
        '
        'lblHedgeChecked
        '
        Me.lblHedgeChecked.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHedgeChecked.Name = "lblHedgeChecked"
        Me.RadStatusStrip1.SetSpring(Me.lblHedgeChecked, False)
        resources.ApplyResources(Me.lblHedgeChecked, "lblHedgeChecked")
        Me.lblHedgeChecked.TextWrap = True
        Me.lblHedgeChecked.UseCompatibleTextRendering = False
        Me.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'FrmTrade
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdOpenPositions)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTrade"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdOpenPositions.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdOpenPositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgrdOpenPositions As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuTrade As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemUpdatePosition As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemManualClose As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemPlaceExitOrder As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemTransferPosition As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemGroupedDeals As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseChecked As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelect As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectProfitable As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectUnprofitable As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemHedgeChecked As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDuplicateChecked As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadStatusStrip1 As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents lblCloseChecked As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents CloseCheckedSeperator As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents lblDuplicateChecked As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents DuplicateSeperator As Telerik.WinControls.UI.CommandBarSeparator
    Friend WithEvents lblHedgeChecked As Telerik.WinControls.UI.RadLabelElement
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemDeleteChecked As Telerik.WinControls.UI.RadMenuItem
End Class
