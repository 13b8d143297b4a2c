<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateUpdateCashRequest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateUpdateCashRequest))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.DropDownUsers = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblAccount = New Telerik.WinControls.UI.RadLabel()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.txtAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblOpenCommissionHedge = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownBranches = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblBranch = New Telerik.WinControls.UI.RadLabel()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenCommissionHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBranch, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'DropDownUsers
        '
        Me.DropDownUsers.AllowShowFocusCues = True
        Me.DropDownUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownUsers.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownUsers, "DropDownUsers")
        Me.DropDownUsers.Name = "DropDownUsers"
        Me.DropDownUsers.ThemeName = "ControlDefault"
        '
        'lblAccount
        '
        resources.ApplyResources(Me.lblAccount, "lblAccount")
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.ThemeName = "ControlDefault"
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'txtAmount
        '
        resources.ApplyResources(Me.txtAmount, "txtAmount")
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.ShowClearButton = True
        Me.txtAmount.ThemeName = "ControlDefault"
        '
        'txtComment
        '
        Me.txtComment.AcceptsReturn = True
        Me.txtComment.AcceptsTab = True
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ShowClearButton = True
        Me.txtComment.ThemeName = "ControlDefault"
        '
        'lblOpenCommissionHedge
        '
        resources.ApplyResources(Me.lblOpenCommissionHedge, "lblOpenCommissionHedge")
        Me.lblOpenCommissionHedge.Name = "lblOpenCommissionHedge"
        Me.lblOpenCommissionHedge.ThemeName = "ControlDefault"
        '
        'DropDownBranches
        '
        Me.DropDownBranches.AllowShowFocusCues = True
        Me.DropDownBranches.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownBranches.DropDownAnimationEnabled = False
        Me.DropDownBranches.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownBranches, "DropDownBranches")
        Me.DropDownBranches.Name = "DropDownBranches"
        Me.DropDownBranches.ThemeName = "ControlDefault"
        '
        'lblBranch
        '
        resources.ApplyResources(Me.lblBranch, "lblBranch")
        Me.lblBranch.Name = "lblBranch"
        Me.lblBranch.ThemeName = "ControlDefault"
        '
        'frmCreateUpdateCashRequest
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.DropDownBranches)
        Me.Controls.Add(Me.lblBranch)
        Me.Controls.Add(Me.lblOpenCommissionHedge)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.DropDownUsers)
        Me.Controls.Add(Me.lblAccount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateUpdateCashRequest"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenCommissionHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownBranches, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBranch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownUsers As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAccount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblOpenCommissionHedge As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownBranches As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblBranch As Telerik.WinControls.UI.RadLabel
End Class
