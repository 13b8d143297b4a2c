<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManualClosePosition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManualClosePosition))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.GroupTransactionDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkCustomized = New Telerik.WinControls.UI.RadCheckBox()
        Me.TPTrxTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.lblPrice = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblRefClosePrice = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCloseCommission = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblOpenCommission = New Telerik.WinControls.UI.RadLabel()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblUnit = New Telerik.WinControls.UI.RadLabel()
        Me.txtPrice = New Telerik.WinControls.UI.RadSpinEditor()
        Me.txtRefClosePrice = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblOpenPrice = New Telerik.WinControls.UI.RadLabel()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionDate.SuspendLayout()
        CType(Me.chkCustomized, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPTrxTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRefClosePrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCloseCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefClosePrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenPrice, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TPTrxTime.Value = New Date(CType(0, Long))
        '
        'lblPrice
        '
        resources.ApplyResources(Me.lblPrice, "lblPrice")
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.ThemeName = "ControlDefault"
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
        'lblRefClosePrice
        '
        resources.ApplyResources(Me.lblRefClosePrice, "lblRefClosePrice")
        Me.lblRefClosePrice.Name = "lblRefClosePrice"
        Me.lblRefClosePrice.ThemeName = "ControlDefault"
        '
        'DropDownCloseCommission
        '
        resources.ApplyResources(Me.DropDownCloseCommission, "DropDownCloseCommission")
        Me.DropDownCloseCommission.DropDownAnimationEnabled = False
        Me.DropDownCloseCommission.Name = "DropDownCloseCommission"
        Me.DropDownCloseCommission.ThemeName = "ControlDefault"
        '
        'lblOpenCommission
        '
        resources.ApplyResources(Me.lblOpenCommission, "lblOpenCommission")
        Me.lblOpenCommission.Name = "lblOpenCommission"
        Me.lblOpenCommission.ThemeName = "ControlDefault"
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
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
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.ThemeName = "ControlDefault"
        '
        'txtPrice
        '
        resources.ApplyResources(Me.txtPrice, "txtPrice")
        Me.txtPrice.Name = "txtPrice"
        '
        'txtRefClosePrice
        '
        resources.ApplyResources(Me.txtRefClosePrice, "txtRefClosePrice")
        Me.txtRefClosePrice.Name = "txtRefClosePrice"
        '
        'lblOpenPrice
        '
        resources.ApplyResources(Me.lblOpenPrice, "lblOpenPrice")
        Me.lblOpenPrice.Name = "lblOpenPrice"
        Me.lblOpenPrice.ThemeName = "ControlDefault"
        '
        'frmManualClosePosition
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblOpenPrice)
        Me.Controls.Add(Me.txtRefClosePrice)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.DropDownCloseCommission)
        Me.Controls.Add(Me.lblOpenCommission)
        Me.Controls.Add(Me.lblRefClosePrice)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.DropDownAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.GroupTransactionDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManualClosePosition"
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
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRefClosePrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCloseCommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenCommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefClosePrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupTransactionDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TPTrxTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents lblRefClosePrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCloseCommission As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblOpenCommission As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkCustomized As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents lblUnit As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPrice As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents txtRefClosePrice As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblOpenPrice As Telerik.WinControls.UI.RadLabel
End Class
