<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenHistoryReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenHistoryReport))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnRequestReport = New Telerik.WinControls.UI.RadButton()
        Me.lblUser = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblType = New Telerik.WinControls.UI.RadLabel()
        Me.chkWithDemo = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkTilNow = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkFromBeginning = New Telerik.WinControls.UI.RadCheckBox()
        Me.GroupTransactionToDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxToTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.GroupTransactionFromDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxFromTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.chkIgnoreZeroCommission = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownRequiredUsers = New Telerik.WinControls.UI.RadCheckedDropDownList()
        Me.ToggleMultiUser = New Telerik.WinControls.UI.RadToggleSwitch()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRequestReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWithDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionToDate.SuspendLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionFromDate.SuspendLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreZeroCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownRequiredUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToggleMultiUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnRequestReport
        '
        Me.btnRequestReport.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnRequestReport, "btnRequestReport")
        Me.btnRequestReport.Name = "btnRequestReport"
        Me.btnRequestReport.ThemeName = "ControlDefault"
        '
        'lblUser
        '
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.Name = "lblUser"
        Me.lblUser.ThemeName = "ControlDefault"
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
        'lblScript
        '
        resources.ApplyResources(Me.lblScript, "lblScript")
        Me.lblScript.Name = "lblScript"
        Me.lblScript.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        Me.DropDownCurrencies.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'DropDownType
        '
        Me.DropDownType.AllowShowFocusCues = True
        Me.DropDownType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownType.DropDownAnimationEnabled = False
        Me.DropDownType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownType, "DropDownType")
        Me.DropDownType.Name = "DropDownType"
        Me.DropDownType.ThemeName = "ControlDefault"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        Me.lblType.ThemeName = "ControlDefault"
        '
        'chkWithDemo
        '
        resources.ApplyResources(Me.chkWithDemo, "chkWithDemo")
        Me.chkWithDemo.Name = "chkWithDemo"
        Me.chkWithDemo.ThemeName = "ControlDefault"
        '
        'chkTilNow
        '
        resources.ApplyResources(Me.chkTilNow, "chkTilNow")
        Me.chkTilNow.Name = "chkTilNow"
        Me.chkTilNow.ThemeName = "ControlDefault"
        '
        'chkFromBeginning
        '
        resources.ApplyResources(Me.chkFromBeginning, "chkFromBeginning")
        Me.chkFromBeginning.Name = "chkFromBeginning"
        Me.chkFromBeginning.ThemeName = "ControlDefault"
        '
        'GroupTransactionToDate
        '
        Me.GroupTransactionToDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionToDate.Controls.Add(Me.TPTrxToTime)
        resources.ApplyResources(Me.GroupTransactionToDate, "GroupTransactionToDate")
        Me.GroupTransactionToDate.Name = "GroupTransactionToDate"
        Me.GroupTransactionToDate.ThemeName = "ControlDefault"
        '
        'TPTrxToTime
        '
        resources.ApplyResources(Me.TPTrxToTime, "TPTrxToTime")
        Me.TPTrxToTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxToTime.Name = "TPTrxToTime"
        Me.TPTrxToTime.TabStop = False
        Me.TPTrxToTime.ThemeName = "ControlDefault"
        Me.TPTrxToTime.Value = New Date(CType(0, Long))
        '
        'GroupTransactionFromDate
        '
        Me.GroupTransactionFromDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionFromDate.Controls.Add(Me.TPTrxFromTime)
        resources.ApplyResources(Me.GroupTransactionFromDate, "GroupTransactionFromDate")
        Me.GroupTransactionFromDate.Name = "GroupTransactionFromDate"
        Me.GroupTransactionFromDate.ThemeName = "ControlDefault"
        '
        'TPTrxFromTime
        '
        resources.ApplyResources(Me.TPTrxFromTime, "TPTrxFromTime")
        Me.TPTrxFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxFromTime.Name = "TPTrxFromTime"
        Me.TPTrxFromTime.TabStop = False
        Me.TPTrxFromTime.ThemeName = "ControlDefault"
        Me.TPTrxFromTime.Value = New Date(CType(0, Long))
        '
        'chkIgnoreZeroCommission
        '
        resources.ApplyResources(Me.chkIgnoreZeroCommission, "chkIgnoreZeroCommission")
        Me.chkIgnoreZeroCommission.Name = "chkIgnoreZeroCommission"
        Me.chkIgnoreZeroCommission.ThemeName = "ControlDefault"
        '
        'DropDownRequiredUsers
        '
        resources.ApplyResources(Me.DropDownRequiredUsers, "DropDownRequiredUsers")
        Me.DropDownRequiredUsers.Name = "DropDownRequiredUsers"
        '
        'ToggleMultiUser
        '
        resources.ApplyResources(Me.ToggleMultiUser, "ToggleMultiUser")
        Me.ToggleMultiUser.Name = "ToggleMultiUser"
        Me.ToggleMultiUser.OffText = "Single"
        Me.ToggleMultiUser.OnText = "Multi"
        Me.ToggleMultiUser.Value = False
        '
        'frmOpenHistoryReport
        '
        Me.AcceptButton = Me.btnRequestReport
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.ToggleMultiUser)
        Me.Controls.Add(Me.DropDownRequiredUsers)
        Me.Controls.Add(Me.chkIgnoreZeroCommission)
        Me.Controls.Add(Me.chkTilNow)
        Me.Controls.Add(Me.chkFromBeginning)
        Me.Controls.Add(Me.GroupTransactionToDate)
        Me.Controls.Add(Me.GroupTransactionFromDate)
        Me.Controls.Add(Me.chkWithDemo)
        Me.Controls.Add(Me.DropDownType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRequestReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpenHistoryReport"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRequestReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWithDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionToDate.ResumeLayout(False)
        Me.GroupTransactionToDate.PerformLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionFromDate.ResumeLayout(False)
        Me.GroupTransactionFromDate.PerformLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreZeroCommission, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblScript As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkWithDemo As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkTilNow As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkFromBeginning As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents GroupTransactionToDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxToTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents GroupTransactionFromDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxFromTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents chkIgnoreZeroCommission As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DropDownRequiredUsers As Telerik.WinControls.UI.RadCheckedDropDownList
    Friend WithEvents ToggleMultiUser As Telerik.WinControls.UI.RadToggleSwitch
End Class
