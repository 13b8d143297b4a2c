<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDemoAccount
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDemoAccount))
        Me.PictureBoxFirstName = New System.Windows.Forms.PictureBox()
        Me.PanelFirstName = New System.Windows.Forms.Panel()
        Me.PaneIEmail = New System.Windows.Forms.Panel()
        Me.PictureBoxEmail = New System.Windows.Forms.PictureBox()
        Me.CmdSubmit = New System.Windows.Forms.Button()
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.PanelLastName = New System.Windows.Forms.Panel()
        Me.PictureBoxLastName = New System.Windows.Forms.PictureBox()
        Me.PanelPhone = New System.Windows.Forms.Panel()
        Me.PictureBoxPhone = New System.Windows.Forms.PictureBox()
        Me.PanelCountry = New System.Windows.Forms.Panel()
        Me.PictureBoxCountry = New System.Windows.Forms.PictureBox()
        Me.PanelDeposit = New System.Windows.Forms.Panel()
        Me.PictureBoxDeposit = New System.Windows.Forms.PictureBox()
        Me.PictureBoxCompany = New System.Windows.Forms.PictureBox()
        Me.btnVerifyAccount = New System.Windows.Forms.Button()
        Me.PanelPW = New System.Windows.Forms.Panel()
        Me.PictureBoxPW = New System.Windows.Forms.PictureBox()
        Me.txtPassword = New CustomTextBox()
        Me.txtDeposit = New CustomTextBox()
        Me.txtCountry = New CustomTextBox()
        Me.txtPhone = New CustomTextBox()
        Me.txtLastName = New CustomTextBox()
        Me.txtEmail = New CustomTextBox()
        Me.txtFirstName = New CustomTextBox()
        Me.PanelUN = New System.Windows.Forms.Panel()
        Me.txtUN = New CustomTextBox()
        Me.PictureBoxUN = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxUN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxFirstName
        '
        Me.PictureBoxFirstName.BackgroundImage = My.Resources.Resources.FirstName
        resources.ApplyResources(Me.PictureBoxFirstName, "PictureBoxFirstName")
        Me.PictureBoxFirstName.Name = "PictureBoxFirstName"
        Me.PictureBoxFirstName.TabStop = False
        '
        'PanelFirstName
        '
        Me.PanelFirstName.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelFirstName, "PanelFirstName")
        Me.PanelFirstName.Name = "PanelFirstName"
        '
        'PaneIEmail
        '
        Me.PaneIEmail.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PaneIEmail, "PaneIEmail")
        Me.PaneIEmail.Name = "PaneIEmail"
        '
        'PictureBoxEmail
        '
        Me.PictureBoxEmail.BackgroundImage = My.Resources.Resources.Email
        resources.ApplyResources(Me.PictureBoxEmail, "PictureBoxEmail")
        Me.PictureBoxEmail.Name = "PictureBoxEmail"
        Me.PictureBoxEmail.TabStop = False
        '
        'CmdSubmit
        '
        Me.CmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.CmdSubmit.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CmdSubmit, "CmdSubmit")
        Me.CmdSubmit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        Me.CmdBack.BackColor = System.Drawing.Color.Transparent
        Me.CmdBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CmdBack, "CmdBack")
        Me.CmdBack.ForeColor = System.Drawing.Color.White
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.UseVisualStyleBackColor = False
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblNote.Name = "lblNote"
        '
        'PanelLastName
        '
        Me.PanelLastName.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelLastName, "PanelLastName")
        Me.PanelLastName.Name = "PanelLastName"
        '
        'PictureBoxLastName
        '
        Me.PictureBoxLastName.BackgroundImage = My.Resources.Resources.LastName
        resources.ApplyResources(Me.PictureBoxLastName, "PictureBoxLastName")
        Me.PictureBoxLastName.Name = "PictureBoxLastName"
        Me.PictureBoxLastName.TabStop = False
        '
        'PanelPhone
        '
        Me.PanelPhone.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelPhone, "PanelPhone")
        Me.PanelPhone.Name = "PanelPhone"
        '
        'PictureBoxPhone
        '
        Me.PictureBoxPhone.BackgroundImage = My.Resources.Resources.phone
        resources.ApplyResources(Me.PictureBoxPhone, "PictureBoxPhone")
        Me.PictureBoxPhone.Name = "PictureBoxPhone"
        Me.PictureBoxPhone.TabStop = False
        '
        'PanelCountry
        '
        Me.PanelCountry.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelCountry, "PanelCountry")
        Me.PanelCountry.Name = "PanelCountry"
        '
        'PictureBoxCountry
        '
        Me.PictureBoxCountry.BackgroundImage = My.Resources.Resources.Country
        resources.ApplyResources(Me.PictureBoxCountry, "PictureBoxCountry")
        Me.PictureBoxCountry.Name = "PictureBoxCountry"
        Me.PictureBoxCountry.TabStop = False
        '
        'PanelDeposit
        '
        Me.PanelDeposit.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelDeposit, "PanelDeposit")
        Me.PanelDeposit.Name = "PanelDeposit"
        '
        'PictureBoxDeposit
        '
        Me.PictureBoxDeposit.BackgroundImage = My.Resources.Resources.Deposit
        resources.ApplyResources(Me.PictureBoxDeposit, "PictureBoxDeposit")
        Me.PictureBoxDeposit.Name = "PictureBoxDeposit"
        Me.PictureBoxDeposit.TabStop = False
        '
        'PictureBoxCompany
        '
        Me.PictureBoxCompany.BackgroundImage = My.Resources.Resources.Login
        resources.ApplyResources(Me.PictureBoxCompany, "PictureBoxCompany")
        Me.PictureBoxCompany.Name = "PictureBoxCompany"
        Me.PictureBoxCompany.TabStop = False
        '
        'btnVerifyAccount
        '
        Me.btnVerifyAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnVerifyAccount.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnVerifyAccount, "btnVerifyAccount")
        Me.btnVerifyAccount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.btnVerifyAccount.Name = "btnVerifyAccount"
        Me.btnVerifyAccount.UseVisualStyleBackColor = False
        '
        'PanelPW
        '
        Me.PanelPW.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelPW, "PanelPW")
        Me.PanelPW.Name = "PanelPW"
        '
        'PictureBoxPW
        '
        Me.PictureBoxPW.BackgroundImage = My.Resources.Resources.key
        resources.ApplyResources(Me.PictureBoxPW, "PictureBoxPW")
        Me.PictureBoxPW.Name = "PictureBoxPW"
        Me.PictureBoxPW.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtPassword.HideSelection = False
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtDeposit
        '
        Me.txtDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtDeposit.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtDeposit, "txtDeposit")
        Me.txtDeposit.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtDeposit.HideSelection = False
        Me.txtDeposit.Name = "txtDeposit"
        '
        'txtCountry
        '
        Me.txtCountry.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtCountry, "txtCountry")
        Me.txtCountry.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtCountry.HideSelection = False
        Me.txtCountry.Name = "txtCountry"
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtPhone.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtPhone, "txtPhone")
        Me.txtPhone.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtPhone.HideSelection = False
        Me.txtPhone.Name = "txtPhone"
        '
        'txtLastName
        '
        Me.txtLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtLastName.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtLastName, "txtLastName")
        Me.txtLastName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtLastName.HideSelection = False
        Me.txtLastName.Name = "txtLastName"
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtEmail.HideSelection = False
        Me.txtEmail.Name = "txtEmail"
        '
        'txtFirstName
        '
        Me.txtFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtFirstName.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtFirstName, "txtFirstName")
        Me.txtFirstName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtFirstName.HideSelection = False
        Me.txtFirstName.Name = "txtFirstName"
        '
        'PanelUN
        '
        Me.PanelUN.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelUN, "PanelUN")
        Me.PanelUN.Name = "PanelUN"
        '
        'txtUN
        '
        Me.txtUN.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtUN.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtUN, "txtUN")
        Me.txtUN.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtUN.HideSelection = False
        Me.txtUN.Name = "txtUN"
        '
        'PictureBoxUN
        '
        Me.PictureBoxUN.BackgroundImage = My.Resources.Resources.users
        resources.ApplyResources(Me.PictureBoxUN, "PictureBoxUN")
        Me.PictureBoxUN.Name = "PictureBoxUN"
        Me.PictureBoxUN.TabStop = False
        '
        'frmDemoAccount
        '
        Me.AcceptButton = Me.CmdSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.CancelButton = Me.CmdBack
        Me.Controls.Add(Me.PanelUN)
        Me.Controls.Add(Me.txtUN)
        Me.Controls.Add(Me.PictureBoxUN)
        Me.Controls.Add(Me.PanelPW)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.PictureBoxPW)
        Me.Controls.Add(Me.btnVerifyAccount)
        Me.Controls.Add(Me.PictureBoxCompany)
        Me.Controls.Add(Me.PanelDeposit)
        Me.Controls.Add(Me.txtDeposit)
        Me.Controls.Add(Me.PictureBoxDeposit)
        Me.Controls.Add(Me.PanelCountry)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.PictureBoxCountry)
        Me.Controls.Add(Me.PanelPhone)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.PictureBoxPhone)
        Me.Controls.Add(Me.PanelLastName)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.PictureBoxLastName)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.CmdBack)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.PaneIEmail)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.PictureBoxEmail)
        Me.Controls.Add(Me.PanelFirstName)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.PictureBoxFirstName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmDemoAccount"
        Me.RootElement.ApplyShapeToControl = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.PictureBoxFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxDeposit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxUN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxFirstName As System.Windows.Forms.PictureBox
    Friend WithEvents PanelFirstName As System.Windows.Forms.Panel
    Friend WithEvents PaneIEmail As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxEmail As System.Windows.Forms.PictureBox
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents txtFirstName As CustomTextBox
    Friend WithEvents txtEmail As CustomTextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents PanelLastName As System.Windows.Forms.Panel
    Friend WithEvents txtLastName As CustomTextBox
    Friend WithEvents PictureBoxLastName As System.Windows.Forms.PictureBox
    Friend WithEvents PanelPhone As System.Windows.Forms.Panel
    Friend WithEvents txtPhone As CustomTextBox
    Friend WithEvents PictureBoxPhone As System.Windows.Forms.PictureBox
    Friend WithEvents PanelCountry As System.Windows.Forms.Panel
    Friend WithEvents txtCountry As CustomTextBox
    Friend WithEvents PictureBoxCountry As System.Windows.Forms.PictureBox
    Friend WithEvents PanelDeposit As System.Windows.Forms.Panel
    Friend WithEvents txtDeposit As CustomTextBox
    Friend WithEvents PictureBoxDeposit As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxCompany As System.Windows.Forms.PictureBox
    Friend WithEvents btnVerifyAccount As System.Windows.Forms.Button
    Friend WithEvents PanelPW As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As CustomTextBox
    Friend WithEvents PictureBoxPW As System.Windows.Forms.PictureBox
    Friend WithEvents PanelUN As System.Windows.Forms.Panel
    Friend WithEvents txtUN As CustomTextBox
    Friend WithEvents PictureBoxUN As System.Windows.Forms.PictureBox
End Class
