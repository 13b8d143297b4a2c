<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFontSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFontSettings))
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnApply = New Telerik.WinControls.UI.RadButton()
        Me.DropDownFontSize = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblFontSize = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownFontName = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblFontName = New Telerik.WinControls.UI.RadLabel()
        Me.chkBold = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkItalic = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkStrikeout = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkUnderline = New Telerik.WinControls.UI.RadCheckBox()
        Me.grpSample = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblSample = New Telerik.WinControls.UI.RadLabel()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownFontName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFontName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkItalic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStrikeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnderline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSample.SuspendLayout()
        CType(Me.lblSample, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnApply
        '
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        Me.btnApply.ThemeName = "ControlDefault"
        '
        'DropDownFontSize
        '
        Me.DropDownFontSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownFontSize.DropDownAnimationEnabled = False
        RadListDataItem1.Text = "8"
        RadListDataItem2.Text = "9"
        RadListDataItem3.Text = "10"
        RadListDataItem4.Text = "11"
        RadListDataItem5.Text = "12"
        RadListDataItem6.Text = "14"
        RadListDataItem7.Text = "16"
        RadListDataItem8.Text = "18"
        RadListDataItem9.Text = "20"
        Me.DropDownFontSize.Items.Add(RadListDataItem1)
        Me.DropDownFontSize.Items.Add(RadListDataItem2)
        Me.DropDownFontSize.Items.Add(RadListDataItem3)
        Me.DropDownFontSize.Items.Add(RadListDataItem4)
        Me.DropDownFontSize.Items.Add(RadListDataItem5)
        Me.DropDownFontSize.Items.Add(RadListDataItem6)
        Me.DropDownFontSize.Items.Add(RadListDataItem7)
        Me.DropDownFontSize.Items.Add(RadListDataItem8)
        Me.DropDownFontSize.Items.Add(RadListDataItem9)
        resources.ApplyResources(Me.DropDownFontSize, "DropDownFontSize")
        Me.DropDownFontSize.Name = "DropDownFontSize"
        Me.DropDownFontSize.ThemeName = "ControlDefault"
        '
        'lblFontSize
        '
        resources.ApplyResources(Me.lblFontSize, "lblFontSize")
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.ThemeName = "ControlDefault"
        '
        'DropDownFontName
        '
        Me.DropDownFontName.AllowShowFocusCues = True
        Me.DropDownFontName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownFontName.DropDownAnimationEnabled = False
        Me.DropDownFontName.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownFontName, "DropDownFontName")
        Me.DropDownFontName.Name = "DropDownFontName"
        Me.DropDownFontName.ThemeName = "ControlDefault"
        '
        'lblFontName
        '
        resources.ApplyResources(Me.lblFontName, "lblFontName")
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.ThemeName = "ControlDefault"
        '
        'chkBold
        '
        resources.ApplyResources(Me.chkBold, "chkBold")
        Me.chkBold.Name = "chkBold"
        Me.chkBold.ThemeName = "ControlDefault"
        '
        'chkItalic
        '
        resources.ApplyResources(Me.chkItalic, "chkItalic")
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.ThemeName = "ControlDefault"
        '
        'chkStrikeout
        '
        resources.ApplyResources(Me.chkStrikeout, "chkStrikeout")
        Me.chkStrikeout.Name = "chkStrikeout"
        Me.chkStrikeout.ThemeName = "ControlDefault"
        '
        'chkUnderline
        '
        resources.ApplyResources(Me.chkUnderline, "chkUnderline")
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.ThemeName = "ControlDefault"
        '
        'grpSample
        '
        Me.grpSample.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSample.Controls.Add(Me.lblSample)
        Me.grpSample.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        resources.ApplyResources(Me.grpSample, "grpSample")
        Me.grpSample.Name = "grpSample"
        Me.grpSample.ThemeName = "ControlDefault"
        '
        'lblSample
        '
        resources.ApplyResources(Me.lblSample, "lblSample")
        Me.lblSample.Name = "lblSample"
        Me.lblSample.ThemeName = "ControlDefault"
        '
        'frmFontSettings
        '
        Me.AcceptButton = Me.btnApply
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpSample)
        Me.Controls.Add(Me.chkStrikeout)
        Me.Controls.Add(Me.chkUnderline)
        Me.Controls.Add(Me.chkItalic)
        Me.Controls.Add(Me.chkBold)
        Me.Controls.Add(Me.DropDownFontSize)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.DropDownFontName)
        Me.Controls.Add(Me.lblFontName)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFontSettings"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownFontName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFontName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkItalic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStrikeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnderline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSample.ResumeLayout(False)
        CType(Me.lblSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnApply As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownFontSize As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblFontSize As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownFontName As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblFontName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkBold As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkItalic As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkStrikeout As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkUnderline As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents grpSample As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblSample As Telerik.WinControls.UI.RadLabel
End Class
