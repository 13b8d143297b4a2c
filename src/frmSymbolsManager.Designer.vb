<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSymbolsManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSymbolsManager))
        Dim GroupDescriptor1 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadTreeNode1 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Me.GroupSelectedSymbols = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdSelectedSymbol = New Telerik.WinControls.UI.RadGridView()
        Me.GroupSymbols = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewSymbols = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.LinkLabelClearValues = New System.Windows.Forms.LinkLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelClearExpiryDates = New System.Windows.Forms.LinkLabel()
        Me.RadContextMenuCurrencies = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.MenuItemSelectAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.btnCopy = New Telerik.WinControls.UI.RadButton()
        Me.LinkLabelClearRowColor = New System.Windows.Forms.LinkLabel()
        CType(Me.GroupSelectedSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSelectedSymbols.SuspendLayout()
        CType(Me.dgrdSelectedSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSelectedSymbol.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSymbols.SuspendLayout()
        CType(Me.TreeViewSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupSelectedSymbols
        '
        Me.GroupSelectedSymbols.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupSelectedSymbols.Controls.Add(Me.dgrdSelectedSymbol)
        resources.ApplyResources(Me.GroupSelectedSymbols, "GroupSelectedSymbols")
        Me.GroupSelectedSymbols.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSelectedSymbols.Name = "GroupSelectedSymbols"
        Me.GroupSelectedSymbols.ThemeName = "ControlDefault"
        '
        'dgrdSelectedSymbol
        '
        Me.dgrdSelectedSymbol.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdSelectedSymbol, "dgrdSelectedSymbol")
        '
        '
        '
        Me.dgrdSelectedSymbol.MasterTemplate.AllowAddNewRow = False
        Me.dgrdSelectedSymbol.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdSelectedSymbol.MasterTemplate.AllowDeleteRow = False
        Me.dgrdSelectedSymbol.MasterTemplate.AllowRowResize = False
        Me.dgrdSelectedSymbol.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdSelectedSymbol.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdSelectedSymbol.MasterTemplate.EnableGrouping = True
        Me.dgrdSelectedSymbol.MasterTemplate.AllowSearchRow = True
        GroupDescriptor1.Format = "{1}"
        SortDescriptor1.PropertyName = "Category"
        GroupDescriptor1.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.dgrdSelectedSymbol.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor1})
        Me.dgrdSelectedSymbol.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdSelectedSymbol.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdSelectedSymbol.Name = "dgrdSelectedSymbol"
        Me.dgrdSelectedSymbol.ThemeName = "ControlDefault"
        '
        'GroupSymbols
        '
        Me.GroupSymbols.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupSymbols.Controls.Add(Me.TreeViewSymbols)
        Me.GroupSymbols.Controls.Add(Me.txtFilter)
        resources.ApplyResources(Me.GroupSymbols, "GroupSymbols")
        Me.GroupSymbols.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSymbols.Name = "GroupSymbols"
        Me.GroupSymbols.ThemeName = "ControlDefault"
        '
        'TreeViewSymbols
        '
        Me.TreeViewSymbols.AllowDragDrop = True
        Me.TreeViewSymbols.AllowDrop = True
        Me.TreeViewSymbols.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewSymbols.CheckBoxes = True
        Me.TreeViewSymbols.TriStateMode = True
        Me.TreeViewSymbols.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewSymbols, "TreeViewSymbols")
        Me.TreeViewSymbols.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewSymbols.ImageList = Me.ImageList1
        Me.TreeViewSymbols.KeyboardSearchEnabled = True
        Me.TreeViewSymbols.Name = "TreeViewSymbols"
        RadTreeNode1.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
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
        'btnUpdate
        '
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ThemeName = "ControlDefault"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.ThemeName = "ControlDefault"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'LinkLabelClearValues
        '
        resources.ApplyResources(Me.LinkLabelClearValues, "LinkLabelClearValues")
        Me.LinkLabelClearValues.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LinkLabelClearValues.Name = "LinkLabelClearValues"
        Me.LinkLabelClearValues.TabStop = True
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'LinkLabelClearExpiryDates
        '
        resources.ApplyResources(Me.LinkLabelClearExpiryDates, "LinkLabelClearExpiryDates")
        Me.LinkLabelClearExpiryDates.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LinkLabelClearExpiryDates.Name = "LinkLabelClearExpiryDates"
        Me.LinkLabelClearExpiryDates.TabStop = True
        '
        'RadContextMenuCurrencies
        '
        Me.RadContextMenuCurrencies.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemSelectAll})
        Me.RadContextMenuCurrencies.ThemeName = "ControlDefault"
        '
        'MenuItemSelectAll
        '
        Me.MenuItemSelectAll.Name = "MenuItemSelectAll"
        resources.ApplyResources(Me.MenuItemSelectAll, "MenuItemSelectAll")
        Me.MenuItemSelectAll.UseCompatibleTextRendering = False
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.ThemeName = "ControlDefault"
        '
        'LinkLabelClearRowColor
        '
        resources.ApplyResources(Me.LinkLabelClearRowColor, "LinkLabelClearRowColor")
        Me.LinkLabelClearRowColor.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LinkLabelClearRowColor.Name = "LinkLabelClearRowColor"
        Me.LinkLabelClearRowColor.TabStop = True
        '
        'frmSymbolsManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.LinkLabelClearRowColor)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.LinkLabelClearExpiryDates)
        Me.Controls.Add(Me.LinkLabelClearValues)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GroupSymbols)
        Me.Controls.Add(Me.GroupSelectedSymbols)
        Me.Controls.Add(Me.lblNote)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSymbolsManager"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.GroupSelectedSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSelectedSymbols.ResumeLayout(False)
        CType(Me.dgrdSelectedSymbol.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSelectedSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSymbols.ResumeLayout(False)
        Me.GroupSymbols.PerformLayout()
        CType(Me.TreeViewSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupSelectedSymbols As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdSelectedSymbol As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GroupSymbols As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TreeViewSymbols As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LinkLabelClearValues As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelClearExpiryDates As System.Windows.Forms.LinkLabel
    Friend WithEvents RadContextMenuCurrencies As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents MenuItemSelectAll As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents btnCopy As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LinkLabelClearRowColor As System.Windows.Forms.LinkLabel
End Class
