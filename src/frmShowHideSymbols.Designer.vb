<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowHideSymbols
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowHideSymbols))
        Dim RadTreeNode1 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Me.GroupSymbols = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewSymbols = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.btnHide = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnShow = New Telerik.WinControls.UI.RadButton()
        CType(Me.GroupSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSymbols.SuspendLayout()
        CType(Me.TreeViewSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupSymbols
        '
        resources.ApplyResources(Me.GroupSymbols, "GroupSymbols")
        Me.GroupSymbols.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupSymbols.Controls.Add(Me.TreeViewSymbols)
        Me.GroupSymbols.Controls.Add(Me.txtFilter)
        Me.GroupSymbols.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSymbols.Name = "GroupSymbols"
        Me.GroupSymbols.ThemeName = "ControlDefault"
        '
        'TreeViewSymbols
        '
        resources.ApplyResources(Me.TreeViewSymbols, "TreeViewSymbols")
        Me.TreeViewSymbols.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewSymbols.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeViewSymbols.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewSymbols.ImageList = Me.ImageList1
        Me.TreeViewSymbols.KeyboardSearchEnabled = True
        Me.TreeViewSymbols.Name = "TreeViewSymbols"
        RadTreeNode1.Expanded = True
        RadTreeNode1.Image = CType(resources.GetObject("RadTreeNode1.Image"), System.Drawing.Image)
        RadTreeNode1.ImageKey = "RootSymbols"
        RadTreeNode1.Name = "Root"
        RadTreeNode1.Text = "Root"
        Me.TreeViewSymbols.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode1})
        Me.TreeViewSymbols.ShowLines = True
        Me.TreeViewSymbols.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewSymbols.SpacingBetweenNodes = -1
        Me.TreeViewSymbols.ThemeName = "ControlDefault"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "RootSymbols")
        Me.ImageList1.Images.SetKeyName(1, "UnusedSymbol")
        Me.ImageList1.Images.SetKeyName(2, "UsedSymbol")
        Me.ImageList1.Images.SetKeyName(3, "UnusedGroup")
        Me.ImageList1.Images.SetKeyName(4, "UsedGroup")
        '
        'txtFilter
        '
        resources.ApplyResources(Me.txtFilter, "txtFilter")
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.ShowClearButton = True
        '
        'btnHide
        '
        resources.ApplyResources(Me.btnHide, "btnHide")
        Me.btnHide.Name = "btnHide"
        Me.btnHide.ThemeName = "ControlDefault"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnShow
        '
        resources.ApplyResources(Me.btnShow, "btnShow")
        Me.btnShow.Name = "btnShow"
        Me.btnShow.ThemeName = "ControlDefault"
        '
        'frmShowHideSymbols
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnHide)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.GroupSymbols)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowHideSymbols"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.GroupSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSymbols.ResumeLayout(False)
        Me.GroupSymbols.PerformLayout()
        CType(Me.TreeViewSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupSymbols As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TreeViewSymbols As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents btnHide As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnShow As Telerik.WinControls.UI.RadButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtFilter As Telerik.WinControls.UI.RadTextBox
End Class
