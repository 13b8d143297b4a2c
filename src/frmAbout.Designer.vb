<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.tableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblEmailDesc = New Telerik.WinControls.UI.RadLabel()
        Me.radLabelVersion = New Telerik.WinControls.UI.RadLabel()
        Me.radTextBoxDescription = New Telerik.WinControls.UI.RadTextBox()
        Me.okRadButton = New Telerik.WinControls.UI.RadButton()
        Me.logoPictureBox = New System.Windows.Forms.PictureBox()
        Me.lblVersionDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblWebsiteDesc = New Telerik.WinControls.UI.RadLabel()
        Me.radLabelCompanyName = New Telerik.WinControls.UI.RadLabel()
        Me.radLabelAddress = New Telerik.WinControls.UI.RadLabel()
        Me.lblAddressDesc = New Telerik.WinControls.UI.RadLabel()
        Me.lblWebsite = New System.Windows.Forms.LinkLabel()
        Me.lblEmail = New System.Windows.Forms.LinkLabel()
        Me.tableLayoutPanel.SuspendLayout()
        CType(Me.lblEmailDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radLabelVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.okRadButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVersionDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWebsiteDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radLabelCompanyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radLabelAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAddressDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tableLayoutPanel
        '
        Me.tableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tableLayoutPanel, "tableLayoutPanel")
        Me.tableLayoutPanel.Controls.Add(Me.lblEmailDesc, 0, 3)
        Me.tableLayoutPanel.Controls.Add(Me.radLabelVersion, 1, 1)
        Me.tableLayoutPanel.Controls.Add(Me.radTextBoxDescription, 1, 5)
        Me.tableLayoutPanel.Controls.Add(Me.okRadButton, 1, 6)
        Me.tableLayoutPanel.Controls.Add(Me.logoPictureBox, 0, 5)
        Me.tableLayoutPanel.Controls.Add(Me.lblVersionDesc, 0, 1)
        Me.tableLayoutPanel.Controls.Add(Me.lblWebsiteDesc, 0, 2)
        Me.tableLayoutPanel.Controls.Add(Me.radLabelCompanyName, 1, 0)
        Me.tableLayoutPanel.Controls.Add(Me.radLabelAddress, 1, 4)
        Me.tableLayoutPanel.Controls.Add(Me.lblAddressDesc, 0, 4)
        Me.tableLayoutPanel.Controls.Add(Me.lblWebsite, 1, 2)
        Me.tableLayoutPanel.Controls.Add(Me.lblEmail, 1, 3)
        Me.tableLayoutPanel.Name = "tableLayoutPanel"
        '
        'lblEmailDesc
        '
        resources.ApplyResources(Me.lblEmailDesc, "lblEmailDesc")
        Me.lblEmailDesc.Name = "lblEmailDesc"
        Me.lblEmailDesc.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.lblEmailDesc.ThemeName = "ControlDefault"
        '
        'radLabelVersion
        '
        resources.ApplyResources(Me.radLabelVersion, "radLabelVersion")
        Me.radLabelVersion.Name = "radLabelVersion"
        Me.radLabelVersion.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.radLabelVersion.ThemeName = "ControlDefault"
        '
        'radTextBoxDescription
        '
        resources.ApplyResources(Me.radTextBoxDescription, "radTextBoxDescription")
        Me.radTextBoxDescription.Multiline = True
        Me.radTextBoxDescription.Name = "radTextBoxDescription"
        Me.radTextBoxDescription.ReadOnly = True
        Me.radTextBoxDescription.RootElement.StretchVertically = True
        Me.radTextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.radTextBoxDescription.TabStop = False
        Me.radTextBoxDescription.ThemeName = "ControlDefault"
        '
        'okRadButton
        '
        resources.ApplyResources(Me.okRadButton, "okRadButton")
        Me.okRadButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.okRadButton.Name = "okRadButton"
        Me.okRadButton.ThemeName = "ControlDefault"
        '
        'logoPictureBox
        '
        Me.logoPictureBox.BackgroundImage = My.Resources.Resources.Login
        resources.ApplyResources(Me.logoPictureBox, "logoPictureBox")
        Me.logoPictureBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.logoPictureBox.Name = "logoPictureBox"
        Me.logoPictureBox.TabStop = False
        '
        'lblVersionDesc
        '
        resources.ApplyResources(Me.lblVersionDesc, "lblVersionDesc")
        Me.lblVersionDesc.Name = "lblVersionDesc"
        Me.lblVersionDesc.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.lblVersionDesc.ThemeName = "ControlDefault"
        '
        'lblWebsiteDesc
        '
        resources.ApplyResources(Me.lblWebsiteDesc, "lblWebsiteDesc")
        Me.lblWebsiteDesc.Name = "lblWebsiteDesc"
        Me.lblWebsiteDesc.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.lblWebsiteDesc.ThemeName = "ControlDefault"
        '
        'radLabelCompanyName
        '
        resources.ApplyResources(Me.radLabelCompanyName, "radLabelCompanyName")
        Me.radLabelCompanyName.Name = "radLabelCompanyName"
        Me.radLabelCompanyName.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.radLabelCompanyName.ThemeName = "ControlDefault"
        '
        'radLabelAddress
        '
        resources.ApplyResources(Me.radLabelAddress, "radLabelAddress")
        Me.radLabelAddress.Name = "radLabelAddress"
        Me.radLabelAddress.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.radLabelAddress.ThemeName = "ControlDefault"
        '
        'lblAddressDesc
        '
        resources.ApplyResources(Me.lblAddressDesc, "lblAddressDesc")
        Me.lblAddressDesc.Name = "lblAddressDesc"
        Me.lblAddressDesc.RootElement.MaxSize = New System.Drawing.Size(0, 17)
        Me.lblAddressDesc.ThemeName = "ControlDefault"
        '
        'lblWebsite
        '
        resources.ApplyResources(Me.lblWebsite, "lblWebsite")
        Me.lblWebsite.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.TabStop = True
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.TabStop = True
        '
        'frmAbout
        '
        Me.AcceptButton = Me.okRadButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ThemeName = "ControlDefault"
        Me.tableLayoutPanel.ResumeLayout(False)
        Me.tableLayoutPanel.PerformLayout()
        CType(Me.lblEmailDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radLabelVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.okRadButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.logoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVersionDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWebsiteDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radLabelCompanyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radLabelAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAddressDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private tableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private radLabelVersion As Telerik.WinControls.UI.RadLabel
    Private WithEvents radTextBoxDescription As Telerik.WinControls.UI.RadTextBox
    Private WithEvents okRadButton As Telerik.WinControls.UI.RadButton
    Friend WithEvents logoPictureBox As System.Windows.Forms.PictureBox
    Private WithEvents lblVersionDesc As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblWebsiteDesc As Telerik.WinControls.UI.RadLabel
    Private WithEvents radLabelCompanyName As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblEmailDesc As Telerik.WinControls.UI.RadLabel
    Private WithEvents radLabelAddress As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblAddressDesc As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEmail As System.Windows.Forms.LinkLabel
End Class
