<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinancialStandingsHistoryReport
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
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnRequestReport = New Telerik.WinControls.UI.RadButton()
        Me.lblUser = New Telerik.WinControls.UI.RadLabel()
        Me.GroupTransactionFromDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxFromTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.GroupTransactionToDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxToTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.chkTilNow = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkFromBeginning = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownRequiredUsers = New Telerik.WinControls.UI.RadCheckedDropDownList()
        Me.ToggleMultiUser = New Telerik.WinControls.UI.RadToggleSwitch()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRequestReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionFromDate.SuspendLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionToDate.SuspendLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownRequiredUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToggleMultiUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNote
        '
        Me.lblNote.AutoSize = False
        Me.lblNote.Location = New System.Drawing.Point(12, 138)
        Me.lblNote.Size = New System.Drawing.Size(390, 40)
        Me.lblNote.Visible = False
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
        Me.btnHideNote.AutoSize = True
        Me.btnHideNote.Location = New System.Drawing.Point(355, 2)
        Me.btnHideNote.Text = "Hide"
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(312, 190)
        Me.btnCancel.Size = New System.Drawing.Size(90, 26)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnRequestReport
        '
        Me.btnRequestReport.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRequestReport.Location = New System.Drawing.Point(212, 190)
        Me.btnRequestReport.Size = New System.Drawing.Size(90, 26)
        Me.btnRequestReport.Text = "Request Report"
        Me.btnRequestReport.Name = "btnRequestReport"
        Me.btnRequestReport.ThemeName = "ControlDefault"
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(12, 14)
        Me.lblUser.Text = "Users"
        Me.lblUser.Name = "lblUser"
        Me.lblUser.ThemeName = "ControlDefault"
        '
        'GroupTransactionFromDate
        '
        Me.GroupTransactionFromDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionFromDate.Controls.Add(Me.TPTrxFromTime)
        Me.GroupTransactionFromDate.Text = "From Date"
        Me.GroupTransactionFromDate.Location = New System.Drawing.Point(12, 45)
        Me.GroupTransactionFromDate.Size = New System.Drawing.Size(190, 55)
        Me.GroupTransactionFromDate.Name = "GroupTransactionFromDate"
        Me.GroupTransactionFromDate.ThemeName = "ControlDefault"
        '
        'TPTrxFromTime
        '
        Me.TPTrxFromTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.TPTrxFromTime.Location = New System.Drawing.Point(10, 22)
        Me.TPTrxFromTime.Size = New System.Drawing.Size(170, 20)
        Me.TPTrxFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxFromTime.Name = "TPTrxFromTime"
        Me.TPTrxFromTime.TabStop = False
        Me.TPTrxFromTime.ThemeName = "ControlDefault"
        '
        'GroupTransactionToDate
        '
        Me.GroupTransactionToDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionToDate.Controls.Add(Me.TPTrxToTime)
        Me.GroupTransactionToDate.Text = "To Date"
        Me.GroupTransactionToDate.Location = New System.Drawing.Point(212, 45)
        Me.GroupTransactionToDate.Size = New System.Drawing.Size(190, 55)
        Me.GroupTransactionToDate.Name = "GroupTransactionToDate"
        Me.GroupTransactionToDate.ThemeName = "ControlDefault"
        '
        'TPTrxToTime
        '
        Me.TPTrxToTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.TPTrxToTime.Location = New System.Drawing.Point(10, 22)
        Me.TPTrxToTime.Size = New System.Drawing.Size(170, 20)
        Me.TPTrxToTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxToTime.Name = "TPTrxToTime"
        Me.TPTrxToTime.TabStop = False
        Me.TPTrxToTime.ThemeName = "ControlDefault"
        '
        'chkTilNow
        '
        Me.chkTilNow.Location = New System.Drawing.Point(212, 108)
        Me.chkTilNow.Size = New System.Drawing.Size(190, 22)
        Me.chkTilNow.Text = "Till Now"
        Me.chkTilNow.Name = "chkTilNow"
        Me.chkTilNow.ThemeName = "ControlDefault"
        '
        'chkFromBeginning
        '
        Me.chkFromBeginning.Location = New System.Drawing.Point(12, 108)
        Me.chkFromBeginning.Size = New System.Drawing.Size(190, 22)
        Me.chkFromBeginning.Text = "From Beginning"
        Me.chkFromBeginning.Name = "chkFromBeginning"
        Me.chkFromBeginning.ThemeName = "ControlDefault"
        '
        'DropDownRequiredUsers
        '
        Me.DropDownRequiredUsers.Location = New System.Drawing.Point(80, 12)
        Me.DropDownRequiredUsers.Size = New System.Drawing.Size(240, 20)
        Me.DropDownRequiredUsers.Name = "DropDownRequiredUsers"
        '
        'ToggleMultiUser
        '
        Me.ToggleMultiUser.Location = New System.Drawing.Point(330, 12)
        Me.ToggleMultiUser.Size = New System.Drawing.Size(72, 20)
        Me.ToggleMultiUser.Name = "ToggleMultiUser"
        Me.ToggleMultiUser.OffText = "Single"
        Me.ToggleMultiUser.OnText = "Multi"
        Me.ToggleMultiUser.Value = False
        '
        'frmFinancialStandingsHistoryReport
        '
        Me.AcceptButton = Me.btnRequestReport
        Me.ClientSize = New System.Drawing.Size(414, 228)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Financial Standings History Report"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.ToggleMultiUser)
        Me.Controls.Add(Me.DropDownRequiredUsers)
        Me.Controls.Add(Me.chkTilNow)
        Me.Controls.Add(Me.chkFromBeginning)
        Me.Controls.Add(Me.GroupTransactionToDate)
        Me.Controls.Add(Me.GroupTransactionFromDate)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRequestReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFinancialStandingsHistoryReport"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRequestReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionFromDate.ResumeLayout(False)
        Me.GroupTransactionFromDate.PerformLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionToDate.ResumeLayout(False)
        Me.GroupTransactionToDate.PerformLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownRequiredUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToggleMultiUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnRequestReport As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblUser As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupTransactionFromDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxFromTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents GroupTransactionToDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxToTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents chkTilNow As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkFromBeginning As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DropDownRequiredUsers As Telerik.WinControls.UI.RadCheckedDropDownList
    Friend WithEvents ToggleMultiUser As Telerik.WinControls.UI.RadToggleSwitch
End Class
