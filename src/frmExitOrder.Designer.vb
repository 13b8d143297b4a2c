<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExitOrder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExitOrder))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblSL = New Telerik.WinControls.UI.RadLabel()
        Me.txtSLPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.lblComment = New Telerik.WinControls.UI.RadLabel()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.lblTP = New Telerik.WinControls.UI.RadLabel()
        Me.txtTPPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblTPOperation = New Telerik.WinControls.UI.RadLabel()
        Me.lblSLOperation = New Telerik.WinControls.UI.RadLabel()
        Me.lblTPPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblSLPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblUnit = New Telerik.WinControls.UI.RadLabel()
        Me.btnSuccess = New Telerik.WinControls.UI.RadButton()
        Me.chkGoodTillCancel = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblExpiration = New Telerik.WinControls.UI.RadLabel()
        Me.TPExpiration = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.lblDPR = New Telerik.WinControls.UI.RadLabel()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.lblSL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSLPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTPPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSLOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSLPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSuccess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGoodTillCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TPExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDPR, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = Global.CyteTro.My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'lblSL
        '
        resources.ApplyResources(Me.lblSL, "lblSL")
        Me.lblSL.Name = "lblSL"
        Me.lblSL.ThemeName = "ControlDefault"
        '
        'txtSLPrice
        '
        resources.ApplyResources(Me.txtSLPrice, "txtSLPrice")
        Me.txtSLPrice.Name = "txtSLPrice"
        Me.txtSLPrice.ShowClearButton = True
        Me.txtSLPrice.ThemeName = "ControlDefault"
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
        'lblTP
        '
        resources.ApplyResources(Me.lblTP, "lblTP")
        Me.lblTP.Name = "lblTP"
        Me.lblTP.ThemeName = "ControlDefault"
        '
        'txtTPPrice
        '
        resources.ApplyResources(Me.txtTPPrice, "txtTPPrice")
        Me.txtTPPrice.Name = "txtTPPrice"
        Me.txtTPPrice.ShowClearButton = True
        Me.txtTPPrice.ThemeName = "ControlDefault"
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'DropDownAmount
        '
        Me.DropDownAmount.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownAmount, "DropDownAmount")
        Me.DropDownAmount.Name = "DropDownAmount"
        Me.DropDownAmount.ThemeName = "ControlDefault"
        '
        'lblTPOperation
        '
        resources.ApplyResources(Me.lblTPOperation, "lblTPOperation")
        Me.lblTPOperation.Name = "lblTPOperation"
        Me.lblTPOperation.ThemeName = "ControlDefault"
        '
        'lblSLOperation
        '
        resources.ApplyResources(Me.lblSLOperation, "lblSLOperation")
        Me.lblSLOperation.Name = "lblSLOperation"
        Me.lblSLOperation.ThemeName = "ControlDefault"
        '
        'lblTPPrice
        '
        resources.ApplyResources(Me.lblTPPrice, "lblTPPrice")
        Me.lblTPPrice.Name = "lblTPPrice"
        Me.lblTPPrice.ThemeName = "ControlDefault"
        '
        'lblSLPrice
        '
        resources.ApplyResources(Me.lblSLPrice, "lblSLPrice")
        Me.lblSLPrice.Name = "lblSLPrice"
        Me.lblSLPrice.ThemeName = "ControlDefault"
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.ThemeName = "ControlDefault"
        '
        'btnSuccess
        '
        resources.ApplyResources(Me.btnSuccess, "btnSuccess")
        Me.btnSuccess.Name = "btnSuccess"
        Me.btnSuccess.ThemeName = "ControlDefault"
        '
        'chkGoodTillCancel
        '
        resources.ApplyResources(Me.chkGoodTillCancel, "chkGoodTillCancel")
        Me.chkGoodTillCancel.Name = "chkGoodTillCancel"
        Me.chkGoodTillCancel.ThemeName = "ControlDefault"
        '
        'lblExpiration
        '
        resources.ApplyResources(Me.lblExpiration, "lblExpiration")
        Me.lblExpiration.Name = "lblExpiration"
        '
        'TPExpiration
        '
        resources.ApplyResources(Me.TPExpiration, "TPExpiration")
        Me.TPExpiration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPExpiration.Name = "TPExpiration"
        Me.TPExpiration.TabStop = False
        Me.TPExpiration.ThemeName = "ControlDefault"
        Me.TPExpiration.Value = New Date(2021, 10, 9, 0, 0, 0, 0)
        '
        'lblDPR
        '
        resources.ApplyResources(Me.lblDPR, "lblDPR")
        Me.lblDPR.Name = "lblDPR"
        Me.lblDPR.ThemeName = "ControlDefault"
        '
        'frmExitOrder
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblDPR)
        Me.Controls.Add(Me.chkGoodTillCancel)
        Me.Controls.Add(Me.lblExpiration)
        Me.Controls.Add(Me.TPExpiration)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.lblSLPrice)
        Me.Controls.Add(Me.lblTPPrice)
        Me.Controls.Add(Me.lblSLOperation)
        Me.Controls.Add(Me.lblTPOperation)
        Me.Controls.Add(Me.lblTP)
        Me.Controls.Add(Me.txtTPPrice)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.DropDownAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblSL)
        Me.Controls.Add(Me.txtSLPrice)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnSuccess)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExitOrder"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.lblSL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSLPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTPPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSLOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSLPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSuccess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGoodTillCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TPExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents lblSL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtSLPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblComment As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblTP As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTPPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TimerRefresh As Timer
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblTPOperation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSLOperation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblTPPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSLPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblUnit As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnSuccess As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkGoodTillCancel As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblExpiration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TPExpiration As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents lblDPR As Telerik.WinControls.UI.RadLabel
End Class
