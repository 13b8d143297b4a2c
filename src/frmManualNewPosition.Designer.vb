<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManualNewPosition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManualNewPosition))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.GroupTransactionDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkCustomized = New Telerik.WinControls.UI.RadCheckBox()
        Me.TPTrxTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblCurrency = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownBuySell = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblBuySell = New Telerik.WinControls.UI.RadLabel()
        Me.lblPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblUnit = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblOpenCommission = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownOpenCommission = New Telerik.WinControls.UI.RadDropDownList()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.txtPrice = New Telerik.WinControls.UI.RadSpinEditor()
        Me.DropDownUsers = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblAccount = New Telerik.WinControls.UI.RadLabel()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionDate.SuspendLayout()
        CType(Me.chkCustomized, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPTrxTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownBuySell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBuySell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownOpenCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'GroupTransactionDate
        '
        resources.ApplyResources(Me.GroupTransactionDate, "GroupTransactionDate")
        Me.GroupTransactionDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionDate.Controls.Add(Me.chkCustomized)
        Me.GroupTransactionDate.Controls.Add(Me.TPTrxTime)
        Me.GroupTransactionDate.Name = "GroupTransactionDate"
        Me.GroupTransactionDate.ThemeName = "ControlDefault"
        '
        'chkCustomized
        '
        resources.ApplyResources(Me.chkCustomized, "chkCustomized")
        Me.chkCustomized.Name = "chkCustomized"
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
        'lblCurrency
        '
        resources.ApplyResources(Me.lblCurrency, "lblCurrency")
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'DropDownBuySell
        '
        resources.ApplyResources(Me.DropDownBuySell, "DropDownBuySell")
        Me.DropDownBuySell.AllowShowFocusCues = True
        Me.DropDownBuySell.DropDownAnimationEnabled = False
        Me.DropDownBuySell.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownBuySell.Name = "DropDownBuySell"
        Me.DropDownBuySell.ThemeName = "ControlDefault"
        '
        'lblBuySell
        '
        resources.ApplyResources(Me.lblBuySell, "lblBuySell")
        Me.lblBuySell.Name = "lblBuySell"
        Me.lblBuySell.ThemeName = "ControlDefault"
        '
        'lblPrice
        '
        resources.ApplyResources(Me.lblPrice, "lblPrice")
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.ThemeName = "ControlDefault"
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.ThemeName = "ControlDefault"
        '
        'DropDownAmount
        '
        resources.ApplyResources(Me.DropDownAmount, "DropDownAmount")
        Me.DropDownAmount.DropDownAnimationEnabled = False
        Me.DropDownAmount.Name = "DropDownAmount"
        Me.DropDownAmount.ThemeName = "ControlDefault"
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'lblComment
        '
        resources.ApplyResources(Me.lblComment, "lblComment")
        Me.lblComment.Name = "lblComment"
        Me.lblComment.ThemeName = "ControlDefault"
        '
        'txtComment
        '
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ShowClearButton = True
        Me.txtComment.ThemeName = "ControlDefault"
        '
        'lblOpenCommission
        '
        resources.ApplyResources(Me.lblOpenCommission, "lblOpenCommission")
        Me.lblOpenCommission.Name = "lblOpenCommission"
        Me.lblOpenCommission.ThemeName = "ControlDefault"
        '
        'DropDownOpenCommission
        '
        resources.ApplyResources(Me.DropDownOpenCommission, "DropDownOpenCommission")
        Me.DropDownOpenCommission.DropDownAnimationEnabled = False
        Me.DropDownOpenCommission.Name = "DropDownOpenCommission"
        Me.DropDownOpenCommission.ThemeName = "ControlDefault"
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'txtPrice
        '
        resources.ApplyResources(Me.txtPrice, "txtPrice")
        Me.txtPrice.Name = "txtPrice"
        '
        'DropDownUsers
        '
        resources.ApplyResources(Me.DropDownUsers, "DropDownUsers")
        Me.DropDownUsers.AllowShowFocusCues = True
        Me.DropDownUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownUsers.DropDownAnimationEnabled = False
        Me.DropDownUsers.Name = "DropDownUsers"
        Me.DropDownUsers.ThemeName = "ControlDefault"
        '
        'lblAccount
        '
        resources.ApplyResources(Me.lblAccount, "lblAccount")
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.ThemeName = "ControlDefault"
        '
        'frmManualNewPosition
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.DropDownUsers)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.lblAccount)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.DropDownOpenCommission)
        Me.Controls.Add(Me.lblOpenCommission)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.DropDownAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.DropDownBuySell)
        Me.Controls.Add(Me.lblBuySell)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblCurrency)
        Me.Controls.Add(Me.GroupTransactionDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManualNewPosition"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionDate.ResumeLayout(False)
        Me.GroupTransactionDate.PerformLayout()
        CType(Me.chkCustomized, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPTrxTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownBuySell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBuySell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenCommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownOpenCommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupTransactionDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblCurrency As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownBuySell As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblBuySell As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblUnit As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TPTrxTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents lblOpenCommission As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownOpenCommission As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkCustomized As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents txtPrice As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents DropDownUsers As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAccount As Telerik.WinControls.UI.RadLabel
End Class
