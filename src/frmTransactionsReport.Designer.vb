Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransactionsReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransactionsReport))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnRequestReport = New Telerik.WinControls.UI.RadButton()
        Me.lblUser = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.DropDownAction = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblAction = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownTrxType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblTransType = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownTrxTypeDetail = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblTrxDetail = New Telerik.WinControls.UI.RadLabel()
        Me.lblTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownTicket = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownIP = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblIP = New Telerik.WinControls.UI.RadLabel()
        Me.GroupTransactionToDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxToTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.GroupTransactionFromDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxFromTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCreatedBy = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblCreatedBy = New Telerik.WinControls.UI.RadLabel()
        Me.chkWithDemo = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkFromBeginning = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkTilNow = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownTrxMethod = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblMethod = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownRequiredUsers = New Telerik.WinControls.UI.RadCheckedDropDownList()
        Me.ToggleMultiUser = New Telerik.WinControls.UI.RadToggleSwitch()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRequestReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.DropDownAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTrxType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTransType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTrxTypeDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTrxDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTicket, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionToDate.SuspendLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionFromDate.SuspendLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCreatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCreatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWithDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTrxMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMethod, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'DropDownAction
        '
        Me.DropDownAction.AllowShowFocusCues = True
        Me.DropDownAction.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownAction.DropDownAnimationEnabled = False
        Me.DropDownAction.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownAction, "DropDownAction")
        Me.DropDownAction.Name = "DropDownAction"
        Me.DropDownAction.ThemeName = "ControlDefault"
        '
        'lblAction
        '
        resources.ApplyResources(Me.lblAction, "lblAction")
        Me.lblAction.Name = "lblAction"
        Me.lblAction.ThemeName = "ControlDefault"
        '
        'DropDownTrxType
        '
        Me.DropDownTrxType.AllowShowFocusCues = True
        Me.DropDownTrxType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownTrxType.DropDownAnimationEnabled = False
        Me.DropDownTrxType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownTrxType, "DropDownTrxType")
        Me.DropDownTrxType.Name = "DropDownTrxType"
        Me.DropDownTrxType.ThemeName = "ControlDefault"
        '
        'lblTransType
        '
        resources.ApplyResources(Me.lblTransType, "lblTransType")
        Me.lblTransType.Name = "lblTransType"
        Me.lblTransType.ThemeName = "ControlDefault"
        '
        'DropDownTrxTypeDetail
        '
        Me.DropDownTrxTypeDetail.AllowShowFocusCues = True
        Me.DropDownTrxTypeDetail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownTrxTypeDetail.DropDownAnimationEnabled = False
        Me.DropDownTrxTypeDetail.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownTrxTypeDetail, "DropDownTrxTypeDetail")
        Me.DropDownTrxTypeDetail.Name = "DropDownTrxTypeDetail"
        Me.DropDownTrxTypeDetail.ThemeName = "ControlDefault"
        '
        'lblTrxDetail
        '
        resources.ApplyResources(Me.lblTrxDetail, "lblTrxDetail")
        Me.lblTrxDetail.Name = "lblTrxDetail"
        Me.lblTrxDetail.ThemeName = "ControlDefault"
        '
        'lblTicketId
        '
        resources.ApplyResources(Me.lblTicketId, "lblTicketId")
        Me.lblTicketId.Name = "lblTicketId"
        Me.lblTicketId.ThemeName = "ControlDefault"
        '
        'DropDownTicket
        '
        Me.DropDownTicket.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownTicket.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownTicket, "DropDownTicket")
        Me.DropDownTicket.Name = "DropDownTicket"
        Me.DropDownTicket.ThemeName = "ControlDefault"
        '
        'DropDownIP
        '
        Me.DropDownIP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownIP.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownIP, "DropDownIP")
        Me.DropDownIP.Name = "DropDownIP"
        Me.DropDownIP.ThemeName = "ControlDefault"
        '
        'lblIP
        '
        resources.ApplyResources(Me.lblIP, "lblIP")
        Me.lblIP.Name = "lblIP"
        Me.lblIP.ThemeName = "ControlDefault"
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
        'lblScript
        '
        resources.ApplyResources(Me.lblScript, "lblScript")
        Me.lblScript.Name = "lblScript"
        Me.lblScript.ThemeName = "ControlDefault"
        '
        'DropDownCreatedBy
        '
        Me.DropDownCreatedBy.AllowShowFocusCues = True
        Me.DropDownCreatedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCreatedBy.DropDownAnimationEnabled = False
        Me.DropDownCreatedBy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownCreatedBy, "DropDownCreatedBy")
        Me.DropDownCreatedBy.Name = "DropDownCreatedBy"
        Me.DropDownCreatedBy.ThemeName = "ControlDefault"
        '
        'lblCreatedBy
        '
        resources.ApplyResources(Me.lblCreatedBy, "lblCreatedBy")
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.ThemeName = "ControlDefault"
        '
        'chkWithDemo
        '
        resources.ApplyResources(Me.chkWithDemo, "chkWithDemo")
        Me.chkWithDemo.Name = "chkWithDemo"
        Me.chkWithDemo.ThemeName = "ControlDefault"
        '
        'chkFromBeginning
        '
        resources.ApplyResources(Me.chkFromBeginning, "chkFromBeginning")
        Me.chkFromBeginning.Name = "chkFromBeginning"
        Me.chkFromBeginning.ThemeName = "ControlDefault"
        '
        'chkTilNow
        '
        resources.ApplyResources(Me.chkTilNow, "chkTilNow")
        Me.chkTilNow.Name = "chkTilNow"
        Me.chkTilNow.ThemeName = "ControlDefault"
        '
        'DropDownTrxMethod
        '
        Me.DropDownTrxMethod.AllowShowFocusCues = True
        Me.DropDownTrxMethod.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownTrxMethod.DropDownAnimationEnabled = False
        Me.DropDownTrxMethod.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownTrxMethod, "DropDownTrxMethod")
        Me.DropDownTrxMethod.Name = "DropDownTrxMethod"
        Me.DropDownTrxMethod.ThemeName = "ControlDefault"
        '
        'lblMethod
        '
        resources.ApplyResources(Me.lblMethod, "lblMethod")
        Me.lblMethod.Name = "lblMethod"
        Me.lblMethod.ThemeName = "ControlDefault"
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
        'frmTransactionsReport
        '
        Me.AcceptButton = Me.btnRequestReport
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.ToggleMultiUser)
        Me.Controls.Add(Me.DropDownRequiredUsers)
        Me.Controls.Add(Me.DropDownTrxMethod)
        Me.Controls.Add(Me.lblMethod)
        Me.Controls.Add(Me.chkTilNow)
        Me.Controls.Add(Me.chkFromBeginning)
        Me.Controls.Add(Me.chkWithDemo)
        Me.Controls.Add(Me.DropDownCreatedBy)
        Me.Controls.Add(Me.lblCreatedBy)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.GroupTransactionToDate)
        Me.Controls.Add(Me.GroupTransactionFromDate)
        Me.Controls.Add(Me.DropDownIP)
        Me.Controls.Add(Me.lblIP)
        Me.Controls.Add(Me.DropDownTicket)
        Me.Controls.Add(Me.lblTicketId)
        Me.Controls.Add(Me.DropDownTrxTypeDetail)
        Me.Controls.Add(Me.lblTrxDetail)
        Me.Controls.Add(Me.DropDownTrxType)
        Me.Controls.Add(Me.lblTransType)
        Me.Controls.Add(Me.DropDownAction)
        Me.Controls.Add(Me.lblAction)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRequestReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransactionsReport"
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
        CType(Me.DropDownAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTrxType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTransType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTrxTypeDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTrxDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTicket, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionToDate.ResumeLayout(False)
        Me.GroupTransactionToDate.PerformLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionFromDate.ResumeLayout(False)
        Me.GroupTransactionFromDate.PerformLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCreatedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCreatedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWithDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTrxMethod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMethod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownRequiredUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToggleMultiUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNote As RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As RadButton
    Friend WithEvents btnRequestReport As RadButton
    Friend WithEvents lblUser As RadLabel
    Friend WithEvents DropDownAction As RadDropDownList
    Friend WithEvents lblAction As RadLabel
    Friend WithEvents DropDownTrxType As RadDropDownList
    Friend WithEvents lblTransType As RadLabel
    Friend WithEvents DropDownTrxTypeDetail As RadDropDownList
    Friend WithEvents lblTrxDetail As RadLabel
    Friend WithEvents lblTicketId As RadLabel
    Friend WithEvents DropDownTicket As RadDropDownList
    Friend WithEvents DropDownIP As RadDropDownList
    Friend WithEvents lblIP As RadLabel
    Friend WithEvents GroupTransactionToDate As RadGroupBox
    Friend WithEvents TPTrxToTime As RadDateTimePicker
    Friend WithEvents GroupTransactionFromDate As RadGroupBox
    Friend WithEvents TPTrxFromTime As RadDateTimePicker
    Friend WithEvents DropDownCurrencies As RadDropDownList
    Friend WithEvents lblScript As RadLabel
    Friend WithEvents DropDownCreatedBy As RadDropDownList
    Friend WithEvents lblCreatedBy As RadLabel
    Friend WithEvents chkWithDemo As RadCheckBox
    Friend WithEvents chkFromBeginning As RadCheckBox
    Friend WithEvents chkTilNow As RadCheckBox
    Friend WithEvents DropDownTrxMethod As RadDropDownList
    Friend WithEvents lblMethod As RadLabel
    Friend WithEvents DropDownRequiredUsers As RadCheckedDropDownList
    Friend WithEvents ToggleMultiUser As RadToggleSwitch
End Class
