<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmNews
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNews))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadGroupBoxDropDown = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownNewsProvider = New Telerik.WinControls.UI.RadDropDownList()
        Me.radLabelNewsProvider = New Telerik.WinControls.UI.RadLabel()
        Me.dgrdNews = New Telerik.WinControls.UI.RadGridView()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RadContextMenuNews = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.RadGroupBoxDropDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBoxDropDown.SuspendLayout()
        CType(Me.DropDownNewsProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radLabelNewsProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdNews.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadGroupBoxDropDown
        '
        resources.ApplyResources(Me.RadGroupBoxDropDown, "RadGroupBoxDropDown")
        Me.RadGroupBoxDropDown.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBoxDropDown.Controls.Add(Me.DropDownNewsProvider)
        Me.RadGroupBoxDropDown.Controls.Add(Me.radLabelNewsProvider)
        Me.RadGroupBoxDropDown.Name = "RadGroupBoxDropDown"
        Me.RadGroupBoxDropDown.ThemeName = "ControlDefault"
        '
        'DropDownNewsProvider
        '
        resources.ApplyResources(Me.DropDownNewsProvider, "DropDownNewsProvider")
        Me.DropDownNewsProvider.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownNewsProvider.Name = "DropDownNewsProvider"
        Me.DropDownNewsProvider.ThemeName = "ControlDefault"
        '
        'radLabelNewsProvider
        '
        resources.ApplyResources(Me.radLabelNewsProvider, "radLabelNewsProvider")
        Me.radLabelNewsProvider.Name = "radLabelNewsProvider"
        Me.radLabelNewsProvider.ThemeName = "ControlDefault"
        '
        'dgrdNews
        '
        resources.ApplyResources(Me.dgrdNews, "dgrdNews")
        Me.dgrdNews.AutoSizeRows = True
        '
        'dgrdNews.MasterTemplate
        '
        Me.dgrdNews.MasterTemplate.AllowAddNewRow = False
        Me.dgrdNews.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdNews.MasterTemplate.AllowDeleteRow = False
        Me.dgrdNews.MasterTemplate.AllowEditRow = False
        Me.dgrdNews.MasterTemplate.AllowRowResize = False
        Me.dgrdNews.MasterTemplate.Caption = resources.GetString("dgrdNews.MasterTemplate.Caption")
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.FieldName = "DateTime"
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "DateTime"
        GridViewTextBoxColumn1.Width = 146
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.FieldName = "Title"
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "Title"
        GridViewTextBoxColumn2.Width = 538
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.FieldName = "Brief"
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "Brief"
        GridViewTextBoxColumn3.Width = 1222
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.FieldName = "Link"
        GridViewTextBoxColumn4.IsVisible = False
        GridViewTextBoxColumn4.Name = "Link"
        GridViewTextBoxColumn4.VisibleInColumnChooser = False
        GridViewTextBoxColumn4.Width = 49
        Me.dgrdNews.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4})
        Me.dgrdNews.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdNews.MasterTemplate.EnableGrouping = False
        Me.dgrdNews.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdNews.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdNews.Name = "dgrdNews"
        Me.dgrdNews.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdNews.ThemeName = "ControlDefault"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Enabled = True
        Me.RefreshTimer.Interval = 60000
        '
        'RadContextMenuNews
        '
        Me.RadContextMenuNews.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuNews.ThemeName = "ControlDefault"
        Me.RadContextMenuNews.DropDown.AnimationEnabled = False
        '
        'RadMenuItemFontSettings
        '
        resources.ApplyResources(Me.RadMenuItemFontSettings, "RadMenuItemFontSettings")
        Me.RadMenuItemFontSettings.Name = "RadMenuItemFontSettings"
        Me.RadMenuItemFontSettings.UseCompatibleTextRendering = False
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
        'FrmNews
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdNews)
        Me.Controls.Add(Me.RadGroupBoxDropDown)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNews"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.RadGroupBoxDropDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBoxDropDown.ResumeLayout(False)
        Me.RadGroupBoxDropDown.PerformLayout()
        CType(Me.DropDownNewsProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radLabelNewsProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdNews.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadGroupBoxDropDown As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownNewsProvider As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents radLabelNewsProvider As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdNews As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents RadContextMenuNews As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
End Class
