<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.PanelUN = New System.Windows.Forms.Panel()
        Me.PanelPW = New System.Windows.Forms.Panel()
        Me.CmdTakeOff = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.CmdRegister = New System.Windows.Forms.Button()
        Me.lblSaveCredentials = New System.Windows.Forms.Label()
        Me.lblPoweredBy = New System.Windows.Forms.Label()
        Me.PictureBoxCompany = New System.Windows.Forms.PictureBox()
        Me.btnShowHidePW = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSaveCredentials = New System.Windows.Forms.PictureBox()
        Me.PictureBoxInfo = New System.Windows.Forms.PictureBox()
        Me.PictureBoxWebsite = New System.Windows.Forms.PictureBox()
        Me.PictureBoxTwitter = New System.Windows.Forms.PictureBox()
        Me.PictureBoxFacebook = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPW = New System.Windows.Forms.PictureBox()
        Me.PictureBoxUN = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPoweredBy = New System.Windows.Forms.PictureBox()
        Me.PanelServer = New System.Windows.Forms.Panel()
        Me.PictureBoxServer = New System.Windows.Forms.PictureBox()
        Me.btnRefreshServers = New System.Windows.Forms.PictureBox()
        Me.lblForgotPassword = New System.Windows.Forms.LinkLabel()
        Me.txtUsername = New Telerik.WinControls.UI.RadDropDownList()
        Me.CmdOpenLiveAccount = New System.Windows.Forms.Button()
        Me.txtPassword = New CustomTextBox()
        Me.txtServer = New CustomTextBox()
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowHidePW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSaveCredentials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxWebsite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxTwitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxFacebook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxUN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPoweredBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefreshServers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelUN
        '
        Me.PanelUN.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelUN, "PanelUN")
        Me.PanelUN.Name = "PanelUN"
        '
        'PanelPW
        '
        Me.PanelPW.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelPW, "PanelPW")
        Me.PanelPW.Name = "PanelPW"
        '
        'CmdTakeOff
        '
        Me.CmdTakeOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.CmdTakeOff.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CmdTakeOff, "CmdTakeOff")
        Me.CmdTakeOff.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.CmdTakeOff.Name = "CmdTakeOff"
        Me.CmdTakeOff.UseVisualStyleBackColor = False
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CmdCancel, "CmdCancel")
        Me.CmdCancel.ForeColor = System.Drawing.Color.White
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblNote.Name = "lblNote"
        '
        'CmdRegister
        '
        Me.CmdRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.CmdRegister.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CmdRegister, "CmdRegister")
        Me.CmdRegister.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.CmdRegister.Name = "CmdRegister"
        Me.CmdRegister.UseVisualStyleBackColor = False
        '
        'lblSaveCredentials
        '
        resources.ApplyResources(Me.lblSaveCredentials, "lblSaveCredentials")
        Me.lblSaveCredentials.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSaveCredentials.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSaveCredentials.Name = "lblSaveCredentials"
        '
        'lblPoweredBy
        '
        resources.ApplyResources(Me.lblPoweredBy, "lblPoweredBy")
        Me.lblPoweredBy.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblPoweredBy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPoweredBy.Name = "lblPoweredBy"
        '
        'PictureBoxCompany
        '
        Me.PictureBoxCompany.BackgroundImage = Global.CyteTro.My.Resources.Resources.Login
        resources.ApplyResources(Me.PictureBoxCompany, "PictureBoxCompany")
        Me.PictureBoxCompany.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.PictureBoxCompany.Name = "PictureBoxCompany"
        Me.PictureBoxCompany.TabStop = False
        '
        'btnShowHidePW
        '
        Me.btnShowHidePW.BackgroundImage = Global.CyteTro.My.Resources.Resources.ShowPassword
        resources.ApplyResources(Me.btnShowHidePW, "btnShowHidePW")
        Me.btnShowHidePW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShowHidePW.Name = "btnShowHidePW"
        Me.btnShowHidePW.TabStop = False
        '
        'PictureBoxSaveCredentials
        '
        Me.PictureBoxSaveCredentials.BackgroundImage = Global.CyteTro.My.Resources.Resources.Checked
        resources.ApplyResources(Me.PictureBoxSaveCredentials, "PictureBoxSaveCredentials")
        Me.PictureBoxSaveCredentials.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxSaveCredentials.Name = "PictureBoxSaveCredentials"
        Me.PictureBoxSaveCredentials.TabStop = False
        '
        'PictureBoxInfo
        '
        Me.PictureBoxInfo.BackgroundImage = Global.CyteTro.My.Resources.Resources.information
        resources.ApplyResources(Me.PictureBoxInfo, "PictureBoxInfo")
        Me.PictureBoxInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxInfo.Name = "PictureBoxInfo"
        Me.PictureBoxInfo.TabStop = False
        '
        'PictureBoxWebsite
        '
        Me.PictureBoxWebsite.BackgroundImage = Global.CyteTro.My.Resources.Resources.web
        resources.ApplyResources(Me.PictureBoxWebsite, "PictureBoxWebsite")
        Me.PictureBoxWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxWebsite.Name = "PictureBoxWebsite"
        Me.PictureBoxWebsite.TabStop = False
        '
        'PictureBoxTwitter
        '
        Me.PictureBoxTwitter.BackgroundImage = Global.CyteTro.My.Resources.Resources.twitter
        resources.ApplyResources(Me.PictureBoxTwitter, "PictureBoxTwitter")
        Me.PictureBoxTwitter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxTwitter.Name = "PictureBoxTwitter"
        Me.PictureBoxTwitter.TabStop = False
        '
        'PictureBoxFacebook
        '
        resources.ApplyResources(Me.PictureBoxFacebook, "PictureBoxFacebook")
        Me.PictureBoxFacebook.BackgroundImage = Global.CyteTro.My.Resources.Resources.facebook
        Me.PictureBoxFacebook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxFacebook.Name = "PictureBoxFacebook"
        Me.PictureBoxFacebook.TabStop = False
        '
        'PictureBoxPW
        '
        Me.PictureBoxPW.BackgroundImage = Global.CyteTro.My.Resources.Resources.key
        resources.ApplyResources(Me.PictureBoxPW, "PictureBoxPW")
        Me.PictureBoxPW.Name = "PictureBoxPW"
        Me.PictureBoxPW.TabStop = False
        '
        'PictureBoxUN
        '
        Me.PictureBoxUN.BackgroundImage = Global.CyteTro.My.Resources.Resources.users
        resources.ApplyResources(Me.PictureBoxUN, "PictureBoxUN")
        Me.PictureBoxUN.Name = "PictureBoxUN"
        Me.PictureBoxUN.TabStop = False
        '
        'PictureBoxPoweredBy
        '
        resources.ApplyResources(Me.PictureBoxPoweredBy, "PictureBoxPoweredBy")
        Me.PictureBoxPoweredBy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxPoweredBy.Name = "PictureBoxPoweredBy"
        Me.PictureBoxPoweredBy.TabStop = False
        '
        'PanelServer
        '
        Me.PanelServer.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.PanelServer, "PanelServer")
        Me.PanelServer.Name = "PanelServer"
        '
        'PictureBoxServer
        '
        Me.PictureBoxServer.BackgroundImage = Global.CyteTro.My.Resources.Resources.server
        resources.ApplyResources(Me.PictureBoxServer, "PictureBoxServer")
        Me.PictureBoxServer.Name = "PictureBoxServer"
        Me.PictureBoxServer.TabStop = False
        '
        'btnRefreshServers
        '
        Me.btnRefreshServers.BackgroundImage = Global.CyteTro.My.Resources.Resources.Enter
        resources.ApplyResources(Me.btnRefreshServers, "btnRefreshServers")
        Me.btnRefreshServers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRefreshServers.Name = "btnRefreshServers"
        Me.btnRefreshServers.TabStop = False
        '
        'lblForgotPassword
        '
        resources.ApplyResources(Me.lblForgotPassword, "lblForgotPassword")
        Me.lblForgotPassword.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblForgotPassword.Name = "lblForgotPassword"
        Me.lblForgotPassword.TabStop = True
        '
        'txtUsername
        '
        Me.txtUsername.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.ThemeName = "VisualStudio2012Dark"
        '
        'CmdOpenLiveAccount
        '
        Me.CmdOpenLiveAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.CmdOpenLiveAccount.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.CmdOpenLiveAccount, "CmdOpenLiveAccount")
        Me.CmdOpenLiveAccount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(34, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.CmdOpenLiveAccount.Name = "CmdOpenLiveAccount"
        Me.CmdOpenLiveAccount.UseVisualStyleBackColor = False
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
        'txtServer
        '
        Me.txtServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.txtServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtServer, "txtServer")
        Me.txtServer.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtServer.HideSelection = False
        Me.txtServer.Name = "txtServer"
        Me.txtServer.ReadOnly = True
        '
        'frmLogin
        '
        Me.AcceptButton = Me.CmdTakeOff
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.CancelButton = Me.CmdCancel
        Me.Controls.Add(Me.CmdOpenLiveAccount)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.PictureBoxPW)
        Me.Controls.Add(Me.lblForgotPassword)
        Me.Controls.Add(Me.btnRefreshServers)
        Me.Controls.Add(Me.PanelServer)
        Me.Controls.Add(Me.PictureBoxServer)
        Me.Controls.Add(Me.PictureBoxCompany)
        Me.Controls.Add(Me.lblPoweredBy)
        Me.Controls.Add(Me.btnShowHidePW)
        Me.Controls.Add(Me.lblSaveCredentials)
        Me.Controls.Add(Me.PictureBoxSaveCredentials)
        Me.Controls.Add(Me.CmdRegister)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.PictureBoxInfo)
        Me.Controls.Add(Me.PictureBoxWebsite)
        Me.Controls.Add(Me.PictureBoxTwitter)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.PictureBoxFacebook)
        Me.Controls.Add(Me.CmdTakeOff)
        Me.Controls.Add(Me.PanelPW)
        Me.Controls.Add(Me.PanelUN)
        Me.Controls.Add(Me.PictureBoxUN)
        Me.Controls.Add(Me.PictureBoxPoweredBy)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtServer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.RootElement.ApplyShapeToControl = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        Me.TopMost = True
        CType(Me.PictureBoxCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowHidePW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSaveCredentials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxWebsite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxTwitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxFacebook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxUN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPoweredBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefreshServers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxPoweredBy As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxUN As System.Windows.Forms.PictureBox
    Friend WithEvents PanelUN As System.Windows.Forms.Panel
    Friend WithEvents PanelPW As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxPW As System.Windows.Forms.PictureBox
    Friend WithEvents CmdTakeOff As System.Windows.Forms.Button
    Friend WithEvents PictureBoxFacebook As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBoxTwitter As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxWebsite As System.Windows.Forms.PictureBox
    Friend WithEvents txtPassword As CustomTextBox
    Friend WithEvents PictureBoxInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents CmdRegister As System.Windows.Forms.Button
    Friend WithEvents PictureBoxSaveCredentials As System.Windows.Forms.PictureBox
    Friend WithEvents lblSaveCredentials As System.Windows.Forms.Label
    Friend WithEvents btnShowHidePW As System.Windows.Forms.PictureBox
    Friend WithEvents lblPoweredBy As System.Windows.Forms.Label
    Friend WithEvents PictureBoxCompany As System.Windows.Forms.PictureBox
    Friend WithEvents PanelServer As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxServer As System.Windows.Forms.PictureBox
    Friend WithEvents txtServer As CustomTextBox
    Friend WithEvents btnRefreshServers As System.Windows.Forms.PictureBox
    Friend WithEvents lblForgotPassword As System.Windows.Forms.LinkLabel
    Friend WithEvents txtUsername As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents CmdOpenLiveAccount As System.Windows.Forms.Button

End Class
