<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClosedSummary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClosedSummary))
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
        Dim GridViewSummaryItem1 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem2 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem3 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem4 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem5 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim GridViewSummaryItem6 As Telerik.WinControls.UI.GridViewSummaryItem = New Telerik.WinControls.UI.GridViewSummaryItem()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdClosedSummary = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuClosedSummary = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemLastDay = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Days = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast4Days = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLastWeek = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Weeks = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLastMonth = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLast2Months = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSpecificPeriod = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAllClosedSummary = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdClosedSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdClosedSummary.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdClosedSummary
        '
        resources.ApplyResources(Me.dgrdClosedSummary, "dgrdClosedSummary")
        Me.dgrdClosedSummary.AutoSizeRows = True
        Me.dgrdClosedSummary.MasterTemplate.AllowAddNewRow = False
        Me.dgrdClosedSummary.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdClosedSummary.MasterTemplate.AllowDeleteRow = False
        Me.dgrdClosedSummary.MasterTemplate.AllowEditRow = False
        Me.dgrdClosedSummary.MasterTemplate.AllowRowResize = False
        Me.dgrdClosedSummary.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdClosedSummary.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdClosedSummary.MasterTemplate.Caption = resources.GetString("dgrdClosedSummary.MasterTemplate.Caption")
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.FieldName = "CurrencyName"
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "Symbol"
        GridViewTextBoxColumn1.Width = 79
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.FieldName = "DealsString"
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn2.Name = "Deals"
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn2.Width = 77
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.FieldName = "BuyAmountsString"
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Name = "BuyAmount"
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn3.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.FieldName = "BuyOpenAvgPriceString"
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Name = "BuyOpen"
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn4.Width = 98
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.FieldName = "BuyCloseAvgPriceString"
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Name = "BuyClose"
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn5.Width = 98
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.FieldName = "RefBuyCloseAvgPriceString"
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Name = "RefBuyClose"
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn6.Width = 42
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.FieldName = "BuyPnLString"
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Name = "BuyPnL"
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn7.Width = 61
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.FieldName = "SellAmountsString"
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Name = "SellAmount"
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn8.Width = 81
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.FieldName = "SellOpenAvgPriceString"
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Name = "SellOpen"
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn9.Width = 96
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.FieldName = "SellCloseAvgPriceString"
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Name = "SellClose"
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn10.Width = 96
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.FieldName = "RefSellCloseAvgPriceString"
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Name = "RefSellClose"
        GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn11.Width = 39
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.FieldName = "SellPnLString"
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Name = "SellPnL"
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Width = 39
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.FieldName = "NetAmountsString"
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Name = "NetAmount"
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.FieldName = "NetAmountBRString"
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Name = "NetAmountBR"
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Width = 42
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.FieldName = "NetAmountSBString"
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Name = "NetAmountSB"
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Width = 44
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.FieldName = "PnLString"
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Name = "NetPnL"
        GridViewTextBoxColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Width = 40
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.FieldName = "NetPLBRString"
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Name = "NetPLBR"
        GridViewTextBoxColumn17.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Width = 48
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.FieldName = "NetPLSBString"
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Name = "NetPLSB"
        GridViewTextBoxColumn18.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.FieldName = "CurrencyId"
        GridViewTextBoxColumn19.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.IsVisible = False
        GridViewTextBoxColumn19.Name = "CurrencyId"
        GridViewTextBoxColumn19.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.VisibleInColumnChooser = False
        GridViewTextBoxColumn19.Width = 47
        Me.dgrdClosedSummary.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18, GridViewTextBoxColumn19})
        Me.dgrdClosedSummary.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdClosedSummary.MasterTemplate.EnableGrouping = False
        Me.dgrdClosedSummary.MasterTemplate.ShowRowHeaderColumn = False
        GridViewSummaryItem1.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem1.AggregateExpression = Nothing
        GridViewSummaryItem1.FormatString = "{0}"
        GridViewSummaryItem1.Name = "BuyPnL"
        GridViewSummaryItem2.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem2.AggregateExpression = Nothing
        GridViewSummaryItem2.FormatString = "{0}"
        GridViewSummaryItem2.Name = "Deals"
        GridViewSummaryItem3.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem3.AggregateExpression = Nothing
        GridViewSummaryItem3.FormatString = "{0}"
        GridViewSummaryItem3.Name = "SellPnL"
        GridViewSummaryItem4.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem4.AggregateExpression = Nothing
        GridViewSummaryItem4.FormatString = "{0}"
        GridViewSummaryItem4.Name = "NetPnL"
        GridViewSummaryItem5.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem5.AggregateExpression = Nothing
        GridViewSummaryItem5.FormatString = "{0}"
        GridViewSummaryItem5.Name = "NetPLBR"
        GridViewSummaryItem6.Aggregate = Telerik.WinControls.UI.GridAggregateFunction.Sum
        GridViewSummaryItem6.AggregateExpression = Nothing
        GridViewSummaryItem6.FormatString = "{0}"
        GridViewSummaryItem6.Name = "NetPLSB"
        Me.dgrdClosedSummary.MasterTemplate.SummaryRowsBottom.Add(New Telerik.WinControls.UI.GridViewSummaryRowItem(New Telerik.WinControls.UI.GridViewSummaryItem() {GridViewSummaryItem1, GridViewSummaryItem2, GridViewSummaryItem3, GridViewSummaryItem4, GridViewSummaryItem5, GridViewSummaryItem6}))
        Me.dgrdClosedSummary.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdClosedSummary.Name = "dgrdClosedSummary"
        Me.dgrdClosedSummary.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdClosedSummary.ThemeName = "ControlDefault"
        '
        'RadContextMenuClosedSummary
        '
        Me.RadContextMenuClosedSummary.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemLastDay, Me.RadMenuItemLast2Days, Me.RadMenuItemLast4Days, Me.RadMenuItemLastWeek, Me.RadMenuItemLast2Weeks, Me.RadMenuItemLastMonth, Me.RadMenuItemLast2Months, Me.RadMenuItemSpecificPeriod, Me.RadMenuItemAllClosedSummary, Me.RadMenuSeparatorItem1, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuClosedSummary.ThemeName = "ControlDefault"
        '
        'RadContextMenuClosedSummary.DropDown
        '
        Me.RadContextMenuClosedSummary.DropDown.AnimationEnabled = False
        '
        'RadMenuItemLastDay
        '
        resources.ApplyResources(Me.RadMenuItemLastDay, "RadMenuItemLastDay")
        Me.RadMenuItemLastDay.Name = "RadMenuItemLastDay"
        Me.RadMenuItemLastDay.UseCompatibleTextRendering = False
        '
        'RadMenuItemLast2Days
        '
        resources.ApplyResources(Me.RadMenuItemLast2Days, "RadMenuItemLast2Days")
        Me.RadMenuItemLast2Days.Name = "RadMenuItemLast2Days"
        Me.RadMenuItemLast2Days.UseCompatibleTextRendering = False
        '
        'RadMenuItemLast4Days
        '
        resources.ApplyResources(Me.RadMenuItemLast4Days, "RadMenuItemLast4Days")
        Me.RadMenuItemLast4Days.Name = "RadMenuItemLast4Days"
        Me.RadMenuItemLast4Days.UseCompatibleTextRendering = False
        '
        'RadMenuItemLastWeek
        '
        resources.ApplyResources(Me.RadMenuItemLastWeek, "RadMenuItemLastWeek")
        Me.RadMenuItemLastWeek.Name = "RadMenuItemLastWeek"
        Me.RadMenuItemLastWeek.UseCompatibleTextRendering = False
        '
        'RadMenuItemLast2Weeks
        '
        resources.ApplyResources(Me.RadMenuItemLast2Weeks, "RadMenuItemLast2Weeks")
        Me.RadMenuItemLast2Weeks.Name = "RadMenuItemLast2Weeks"
        Me.RadMenuItemLast2Weeks.UseCompatibleTextRendering = False
        '
        'RadMenuItemLastMonth
        '
        resources.ApplyResources(Me.RadMenuItemLastMonth, "RadMenuItemLastMonth")
        Me.RadMenuItemLastMonth.Name = "RadMenuItemLastMonth"
        Me.RadMenuItemLastMonth.UseCompatibleTextRendering = False
        '
        'RadMenuItemLast2Months
        '
        resources.ApplyResources(Me.RadMenuItemLast2Months, "RadMenuItemLast2Months")
        Me.RadMenuItemLast2Months.Name = "RadMenuItemLast2Months"
        Me.RadMenuItemLast2Months.UseCompatibleTextRendering = False
        '
        'RadMenuItemSpecificPeriod
        '
        resources.ApplyResources(Me.RadMenuItemSpecificPeriod, "RadMenuItemSpecificPeriod")
        Me.RadMenuItemSpecificPeriod.Name = "RadMenuItemSpecificPeriod"
        Me.RadMenuItemSpecificPeriod.UseCompatibleTextRendering = False
        '
        'RadMenuItemAllClosedSummary
        '
        resources.ApplyResources(Me.RadMenuItemAllClosedSummary, "RadMenuItemAllClosedSummary")
        Me.RadMenuItemAllClosedSummary.Name = "RadMenuItemAllClosedSummary"
        Me.RadMenuItemAllClosedSummary.UseCompatibleTextRendering = False
        '
        'RadMenuSeparatorItem1
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        '
        'RadMenuItemFontSettings
        '
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        '
        'RadMenuItemAutoArrange
        '
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        '
        'RadMenuItemColumnChooser
        '
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
        Me.RadMenuItemColumnChooser.UseCompatibleTextRendering = False
        '
        'RadMenuItemExport
        '
        resources.ApplyResources(Me.RadMenuItemExport, "RadMenuItemExport")
        Me.RadMenuItemExport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemExportXLSX, Me.RadMenuItemExportPDF, Me.RadMenuItemExportCSV, Me.RadMenuItemExportTXT})
        Me.RadMenuItemExport.Name = "RadMenuItemExport"
        '
        'RadMenuItemExportXLSX
        '
        resources.ApplyResources(Me.RadMenuItemExportXLSX, "RadMenuItemExportXLSX")
        Me.RadMenuItemExportXLSX.Name = "RadMenuItemExportXLSX"
        '
        'RadMenuItemExportPDF
        '
        resources.ApplyResources(Me.RadMenuItemExportPDF, "RadMenuItemExportPDF")
        Me.RadMenuItemExportPDF.Name = "RadMenuItemExportPDF"
        '
        'RadMenuItemExportCSV
        '
        resources.ApplyResources(Me.RadMenuItemExportCSV, "RadMenuItemExportCSV")
        Me.RadMenuItemExportCSV.Name = "RadMenuItemExportCSV"
        '
        'RadMenuItemExportTXT
        '
        resources.ApplyResources(Me.RadMenuItemExportTXT, "RadMenuItemExportTXT")
        Me.RadMenuItemExportTXT.Name = "RadMenuItemExportTXT"
        '
        'frmClosedSummary
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdClosedSummary)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClosedSummary"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdClosedSummary.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdClosedSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdClosedSummary As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuClosedSummary As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLastDay As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Days As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast4Days As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLastWeek As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Weeks As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLastMonth As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLast2Months As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemSpecificPeriod As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAllClosedSummary As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
End Class
