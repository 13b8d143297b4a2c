<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcceptTerms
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

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcceptTerms))
        Me.grpTerms = New Telerik.WinControls.UI.RadGroupBox()
        Me.WebBrowserTerms = New System.Windows.Forms.WebBrowser()
        Me.btnAcceptTerms = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.chkAcceptTerms = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        CType(Me.grpTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTerms.SuspendLayout()
        CType(Me.btnAcceptTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAcceptTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpTerms
        '
        resources.ApplyResources(Me.grpTerms, "grpTerms")
        Me.grpTerms.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpTerms.Controls.Add(Me.WebBrowserTerms)
        Me.grpTerms.Name = "grpTerms"
        Me.grpTerms.ThemeName = "ControlDefault"
        '
        'WebBrowserTerms
        '
        resources.ApplyResources(Me.WebBrowserTerms, "WebBrowserTerms")
        Me.WebBrowserTerms.Name = "WebBrowserTerms"
        Me.WebBrowserTerms.ScriptErrorsSuppressed = True
        '
        'btnAcceptTerms
        '
        resources.ApplyResources(Me.btnAcceptTerms, "btnAcceptTerms")
        Me.btnAcceptTerms.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAcceptTerms.Name = "btnAcceptTerms"
        Me.btnAcceptTerms.ThemeName = "ControlDefault"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'chkAcceptTerms
        '
        resources.ApplyResources(Me.chkAcceptTerms, "chkAcceptTerms")
        Me.chkAcceptTerms.Name = "chkAcceptTerms"
        Me.chkAcceptTerms.ThemeName = "ControlDefault"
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
        'frmAcceptTerms
        '
        Me.AcceptButton = Me.btnAcceptTerms
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.chkAcceptTerms)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAcceptTerms)
        Me.Controls.Add(Me.grpTerms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcceptTerms"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTerms.ResumeLayout(False)
        CType(Me.btnAcceptTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAcceptTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpTerms As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents btnAcceptTerms As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkAcceptTerms As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents WebBrowserTerms As System.Windows.Forms.WebBrowser
End Class
