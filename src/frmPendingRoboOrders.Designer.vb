<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPendingRoboOrders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPendingRoboOrders))
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn21 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn22 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn23 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn24 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn25 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn26 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn27 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn28 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn29 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn30 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdItems = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuItems = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdItems
        '
        Me.dgrdItems.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdItems, "dgrdItems")
        Me.dgrdItems.MasterTemplate.AllowAddNewRow = False
        Me.dgrdItems.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdItems.MasterTemplate.AllowDeleteRow = False
        Me.dgrdItems.MasterTemplate.AllowRowResize = False
        Me.dgrdItems.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn16.FieldName = "Id"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn16.Name = "Id"
        GridViewTextBoxColumn16.ReadOnly = True
        GridViewTextBoxColumn16.Width = 66
        GridViewTextBoxColumn17.FieldName = "StringAccount"
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn17.Name = "StringAccount"
        GridViewTextBoxColumn17.ReadOnly = True
        GridViewTextBoxColumn17.Width = 105
        GridViewTextBoxColumn18.FieldName = "RequestDateString"
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn18.Name = "RequestDateString"
        GridViewTextBoxColumn18.ReadOnly = True
        GridViewTextBoxColumn18.Width = 155
        GridViewTextBoxColumn19.FieldName = "OpenAmount"
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.Name = "OpenAmount"
        GridViewTextBoxColumn19.ReadOnly = True
        GridViewTextBoxColumn19.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn19.Width = 122
        GridViewTextBoxColumn20.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn20, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn20.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn20.Name = "CurrencyName"
        GridViewTextBoxColumn20.ReadOnly = True
        GridViewTextBoxColumn20.Width = 94
        GridViewTextBoxColumn21.FieldName = "HandlingInfo"
        resources.ApplyResources(GridViewTextBoxColumn21, "GridViewTextBoxColumn21")
        GridViewTextBoxColumn21.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn21.Name = "HandlingInfo"
        GridViewTextBoxColumn21.ReadOnly = True
        GridViewTextBoxColumn21.Width = 105
        GridViewTextBoxColumn22.FieldName = "RequestedPriceString"
        resources.ApplyResources(GridViewTextBoxColumn22, "GridViewTextBoxColumn22")
        GridViewTextBoxColumn22.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn22.Name = "RequestedPriceString"
        GridViewTextBoxColumn22.ReadOnly = True
        GridViewTextBoxColumn22.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn22.Width = 103
        GridViewTextBoxColumn23.FieldName = "NewOrCloseString"
        resources.ApplyResources(GridViewTextBoxColumn23, "GridViewTextBoxColumn23")
        GridViewTextBoxColumn23.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn23.Name = "NewOrCloseString"
        GridViewTextBoxColumn23.ReadOnly = True
        GridViewTextBoxColumn23.Width = 67
        GridViewTextBoxColumn24.FieldName = "MarketOrderTypeId"
        resources.ApplyResources(GridViewTextBoxColumn24, "GridViewTextBoxColumn24")
        GridViewTextBoxColumn24.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn24.Name = "MarketOrderTypeId"
        GridViewTextBoxColumn24.ReadOnly = True
        GridViewTextBoxColumn24.Width = 78
        GridViewTextBoxColumn25.FieldName = "CommissionString"
        resources.ApplyResources(GridViewTextBoxColumn25, "GridViewTextBoxColumn25")
        GridViewTextBoxColumn25.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn25.Name = "CommissionString"
        GridViewTextBoxColumn25.ReadOnly = True
        GridViewTextBoxColumn25.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn25.Width = 78
        GridViewTextBoxColumn26.FieldName = "MethodType"
        resources.ApplyResources(GridViewTextBoxColumn26, "GridViewTextBoxColumn26")
        GridViewTextBoxColumn26.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn26.Name = "MethodType"
        GridViewTextBoxColumn26.ReadOnly = True
        GridViewTextBoxColumn26.Width = 78
        GridViewTextBoxColumn27.FieldName = "OpenPositionId"
        resources.ApplyResources(GridViewTextBoxColumn27, "GridViewTextBoxColumn27")
        GridViewTextBoxColumn27.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn27.Name = "OpenPositionId"
        GridViewTextBoxColumn27.ReadOnly = True
        GridViewTextBoxColumn27.Width = 89
        GridViewTextBoxColumn28.FieldName = "ProfitString"
        resources.ApplyResources(GridViewTextBoxColumn28, "GridViewTextBoxColumn28")
        GridViewTextBoxColumn28.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn28.Name = "ProfitString"
        GridViewTextBoxColumn28.ReadOnly = True
        GridViewTextBoxColumn28.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn28.Width = 65
        GridViewTextBoxColumn29.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn29, "GridViewTextBoxColumn29")
        GridViewTextBoxColumn29.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn29.IsVisible = False
        GridViewTextBoxColumn29.Name = "CurrencyId"
        GridViewTextBoxColumn29.ReadOnly = True
        GridViewTextBoxColumn29.VisibleInColumnChooser = False
        GridViewTextBoxColumn29.Width = 56
        GridViewTextBoxColumn30.FieldName = "UserId"
        resources.ApplyResources(GridViewTextBoxColumn30, "GridViewTextBoxColumn30")
        GridViewTextBoxColumn30.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn30.IsVisible = False
        GridViewTextBoxColumn30.Name = "UserId"
        GridViewTextBoxColumn30.ReadOnly = True
        GridViewTextBoxColumn30.VisibleInColumnChooser = False
        GridViewTextBoxColumn30.Width = 89
        Me.dgrdItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18, GridViewTextBoxColumn20, GridViewTextBoxColumn23, GridViewTextBoxColumn24, GridViewTextBoxColumn19, GridViewTextBoxColumn22, GridViewTextBoxColumn21, GridViewTextBoxColumn26, GridViewTextBoxColumn27, GridViewTextBoxColumn25, GridViewTextBoxColumn28, GridViewTextBoxColumn29, GridViewTextBoxColumn30})
        Me.dgrdItems.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdItems.MasterTemplate.EnableGrouping = False
        Me.dgrdItems.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdItems.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdItems.Name = "dgrdItems"
        Me.dgrdItems.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdItems.ThemeName = "ControlDefault"
        '
        'RadContextMenuItems
        '
        Me.RadContextMenuItems.AnimationEnabled = False
        Me.RadContextMenuItems.AnimationType = Telerik.WinControls.UI.PopupAnimationTypes.None
        Me.RadContextMenuItems.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuItems.ThemeName = "ControlDefault"
        '
        'RadMenuItemFontSettings
        '
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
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
        'frmPendingRoboOrders
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdItems)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPendingRoboOrders"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdItems As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuItems As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
End Class
