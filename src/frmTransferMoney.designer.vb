<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTransferMoney
    Inherits Telerik.WinControls.UI.RadTabbedForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransferMoney))
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.grpMarketPending = New Telerik.WinControls.UI.RadGroupBox()
        Me.optCredit = New Telerik.WinControls.UI.RadRadioButton()
        Me.optBalance = New Telerik.WinControls.UI.RadRadioButton()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblSecondPassword = New Telerik.WinControls.UI.RadLabel()
        Me.txtSecondPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblReceiverAccount = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownSender = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblSenderAccount = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.RadTabbedFormControls = New Telerik.WinControls.UI.RadTabbedFormControl()
        Me.TabTransferMoney = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.txtReceiverAccId = New Telerik.WinControls.UI.RadTextBox()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.TabTransferPositions = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.txtPositionsReceiverAccId = New Telerik.WinControls.UI.RadTextBox()
        Me.DropDownPositionsTicketId = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblPositionsTicketId = New Telerik.WinControls.UI.RadLabel()
        Me.txtPositionsComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPositionsComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtPositionsAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPositionsAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblPositionsSecondPassword = New Telerik.WinControls.UI.RadLabel()
        Me.txtPositionsSecondPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPositionsReceiver = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownPositionsSender = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblPositionsSender = New Telerik.WinControls.UI.RadLabel()
        Me.lblPositionsNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnPositionsHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnPositionsCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnPositionsAdd = New Telerik.WinControls.UI.RadButton()
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarketPending.SuspendLayout()
        CType(Me.optCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReceiverAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSenderAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabbedFormControls.SuspendLayout()
        Me.TabTransferMoney.SuspendLayout()
        CType(Me.txtReceiverAccId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTransferPositions.SuspendLayout()
        CType(Me.txtPositionsReceiverAccId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPositionsTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsTicketId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPositionsComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPositionsAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPositionsSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsReceiver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPositionsSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsSender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPositionsNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblPositionsNote.SuspendLayout()
        CType(Me.btnPositionsCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPositionsAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'grpMarketPending
        '
        Me.grpMarketPending.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpMarketPending.Controls.Add(Me.optCredit)
        Me.grpMarketPending.Controls.Add(Me.optBalance)
        resources.ApplyResources(Me.grpMarketPending, "grpMarketPending")
        Me.grpMarketPending.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpMarketPending.Name = "grpMarketPending"
        Me.grpMarketPending.ThemeName = "ControlDefault"
        '
        'optCredit
        '
        Me.optCredit.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optCredit, "optCredit")
        Me.optCredit.Name = "optCredit"
        Me.optCredit.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'optBalance
        '
        resources.ApplyResources(Me.optBalance, "optBalance")
        Me.optBalance.Name = "optBalance"
        Me.optBalance.TabStop = False
        '
        'txtComment
        '
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ThemeName = "ControlDefault"
        '
        'lblComment
        '
        resources.ApplyResources(Me.lblComment, "lblComment")
        Me.lblComment.Name = "lblComment"
        Me.lblComment.ThemeName = "ControlDefault"
        '
        'txtAmount
        '
        resources.ApplyResources(Me.txtAmount, "txtAmount")
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.ShowClearButton = True
        Me.txtAmount.ThemeName = "ControlDefault"
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'lblSecondPassword
        '
        resources.ApplyResources(Me.lblSecondPassword, "lblSecondPassword")
        Me.lblSecondPassword.Name = "lblSecondPassword"
        Me.lblSecondPassword.ThemeName = "ControlDefault"
        '
        'txtSecondPassword
        '
        resources.ApplyResources(Me.txtSecondPassword, "txtSecondPassword")
        Me.txtSecondPassword.Name = "txtSecondPassword"
        Me.txtSecondPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecondPassword.ShowClearButton = True
        Me.txtSecondPassword.ThemeName = "ControlDefault"
        '
        'lblReceiverAccount
        '
        resources.ApplyResources(Me.lblReceiverAccount, "lblReceiverAccount")
        Me.lblReceiverAccount.Name = "lblReceiverAccount"
        Me.lblReceiverAccount.ThemeName = "ControlDefault"
        '
        'DropDownSender
        '
        Me.DropDownSender.AllowShowFocusCues = True
        Me.DropDownSender.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownSender.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownSender, "DropDownSender")
        Me.DropDownSender.Name = "DropDownSender"
        Me.DropDownSender.ThemeName = "ControlDefault"
        '
        'lblSenderAccount
        '
        resources.ApplyResources(Me.lblSenderAccount, "lblSenderAccount")
        Me.lblSenderAccount.Name = "lblSenderAccount"
        Me.lblSenderAccount.ThemeName = "ControlDefault"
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
        'RadTabbedFormControls
        '
        Me.RadTabbedFormControls.Controls.Add(Me.TabTransferMoney)
        Me.RadTabbedFormControls.Controls.Add(Me.TabTransferPositions)
        Me.RadTabbedFormControls.ItemDragMode = Telerik.WinControls.UI.TabItemDragMode.None
        resources.ApplyResources(Me.RadTabbedFormControls, "RadTabbedFormControls")
        Me.RadTabbedFormControls.Name = "RadTabbedFormControls"
        Me.RadTabbedFormControls.SelectedTab = Me.TabTransferMoney
        Me.RadTabbedFormControls.ShowNewTabButton = False
        Me.RadTabbedFormControls.ShowTabCloseButton = False
        Me.RadTabbedFormControls.TabHeight = 28
        Me.RadTabbedFormControls.TabSpacing = -2
        Me.RadTabbedFormControls.ThemeName = "ControlDefault"
        '
        'TabTransferMoney
        '
        Me.TabTransferMoney.Controls.Add(Me.txtReceiverAccId)
        Me.TabTransferMoney.Controls.Add(Me.DropDownCurrencies)
        Me.TabTransferMoney.Controls.Add(Me.grpMarketPending)
        Me.TabTransferMoney.Controls.Add(Me.txtComment)
        Me.TabTransferMoney.Controls.Add(Me.lblComment)
        Me.TabTransferMoney.Controls.Add(Me.btnAdd)
        Me.TabTransferMoney.Controls.Add(Me.txtAmount)
        Me.TabTransferMoney.Controls.Add(Me.btnCancel)
        Me.TabTransferMoney.Controls.Add(Me.lblAmount)
        Me.TabTransferMoney.Controls.Add(Me.lblNote)
        Me.TabTransferMoney.Controls.Add(Me.lblSecondPassword)
        Me.TabTransferMoney.Controls.Add(Me.lblSenderAccount)
        Me.TabTransferMoney.Controls.Add(Me.txtSecondPassword)
        Me.TabTransferMoney.Controls.Add(Me.DropDownSender)
        Me.TabTransferMoney.Controls.Add(Me.lblReceiverAccount)
        resources.ApplyResources(Me.TabTransferMoney, "TabTransferMoney")
        Me.TabTransferMoney.Name = "TabTransferMoney"
        Me.TabTransferMoney.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReceiverAccId
        '
        resources.ApplyResources(Me.txtReceiverAccId, "txtReceiverAccId")
        Me.txtReceiverAccId.Name = "txtReceiverAccId"
        Me.txtReceiverAccId.ShowClearButton = True
        Me.txtReceiverAccId.ThemeName = "ControlDefault"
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
        'TabTransferPositions
        '
        Me.TabTransferPositions.Controls.Add(Me.txtPositionsReceiverAccId)
        Me.TabTransferPositions.Controls.Add(Me.DropDownPositionsTicketId)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsTicketId)
        Me.TabTransferPositions.Controls.Add(Me.txtPositionsComment)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsComment)
        Me.TabTransferPositions.Controls.Add(Me.txtPositionsAmount)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsAmount)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsSecondPassword)
        Me.TabTransferPositions.Controls.Add(Me.txtPositionsSecondPassword)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsReceiver)
        Me.TabTransferPositions.Controls.Add(Me.DropDownPositionsSender)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsSender)
        Me.TabTransferPositions.Controls.Add(Me.lblPositionsNote)
        Me.TabTransferPositions.Controls.Add(Me.btnPositionsCancel)
        Me.TabTransferPositions.Controls.Add(Me.btnPositionsAdd)
        resources.ApplyResources(Me.TabTransferPositions, "TabTransferPositions")
        Me.TabTransferPositions.Name = "TabTransferPositions"
        Me.TabTransferPositions.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPositionsReceiverAccId
        '
        resources.ApplyResources(Me.txtPositionsReceiverAccId, "txtPositionsReceiverAccId")
        Me.txtPositionsReceiverAccId.Name = "txtPositionsReceiverAccId"
        Me.txtPositionsReceiverAccId.ShowClearButton = True
        Me.txtPositionsReceiverAccId.ThemeName = "ControlDefault"
        '
        'DropDownPositionsTicketId
        '
        Me.DropDownPositionsTicketId.AllowShowFocusCues = True
        Me.DropDownPositionsTicketId.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownPositionsTicketId.DropDownAnimationEnabled = False
        Me.DropDownPositionsTicketId.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPositionsTicketId, "DropDownPositionsTicketId")
        Me.DropDownPositionsTicketId.Name = "DropDownPositionsTicketId"
        Me.DropDownPositionsTicketId.ThemeName = "ControlDefault"
        '
        'lblPositionsTicketId
        '
        resources.ApplyResources(Me.lblPositionsTicketId, "lblPositionsTicketId")
        Me.lblPositionsTicketId.Name = "lblPositionsTicketId"
        Me.lblPositionsTicketId.ThemeName = "ControlDefault"
        '
        'txtPositionsComment
        '
        resources.ApplyResources(Me.txtPositionsComment, "txtPositionsComment")
        Me.txtPositionsComment.Multiline = True
        Me.txtPositionsComment.Name = "txtPositionsComment"
        Me.txtPositionsComment.ThemeName = "ControlDefault"
        '
        'lblPositionsComment
        '
        resources.ApplyResources(Me.lblPositionsComment, "lblPositionsComment")
        Me.lblPositionsComment.Name = "lblPositionsComment"
        Me.lblPositionsComment.ThemeName = "ControlDefault"
        '
        'txtPositionsAmount
        '
        resources.ApplyResources(Me.txtPositionsAmount, "txtPositionsAmount")
        Me.txtPositionsAmount.Name = "txtPositionsAmount"
        Me.txtPositionsAmount.ShowClearButton = True
        Me.txtPositionsAmount.ThemeName = "ControlDefault"
        '
        'lblPositionsAmount
        '
        resources.ApplyResources(Me.lblPositionsAmount, "lblPositionsAmount")
        Me.lblPositionsAmount.Name = "lblPositionsAmount"
        Me.lblPositionsAmount.ThemeName = "ControlDefault"
        '
        'lblPositionsSecondPassword
        '
        resources.ApplyResources(Me.lblPositionsSecondPassword, "lblPositionsSecondPassword")
        Me.lblPositionsSecondPassword.Name = "lblPositionsSecondPassword"
        Me.lblPositionsSecondPassword.ThemeName = "ControlDefault"
        '
        'txtPositionsSecondPassword
        '
        resources.ApplyResources(Me.txtPositionsSecondPassword, "txtPositionsSecondPassword")
        Me.txtPositionsSecondPassword.Name = "txtPositionsSecondPassword"
        Me.txtPositionsSecondPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPositionsSecondPassword.ShowClearButton = True
        Me.txtPositionsSecondPassword.ThemeName = "ControlDefault"
        '
        'lblPositionsReceiver
        '
        resources.ApplyResources(Me.lblPositionsReceiver, "lblPositionsReceiver")
        Me.lblPositionsReceiver.Name = "lblPositionsReceiver"
        Me.lblPositionsReceiver.ThemeName = "ControlDefault"
        '
        'DropDownPositionsSender
        '
        Me.DropDownPositionsSender.AllowShowFocusCues = True
        Me.DropDownPositionsSender.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownPositionsSender.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownPositionsSender, "DropDownPositionsSender")
        Me.DropDownPositionsSender.Name = "DropDownPositionsSender"
        Me.DropDownPositionsSender.ThemeName = "ControlDefault"
        '
        'lblPositionsSender
        '
        resources.ApplyResources(Me.lblPositionsSender, "lblPositionsSender")
        Me.lblPositionsSender.Name = "lblPositionsSender"
        Me.lblPositionsSender.ThemeName = "ControlDefault"
        '
        'lblPositionsNote
        '
        resources.ApplyResources(Me.lblPositionsNote, "lblPositionsNote")
        Me.lblPositionsNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblPositionsNote.BorderVisible = True
        Me.lblPositionsNote.Controls.Add(Me.btnPositionsHideNote)
        Me.lblPositionsNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblPositionsNote.Image = My.Resources.Resources.Warning
        Me.lblPositionsNote.Name = "lblPositionsNote"
        Me.lblPositionsNote.ThemeName = "ControlDefault"
        '
        'btnPositionsHideNote
        '
        resources.ApplyResources(Me.btnPositionsHideNote, "btnPositionsHideNote")
        Me.btnPositionsHideNote.Name = "btnPositionsHideNote"
        Me.btnPositionsHideNote.TabStop = True
        '
        'btnPositionsCancel
        '
        Me.btnPositionsCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnPositionsCancel, "btnPositionsCancel")
        Me.btnPositionsCancel.Name = "btnPositionsCancel"
        Me.btnPositionsCancel.ThemeName = "ControlDefault"
        '
        'btnPositionsAdd
        '
        resources.ApplyResources(Me.btnPositionsAdd, "btnPositionsAdd")
        Me.btnPositionsAdd.Name = "btnPositionsAdd"
        Me.btnPositionsAdd.ThemeName = "ControlDefault"
        '
        'frmTransferMoney
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.RadTabbedFormControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransferMoney"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarketPending.ResumeLayout(False)
        Me.grpMarketPending.PerformLayout()
        CType(Me.optCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReceiverAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSenderAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabbedFormControls.ResumeLayout(False)
        Me.TabTransferMoney.ResumeLayout(False)
        Me.TabTransferMoney.PerformLayout()
        CType(Me.txtReceiverAccId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabTransferPositions.ResumeLayout(False)
        Me.TabTransferPositions.PerformLayout()
        CType(Me.txtPositionsReceiverAccId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPositionsTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsTicketId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPositionsComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPositionsAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPositionsSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsReceiver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPositionsSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsSender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPositionsNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblPositionsNote.ResumeLayout(False)
        Me.lblPositionsNote.PerformLayout()
        CType(Me.btnPositionsCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPositionsAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TimerRefresh As Timer
    Friend WithEvents grpMarketPending As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optCredit As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optBalance As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSecondPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtSecondPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblReceiverAccount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownSender As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblSenderAccount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadTabbedFormControls As Telerik.WinControls.UI.RadTabbedFormControl
    Friend WithEvents TabTransferMoney As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TabTransferPositions As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents DropDownPositionsTicketId As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblPositionsTicketId As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPositionsComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPositionsComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPositionsAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPositionsAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPositionsSecondPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPositionsSecondPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPositionsReceiver As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownPositionsSender As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblPositionsSender As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPositionsNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnPositionsHideNote As LinkLabel
    Friend WithEvents btnPositionsCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnPositionsAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtReceiverAccId As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtPositionsReceiverAccId As Telerik.WinControls.UI.RadTextBox
End Class
