Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerSelect))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.txtSearch = New Telerik.WinControls.UI.RadTextBox()
        Me.dgrdServers = New Telerik.WinControls.UI.RadGridView()
        Me.grpServerSelect = New Telerik.WinControls.UI.RadGroupBox()
        Me.btnClose = New System.Windows.Forms.LinkLabel()
        Me.lblForgotPassword = New System.Windows.Forms.LinkLabel()
        Me.dgrdRecentServers = New Telerik.WinControls.UI.RadGridView()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdServers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdServers.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpServerSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpServerSelect.SuspendLayout()
        CType(Me.dgrdRecentServers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdRecentServers.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.ShowClearButton = True
        Me.txtSearch.ThemeName = "ControlDefault"
        '
        'dgrdServers
        '
        resources.ApplyResources(Me.dgrdServers, "dgrdServers")
        Me.dgrdServers.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdServers.MasterTemplate.AllowAddNewRow = False
        Me.dgrdServers.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdServers.MasterTemplate.AllowDeleteRow = False
        Me.dgrdServers.MasterTemplate.AllowEditRow = False
        Me.dgrdServers.MasterTemplate.AllowRowReorder = True
        Me.dgrdServers.MasterTemplate.AllowRowResize = False
        Me.dgrdServers.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdServers.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "CompanyName"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.Name = "CompanyName"
        GridViewTextBoxColumn1.Width = 308
        Me.dgrdServers.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1})
        Me.dgrdServers.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdServers.MasterTemplate.EnableGrouping = False
        Me.dgrdServers.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdServers.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdServers.Name = "dgrdServers"
        Me.dgrdServers.ThemeName = "ControlDefault"
        '
        'grpServerSelect
        '
        Me.grpServerSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpServerSelect.Controls.Add(Me.btnClose)
        Me.grpServerSelect.Controls.Add(Me.txtSearch)
        Me.grpServerSelect.Controls.Add(Me.lblForgotPassword)
        resources.ApplyResources(Me.grpServerSelect, "grpServerSelect")
        Me.grpServerSelect.Name = "grpServerSelect"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = True
        '
        'lblForgotPassword
        '
        resources.ApplyResources(Me.lblForgotPassword, "lblForgotPassword")
        Me.lblForgotPassword.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblForgotPassword.Name = "lblForgotPassword"
        Me.lblForgotPassword.TabStop = True
        '
        'dgrdRecentServers
        '
        resources.ApplyResources(Me.dgrdRecentServers, "dgrdRecentServers")
        Me.dgrdRecentServers.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdRecentServers.MasterTemplate.AllowAddNewRow = False
        Me.dgrdRecentServers.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdRecentServers.MasterTemplate.AllowDeleteRow = False
        Me.dgrdRecentServers.MasterTemplate.AllowEditRow = False
        Me.dgrdRecentServers.MasterTemplate.AllowRowReorder = True
        Me.dgrdRecentServers.MasterTemplate.AllowRowResize = False
        Me.dgrdRecentServers.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdRecentServers.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn2.FieldName = "CompanyName"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.Name = "CompanyName"
        GridViewTextBoxColumn2.Width = 308
        Me.dgrdRecentServers.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn2})
        Me.dgrdRecentServers.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdRecentServers.MasterTemplate.EnableGrouping = False
        Me.dgrdRecentServers.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdRecentServers.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdRecentServers.Name = "dgrdRecentServers"
        Me.dgrdRecentServers.ThemeName = "ControlDefault"
        '
        'frmServerSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.dgrdServers)
        Me.Controls.Add(Me.dgrdRecentServers)
        Me.Controls.Add(Me.grpServerSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerSelect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdServers.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdServers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpServerSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpServerSelect.ResumeLayout(False)
        Me.grpServerSelect.PerformLayout()
        CType(Me.dgrdRecentServers.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdRecentServers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSearch As RadTextBox
    Friend WithEvents dgrdServers As RadGridView
    Friend WithEvents grpServerSelect As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblForgotPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.LinkLabel
    Friend WithEvents dgrdRecentServers As RadGridView
End Class
