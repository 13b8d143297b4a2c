<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm2FAVerification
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm2FAVerification))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnVerify = New Telerik.WinControls.UI.RadButton()
        Me.lblHeader = New Telerik.WinControls.UI.RadLabel()
        Me.Pic2FA = New Telerik.WinControls.UI.RadPictureBox()
        Me.txtOTPCode = New Telerik.WinControls.UI.RadTextBox()
        Me.lbl2FAFooter = New Telerik.WinControls.UI.RadLabel()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnVerify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic2FA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOTPCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2FAFooter, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblNote.ThemeName = "VisualStudio2012Dark"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'btnVerify
        '
        resources.ApplyResources(Me.btnVerify, "btnVerify")
        Me.btnVerify.BackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.btnVerify.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVerify.ForeColor = System.Drawing.Color.White
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.ThemeName = "VisualStudio2012Dark"
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.ThemeName = "VisualStudio2012Dark"
        '
        'Pic2FA
        '
        resources.ApplyResources(Me.Pic2FA, "Pic2FA")
        Me.Pic2FA.Image = My.Resources.Resources.MobileVer
        Me.Pic2FA.Name = "Pic2FA"
        '
        'txtOTPCode
        '
        resources.ApplyResources(Me.txtOTPCode, "txtOTPCode")
        Me.txtOTPCode.MaxLength = 6
        Me.txtOTPCode.Name = "txtOTPCode"
        Me.txtOTPCode.ShowClearButton = True
        Me.txtOTPCode.ThemeName = "VisualStudio2012Dark"
        '
        'lbl2FAFooter
        '
        resources.ApplyResources(Me.lbl2FAFooter, "lbl2FAFooter")
        Me.lbl2FAFooter.Name = "lbl2FAFooter"
        Me.lbl2FAFooter.ThemeName = "VisualStudio2012Dark"
        '
        'frm2FAVerification
        '
        Me.AcceptButton = Me.btnVerify
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl2FAFooter)
        Me.Controls.Add(Me.txtOTPCode)
        Me.Controls.Add(Me.Pic2FA)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnVerify)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm2FAVerification"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "VisualStudio2012Dark"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnVerify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic2FA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOTPCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl2FAFooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnVerify As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblHeader As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Pic2FA As Telerik.WinControls.UI.RadPictureBox
    Friend WithEvents txtOTPCode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lbl2FAFooter As Telerik.WinControls.UI.RadLabel
End Class
