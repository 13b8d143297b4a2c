<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSessionMonitorCockpit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSessionMonitorCockpit))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.grpSelectedAddress = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownActions = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.chkEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblAction = New Telerik.WinControls.UI.RadLabel()
        Me.lblAddress = New Telerik.WinControls.UI.RadLabel()
        Me.grpAddress = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAddresses = New Telerik.WinControls.UI.RadGridView()
        Me.grpIPAlert = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkSameIPAlert = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSelectedAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelectedAddress.SuspendLayout()
        CType(Me.DropDownActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAddress.SuspendLayout()
        CType(Me.dgrdAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAddresses.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpIPAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIPAlert.SuspendLayout()
        CType(Me.chkSameIPAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnUpdate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ThemeName = "ControlDefault"
        '
        'btnDelete
        '
        Me.btnDelete.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
        Me.btnAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'grpSelectedAddress
        '
        Me.grpSelectedAddress.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSelectedAddress.Controls.Add(Me.DropDownActions)
        Me.grpSelectedAddress.Controls.Add(Me.txtAddress)
        Me.grpSelectedAddress.Controls.Add(Me.chkEnabled)
        Me.grpSelectedAddress.Controls.Add(Me.lblAction)
        Me.grpSelectedAddress.Controls.Add(Me.lblAddress)
        resources.ApplyResources(Me.grpSelectedAddress, "grpSelectedAddress")
        Me.grpSelectedAddress.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpSelectedAddress.Name = "grpSelectedAddress"
        Me.grpSelectedAddress.ThemeName = "ControlDefault"
        '
        'DropDownActions
        '
        Me.DropDownActions.AllowShowFocusCues = True
        Me.DropDownActions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownActions.DropDownAnimationEnabled = False
        Me.DropDownActions.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownActions, "DropDownActions")
        Me.DropDownActions.Name = "DropDownActions"
        Me.DropDownActions.ThemeName = "ControlDefault"
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ShowClearButton = True
        Me.txtAddress.ThemeName = "ControlDefault"
        '
        'chkEnabled
        '
        resources.ApplyResources(Me.chkEnabled, "chkEnabled")
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.ThemeName = "ControlDefault"
        '
        'lblAction
        '
        resources.ApplyResources(Me.lblAction, "lblAction")
        Me.lblAction.Name = "lblAction"
        Me.lblAction.ThemeName = "ControlDefault"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.ThemeName = "ControlDefault"
        '
        'grpAddress
        '
        Me.grpAddress.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAddress.Controls.Add(Me.dgrdAddresses)
        resources.ApplyResources(Me.grpAddress, "grpAddress")
        Me.grpAddress.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpAddress.Name = "grpAddress"
        Me.grpAddress.ThemeName = "ControlDefault"
        '
        'dgrdAddresses
        '
        resources.ApplyResources(Me.dgrdAddresses, "dgrdAddresses")
        '
        '
        '
        Me.dgrdAddresses.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdAddresses.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAddresses.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAddresses.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAddresses.MasterTemplate.AllowEditRow = False
        Me.dgrdAddresses.MasterTemplate.AllowRowReorder = True
        Me.dgrdAddresses.MasterTemplate.AllowRowResize = False
        Me.dgrdAddresses.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdAddresses.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "StringAddress"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "StringAddress"
        GridViewTextBoxColumn1.Width = 255
        GridViewTextBoxColumn2.FieldName = "StringAction"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "StringAction"
        GridViewTextBoxColumn2.Width = 255
        GridViewTextBoxColumn3.FieldName = "StringEnabled"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "StringEnabled"
        GridViewTextBoxColumn3.Width = 290
        Me.dgrdAddresses.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgrdAddresses.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAddresses.MasterTemplate.EnableGrouping = False
        Me.dgrdAddresses.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAddresses.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdAddresses.Name = "dgrdAddresses"
        Me.dgrdAddresses.ThemeName = "ControlDefault"
        '
        'grpIPAlert
        '
        Me.grpIPAlert.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpIPAlert.Controls.Add(Me.chkSameIPAlert)
        resources.ApplyResources(Me.grpIPAlert, "grpIPAlert")
        Me.grpIPAlert.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpIPAlert.Name = "grpIPAlert"
        Me.grpIPAlert.ThemeName = "ControlDefault"
        '
        'chkSameIPAlert
        '
        resources.ApplyResources(Me.chkSameIPAlert, "chkSameIPAlert")
        Me.chkSameIPAlert.Name = "chkSameIPAlert"
        Me.chkSameIPAlert.ThemeName = "ControlDefault"
        '
        'FrmSessionMonitorCockpit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpIPAlert)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.grpSelectedAddress)
        Me.Controls.Add(Me.grpAddress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSessionMonitorCockpit"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSelectedAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectedAddress.ResumeLayout(False)
        Me.grpSelectedAddress.PerformLayout()
        CType(Me.DropDownActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAddress.ResumeLayout(False)
        CType(Me.dgrdAddresses.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpIPAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIPAlert.ResumeLayout(False)
        Me.grpIPAlert.PerformLayout()
        CType(Me.chkSameIPAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpSelectedAddress As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblAction As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents grpAddress As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAddresses As Telerik.WinControls.UI.RadGridView
    Friend WithEvents txtAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents DropDownActions As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents grpIPAlert As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkSameIPAlert As Telerik.WinControls.UI.RadCheckBox
End Class
