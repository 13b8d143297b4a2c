<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmHistory
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHistory))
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
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewSummaryItem1 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem2 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem3 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.lblTotals = New Telerik.WinControls.UI.RadLabelElement()
        Me.dgrdHistory = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuHistory = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemUpdateTransaction = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDeleteChecked = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemSelect = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectOpen = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectClose = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSelectMoney = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemLastDay = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Days = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast4Days = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLastWeek = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Weeks = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLastMonth = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Months = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSpecificPeriod = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAllHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFilter = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAllTypes = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem5 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemOpenType = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseType = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEntryType = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSLTPType = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMoneyType = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem6 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemNoneTypes = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem4 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadStatusStripTotals = New Telerik.WinControls.UI.RadStatusStrip()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem7 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemClassicMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSimpleMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemPositionsMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDealsMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOrdersMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOrdersAndDealsMode = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdHistory.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStripTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdHistory
        '
        resources.ApplyResources(Me.dgrdHistory, "dgrdHistory")
        Me.dgrdHistory.AutoSizeRows = True
        Me.dgrdHistory.MasterTemplate.AllowAddNewRow = False
        Me.dgrdHistory.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdHistory.MasterTemplate.AllowDeleteRow = False
        Me.dgrdHistory.MasterTemplate.AllowRowResize = False
        Me.dgrdHistory.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdHistory.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn1.AllowResize = False
        GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "Selected"
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn1.FieldName = "id"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "id"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Width = 42
        GridViewTextBoxColumn2.FieldName = "HistoryType"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "HistoryType"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Width = 42
        GridViewTextBoxColumn3.FieldName = "ShownType"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "Type"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Width = 80
        GridViewTextBoxColumn4.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "CurrencyName"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Width = 102
        GridViewTextBoxColumn5.FieldName = "OpenPositionId"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "OpenPositionId"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Width = 81
        GridViewTextBoxColumn6.FieldName = "OpenFormattedDateTime"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Name = "openPositionCreatedDate"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Width = 44
        GridViewTextBoxColumn7.FieldName = "FormattedDateTime"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn7.Name = "DateTime"
        GridViewTextBoxColumn7.ReadOnly = True
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn7.Width = 84
        GridViewTextBoxColumn8.FieldName = "ShownAmount"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Name = "Amount"
        GridViewTextBoxColumn8.ReadOnly = True
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Width = 102
        GridViewTextBoxColumn9.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.IsVisible = False
        GridViewTextBoxColumn9.Name = "CurrencyId"
        GridViewTextBoxColumn9.ReadOnly = True
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.VisibleInColumnChooser = False
        GridViewTextBoxColumn9.Width = 110
        GridViewTextBoxColumn10.FieldName = "OpenPriceString"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Name = "OpenPrice"
        GridViewTextBoxColumn10.ReadOnly = True
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Width = 74
        GridViewTextBoxColumn11.FieldName = "ClosePriceString"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Name = "ClosePrice"
        GridViewTextBoxColumn11.ReadOnly = True
        GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Width = 67
        GridViewTextBoxColumn12.FieldName = "RefCurrencyPriceString"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Name = "RefCurrencyPrice"
        GridViewTextBoxColumn12.ReadOnly = True
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Width = 78
        GridViewTextBoxColumn13.FieldName = "OrderSLPriceString"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Name = "OrderSLPrice"
        GridViewTextBoxColumn13.ReadOnly = True
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Width = 39
        GridViewTextBoxColumn14.FieldName = "OrderTPPriceString"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Name = "OrderTPPrice"
        GridViewTextBoxColumn14.ReadOnly = True
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Width = 40
        GridViewTextBoxColumn15.FieldName = "CommissionString"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Name = "Commission"
        GridViewTextBoxColumn15.ReadOnly = True
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Width = 78
        GridViewTextBoxColumn16.FieldName = "OpenCommissionString"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Name = "OpenCommission"
        GridViewTextBoxColumn16.ReadOnly = True
        GridViewTextBoxColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Width = 78
        GridViewTextBoxColumn17.FieldName = "Comment"
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn17.Name = "Comment"
        GridViewTextBoxColumn17.ReadOnly = True
        GridViewTextBoxColumn17.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn17.Width = 83
        GridViewTextBoxColumn18.FieldName = "CloseProfitString"
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Name = "CloseProfit"
        GridViewTextBoxColumn18.ReadOnly = True
        GridViewTextBoxColumn18.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Width = 81
        GridViewTextBoxColumn19.FieldName = "Direction"
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn19.Name = "Direction"
        GridViewTextBoxColumn19.ReadOnly = True
        GridViewTextBoxColumn19.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn19.Width = 81
        GridViewTextBoxColumn20.FieldName = "UserCurrencyBidPriceString"
        resources.ApplyResources(GridViewTextBoxColumn20, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn20.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn20.Name = "UserCurrencyBidPrice"
        GridViewTextBoxColumn20.ReadOnly = True
        GridViewTextBoxColumn20.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn20.Width = 78
        Me.dgrdHistory.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1, GridViewTextBoxColumn7, GridViewTextBoxColumn4, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn19, GridViewTextBoxColumn8, GridViewTextBoxColumn10, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn6, GridViewTextBoxColumn11, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn18, GridViewTextBoxColumn5, GridViewTextBoxColumn12, GridViewTextBoxColumn20, GridViewTextBoxColumn17, GridViewTextBoxColumn9})
        Me.dgrdHistory.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdHistory.MasterTemplate.EnableGrouping = False
        Me.dgrdHistory.MasterTemplate.ShowRowHeaderColumn = False
        GridViewSummaryItem1.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem1.AggregateExpression = Nothing
        GridViewSummaryItem1.FormatString = "{0}"
        GridViewSummaryItem1.Name = "Commission"
        GridViewSummaryItem2.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem2.AggregateExpression = Nothing
        GridViewSummaryItem2.FormatString = "{0}"
        GridViewSummaryItem2.Name = "CloseProfit"
        GridViewSummaryItem3.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem3.AggregateExpression = Nothing
        GridViewSummaryItem3.FormatString = "{0}"
        GridViewSummaryItem3.Name = "OpenCommission"
        Me.dgrdHistory.MasterTemplate.SummaryRowsBottom.Add(New Telerik.WinControls.UI.GridViewSummaryRowItem(New Telerik.WinControls.UI.GridViewSummaryItem() {GridViewSummaryItem1, GridViewSummaryItem2, GridViewSummaryItem3}))
        Me.dgrdHistory.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdHistory.Name = "dgrdHistory"
        Me.dgrdHistory.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdHistory.ThemeName = "ControlDefault"
        '
        'RadContextMenuHistory
        '
        Me.RadContextMenuHistory.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemUpdateTransaction, Me.RadMenuItemDeleteChecked, Me.RadMenuSeparatorItem1, Me.RadMenuItemClassicMode, Me.RadMenuItemSimpleMode, Me.RadMenuItemPositionsMode, Me.RadMenuItemDealsMode, Me.RadMenuItemOrdersMode, Me.RadMenuItemOrdersAndDealsMode, Me.RadMenuSeparatorItem7, Me.RadMenuItemSelect, Me.RadMenuSeparatorItem2, Me.RadMenuItemLastDay, Me.RadMenuItemLast2Days, Me.RadMenuItemLast4Days, Me.RadMenuItemLastWeek, Me.RadMenuItemLast2Weeks, Me.RadMenuItemLastMonth, Me.RadMenuItemLast2Months, Me.RadMenuItemSpecificPeriod, Me.RadMenuItemAllHistory, Me.RadMenuSeparatorItem3, Me.RadMenuItemFilter, Me.RadMenuSeparatorItem4, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuHistory.ThemeName = "ControlDefault"
        '
        '
        '
        Me.RadContextMenuHistory.DropDown.AnimationEnabled = False
        '
        'RadMenuItemUpdateTransaction
        '
        Me.RadMenuItemUpdateTransaction.Name = "RadMenuItemUpdateTransaction"
        resources.ApplyResources(Me.RadMenuItemUpdateTransaction, "RadMenuItemUpdateTransaction")
        Me.RadMenuItemUpdateTransaction.UseCompatibleTextRendering = False
        '
        'RadMenuItemDeleteChecked
        '
        Me.RadMenuItemDeleteChecked.Name = "RadMenuItemDeleteChecked"
        resources.ApplyResources(Me.RadMenuItemDeleteChecked, "RadMenuItemDeleteChecked")
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        '
        'RadMenuItemSelect
        '
        Me.RadMenuItemSelect.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemSelectAll, Me.RadMenuItemSelectOpen, Me.RadMenuItemSelectClose, Me.RadMenuItemSelectMoney})
        Me.RadMenuItemSelect.Name = "RadMenuItemSelect"
        resources.ApplyResources(Me.RadMenuItemSelect, "RadMenuItemSelect")
        '
        'RadMenuItemSelectAll
        '
        Me.RadMenuItemSelectAll.Name = "RadMenuItemSelectAll"
        resources.ApplyResources(Me.RadMenuItemSelectAll, "RadMenuItemSelectAll")
        '
        'RadMenuItemSelectOpen
        '
        Me.RadMenuItemSelectOpen.Name = "RadMenuItemSelectOpen"
        resources.ApplyResources(Me.RadMenuItemSelectOpen, "RadMenuItemSelectOpen")
        '
        'RadMenuItemSelectClose
        '
        Me.RadMenuItemSelectClose.Name = "RadMenuItemSelectClose"
        resources.ApplyResources(Me.RadMenuItemSelectClose, "RadMenuItemSelectClose")
        '
        'RadMenuItemSelectMoney
        '
        Me.RadMenuItemSelectMoney.Name = "RadMenuItemSelectMoney"
        resources.ApplyResources(Me.RadMenuItemSelectMoney, "RadMenuItemSelectMoney")
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        '
        'RadMenuItemLastDay
        '
        Me.RadMenuItemLastDay.Name = "RadMenuItemLastDay"
        resources.ApplyResources(Me.RadMenuItemLastDay, "RadMenuItemLastDay")
        '
        'RadMenuItemLast2Days
        '
        Me.RadMenuItemLast2Days.Name = "RadMenuItemLast2Days"
        resources.ApplyResources(Me.RadMenuItemLast2Days, "RadMenuItemLast2Days")
        '
        'RadMenuItemLast4Days
        '
        Me.RadMenuItemLast4Days.Name = "RadMenuItemLast4Days"
        resources.ApplyResources(Me.RadMenuItemLast4Days, "RadMenuItemLast4Days")
        '
        'RadMenuItemLastWeek
        '
        Me.RadMenuItemLastWeek.Name = "RadMenuItemLastWeek"
        resources.ApplyResources(Me.RadMenuItemLastWeek, "RadMenuItemLastWeek")
        '
        'RadMenuItemLast2Weeks
        '
        Me.RadMenuItemLast2Weeks.Name = "RadMenuItemLast2Weeks"
        resources.ApplyResources(Me.RadMenuItemLast2Weeks, "RadMenuItemLast2Weeks")
        '
        'RadMenuItemLastMonth
        '
        Me.RadMenuItemLastMonth.Name = "RadMenuItemLastMonth"
        resources.ApplyResources(Me.RadMenuItemLastMonth, "RadMenuItemLastMonth")
        '
        'RadMenuItemLast2Months
        '
        Me.RadMenuItemLast2Months.Name = "RadMenuItemLast2Months"
        resources.ApplyResources(Me.RadMenuItemLast2Months, "RadMenuItemLast2Months")
        '
        'RadMenuItemSpecificPeriod
        '
        Me.RadMenuItemSpecificPeriod.Name = "RadMenuItemSpecificPeriod"
        resources.ApplyResources(Me.RadMenuItemSpecificPeriod, "RadMenuItemSpecificPeriod")
        '
        'RadMenuItemAllHistory
        '
        Me.RadMenuItemAllHistory.Name = "RadMenuItemAllHistory"
        resources.ApplyResources(Me.RadMenuItemAllHistory, "RadMenuItemAllHistory")
        '
        'RadMenuSeparatorItem3
        '
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        resources.ApplyResources(Me.RadMenuSeparatorItem3, "RadMenuSeparatorItem3")
        '
        'RadMenuItemFilter
        '
        Me.RadMenuItemFilter.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemAllTypes, Me.RadMenuSeparatorItem5, Me.RadMenuItemOpenType, Me.RadMenuItemCloseType, Me.RadMenuItemEntryType, Me.RadMenuItemSLTPType, Me.RadMenuItemMoneyType, Me.RadMenuSeparatorItem6, Me.RadMenuItemNoneTypes})
        Me.RadMenuItemFilter.Name = "RadMenuItemFilter"
        resources.ApplyResources(Me.RadMenuItemFilter, "RadMenuItemFilter")
        '
        'RadStatusStripTotals
        '
        resources.ApplyResources(Me.RadStatusStripTotals, "RadStatusStripTotals")
        Me.RadStatusStripTotals.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblTotals})
        Me.RadStatusStripTotals.LayoutStyle = Telerik.WinControls.UI.RadStatusBarLayoutStyle.Overflow
        Me.RadStatusStripTotals.Name = "RadStatusStripTotals"
        Me.RadStatusStripTotals.ThemeName = "ControlDefault"
        '
        'RadMenuItemAllTypes
        '
        Me.RadMenuItemAllTypes.Name = "RadMenuItemAllTypes"
        resources.ApplyResources(Me.RadMenuItemAllTypes, "RadMenuItemAllTypes")
        '
        'RadMenuSeparatorItem5
        '
        Me.RadMenuSeparatorItem5.Name = "RadMenuSeparatorItem5"
        resources.ApplyResources(Me.RadMenuSeparatorItem5, "RadMenuSeparatorItem5")
        '
        'RadMenuItemOpenType
        '
        Me.RadMenuItemOpenType.IsChecked = True
        Me.RadMenuItemOpenType.Name = "RadMenuItemOpenType"
        resources.ApplyResources(Me.RadMenuItemOpenType, "RadMenuItemOpenType")
        Me.RadMenuItemOpenType.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'lblTotals
        '
        Me.lblTotals.CanFocus = False
        Me.lblTotals.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotals.Name = "lblTotals"
        Me.RadStatusStripTotals.SetSpring(Me.lblTotals, False)
        Me.lblTotals.TextWrap = True
        Me.lblTotals.UseCompatibleTextRendering = False
        Me.lblTotals.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'RadMenuItemCloseType
        '
        Me.RadMenuItemCloseType.IsChecked = True
        Me.RadMenuItemCloseType.Name = "RadMenuItemCloseType"
        resources.ApplyResources(Me.RadMenuItemCloseType, "RadMenuItemCloseType")
        Me.RadMenuItemCloseType.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'RadMenuItemEntryType
        '
        Me.RadMenuItemEntryType.IsChecked = True
        Me.RadMenuItemEntryType.Name = "RadMenuItemEntryType"
        resources.ApplyResources(Me.RadMenuItemEntryType, "RadMenuItemEntryType")
        Me.RadMenuItemEntryType.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'RadMenuItemSLTPType
        '
        Me.RadMenuItemSLTPType.IsChecked = True
        Me.RadMenuItemSLTPType.Name = "RadMenuItemSLTPType"
        resources.ApplyResources(Me.RadMenuItemSLTPType, "RadMenuItemSLTPType")
        Me.RadMenuItemSLTPType.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'RadMenuItemMoneyType
        '
        Me.RadMenuItemMoneyType.IsChecked = True
        Me.RadMenuItemMoneyType.Name = "RadMenuItemMoneyType"
        resources.ApplyResources(Me.RadMenuItemMoneyType, "RadMenuItemMoneyType")
        Me.RadMenuItemMoneyType.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'RadMenuSeparatorItem6
        '
        Me.RadMenuSeparatorItem6.Name = "RadMenuSeparatorItem6"
        resources.ApplyResources(Me.RadMenuSeparatorItem6, "RadMenuSeparatorItem6")
        '
        'RadMenuItemNoneTypes
        '
        Me.RadMenuItemNoneTypes.Name = "RadMenuItemNoneTypes"
        resources.ApplyResources(Me.RadMenuItemNoneTypes, "RadMenuItemNoneTypes")
        '
        'RadMenuSeparatorItem4
        '
        Me.RadMenuSeparatorItem4.Name = "RadMenuSeparatorItem4"
        resources.ApplyResources(Me.RadMenuSeparatorItem4, "RadMenuSeparatorItem4")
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
        'RadMenuItemAutoArrange
        '
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        '
        'RadMenuSeparatorItem7
        '
        Me.RadMenuSeparatorItem7.Name = "RadMenuSeparatorItem7"
        resources.ApplyResources(Me.RadMenuSeparatorItem7, "RadMenuSeparatorItem7")
        '
        'RadMenuItemClassicMode
        '
        Me.RadMenuItemClassicMode.Name = "RadMenuItemClassicMode"
        resources.ApplyResources(Me.RadMenuItemClassicMode, "RadMenuItemClassicMode")
        '
        'RadMenuItemSimpleMode
        '
        Me.RadMenuItemSimpleMode.Name = "RadMenuItemSimpleMode"
        resources.ApplyResources(Me.RadMenuItemSimpleMode, "RadMenuItemSimpleMode")
        '
        'RadMenuItemPositionsMode
        '
        Me.RadMenuItemPositionsMode.Name = "RadMenuItemPositionsMode"
        resources.ApplyResources(Me.RadMenuItemPositionsMode, "RadMenuItemPositionsMode")
        '
        'RadMenuItemDealsMode
        '
        Me.RadMenuItemDealsMode.Name = "RadMenuItemDealsMode"
        resources.ApplyResources(Me.RadMenuItemDealsMode, "RadMenuItemDealsMode")
        '
        'RadMenuItemOrdersMode
        '
        Me.RadMenuItemOrdersMode.Name = "RadMenuItemOrdersMode"
        resources.ApplyResources(Me.RadMenuItemOrdersMode, "RadMenuItemOrdersMode")
        '
        'RadMenuItemOrdersAndDealsMode
        '
        Me.RadMenuItemOrdersAndDealsMode.Name = "RadMenuItemOrdersAndDealsMode"
        Me.RadMenuItemOrdersAndDealsMode.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        resources.ApplyResources(Me.RadMenuItemOrdersAndDealsMode, "RadMenuItemOrdersAndDealsMode")
        '
        'FrmHistory
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdHistory)
        Me.Controls.Add(Me.RadStatusStripTotals)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmHistory"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdHistory.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStripTotals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdHistory As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuHistory As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemUpdateTransaction As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadStatusStripTotals As Telerik.WinControls.UI.RadStatusStrip
    Friend WithEvents RadMenuItemLastDay As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Days As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast4Days As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLastWeek As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Weeks As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLastMonth As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Months As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSpecificPeriod As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAllHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelect As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectOpen As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectClose As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSelectMoney As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDeleteChecked As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemFilter As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAllTypes As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem5 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemOpenType As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseType As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemEntryType As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSLTPType As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMoneyType As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem6 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemNoneTypes As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem4 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuItemClassicMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSimpleMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemPositionsMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDealsMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOrdersMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOrdersAndDealsMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem7 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents lblTotals As Telerik.WinControls.UI.RadLabelElement
End Class
