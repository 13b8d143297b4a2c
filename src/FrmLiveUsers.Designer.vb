<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmLiveUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLiveUsers))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdLiveUsers = New Telerik.WinControls.UI.RadGridView()
        Me.RadContextMenuLiveUsers = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.MenuItemDisconnectSession = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemFontSettings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemColumnChooser = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportXLSX = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportPDF = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportCSV = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExportTXT = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.dgrdLiveUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdLiveUsers.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdLiveUsers
        '
        resources.ApplyResources(Me.dgrdLiveUsers, "dgrdLiveUsers")
        Me.dgrdLiveUsers.AutoSizeRows = True
        Me.dgrdLiveUsers.MasterTemplate.AllowAddNewRow = False
        Me.dgrdLiveUsers.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdLiveUsers.MasterTemplate.AllowDeleteRow = False
        Me.dgrdLiveUsers.MasterTemplate.AllowEditRow = False
        Me.dgrdLiveUsers.MasterTemplate.AllowRowResize = False
        Me.dgrdLiveUsers.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdLiveUsers.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdLiveUsers.MasterTemplate.Caption = resources.GetString("dgrdLiveUsers.MasterTemplate.Caption")
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.FieldName = "UserId"
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "UserId"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 45
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.FieldName = "FormattedLoginDateTime"
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "LoginTime"
        GridViewTextBoxColumn2.Width = 270
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.FieldName = "UserType"
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "UserType"
        GridViewTextBoxColumn3.Width = 248
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.FieldName = "Username"
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "Username"
        GridViewTextBoxColumn4.Width = 248
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.FieldName = "NameAcc"
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "NameAcc"
        GridViewTextBoxColumn5.Width = 292
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.FieldName = "IpAddress"
        GridViewTextBoxColumn6.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn6.Name = "IpAddress"
        GridViewTextBoxColumn6.Width = 199
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.FieldName = "DeviceType"
        GridViewTextBoxColumn7.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn7.Name = "DeviceType"
        GridViewTextBoxColumn7.Width = 199
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.FieldName = "MACAddress"
        GridViewTextBoxColumn8.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn8.Name = "MACAddress"
        GridViewTextBoxColumn8.Width = 199
        Me.dgrdLiveUsers.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8})
        Me.dgrdLiveUsers.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdLiveUsers.MasterTemplate.EnableGrouping = False
        Me.dgrdLiveUsers.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdLiveUsers.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdLiveUsers.Name = "dgrdLiveUsers"
        Me.dgrdLiveUsers.RootElement.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.dgrdLiveUsers.ThemeName = "ControlDefault"
        '
        'RadContextMenuLiveUsers
        '
        Me.RadContextMenuLiveUsers.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemDisconnectSession, Me.RadMenuSeparatorItem1, Me.RadMenuItemFontSettings, Me.RadMenuItemColumnChooser, Me.RadMenuItemExport, Me.RadMenuItemAutoArrange})
        Me.RadContextMenuLiveUsers.ThemeName = "ControlDefault"
        Me.RadContextMenuLiveUsers.DropDown.AnimationEnabled = False
        '
        'MenuItemDisconnectSession
        '
        resources.ApplyResources(Me.MenuItemDisconnectSession, "MenuItemDisconnectSession")
        Me.MenuItemDisconnectSession.Name = "MenuItemDisconnectSession"
        Me.MenuItemDisconnectSession.UseCompatibleTextRendering = False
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
        'FrmLiveUsers
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdLiveUsers)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLiveUsers"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdLiveUsers.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdLiveUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgrdLiveUsers As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuLiveUsers As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents MenuItemDisconnectSession As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFontSettings As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemColumnChooser As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportXLSX As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportPDF As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportCSV As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemExportTXT As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
End Class
