<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvancedAssignment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvancedAssignment))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.grpCurrenciesPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewClientCurrencies = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtClientCurrenciesFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.txtGenericFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.lvwGenericPolicy = New Telerik.WinControls.UI.RadListView()
        Me.grpGenericPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.grpRoboPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewRobo = New Telerik.WinControls.UI.RadTreeView()
        Me.txtRoboFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.grpAccountCopierPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewCopier = New Telerik.WinControls.UI.RadTreeView()
        Me.txtCopierFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.grpAgentCommissionPolicy = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewAgent = New Telerik.WinControls.UI.RadTreeView()
        Me.txtAgentFilter = New Telerik.WinControls.UI.RadTextBox()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCurrenciesPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCurrenciesPolicy.SuspendLayout()
        CType(Me.TreeViewClientCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientCurrenciesFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenericFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvwGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGenericPolicy.SuspendLayout()
        CType(Me.grpRoboPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRoboPolicy.SuspendLayout()
        CType(Me.TreeViewRobo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRoboFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAccountCopierPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAccountCopierPolicy.SuspendLayout()
        CType(Me.TreeViewCopier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopierFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAgentCommissionPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAgentCommissionPolicy.SuspendLayout()
        CType(Me.TreeViewAgent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAgentFilter, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnSubmit
        '
        Me.btnSubmit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.ThemeName = "ControlDefault"
        '
        'grpCurrenciesPolicy
        '
        Me.grpCurrenciesPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCurrenciesPolicy.Controls.Add(Me.TreeViewClientCurrencies)
        Me.grpCurrenciesPolicy.Controls.Add(Me.txtClientCurrenciesFilter)
        resources.ApplyResources(Me.grpCurrenciesPolicy, "grpCurrenciesPolicy")
        Me.grpCurrenciesPolicy.Name = "grpCurrenciesPolicy"
        Me.grpCurrenciesPolicy.ThemeName = "ControlDefault"
        '
        'TreeViewClientCurrencies
        '
        Me.TreeViewClientCurrencies.AllowDragDrop = True
        Me.TreeViewClientCurrencies.AllowDrop = True
        Me.TreeViewClientCurrencies.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewClientCurrencies.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewClientCurrencies, "TreeViewClientCurrencies")
        Me.TreeViewClientCurrencies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewClientCurrencies.ImageList = Me.ImageList1
        Me.TreeViewClientCurrencies.KeyboardSearchEnabled = True
        Me.TreeViewClientCurrencies.Name = "TreeViewClientCurrencies"
        Me.TreeViewClientCurrencies.ShowLines = True
        Me.TreeViewClientCurrencies.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewClientCurrencies.SpacingBetweenNodes = -1
        Me.TreeViewClientCurrencies.ThemeName = "ControlDefault"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Group")
        Me.ImageList1.Images.SetKeyName(1, "Policy")
        '
        'txtClientCurrenciesFilter
        '
        resources.ApplyResources(Me.txtClientCurrenciesFilter, "txtClientCurrenciesFilter")
        Me.txtClientCurrenciesFilter.Name = "txtClientCurrenciesFilter"
        Me.txtClientCurrenciesFilter.ShowClearButton = True
        '
        'txtGenericFilter
        '
        resources.ApplyResources(Me.txtGenericFilter, "txtGenericFilter")
        Me.txtGenericFilter.Name = "txtGenericFilter"
        Me.txtGenericFilter.ShowClearButton = True
        '
        'lvwGenericPolicy
        '
        Me.lvwGenericPolicy.AllowColumnReorder = False
        Me.lvwGenericPolicy.AllowColumnResize = False
        Me.lvwGenericPolicy.AllowEdit = False
        Me.lvwGenericPolicy.AllowRemove = False
        Me.lvwGenericPolicy.CheckOnClickMode = Telerik.WinControls.UI.CheckOnClickMode.SecondClick
        resources.ApplyResources(Me.lvwGenericPolicy, "lvwGenericPolicy")
        Me.lvwGenericPolicy.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide
        Me.lvwGenericPolicy.KeyboardSearchEnabled = True
        Me.lvwGenericPolicy.Name = "lvwGenericPolicy"
        Me.lvwGenericPolicy.ShowColumnHeaders = False
        Me.lvwGenericPolicy.ShowGridLines = True
        Me.lvwGenericPolicy.ThemeName = "ControlDefault"
        '
        'grpGenericPolicy
        '
        Me.grpGenericPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpGenericPolicy.Controls.Add(Me.lvwGenericPolicy)
        Me.grpGenericPolicy.Controls.Add(Me.txtGenericFilter)
        resources.ApplyResources(Me.grpGenericPolicy, "grpGenericPolicy")
        Me.grpGenericPolicy.Name = "grpGenericPolicy"
        Me.grpGenericPolicy.ThemeName = "ControlDefault"
        '
        'grpRoboPolicy
        '
        Me.grpRoboPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpRoboPolicy.Controls.Add(Me.TreeViewRobo)
        Me.grpRoboPolicy.Controls.Add(Me.txtRoboFilter)
        resources.ApplyResources(Me.grpRoboPolicy, "grpRoboPolicy")
        Me.grpRoboPolicy.Name = "grpRoboPolicy"
        Me.grpRoboPolicy.ThemeName = "ControlDefault"
        '
        'TreeViewRobo
        '
        Me.TreeViewRobo.AllowDragDrop = True
        Me.TreeViewRobo.AllowDrop = True
        Me.TreeViewRobo.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewRobo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewRobo, "TreeViewRobo")
        Me.TreeViewRobo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewRobo.ImageList = Me.ImageList1
        Me.TreeViewRobo.KeyboardSearchEnabled = True
        Me.TreeViewRobo.Name = "TreeViewRobo"
        Me.TreeViewRobo.ShowLines = True
        Me.TreeViewRobo.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewRobo.SpacingBetweenNodes = -1
        Me.TreeViewRobo.ThemeName = "ControlDefault"
        '
        'txtRoboFilter
        '
        resources.ApplyResources(Me.txtRoboFilter, "txtRoboFilter")
        Me.txtRoboFilter.Name = "txtRoboFilter"
        Me.txtRoboFilter.ShowClearButton = True
        '
        'grpAccountCopierPolicy
        '
        Me.grpAccountCopierPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAccountCopierPolicy.Controls.Add(Me.TreeViewCopier)
        Me.grpAccountCopierPolicy.Controls.Add(Me.txtCopierFilter)
        resources.ApplyResources(Me.grpAccountCopierPolicy, "grpAccountCopierPolicy")
        Me.grpAccountCopierPolicy.Name = "grpAccountCopierPolicy"
        Me.grpAccountCopierPolicy.ThemeName = "ControlDefault"
        '
        'TreeViewCopier
        '
        Me.TreeViewCopier.AllowDragDrop = True
        Me.TreeViewCopier.AllowDrop = True
        Me.TreeViewCopier.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewCopier.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewCopier, "TreeViewCopier")
        Me.TreeViewCopier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewCopier.ImageList = Me.ImageList1
        Me.TreeViewCopier.KeyboardSearchEnabled = True
        Me.TreeViewCopier.Name = "TreeViewCopier"
        Me.TreeViewCopier.ShowLines = True
        Me.TreeViewCopier.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewCopier.SpacingBetweenNodes = -1
        Me.TreeViewCopier.ThemeName = "ControlDefault"
        '
        'txtCopierFilter
        '
        resources.ApplyResources(Me.txtCopierFilter, "txtCopierFilter")
        Me.txtCopierFilter.Name = "txtCopierFilter"
        Me.txtCopierFilter.ShowClearButton = True
        '
        'grpAgentCommissionPolicy
        '
        Me.grpAgentCommissionPolicy.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAgentCommissionPolicy.Controls.Add(Me.TreeViewAgent)
        Me.grpAgentCommissionPolicy.Controls.Add(Me.txtAgentFilter)
        resources.ApplyResources(Me.grpAgentCommissionPolicy, "grpAgentCommissionPolicy")
        Me.grpAgentCommissionPolicy.Name = "grpAgentCommissionPolicy"
        Me.grpAgentCommissionPolicy.ThemeName = "ControlDefault"
        '
        'TreeViewAgent
        '
        Me.TreeViewAgent.AllowDragDrop = True
        Me.TreeViewAgent.AllowDrop = True
        Me.TreeViewAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewAgent.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewAgent, "TreeViewAgent")
        Me.TreeViewAgent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewAgent.ImageList = Me.ImageList1
        Me.TreeViewAgent.KeyboardSearchEnabled = True
        Me.TreeViewAgent.Name = "TreeViewAgent"
        Me.TreeViewAgent.ShowLines = True
        Me.TreeViewAgent.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewAgent.SpacingBetweenNodes = -1
        Me.TreeViewAgent.ThemeName = "ControlDefault"
        '
        'txtAgentFilter
        '
        resources.ApplyResources(Me.txtAgentFilter, "txtAgentFilter")
        Me.txtAgentFilter.Name = "txtAgentFilter"
        Me.txtAgentFilter.ShowClearButton = True
        '
        'frmAdvancedAssignment
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpAgentCommissionPolicy)
        Me.Controls.Add(Me.grpAccountCopierPolicy)
        Me.Controls.Add(Me.grpRoboPolicy)
        Me.Controls.Add(Me.grpGenericPolicy)
        Me.Controls.Add(Me.grpCurrenciesPolicy)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvancedAssignment"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCurrenciesPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCurrenciesPolicy.ResumeLayout(False)
        Me.grpCurrenciesPolicy.PerformLayout()
        CType(Me.TreeViewClientCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientCurrenciesFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenericFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvwGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGenericPolicy.ResumeLayout(False)
        Me.grpGenericPolicy.PerformLayout()
        CType(Me.grpRoboPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRoboPolicy.ResumeLayout(False)
        Me.grpRoboPolicy.PerformLayout()
        CType(Me.TreeViewRobo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRoboFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAccountCopierPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAccountCopierPolicy.ResumeLayout(False)
        Me.grpAccountCopierPolicy.PerformLayout()
        CType(Me.TreeViewCopier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopierFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAgentCommissionPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAgentCommissionPolicy.ResumeLayout(False)
        Me.grpAgentCommissionPolicy.PerformLayout()
        CType(Me.TreeViewAgent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAgentFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpCurrenciesPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtClientCurrenciesFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtGenericFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lvwGenericPolicy As Telerik.WinControls.UI.RadListView
    Friend WithEvents grpGenericPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpRoboPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtRoboFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpAccountCopierPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtCopierFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpAgentCommissionPolicy As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtAgentFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TreeViewClientCurrencies As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewRobo As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewCopier As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewAgent As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents ImageList1 As ImageList
End Class
