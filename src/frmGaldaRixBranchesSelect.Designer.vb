Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGaldaRixBranchesSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGaldaRixBranchesSelect))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim tableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.dgrdBranches = New Telerik.WinControls.UI.RadGridView()
        CType(Me.dgrdBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdBranches.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgrdBranches
        '
        Me.dgrdBranches.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdBranches, "dgrdBranches")
        Me.dgrdBranches.MasterTemplate.AllowAddNewRow = False
        Me.dgrdBranches.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdBranches.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdBranches.MasterTemplate.AllowDeleteRow = False
        Me.dgrdBranches.MasterTemplate.AllowDragToGroup = False
        Me.dgrdBranches.MasterTemplate.AllowRowResize = False
        Me.dgrdBranches.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "Name"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.Name = "cBranch"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn1.Width = 209
        GridViewTextBoxColumn2.FieldName = "Address"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.Name = "cAddress"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn2.Width = 197
        GridViewTextBoxColumn3.FieldName = "Id"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "cBranchId"
        GridViewTextBoxColumn3.VisibleInColumnChooser = False
        GridViewTextBoxColumn3.Width = 44
        Me.dgrdBranches.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgrdBranches.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdBranches.MasterTemplate.EnableGrouping = False
        Me.dgrdBranches.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdBranches.MasterTemplate.ViewDefinition = tableViewDefinition2
        Me.dgrdBranches.Name = "dgrdBranches"
        Me.dgrdBranches.ReadOnly = True
        Me.dgrdBranches.ThemeName = "ControlDefault"
        '
        'frmGaldaRixBranchesSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgrdBranches)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGaldaRixBranchesSelect"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.dgrdBranches.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdBranches, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgrdBranches As RadGridView
End Class
