<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLiquidationCockpit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLiquidationCockpit))
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn21 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn22 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.grpRules = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdRules = New Telerik.WinControls.UI.RadGridView()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.lblParameter = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownParams = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblOperation = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownOperations = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblPoint = New Telerik.WinControls.UI.RadLabel()
        Me.txtPoint = New Telerik.WinControls.UI.RadTextBox()
        Me.grpSelectedRule = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.GrpActionType = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownNextRule = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblNextRule = New Telerik.WinControls.UI.RadLabel()
        Me.ChkCancelWhenApplied = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownDirection = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblDirection = New Telerik.WinControls.UI.RadLabel()
        Me.txtPercentage = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPercentage = New Telerik.WinControls.UI.RadLabel()
        Me.txtAccountId = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAccountNumber = New Telerik.WinControls.UI.RadLabel()
        Me.rdCoverPositions = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdClosePositions = New Telerik.WinControls.UI.RadRadioButton()
        Me.dgrdLogs = New Telerik.WinControls.UI.RadGridView()
        Me.grpLogs = New Telerik.WinControls.UI.RadGroupBox()
        CType(Me.grpRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRules.SuspendLayout()
        CType(Me.dgrdRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdRules.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownParams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownOperations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSelectedRule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelectedRule.SuspendLayout()
        CType(Me.chkEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpActionType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpActionType.SuspendLayout()
        CType(Me.DropDownNextRule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNextRule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkCancelWhenApplied, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccountNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdCoverPositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdClosePositions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdLogs.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogs.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpRules
        '
        Me.grpRules.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpRules.Controls.Add(Me.dgrdRules)
        resources.ApplyResources(Me.grpRules, "grpRules")
        Me.grpRules.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpRules.Name = "grpRules"
        Me.grpRules.ThemeName = "ControlDefault"
        '
        'dgrdRules
        '
        resources.ApplyResources(Me.dgrdRules, "dgrdRules")
        '
        'dgrdRules.MasterTemplate
        '
        Me.dgrdRules.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdRules.MasterTemplate.AllowAddNewRow = False
        Me.dgrdRules.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdRules.MasterTemplate.AllowDeleteRow = False
        Me.dgrdRules.MasterTemplate.AllowEditRow = False
        Me.dgrdRules.MasterTemplate.AllowRowReorder = True
        Me.dgrdRules.MasterTemplate.AllowRowResize = False
        Me.dgrdRules.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdRules.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn12.FieldName = "StringParameter"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn12.Name = "StringParameter"
        GridViewTextBoxColumn12.Width = 96
        GridViewTextBoxColumn13.FieldName = "StringOperation"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn13.Name = "StringOperation"
        GridViewTextBoxColumn13.Width = 96
        GridViewTextBoxColumn14.FieldName = "Point"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn14.Name = "Point"
        GridViewTextBoxColumn14.Width = 97
        GridViewTextBoxColumn15.FieldName = "StringEnabled"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn15.Name = "Enabled"
        GridViewTextBoxColumn15.Width = 99
        GridViewTextBoxColumn16.FieldName = "StringAccount"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn16.Name = "Account"
        GridViewTextBoxColumn16.Width = 84
        GridViewTextBoxColumn17.FieldName = "StringPercentage"
        resources.ApplyResources(GridViewTextBoxColumn17, "GridViewTextBoxColumn17")
        GridViewTextBoxColumn17.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn17.Name = "Percentage"
        GridViewTextBoxColumn17.Width = 85
        GridViewTextBoxColumn18.FieldName = "StringDirection"
        resources.ApplyResources(GridViewTextBoxColumn18, "GridViewTextBoxColumn18")
        GridViewTextBoxColumn18.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn18.Name = "Direction"
        GridViewTextBoxColumn18.Width = 85
        GridViewTextBoxColumn19.FieldName = "StringCancelRules"
        resources.ApplyResources(GridViewTextBoxColumn19, "GridViewTextBoxColumn19")
        GridViewTextBoxColumn19.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn19.Name = "CancelRules"
        GridViewTextBoxColumn19.Width = 85
        GridViewTextBoxColumn20.FieldName = "StringNextRule"
        resources.ApplyResources(GridViewTextBoxColumn20, "GridViewTextBoxColumn20")
        GridViewTextBoxColumn20.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn20.Name = "NextRule"
        GridViewTextBoxColumn20.Width = 79
        GridViewTextBoxColumn21.FieldName = "Parameter"
        resources.ApplyResources(GridViewTextBoxColumn21, "GridViewTextBoxColumn21")
        GridViewTextBoxColumn21.IsVisible = False
        GridViewTextBoxColumn21.Name = "Parameter"
        GridViewTextBoxColumn21.VisibleInColumnChooser = False
        GridViewTextBoxColumn21.Width = 47
        GridViewTextBoxColumn22.FieldName = "Operation"
        resources.ApplyResources(GridViewTextBoxColumn22, "GridViewTextBoxColumn22")
        GridViewTextBoxColumn22.IsVisible = False
        GridViewTextBoxColumn22.Name = "Operation"
        GridViewTextBoxColumn22.VisibleInColumnChooser = False
        GridViewTextBoxColumn22.Width = 47
        Me.dgrdRules.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17, GridViewTextBoxColumn18, GridViewTextBoxColumn19, GridViewTextBoxColumn20, GridViewTextBoxColumn21, GridViewTextBoxColumn22})
        Me.dgrdRules.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdRules.MasterTemplate.EnableGrouping = False
        Me.dgrdRules.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdRules.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdRules.Name = "dgrdRules"
        Me.dgrdRules.ThemeName = "ControlDefault"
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
        'btnUpdate
        '
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.ThemeName = "ControlDefault"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.ThemeName = "ControlDefault"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnAdd
        '
        Me.btnAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'lblParameter
        '
        resources.ApplyResources(Me.lblParameter, "lblParameter")
        Me.lblParameter.Name = "lblParameter"
        Me.lblParameter.ThemeName = "ControlDefault"
        '
        'DropDownParams
        '
        Me.DropDownParams.AllowShowFocusCues = True
        Me.DropDownParams.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownParams.DropDownAnimationEnabled = False
        Me.DropDownParams.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownParams, "DropDownParams")
        Me.DropDownParams.Name = "DropDownParams"
        Me.DropDownParams.ThemeName = "ControlDefault"
        '
        'lblOperation
        '
        resources.ApplyResources(Me.lblOperation, "lblOperation")
        Me.lblOperation.Name = "lblOperation"
        Me.lblOperation.ThemeName = "ControlDefault"
        '
        'DropDownOperations
        '
        Me.DropDownOperations.AllowShowFocusCues = True
        Me.DropDownOperations.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownOperations.DropDownAnimationEnabled = False
        Me.DropDownOperations.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownOperations, "DropDownOperations")
        Me.DropDownOperations.Name = "DropDownOperations"
        Me.DropDownOperations.ThemeName = "ControlDefault"
        '
        'lblPoint
        '
        resources.ApplyResources(Me.lblPoint, "lblPoint")
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.ThemeName = "ControlDefault"
        '
        'txtPoint
        '
        resources.ApplyResources(Me.txtPoint, "txtPoint")
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.ShowClearButton = True
        Me.txtPoint.ThemeName = "ControlDefault"
        '
        'grpSelectedRule
        '
        Me.grpSelectedRule.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpSelectedRule.Controls.Add(Me.chkEnabled)
        Me.grpSelectedRule.Controls.Add(Me.txtPoint)
        Me.grpSelectedRule.Controls.Add(Me.lblPoint)
        Me.grpSelectedRule.Controls.Add(Me.DropDownOperations)
        Me.grpSelectedRule.Controls.Add(Me.lblOperation)
        Me.grpSelectedRule.Controls.Add(Me.DropDownParams)
        Me.grpSelectedRule.Controls.Add(Me.lblParameter)
        resources.ApplyResources(Me.grpSelectedRule, "grpSelectedRule")
        Me.grpSelectedRule.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.grpSelectedRule.Name = "grpSelectedRule"
        Me.grpSelectedRule.ThemeName = "ControlDefault"
        '
        'chkEnabled
        '
        resources.ApplyResources(Me.chkEnabled, "chkEnabled")
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.ThemeName = "ControlDefault"
        '
        'GrpActionType
        '
        Me.GrpActionType.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.GrpActionType.Controls.Add(Me.DropDownNextRule)
        Me.GrpActionType.Controls.Add(Me.lblNextRule)
        Me.GrpActionType.Controls.Add(Me.ChkCancelWhenApplied)
        Me.GrpActionType.Controls.Add(Me.DropDownDirection)
        Me.GrpActionType.Controls.Add(Me.lblDirection)
        Me.GrpActionType.Controls.Add(Me.txtPercentage)
        Me.GrpActionType.Controls.Add(Me.lblPercentage)
        Me.GrpActionType.Controls.Add(Me.txtAccountId)
        Me.GrpActionType.Controls.Add(Me.lblAccountNumber)
        Me.GrpActionType.Controls.Add(Me.rdCoverPositions)
        Me.GrpActionType.Controls.Add(Me.rdClosePositions)
        Me.GrpActionType.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        resources.ApplyResources(Me.GrpActionType, "GrpActionType")
        Me.GrpActionType.Name = "GrpActionType"
        '
        'DropDownNextRule
        '
        Me.DropDownNextRule.AllowShowFocusCues = True
        Me.DropDownNextRule.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownNextRule.DropDownAnimationEnabled = False
        Me.DropDownNextRule.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownNextRule, "DropDownNextRule")
        Me.DropDownNextRule.Name = "DropDownNextRule"
        Me.DropDownNextRule.ThemeName = "ControlDefault"
        '
        'lblNextRule
        '
        resources.ApplyResources(Me.lblNextRule, "lblNextRule")
        Me.lblNextRule.Name = "lblNextRule"
        Me.lblNextRule.ThemeName = "ControlDefault"
        '
        'ChkCancelWhenApplied
        '
        resources.ApplyResources(Me.ChkCancelWhenApplied, "ChkCancelWhenApplied")
        Me.ChkCancelWhenApplied.Name = "ChkCancelWhenApplied"
        Me.ChkCancelWhenApplied.ThemeName = "ControlDefault"
        '
        'DropDownDirection
        '
        Me.DropDownDirection.AllowShowFocusCues = True
        Me.DropDownDirection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownDirection.DropDownAnimationEnabled = False
        Me.DropDownDirection.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownDirection, "DropDownDirection")
        Me.DropDownDirection.Name = "DropDownDirection"
        Me.DropDownDirection.ThemeName = "ControlDefault"
        '
        'lblDirection
        '
        resources.ApplyResources(Me.lblDirection, "lblDirection")
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.ThemeName = "ControlDefault"
        '
        'txtPercentage
        '
        resources.ApplyResources(Me.txtPercentage, "txtPercentage")
        Me.txtPercentage.Name = "txtPercentage"
        Me.txtPercentage.ShowClearButton = True
        Me.txtPercentage.ThemeName = "ControlDefault"
        '
        'lblPercentage
        '
        resources.ApplyResources(Me.lblPercentage, "lblPercentage")
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.ThemeName = "ControlDefault"
        '
        'txtAccountId
        '
        resources.ApplyResources(Me.txtAccountId, "txtAccountId")
        Me.txtAccountId.Name = "txtAccountId"
        Me.txtAccountId.ShowClearButton = True
        Me.txtAccountId.ThemeName = "ControlDefault"
        '
        'lblAccountNumber
        '
        resources.ApplyResources(Me.lblAccountNumber, "lblAccountNumber")
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.ThemeName = "ControlDefault"
        '
        'rdCoverPositions
        '
        resources.ApplyResources(Me.rdCoverPositions, "rdCoverPositions")
        Me.rdCoverPositions.Name = "rdCoverPositions"
        Me.rdCoverPositions.TabStop = False
        '
        'rdClosePositions
        '
        Me.rdClosePositions.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.rdClosePositions, "rdClosePositions")
        Me.rdClosePositions.Name = "rdClosePositions"
        Me.rdClosePositions.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'dgrdLogs
        '
        Me.dgrdLogs.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdLogs, "dgrdLogs")
        '
        'dgrdLogs.MasterTemplate
        '
        Me.dgrdLogs.MasterTemplate.AllowAddNewRow = False
        Me.dgrdLogs.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdLogs.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdLogs.MasterTemplate.AllowDeleteRow = False
        Me.dgrdLogs.MasterTemplate.AllowDragToGroup = False
        Me.dgrdLogs.MasterTemplate.AllowRowResize = False
        Me.dgrdLogs.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdLogs.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdLogs.MasterTemplate.EnableGrouping = False
        Me.dgrdLogs.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdLogs.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdLogs.Name = "dgrdLogs"
        Me.dgrdLogs.ReadOnly = True
        Me.dgrdLogs.ThemeName = "ControlDefault"
        '
        'grpLogs
        '
        Me.grpLogs.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpLogs.Controls.Add(Me.dgrdLogs)
        Me.grpLogs.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        resources.ApplyResources(Me.grpLogs, "grpLogs")
        Me.grpLogs.Name = "grpLogs"
        '
        'frmLiquidationCockpit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpLogs)
        Me.Controls.Add(Me.GrpActionType)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.grpSelectedRule)
        Me.Controls.Add(Me.grpRules)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "frmLiquidationCockpit"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.grpRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRules.ResumeLayout(False)
        CType(Me.dgrdRules.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownParams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownOperations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSelectedRule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectedRule.ResumeLayout(False)
        Me.grpSelectedRule.PerformLayout()
        CType(Me.chkEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpActionType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpActionType.ResumeLayout(False)
        Me.GrpActionType.PerformLayout()
        CType(Me.DropDownNextRule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNextRule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkCancelWhenApplied, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccountNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdCoverPositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdClosePositions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdLogs.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogs.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpRules As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdRules As Telerik.WinControls.UI.RadGridView
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblParameter As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownParams As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblOperation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownOperations As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblPoint As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPoint As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents grpSelectedRule As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents GrpActionType As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rdCoverPositions As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdClosePositions As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents txtPercentage As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPercentage As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAccountId As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAccountNumber As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownDirection As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblDirection As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ChkCancelWhenApplied As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DropDownNextRule As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblNextRule As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdLogs As Telerik.WinControls.UI.RadGridView
    Friend WithEvents grpLogs As Telerik.WinControls.UI.RadGroupBox
End Class
