Namespace RichTextEditor.FirstLook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailEditor
    Inherits Telerik.WinControls.UI.RadRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailEditor))
        Me.richTextEditorRibbonBar1 = New Telerik.WinControls.UI.RichTextEditorRibbonBar()
        Me.radRichTextEditorMailBody = New Telerik.WinControls.UI.RadRichTextEditor()
        Me.documentRuler1 = New Telerik.WinControls.UI.RadRichTextEditorRuler()
        Me.txtSubject = New Telerik.WinControls.UI.RadTextBox()
        Me.btnSend = New Telerik.WinControls.UI.RadButton()
        Me.txtUsernames = New Telerik.WinControls.UI.RadTextBox()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.grpApplyView = New Telerik.WinControls.UI.RadGroupBox()
        Me.btnApplyHTMLView = New Telerik.WinControls.UI.RadButton()
        Me.btnApplyTextView = New Telerik.WinControls.UI.RadButton()
        Me.btnReply = New Telerik.WinControls.UI.RadButton()
        CType(Me.richTextEditorRibbonBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radRichTextEditorMailBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.documentRuler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.documentRuler1.SuspendLayout()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsernames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.grpApplyView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpApplyView.SuspendLayout()
        CType(Me.btnApplyHTMLView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnApplyTextView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'richTextEditorRibbonBar1
        '
        Me.richTextEditorRibbonBar1.ApplicationMenuStyle = Telerik.WinControls.UI.ApplicationMenuStyle.BackstageView
        Me.richTextEditorRibbonBar1.AssociatedRichTextEditor = Me.radRichTextEditorMailBody
        Me.richTextEditorRibbonBar1.BuiltInStylesVersion = Telerik.WinForms.Documents.Model.Styles.BuiltInStylesVersion.Office2013
        Me.richTextEditorRibbonBar1.EnableKeyMap = False
        Me.richTextEditorRibbonBar1.ExitButton.Text = resources.GetString("richTextEditorRibbonBar1.ExitButton.Text")
        Me.richTextEditorRibbonBar1.LocalizationSettings.LayoutModeText = resources.GetString("richTextEditorRibbonBar1.LocalizationSettings.LayoutModeText")
        resources.ApplyResources(Me.richTextEditorRibbonBar1, "richTextEditorRibbonBar1")
        Me.richTextEditorRibbonBar1.Name = "richTextEditorRibbonBar1"
        Me.richTextEditorRibbonBar1.OptionsButton.Text = resources.GetString("richTextEditorRibbonBar1.OptionsButton.Text")
        Me.richTextEditorRibbonBar1.ShowLayoutModeButton = True
        Me.richTextEditorRibbonBar1.TabStop = False
        '
        'radRichTextEditorMailBody
        '
        Me.radRichTextEditorMailBody.BorderColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(232, Byte), Integer))
        resources.ApplyResources(Me.radRichTextEditorMailBody, "radRichTextEditorMailBody")
        Me.radRichTextEditorMailBody.Name = "radRichTextEditorMailBody"
        Me.radRichTextEditorMailBody.SelectionFill = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'documentRuler1
        '
        Me.documentRuler1.AssociatedRichTextBox = Me.radRichTextEditorMailBody
        Me.documentRuler1.Controls.Add(Me.radRichTextEditorMailBody)
        resources.ApplyResources(Me.documentRuler1, "documentRuler1")
        Me.documentRuler1.Name = "documentRuler1"
        '
        'txtSubject
        '
        resources.ApplyResources(Me.txtSubject, "txtSubject")
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ShowClearButton = True
        Me.txtSubject.ThemeName = "ControlDefault"
        '
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.btnSend.Name = "btnSend"
        Me.btnSend.ThemeName = "ControlDefault"
        '
        'txtUsernames
        '
        resources.ApplyResources(Me.txtUsernames, "txtUsernames")
        Me.txtUsernames.Name = "txtUsernames"
        Me.txtUsernames.ShowClearButton = True
        Me.txtUsernames.ThemeName = "ControlDefault"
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
        'grpApplyView
        '
        Me.grpApplyView.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpApplyView.Controls.Add(Me.btnApplyHTMLView)
        Me.grpApplyView.Controls.Add(Me.btnApplyTextView)
        resources.ApplyResources(Me.grpApplyView, "grpApplyView")
        Me.grpApplyView.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpApplyView.Name = "grpApplyView"
        Me.grpApplyView.ThemeName = "ControlDefault"
        '
        'btnApplyHTMLView
        '
        resources.ApplyResources(Me.btnApplyHTMLView, "btnApplyHTMLView")
        Me.btnApplyHTMLView.Name = "btnApplyHTMLView"
        Me.btnApplyHTMLView.ThemeName = "ControlDefault"
        '
        'btnApplyTextView
        '
        resources.ApplyResources(Me.btnApplyTextView, "btnApplyTextView")
        Me.btnApplyTextView.Name = "btnApplyTextView"
        Me.btnApplyTextView.ThemeName = "ControlDefault"
        '
        'btnReply
        '
        resources.ApplyResources(Me.btnReply, "btnReply")
        Me.btnReply.Name = "btnReply"
        Me.btnReply.ThemeName = "ControlDefault"
        '
        'frmMailEditor
        '
        Me.AllowAero = False
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.documentRuler1)
        Me.Controls.Add(Me.btnReply)
        Me.Controls.Add(Me.grpApplyView)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtUsernames)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.richTextEditorRibbonBar1)
        Me.MinimizeBox = False
        Me.Name = "frmMailEditor"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.richTextEditorRibbonBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radRichTextEditorMailBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.documentRuler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.documentRuler1.ResumeLayout(False)
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsernames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.grpApplyView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpApplyView.ResumeLayout(False)
        CType(Me.btnApplyHTMLView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnApplyTextView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private richTextEditorRibbonBar1 As Telerik.WinControls.UI.RichTextEditorRibbonBar
    Private radRichTextEditorMailBody As Telerik.WinControls.UI.RadRichTextEditor
    Private documentRuler1 As Telerik.WinControls.UI.RadRichTextEditorRuler
    Friend WithEvents txtSubject As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnSend As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtUsernames As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents grpApplyView As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents btnApplyHTMLView As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnApplyTextView As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnReply As Telerik.WinControls.UI.RadButton
End Class
End Namespace
