<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPriroVelBuySellOrders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPriroVelBuySellOrders))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.DropDownAmount = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownPositionType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblLivePrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblOperation = New Telerik.WinControls.UI.RadLabel()
        Me.txtPendingPrice = New Telerik.WinControls.UI.RadTextBox()
        Me.DropDownPendingType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblAmount = New Telerik.WinControls.UI.RadLabel()
        Me.lblType = New Telerik.WinControls.UI.RadLabel()
        Me.lblPrice = New Telerik.WinControls.UI.RadLabel()
        Me.lblPendingType = New Telerik.WinControls.UI.RadLabel()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPositionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLivePrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPendingPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPendingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPendingType, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'DropDownAmount
        '
        Me.DropDownAmount.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownAmount, "DropDownAmount")
        Me.DropDownAmount.Name = "DropDownAmount"
        Me.DropDownAmount.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        Me.DropDownCurrencies.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'DropDownPositionType
        '
        Me.DropDownPositionType.AllowShowFocusCues = True
        Me.DropDownPositionType.DropDownAnimationEnabled = False
        Me.DropDownPositionType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPositionType, "DropDownPositionType")
        Me.DropDownPositionType.Name = "DropDownPositionType"
        Me.DropDownPositionType.ThemeName = "ControlDefault"
        '
        'lblLivePrice
        '
        resources.ApplyResources(Me.lblLivePrice, "lblLivePrice")
        Me.lblLivePrice.Name = "lblLivePrice"
        Me.lblLivePrice.ThemeName = "ControlDefault"
        '
        'lblOperation
        '
        resources.ApplyResources(Me.lblOperation, "lblOperation")
        Me.lblOperation.Name = "lblOperation"
        Me.lblOperation.ThemeName = "ControlDefault"
        '
        'txtPendingPrice
        '
        resources.ApplyResources(Me.txtPendingPrice, "txtPendingPrice")
        Me.txtPendingPrice.Name = "txtPendingPrice"
        Me.txtPendingPrice.ShowClearButton = True
        Me.txtPendingPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPendingPrice.ThemeName = "ControlDefault"
        '
        'DropDownPendingType
        '
        Me.DropDownPendingType.AllowShowFocusCues = True
        Me.DropDownPendingType.DropDownAnimationEnabled = False
        Me.DropDownPendingType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPendingType, "DropDownPendingType")
        Me.DropDownPendingType.Name = "DropDownPendingType"
        Me.DropDownPendingType.ThemeName = "ControlDefault"
        '
        'lblScript
        '
        resources.ApplyResources(Me.lblScript, "lblScript")
        Me.lblScript.Name = "lblScript"
        Me.lblScript.ThemeName = "ControlDefault"
        '
        'lblAmount
        '
        resources.ApplyResources(Me.lblAmount, "lblAmount")
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.ThemeName = "ControlDefault"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        Me.lblType.ThemeName = "ControlDefault"
        '
        'lblPrice
        '
        resources.ApplyResources(Me.lblPrice, "lblPrice")
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.ThemeName = "ControlDefault"
        '
        'lblPendingType
        '
        resources.ApplyResources(Me.lblPendingType, "lblPendingType")
        Me.lblPendingType.Name = "lblPendingType"
        Me.lblPendingType.ThemeName = "ControlDefault"
        '
        'frmPriroVelBuySellOrders
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblPendingType)
        Me.Controls.Add(Me.DropDownPendingType)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.txtPendingPrice)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.DropDownPositionType)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.DropDownAmount)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblLivePrice)
        Me.Controls.Add(Me.lblOperation)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPriroVelBuySellOrders"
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
        CType(Me.DropDownAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPositionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLivePrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPendingPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPendingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPendingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownAmount As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownPositionType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownPendingType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtPendingPrice As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblLivePrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblOperation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblScript As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAmount As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPrice As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblPendingType As Telerik.WinControls.UI.RadLabel
End Class
