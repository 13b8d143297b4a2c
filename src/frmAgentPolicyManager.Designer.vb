<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgentPolicyManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentPolicyManager))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.AgentContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.grpPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAgents = New Telerik.WinControls.UI.RadGridView()
        Me.GroupSelectedPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownAgentCommissionPolicy = New Telerik.WinControls.UI.RadPopupEditor()
        Me.txtAccount = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.lblAccount = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.LinkLabelClearValues = New System.Windows.Forms.LinkLabel()
        CType(Me.AgentContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AgentContainer.SuspendLayout()
        CType(Me.grpPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPolicies.SuspendLayout()
        CType(Me.dgrdAgents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAgents.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSelectedPolicy.SuspendLayout()
        CType(Me.DropDownAgentCommissionPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownAgentCommissionPolicy.SuspendLayout()
        CType(Me.txtAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AgentContainer
        '
        resources.ApplyResources(Me.AgentContainer, "AgentContainer")
        Me.AgentContainer.Name = "AgentContainer"
        '
        'AgentContainer.PanelContainer
        '
        resources.ApplyResources(Me.AgentContainer.PanelContainer, "AgentContainer.PanelContainer")
        '
        'grpPolicies
        '
        Me.grpPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpPolicies.Controls.Add(Me.dgrdAgents)
        resources.ApplyResources(Me.grpPolicies, "grpPolicies")
        Me.grpPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpPolicies.Name = "grpPolicies"
        Me.grpPolicies.ThemeName = "ControlDefault"
        '
        'dgrdAgents
        '
        resources.ApplyResources(Me.dgrdAgents, "dgrdAgents")
        '
        'dgrdAgents.MasterTemplate
        '
        Me.dgrdAgents.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdAgents.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAgents.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAgents.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAgents.MasterTemplate.AllowEditRow = False
        Me.dgrdAgents.MasterTemplate.AllowRowReorder = True
        Me.dgrdAgents.MasterTemplate.AllowRowResize = False
        Me.dgrdAgents.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdAgents.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "AgentCommissionPolicyId"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "AgentCommissionPolicyId"
        GridViewTextBoxColumn1.Width = 440
        GridViewTextBoxColumn2.FieldName = "PolicyName"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "PolicyName"
        GridViewTextBoxColumn2.Width = 206
        GridViewTextBoxColumn3.FieldName = "AgentCommissionAccountId"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.Name = "AgentCommissionAccountId"
        GridViewTextBoxColumn3.Width = 210
        Me.dgrdAgents.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgrdAgents.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAgents.MasterTemplate.EnableGrouping = False
        Me.dgrdAgents.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAgents.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdAgents.Name = "dgrdAgents"
        Me.dgrdAgents.ThemeName = "ControlDefault"
        '
        'GroupSelectedPolicy
        '
        Me.GroupSelectedPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupSelectedPolicy.Controls.Add(Me.DropDownAgentCommissionPolicy)
        Me.GroupSelectedPolicy.Controls.Add(Me.txtAccount)
        Me.GroupSelectedPolicy.Controls.Add(Me.lblPolicy)
        Me.GroupSelectedPolicy.Controls.Add(Me.lblAccount)
        resources.ApplyResources(Me.GroupSelectedPolicy, "GroupSelectedPolicy")
        Me.GroupSelectedPolicy.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSelectedPolicy.Name = "GroupSelectedPolicy"
        Me.GroupSelectedPolicy.ThemeName = "ControlDefault"
        '
        'DropDownAgentCommissionPolicy
        '
        Me.DropDownAgentCommissionPolicy.AssociatedControl = Me.AgentContainer
        Me.DropDownAgentCommissionPolicy.Controls.Add(Me.AgentContainer)
        resources.ApplyResources(Me.DropDownAgentCommissionPolicy, "DropDownAgentCommissionPolicy")
        Me.DropDownAgentCommissionPolicy.Name = "DropDownAgentCommissionPolicy"
        Me.DropDownAgentCommissionPolicy.ShowTextBox = False
        '
        'txtAccount
        '
        resources.ApplyResources(Me.txtAccount, "txtAccount")
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.ShowClearButton = True
        Me.txtAccount.ThemeName = "ControlDefault"
        '
        'lblPolicy
        '
        resources.ApplyResources(Me.lblPolicy, "lblPolicy")
        Me.lblPolicy.Name = "lblPolicy"
        Me.lblPolicy.ThemeName = "ControlDefault"
        '
        'lblAccount
        '
        resources.ApplyResources(Me.lblAccount, "lblAccount")
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.ThemeName = "ControlDefault"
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
        'LinkLabelClearValues
        '
        resources.ApplyResources(Me.LinkLabelClearValues, "LinkLabelClearValues")
        Me.LinkLabelClearValues.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LinkLabelClearValues.Name = "LinkLabelClearValues"
        Me.LinkLabelClearValues.TabStop = True
        '
        'frmAgentPolicyManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.LinkLabelClearValues)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GroupSelectedPolicy)
        Me.Controls.Add(Me.grpPolicies)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgentPolicyManager"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.AgentContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AgentContainer.ResumeLayout(False)
        CType(Me.grpPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPolicies.ResumeLayout(False)
        CType(Me.dgrdAgents.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAgents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSelectedPolicy.ResumeLayout(False)
        Me.GroupSelectedPolicy.PerformLayout()
        CType(Me.DropDownAgentCommissionPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownAgentCommissionPolicy.ResumeLayout(False)
        Me.DropDownAgentCommissionPolicy.PerformLayout()
        CType(Me.txtAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAgents As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GroupSelectedPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtAccount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAccount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownAgentCommissionPolicy As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents AgentContainer As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents LinkLabelClearValues As System.Windows.Forms.LinkLabel
End Class
