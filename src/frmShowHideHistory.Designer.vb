<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowHideHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowHideHistory))
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.GroupTransactionFromDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxFromTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.GroupTransactionToDate = New Telerik.WinControls.UI.RadGroupBox()
        Me.TPTrxToTime = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.grpSwhoHide = New Telerik.WinControls.UI.RadGroupBox()
        Me.optHide = New Telerik.WinControls.UI.RadRadioButton()
        Me.optShow = New Telerik.WinControls.UI.RadRadioButton()
        Me.chkTilNow = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkFromBeginning = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionFromDate.SuspendLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTransactionToDate.SuspendLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSwhoHide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSwhoHide.SuspendLayout()
        CType(Me.optHide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnSubmit
        '
        Me.btnSubmit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.ThemeName = "ControlDefault"
        '
        'GroupTransactionFromDate
        '
        Me.GroupTransactionFromDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionFromDate.Controls.Add(Me.TPTrxFromTime)
        resources.ApplyResources(Me.GroupTransactionFromDate, "GroupTransactionFromDate")
        Me.GroupTransactionFromDate.Name = "GroupTransactionFromDate"
        Me.GroupTransactionFromDate.ThemeName = "ControlDefault"
        '
        'TPTrxFromTime
        '
        resources.ApplyResources(Me.TPTrxFromTime, "TPTrxFromTime")
        Me.TPTrxFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxFromTime.Name = "TPTrxFromTime"
        Me.TPTrxFromTime.TabStop = False
        Me.TPTrxFromTime.ThemeName = "ControlDefault"
        Me.TPTrxFromTime.Value = New Date(0)
        '
        'GroupTransactionToDate
        '
        Me.GroupTransactionToDate.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GroupTransactionToDate.Controls.Add(Me.TPTrxToTime)
        resources.ApplyResources(Me.GroupTransactionToDate, "GroupTransactionToDate")
        Me.GroupTransactionToDate.Name = "GroupTransactionToDate"
        Me.GroupTransactionToDate.ThemeName = "ControlDefault"
        '
        'TPTrxToTime
        '
        resources.ApplyResources(Me.TPTrxToTime, "TPTrxToTime")
        Me.TPTrxToTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TPTrxToTime.Name = "TPTrxToTime"
        Me.TPTrxToTime.TabStop = False
        Me.TPTrxToTime.ThemeName = "ControlDefault"
        Me.TPTrxToTime.Value = New Date(0)
        '
        'grpSwhoHide
        '
        Me.grpSwhoHide.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSwhoHide.Controls.Add(Me.optHide)
        Me.grpSwhoHide.Controls.Add(Me.optShow)
        resources.ApplyResources(Me.grpSwhoHide, "grpSwhoHide")
        Me.grpSwhoHide.Name = "grpSwhoHide"
        Me.grpSwhoHide.ThemeName = "ControlDefault"
        '
        'optHide
        '
        resources.ApplyResources(Me.optHide, "optHide")
        Me.optHide.Name = "optHide"
        Me.optHide.TabStop = False
        '
        'optShow
        '
        Me.optShow.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.optShow, "optShow")
        Me.optShow.Name = "optShow"
        Me.optShow.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'chkTilNow
        '
        resources.ApplyResources(Me.chkTilNow, "chkTilNow")
        Me.chkTilNow.Name = "chkTilNow"
        Me.chkTilNow.ThemeName = "ControlDefault"
        '
        'chkFromBeginning
        '
        resources.ApplyResources(Me.chkFromBeginning, "chkFromBeginning")
        Me.chkFromBeginning.Name = "chkFromBeginning"
        Me.chkFromBeginning.ThemeName = "ControlDefault"
        '
        'frmShowHideHistory
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.chkTilNow)
        Me.Controls.Add(Me.chkFromBeginning)
        Me.Controls.Add(Me.grpSwhoHide)
        Me.Controls.Add(Me.GroupTransactionToDate)
        Me.Controls.Add(Me.GroupTransactionFromDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowHideHistory"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionFromDate.ResumeLayout(False)
        Me.GroupTransactionFromDate.PerformLayout()
        CType(Me.TPTrxFromTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupTransactionToDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTransactionToDate.ResumeLayout(False)
        Me.GroupTransactionToDate.PerformLayout()
        CType(Me.TPTrxToTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSwhoHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSwhoHide.ResumeLayout(False)
        Me.grpSwhoHide.PerformLayout()
        CType(Me.optHide, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTilNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromBeginning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupTransactionFromDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxFromTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents GroupTransactionToDate As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TPTrxToTime As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents grpSwhoHide As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents optHide As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents optShow As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents chkTilNow As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkFromBeginning As Telerik.WinControls.UI.RadCheckBox
End Class
