<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmountUnits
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAmountUnits))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition4 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.grpAmountUnits = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAmountUnits = New Telerik.WinControls.UI.RadGridView()
        Me.GroupSelectedAmountUnit = New Telerik.WinControls.UI.RadGroupBox()
        Me.txtUnitFactor = New Telerik.WinControls.UI.RadTextBox()
        Me.txtUnitName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblUnitName = New Telerik.WinControls.UI.RadLabel()
        Me.lblUnitFactor = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        CType(Me.grpAmountUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAmountUnits.SuspendLayout()
        CType(Me.dgrdAmountUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAmountUnits.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupSelectedAmountUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSelectedAmountUnit.SuspendLayout()
        CType(Me.txtUnitFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnitName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnitFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAmountUnits
        '
        resources.ApplyResources(Me.grpAmountUnits, "grpAmountUnits")
        Me.grpAmountUnits.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAmountUnits.Controls.Add(Me.dgrdAmountUnits)
        Me.grpAmountUnits.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpAmountUnits.Name = "grpAmountUnits"
        Me.grpAmountUnits.ThemeName = "ControlDefault"
        '
        'dgrdAmountUnits
        '
        resources.ApplyResources(Me.dgrdAmountUnits, "dgrdAmountUnits")
        '
        '
        '
        Me.dgrdAmountUnits.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdAmountUnits.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAmountUnits.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAmountUnits.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAmountUnits.MasterTemplate.AllowEditRow = False
        Me.dgrdAmountUnits.MasterTemplate.AllowRowReorder = True
        Me.dgrdAmountUnits.MasterTemplate.AllowRowResize = False
        Me.dgrdAmountUnits.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdAmountUnits.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdAmountUnits.MasterTemplate.Caption = resources.GetString("dgrdAmountUnits.MasterTemplate.Caption")
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.FieldName = "UnitId"
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "UnitId"
        GridViewTextBoxColumn1.Width = 440
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.FieldName = "UnitName"
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "UnitName"
        GridViewTextBoxColumn2.Width = 395
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.FieldName = "UnitFactor"
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "UnitFactor"
        GridViewTextBoxColumn3.Width = 404
        Me.dgrdAmountUnits.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgrdAmountUnits.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAmountUnits.MasterTemplate.EnableGrouping = False
        Me.dgrdAmountUnits.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAmountUnits.MasterTemplate.ViewDefinition = TableViewDefinition4
        Me.dgrdAmountUnits.Name = "dgrdAmountUnits"
        Me.dgrdAmountUnits.ThemeName = "ControlDefault"
        '
        'GroupSelectedAmountUnit
        '
        resources.ApplyResources(Me.GroupSelectedAmountUnit, "GroupSelectedAmountUnit")
        Me.GroupSelectedAmountUnit.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupSelectedAmountUnit.Controls.Add(Me.txtUnitFactor)
        Me.GroupSelectedAmountUnit.Controls.Add(Me.txtUnitName)
        Me.GroupSelectedAmountUnit.Controls.Add(Me.lblUnitName)
        Me.GroupSelectedAmountUnit.Controls.Add(Me.lblUnitFactor)
        Me.GroupSelectedAmountUnit.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSelectedAmountUnit.Name = "GroupSelectedAmountUnit"
        Me.GroupSelectedAmountUnit.ThemeName = "ControlDefault"
        '
        'txtUnitFactor
        '
        resources.ApplyResources(Me.txtUnitFactor, "txtUnitFactor")
        Me.txtUnitFactor.Name = "txtUnitFactor"
        Me.txtUnitFactor.ShowClearButton = True
        Me.txtUnitFactor.ThemeName = "ControlDefault"
        '
        'txtUnitName
        '
        resources.ApplyResources(Me.txtUnitName, "txtUnitName")
        Me.txtUnitName.Name = "txtUnitName"
        Me.txtUnitName.ShowClearButton = True
        Me.txtUnitName.ThemeName = "ControlDefault"
        '
        'lblUnitName
        '
        resources.ApplyResources(Me.lblUnitName, "lblUnitName")
        Me.lblUnitName.Name = "lblUnitName"
        Me.lblUnitName.ThemeName = "ControlDefault"
        '
        'lblUnitFactor
        '
        resources.ApplyResources(Me.lblUnitFactor, "lblUnitFactor")
        Me.lblUnitFactor.Name = "lblUnitFactor"
        Me.lblUnitFactor.ThemeName = "ControlDefault"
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
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'frmAmountUnits
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GroupSelectedAmountUnit)
        Me.Controls.Add(Me.grpAmountUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAmountUnits"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpAmountUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAmountUnits.ResumeLayout(False)
        CType(Me.dgrdAmountUnits.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAmountUnits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupSelectedAmountUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSelectedAmountUnit.ResumeLayout(False)
        Me.GroupSelectedAmountUnit.PerformLayout()
        CType(Me.txtUnitFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnitName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnitFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpAmountUnits As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAmountUnits As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GroupSelectedAmountUnit As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtUnitFactor As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtUnitName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblUnitName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblUnitFactor As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
End Class
