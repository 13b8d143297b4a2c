<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoneySettlement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMoneySettlement))
        Me.grpMarketPending = New Telerik.WinControls.UI.RadGroupBox()
        Me.optAssets = New Telerik.WinControls.UI.RadRadioButton()
        Me.optBalance = New Telerik.WinControls.UI.RadRadioButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarketPending.SuspendLayout()
        CType(Me.optAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpMarketPending
        '
        Me.grpMarketPending.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpMarketPending.Controls.Add(Me.optAssets)
        Me.grpMarketPending.Controls.Add(Me.optBalance)
        resources.ApplyResources(Me.grpMarketPending, "grpMarketPending")
        Me.grpMarketPending.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpMarketPending.Name = "grpMarketPending"
        Me.grpMarketPending.ThemeName = "ControlDefault"
        '
        'optAssets
        '
        resources.ApplyResources(Me.optAssets, "optAssets")
        Me.optAssets.Name = "optAssets"
        Me.optAssets.TabStop = False
        '
        'optBalance
        '
        Me.optBalance.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optBalance, "optBalance")
        Me.optBalance.Name = "optBalance"
        Me.optBalance.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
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
        'frmMoneySettlement
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.grpMarketPending)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMoneySettlement"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpMarketPending, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarketPending.ResumeLayout(False)
        Me.grpMarketPending.PerformLayout()
        CType(Me.optAssets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpMarketPending As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optAssets As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optBalance As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
End Class
