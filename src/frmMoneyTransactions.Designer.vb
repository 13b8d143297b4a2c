<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMoneyTransactions
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMoneyTransactions))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.txtAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.GroupTransactionDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.grpType = New Telerik.WinControls.UI.RadGroupBox()
        Me.optAdjustment = New Telerik.WinControls.UI.RadRadioButton()
        Me.optWithdraw = New Telerik.WinControls.UI.RadRadioButton()
        Me.optDeposit = New Telerik.WinControls.UI.RadRadioButton()
        Me.optCreditOut = New Telerik.WinControls.UI.RadRadioButton()
        Me.optCreditIn = New Telerik.WinControls.UI.RadRadioButton()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.GroupTransactionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionDate.SuspendLayout()
        CType(Me.TPTrxTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        CType(Me.optAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optWithdraw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCreditOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCreditIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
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
        'GroupTransactionDate
        '
        Me.GroupTransactionDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionDate.Controls.Add(Me.TPTrxTime)
        resources.ApplyResources(Me.GroupTransactionDate, "GroupTransactionDate")
        Me.GroupTransactionDate.Name = "GroupTransactionDate"
        Me.GroupTransactionDate.ThemeName = "ControlDefault"
        '
        'TPTrxTime
        '
        resources.ApplyResources(Me.TPTrxTime, "TPTrxTime")
        Me.TPTrxTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxTime.Name = "TPTrxTime"
        Me.TPTrxTime.TabStop = False
        Me.TPTrxTime.ThemeName = "ControlDefault"
        Me.TPTrxTime.Value = New Date(0)
        '
        'grpType
        '
        Me.grpType.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpType.Controls.Add(Me.optAdjustment)
        Me.grpType.Controls.Add(Me.optWithdraw)
        Me.grpType.Controls.Add(Me.optDeposit)
        Me.grpType.Controls.Add(Me.optCreditOut)
        Me.grpType.Controls.Add(Me.optCreditIn)
        resources.ApplyResources(Me.grpType, "grpType")
        Me.grpType.Name = "grpType"
        Me.grpType.ThemeName = "ControlDefault"
        '
        'optAdjustment
        '
        resources.ApplyResources(Me.optAdjustment, "optAdjustment")
        Me.optAdjustment.Name = "optAdjustment"
        Me.optAdjustment.TabStop = False
        '
        'optWithdraw
        '
        resources.ApplyResources(Me.optWithdraw, "optWithdraw")
        Me.optWithdraw.Name = "optWithdraw"
        Me.optWithdraw.TabStop = False
        '
        'optDeposit
        '
        resources.ApplyResources(Me.optDeposit, "optDeposit")
        Me.optDeposit.Name = "optDeposit"
        Me.optDeposit.TabStop = False
        '
        'optCreditOut
        '
        resources.ApplyResources(Me.optCreditOut, "optCreditOut")
        Me.optCreditOut.Name = "optCreditOut"
        Me.optCreditOut.TabStop = False
        '
        'optCreditIn
        '
        resources.ApplyResources(Me.optCreditIn, "optCreditIn")
        Me.optCreditIn.Name = "optCreditIn"
        Me.optCreditIn.TabStop = False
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
        'frmMoneyTransactions
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.GroupTransactionDate)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMoneyTransactions"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.GroupTransactionDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionDate.ResumeLayout(False)
        Me.GroupTransactionDate.PerformLayout()
        CType(Me.TPTrxTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        CType(Me.optAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optWithdraw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDeposit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCreditOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCreditIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents txtAmount As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupTransactionDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents grpType As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optCreditIn As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optAdjustment As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optWithdraw As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optDeposit As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optCreditOut As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
End Class
