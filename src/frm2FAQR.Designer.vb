<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm2FAQR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm2FAQR))
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.Wizard2FA = New Telerik.WinControls.UI.RadWizard()
        Me.WizardCompletionPage1 = New Telerik.WinControls.UI.WizardCompletionPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSuccess = New Telerik.WinControls.UI.RadLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblUseAnApp = New Telerik.WinControls.UI.RadLabel()
        Me.lblSetUp = New Telerik.WinControls.UI.RadLabel()
        Me.lblExtraLayer = New Telerik.WinControls.UI.RadLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtOTPCode = New Telerik.WinControls.UI.RadTextBox()
        Me.lblEnterTheCode = New Telerik.WinControls.UI.RadLabel()
        Me.lblScanTheImage = New Telerik.WinControls.UI.RadLabel()
        Me.LinkLabelGetCode = New System.Windows.Forms.LinkLabel()
        Me.PbQR = New Telerik.WinControls.UI.RadPictureBox()
        Me.WizardWelcomePage1 = New Telerik.WinControls.UI.WizardWelcomePage()
        Me.WizardPage1 = New Telerik.WinControls.UI.WizardPage()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.Wizard2FA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard2FA.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.lblSuccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.lblUseAnApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSetUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblExtraLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtOTPCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEnterTheCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScanTheImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblScanTheImage.SuspendLayout()
        CType(Me.PbQR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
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
        'Wizard2FA
        '
        resources.ApplyResources(Me.Wizard2FA, "Wizard2FA")
        Me.Wizard2FA.CompletionImage = My.Resources.Resources.Shield
        Me.Wizard2FA.CompletionPage = Me.WizardCompletionPage1
        Me.Wizard2FA.Controls.Add(Me.Panel1)
        Me.Wizard2FA.Controls.Add(Me.Panel2)
        Me.Wizard2FA.Controls.Add(Me.Panel3)
        Me.Wizard2FA.Name = "Wizard2FA"
        Me.Wizard2FA.PageHeaderIcon = CType(resources.GetObject("Wizard2FA.PageHeaderIcon"), System.Drawing.Image)
        Me.Wizard2FA.Pages.Add(Me.WizardWelcomePage1)
        Me.Wizard2FA.Pages.Add(Me.WizardPage1)
        Me.Wizard2FA.Pages.Add(Me.WizardCompletionPage1)
        Me.Wizard2FA.WelcomeImage = My.Resources.Resources.Security
        Me.Wizard2FA.WelcomePage = Me.WizardWelcomePage1
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(1), Telerik.WinControls.UI.LightVisualElement).Image = My.Resources.Resources.Security
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(1), Telerik.WinControls.UI.LightVisualElement).ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(1), Telerik.WinControls.UI.LightVisualElement).Visibility = Telerik.WinControls.ElementVisibility.Visible
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(2), Telerik.WinControls.UI.LightVisualElement).Image = My.Resources.Resources.Shield
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(2), Telerik.WinControls.UI.LightVisualElement).ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        CType(Me.Wizard2FA.GetChildAt(0).GetChildAt(0).GetChildAt(2), Telerik.WinControls.UI.LightVisualElement).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'WizardCompletionPage1
        '
        resources.ApplyResources(Me.WizardCompletionPage1, "WizardCompletionPage1")
        Me.WizardCompletionPage1.ContentArea = Me.Panel3
        Me.WizardCompletionPage1.Name = "WizardCompletionPage1"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblSuccess)
        Me.Panel3.Name = "Panel3"
        '
        'lblSuccess
        '
        resources.ApplyResources(Me.lblSuccess, "lblSuccess")
        Me.lblSuccess.Name = "lblSuccess"
        Me.lblSuccess.ThemeName = "ControlDefault"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblUseAnApp)
        Me.Panel1.Controls.Add(Me.lblSetUp)
        Me.Panel1.Controls.Add(Me.lblExtraLayer)
        Me.Panel1.Name = "Panel1"
        '
        'lblUseAnApp
        '
        resources.ApplyResources(Me.lblUseAnApp, "lblUseAnApp")
        Me.lblUseAnApp.Name = "lblUseAnApp"
        Me.lblUseAnApp.ThemeName = "ControlDefault"
        '
        'lblSetUp
        '
        resources.ApplyResources(Me.lblSetUp, "lblSetUp")
        Me.lblSetUp.Name = "lblSetUp"
        Me.lblSetUp.ThemeName = "ControlDefault"
        '
        'lblExtraLayer
        '
        resources.ApplyResources(Me.lblExtraLayer, "lblExtraLayer")
        Me.lblExtraLayer.Name = "lblExtraLayer"
        Me.lblExtraLayer.ThemeName = "ControlDefault"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.txtOTPCode)
        Me.Panel2.Controls.Add(Me.lblEnterTheCode)
        Me.Panel2.Controls.Add(Me.lblScanTheImage)
        Me.Panel2.Controls.Add(Me.PbQR)
        Me.Panel2.Name = "Panel2"
        '
        'txtOTPCode
        '
        resources.ApplyResources(Me.txtOTPCode, "txtOTPCode")
        Me.txtOTPCode.MaxLength = 6
        Me.txtOTPCode.Name = "txtOTPCode"
        Me.txtOTPCode.ShowClearButton = True
        Me.txtOTPCode.ThemeName = "ControlDefault"
        '
        'lblEnterTheCode
        '
        resources.ApplyResources(Me.lblEnterTheCode, "lblEnterTheCode")
        Me.lblEnterTheCode.Name = "lblEnterTheCode"
        Me.lblEnterTheCode.ThemeName = "ControlDefault"
        '
        'lblScanTheImage
        '
        resources.ApplyResources(Me.lblScanTheImage, "lblScanTheImage")
        Me.lblScanTheImage.Controls.Add(Me.LinkLabelGetCode)
        Me.lblScanTheImage.Name = "lblScanTheImage"
        Me.lblScanTheImage.ThemeName = "ControlDefault"
        '
        'LinkLabelGetCode
        '
        resources.ApplyResources(Me.LinkLabelGetCode, "LinkLabelGetCode")
        Me.LinkLabelGetCode.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.LinkLabelGetCode.Name = "LinkLabelGetCode"
        Me.LinkLabelGetCode.TabStop = True
        '
        'PbQR
        '
        resources.ApplyResources(Me.PbQR, "PbQR")
        Me.PbQR.Name = "PbQR"
        '
        'WizardWelcomePage1
        '
        resources.ApplyResources(Me.WizardWelcomePage1, "WizardWelcomePage1")
        Me.WizardWelcomePage1.ContentArea = Me.Panel1
        Me.WizardWelcomePage1.Name = "WizardWelcomePage1"
        '
        'WizardPage1
        '
        resources.ApplyResources(Me.WizardPage1, "WizardPage1")
        Me.WizardPage1.ContentArea = Me.Panel2
        Me.WizardPage1.Name = "WizardPage1"
        '
        'frm2FAQR
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Wizard2FA)
        Me.Controls.Add(Me.lblNote)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm2FAQR"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.Wizard2FA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard2FA.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.lblSuccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.lblUseAnApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSetUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblExtraLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtOTPCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEnterTheCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScanTheImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblScanTheImage.ResumeLayout(False)
        Me.lblScanTheImage.PerformLayout()
        CType(Me.PbQR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Wizard2FA As Telerik.WinControls.UI.RadWizard
    Friend WithEvents WizardCompletionPage1 As Telerik.WinControls.UI.WizardCompletionPage
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents WizardWelcomePage1 As Telerik.WinControls.UI.WizardWelcomePage
    Friend WithEvents WizardPage1 As Telerik.WinControls.UI.WizardPage
    Friend WithEvents lblExtraLayer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblUseAnApp As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSetUp As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblScanTheImage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PbQR As Telerik.WinControls.UI.RadPictureBox
    Friend WithEvents LinkLabelGetCode As LinkLabel
    Friend WithEvents lblEnterTheCode As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtOTPCode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblSuccess As Telerik.WinControls.UI.RadLabel
End Class
