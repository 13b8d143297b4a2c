<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarginCall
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarginCall))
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
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdMarginCall = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuMarginCall = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdMarginCall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdMarginCall.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdMarginCall
        '
        resources.ApplyResources(Me.dgrdMarginCall, "dgrdMarginCall")
        Me.dgrdMarginCall.AutoSizeRows = True
        Me.dgrdMarginCall.MasterTemplate.AllowAddNewRow = False
        Me.dgrdMarginCall.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdMarginCall.MasterTemplate.AllowDeleteRow = False
        Me.dgrdMarginCall.MasterTemplate.AllowEditRow = False
        Me.dgrdMarginCall.MasterTemplate.AllowRowResize = False
        Me.dgrdMarginCall.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdMarginCall.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdMarginCall.MasterTemplate.Caption = resources.GetString("dgrdMarginCall.MasterTemplate.Caption")
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.FieldName = "userId"
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "userId"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 48
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.FieldName = "FormattedDateTime"
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "FormattedDateTime"
        GridViewTextBoxColumn2.Width = 118
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.FieldName = "StringAccount"
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "StringAccount"
        GridViewTextBoxColumn3.Width = 107
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.FieldName = "StringAccountParentName"
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "StringAccountParentName"
        GridViewTextBoxColumn4.Width = 108
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.FieldName = "StringLiquidation"
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "StringLiquidation"
        GridViewTextBoxColumn5.Width = 105
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.FieldName = "StringMarginCall"
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Name = "StringMarginCall"
        GridViewTextBoxColumn6.Width = 104
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.FieldName = "StringIgnoreLiquidation"
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn7.Name = "StringIgnoreLiquidation"
        GridViewTextBoxColumn7.Width = 95
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.FieldName = "country"
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn8.Name = "country"
        GridViewTextBoxColumn8.Width = 62
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.FieldName = "email"
        GridViewTextBoxColumn9.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn9.Name = "email"
        GridViewTextBoxColumn9.Width = 62
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.FieldName = "mobile"
        GridViewTextBoxColumn10.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn10.Name = "mobile"
        GridViewTextBoxColumn10.Width = 62
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.FieldName = "telephonePass"
        GridViewTextBoxColumn11.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn11.Name = "telephonePass"
        GridViewTextBoxColumn11.Width = 58
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.FieldName = "balance"
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Name = "balance"
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn12.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.FieldName = "currentPL"
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Name = "currentPL"
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn13.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.FieldName = "credit"
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Name = "credit"
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn14.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.FieldName = "equity"
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Name = "equity"
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn15.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.FieldName = "usedMargin"
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Name = "usedMargin"
        GridViewTextBoxColumn16.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn16.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.FieldName = "freeMargin"
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Name = "freeMargin"
        GridViewTextBoxColumn17.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn17.Width = 59
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.FieldName = "marginLevel"
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Name = "marginLevel"
        GridViewTextBoxColumn18.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        GridViewTextBoxColumn18.Width = 34
        Me.dgrdMarginCall.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18})
        Me.dgrdMarginCall.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdMarginCall.MasterTemplate.EnableGrouping = False
        Me.dgrdMarginCall.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdMarginCall.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdMarginCall.Name = "dgrdMarginCall"
        Me.dgrdMarginCall.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdMarginCall.ThemeName = "ControlDefault"
        '
        'RadContextMenuMarginCall
        '
        Me.RadContextMenuMarginCall.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuMarginCall.ThemeName = "ControlDefault"
        Me.RadContextMenuMarginCall.DropDown.AnimationEnabled = False
        '
        'RadMenuItemFontSettings
        '
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
        '
        'RadMenuItemColumnChooser
        '
        resources.ApplyResources(Me.RadMenuItemColumnChooser, "RadMenuItemColumnChooser")
        Me.RadMenuItemColumnChooser.Name = "RadMenuItemColumnChooser"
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
        'RadMenuItemAutoArrange
        '
        resources.ApplyResources(Me.RadMenuItemAutoArrange, "RadMenuItemAutoArrange")
        Me.RadMenuItemAutoArrange.Name = "RadMenuItemAutoArrange"
        '
        'frmMarginCall
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdMarginCall)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMarginCall"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdMarginCall.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdMarginCall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrdMarginCall As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuMarginCall As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
End Class
