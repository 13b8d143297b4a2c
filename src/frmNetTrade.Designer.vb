<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmNetTrade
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetTrade))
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
        Dim GridViewSummaryItem1 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem2 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem3 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdNetDeals = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuNetTrade = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemCloseAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuCloseSeparatorItem = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemHedgeSelected = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuHedgeSeparatorItem = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuTransferSeparatorItem = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemTransferPosition = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdNetDeals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdNetDeals.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdNetDeals
        '
        resources.ApplyResources(Me.dgrdNetDeals, "dgrdNetDeals")
        Me.dgrdNetDeals.AutoSizeRows = True
        '
        'dgrdNetDeals.MasterTemplate
        '
        Me.dgrdNetDeals.MasterTemplate.AllowAddNewRow = False
        Me.dgrdNetDeals.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdNetDeals.MasterTemplate.AllowDeleteRow = False
        Me.dgrdNetDeals.MasterTemplate.AllowEditRow = False
        Me.dgrdNetDeals.MasterTemplate.AllowRowResize = False
        Me.dgrdNetDeals.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdNetDeals.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "NetCurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "cSymbol"
        GridViewTextBoxColumn1.Width = 103
        GridViewTextBoxColumn2.FieldName = "NetType"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "cBuySell"
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Width = 109
        GridViewTextBoxColumn3.FieldName = "NetAmountString"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Name = "cAmount"
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Width = 113
        GridViewTextBoxColumn4.FieldName = "NetNHAmountString"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Name = "cNetHedge"
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Width = 157
        GridViewTextBoxColumn5.FieldName = "NetAvgPriceString"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Name = "cAvgOpenPrice"
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Width = 195
        GridViewTextBoxColumn6.FieldName = "NetCurrentPriceString"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Name = "cCurrentPrice"
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Width = 166
        GridViewTextBoxColumn7.FieldName = "NetOpenCommissionString"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Name = "cOpenCommission"
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Width = 157
        GridViewTextBoxColumn8.FieldName = "NetRequiredMarginString"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Name = "cNetUsedMargin"
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Width = 53
        GridViewTextBoxColumn9.FieldName = "NetPnLString"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Name = "cPL"
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Width = 57
        GridViewTextBoxColumn10.FieldName = "NetValueString"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Name = "cNetValue"
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Width = 127
        GridViewTextBoxColumn11.FieldName = "NetCurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.IsVisible = False
        GridViewTextBoxColumn11.Name = "cCurrencyId"
        GridViewTextBoxColumn11.VisibleInColumnChooser = False
        GridViewTextBoxColumn11.Width = 47
        Me.dgrdNetDeals.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11})
        Me.dgrdNetDeals.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdNetDeals.MasterTemplate.EnableGrouping = False
        Me.dgrdNetDeals.MasterTemplate.ShowRowHeaderColumn = False
        GridViewSummaryItem1.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem1.AggregateExpression = Nothing
        GridViewSummaryItem1.FormatString = "{0}"
        GridViewSummaryItem1.Name = "cOpenCommission"
        GridViewSummaryItem2.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem2.AggregateExpression = Nothing
        GridViewSummaryItem2.FormatString = "{0}"
        GridViewSummaryItem2.Name = "cNetUsedMargin"
        GridViewSummaryItem3.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem3.AggregateExpression = Nothing
        GridViewSummaryItem3.FormatString = "{0}"
        GridViewSummaryItem3.Name = "cNetValue"
        Me.dgrdNetDeals.MasterTemplate.SummaryRowsBottom.Add(New Telerik.WinControls.UI.GridViewSummaryRowItem(New Telerik.WinControls.UI.GridViewSummaryItem() {GridViewSummaryItem1, GridViewSummaryItem2, GridViewSummaryItem3}))
        Me.dgrdNetDeals.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdNetDeals.Name = "dgrdNetDeals"
        Me.dgrdNetDeals.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdNetDeals.ThemeName = "ControlDefault"
        '
        'RadContextMenuNetTrade
        '
        Me.RadContextMenuNetTrade.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemCloseAll, Me.RadMenuCloseSeparatorItem, Me.RadMenuItemHedgeSelected, Me.RadMenuHedgeSeparatorItem, Me.RadMenuItemTransferPosition, Me.RadMenuTransferSeparatorItem, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuNetTrade.ThemeName = "ControlDefault"
        '
        'RadContextMenuNetTrade.DropDown
        '
        Me.RadContextMenuNetTrade.DropDown.AnimationEnabled = False
        '
        'RadMenuItemCloseAll
        '
        Me.RadMenuItemCloseAll.Name = "RadMenuItemCloseAll"
        resources.ApplyResources(Me.RadMenuItemCloseAll, "RadMenuItemCloseAll")
        Me.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuCloseSeparatorItem
        '
        Me.RadMenuCloseSeparatorItem.Name = "RadMenuCloseSeparatorItem"
        resources.ApplyResources(Me.RadMenuCloseSeparatorItem, "RadMenuCloseSeparatorItem")
        Me.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuItemHedgeSelected
        '
        Me.RadMenuItemHedgeSelected.Name = "RadMenuItemHedgeSelected"
        resources.ApplyResources(Me.RadMenuItemHedgeSelected, "RadMenuItemHedgeSelected")
        Me.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuHedgeSeparatorItem
        '
        Me.RadMenuHedgeSeparatorItem.Name = "RadMenuHedgeSeparatorItem"
        resources.ApplyResources(Me.RadMenuHedgeSeparatorItem, "RadMenuHedgeSeparatorItem")
        Me.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadMenuTransferSeparatorItem
        '
        Me.RadMenuTransferSeparatorItem.Name = "RadMenuTransferSeparatorItem"
        resources.ApplyResources(Me.RadMenuTransferSeparatorItem, "RadMenuTransferSeparatorItem")
        '
        'RadMenuItemFontSettings
        '
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
        '
        'RadMenuItemTransferPosition
        '
        Me.RadMenuItemTransferPosition.Name = "RadMenuItemTransferPosition"
        resources.ApplyResources(Me.RadMenuItemTransferPosition, "RadMenuItemTransferPosition")
        Me.RadMenuItemTransferPosition.UseCompatibleTextRendering = False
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
        'frmNetTrade
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdNetDeals)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNetTrade"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdNetDeals.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdNetDeals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdNetDeals As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuNetTrade As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuHedgeSeparatorItem As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuTransferSeparatorItem As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemHedgeSelected As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuCloseSeparatorItem As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemTransferPosition As Telerik.WinControls.UI.RadMenuItem
End Class
