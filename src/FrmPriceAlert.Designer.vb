<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPriceAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPriceAlert))
        Me.txtPrice = New Telerik.WinControls.UI.RadSpinEditor()
        Me.DropDownPriceType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblCondition = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblCurrency = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.DropDownConditionType = New Telerik.WinControls.UI.RadDropDownList()
        Me.chcEnable = New Telerik.WinControls.UI.RadCheckBox()
        Me.grpAlertType = New Telerik.WinControls.UI.RadGroupBox()
        Me.optFrequentAlert = New Telerik.WinControls.UI.RadRadioButton()
        Me.optPriceAlert = New Telerik.WinControls.UI.RadRadioButton()
        Me.DropDownMinutes = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblEvery = New Telerik.WinControls.UI.RadLabel()
        Me.lblMinutes = New Telerik.WinControls.UI.RadLabel()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownPriceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownConditionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chcEnable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAlertType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAlertType.SuspendLayout()
        CType(Me.optFrequentAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPriceAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEvery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtPrice
        '
        resources.ApplyResources(Me.txtPrice, "txtPrice")
        Me.txtPrice.Name = "txtPrice"
        '
        'DropDownPriceType
        '
        Me.DropDownPriceType.AllowShowFocusCues = True
        Me.DropDownPriceType.DropDownAnimationEnabled = False
        Me.DropDownPriceType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownPriceType, "DropDownPriceType")
        Me.DropDownPriceType.Name = "DropDownPriceType"
        Me.DropDownPriceType.ThemeName = "ControlDefault"
        '
        'lblCondition
        '
        resources.ApplyResources(Me.lblCondition, "lblCondition")
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'lblCurrency
        '
        resources.ApplyResources(Me.lblCurrency, "lblCurrency")
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.ThemeName = "ControlDefault"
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
        'DropDownConditionType
        '
        Me.DropDownConditionType.AllowShowFocusCues = True
        Me.DropDownConditionType.DropDownAnimationEnabled = False
        Me.DropDownConditionType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownConditionType, "DropDownConditionType")
        Me.DropDownConditionType.Name = "DropDownConditionType"
        Me.DropDownConditionType.ThemeName = "ControlDefault"
        '
        'chcEnable
        '
        resources.ApplyResources(Me.chcEnable, "chcEnable")
        Me.chcEnable.Name = "chcEnable"
        '
        'grpAlertType
        '
        Me.grpAlertType.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAlertType.Controls.Add(Me.optFrequentAlert)
        Me.grpAlertType.Controls.Add(Me.optPriceAlert)
        resources.ApplyResources(Me.grpAlertType, "grpAlertType")
        Me.grpAlertType.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpAlertType.Name = "grpAlertType"
        Me.grpAlertType.ThemeName = "ControlDefault"
        '
        'optFrequentAlert
        '
        resources.ApplyResources(Me.optFrequentAlert, "optFrequentAlert")
        Me.optFrequentAlert.Name = "optFrequentAlert"
        Me.optFrequentAlert.TabStop = False
        '
        'optPriceAlert
        '
        Me.optPriceAlert.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optPriceAlert, "optPriceAlert")
        Me.optPriceAlert.Name = "optPriceAlert"
        Me.optPriceAlert.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'DropDownMinutes
        '
        Me.DropDownMinutes.AllowShowFocusCues = True
        Me.DropDownMinutes.DropDownAnimationEnabled = False
        Me.DropDownMinutes.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownMinutes, "DropDownMinutes")
        Me.DropDownMinutes.Name = "DropDownMinutes"
        Me.DropDownMinutes.ThemeName = "ControlDefault"
        '
        'lblEvery
        '
        resources.ApplyResources(Me.lblEvery, "lblEvery")
        Me.lblEvery.Name = "lblEvery"
        Me.lblEvery.ThemeName = "ControlDefault"
        '
        'lblMinutes
        '
        resources.ApplyResources(Me.lblMinutes, "lblMinutes")
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.ThemeName = "ControlDefault"
        '
        'FrmPriceAlert
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblMinutes)
        Me.Controls.Add(Me.DropDownMinutes)
        Me.Controls.Add(Me.lblEvery)
        Me.Controls.Add(Me.grpAlertType)
        Me.Controls.Add(Me.chcEnable)
        Me.Controls.Add(Me.DropDownConditionType)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.DropDownPriceType)
        Me.Controls.Add(Me.lblCondition)
        Me.Controls.Add(Me.DropDownCurrencies)
        Me.Controls.Add(Me.lblCurrency)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPriceAlert"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownPriceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownConditionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chcEnable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAlertType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAlertType.ResumeLayout(False)
        Me.grpAlertType.PerformLayout()
        CType(Me.optFrequentAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPriceAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEvery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtPrice As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents DropDownPriceType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblCondition As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblCurrency As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownConditionType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chcEnable As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents grpAlertType As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optFrequentAlert As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optPriceAlert As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents DropDownMinutes As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblEvery As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblMinutes As Telerik.WinControls.UI.RadLabel
End Class
