<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits Telerik.WinControls.UI.RadTabbedForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewBrowseColumn1 As Telerik.WinControls.UI.GridViewBrowseColumn = New Telerik.WinControls.UI.GridViewBrowseColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.grpYesNoOptions = New Telerik.WinControls.UI.RadGroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkEnableSearch = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnableGroupingInLists = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnablePnlPriceColoring = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowLastNames = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkTopMost = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowUnusedScriptsInCurrenciesPolicies = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkExportVisualSettings = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkWindowsCaptionBars = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkPricesAlert = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkDDEEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblDDEExample = New Telerik.WinControls.UI.RadLabel()
        Me.chkBoldOfficesDepartments = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkReEnableCockpitRules = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnableFSCharting = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnableLiveTrxColoring = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownBtnAutoArrange = New Telerik.WinControls.UI.RadDropDownButton()
        Me.RadMenuItemEnableAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDisableAutoArrange = New Telerik.WinControls.UI.RadMenuItem()
        Me.chkReloginWhenSessionExpired = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblMins = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMinutes = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblLockSystem = New Telerik.WinControls.UI.RadLabel()
        Me.btnChangeFont = New Telerik.WinControls.UI.RadButton()
        Me.DropDownColoringType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblColoringType = New Telerik.WinControls.UI.RadLabel()
        Me.grpAlertsOptions = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblAlertSeconds = New Telerik.WinControls.UI.RadLabel()
        Me.dropDownHideAlert = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblHideAlert = New Telerik.WinControls.UI.RadLabel()
        Me.dgrdAlertsOptions = New Telerik.WinControls.UI.RadGridView()
        Me.grpStatusBarSettings = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkShowAssetsValue = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowGMTOffset = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowTime = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowTotalValues = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkShowMarginLevel = New Telerik.WinControls.UI.RadCheckBox()
        Me.RadTabbedFormControls = New Telerik.WinControls.UI.RadTabbedFormControl()
        Me.TabGeneral = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.TabSounds = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.RadPanelSounds = New Telerik.WinControls.UI.RadPanel()
        Me.dgrdAlertsSounds = New Telerik.WinControls.UI.RadGridView()
        Me.chkShowCancelAlert = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpYesNoOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpYesNoOptions.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.chkEnableSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableGroupingInLists, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnablePnlPriceColoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLastNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTopMost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowUnusedScriptsInCurrenciesPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportVisualSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWindowsCaptionBars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPricesAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDDEEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDDEExample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoldOfficesDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReEnableCockpitRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableFSCharting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableLiveTrxColoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownBtnAutoArrange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReloginWhenSessionExpired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLockSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnChangeFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownColoringType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblColoringType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAlertsOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAlertsOptions.SuspendLayout()
        CType(Me.lblAlertSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dropDownHideAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHideAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAlertsOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAlertsOptions.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStatusBarSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStatusBarSettings.SuspendLayout()
        CType(Me.chkShowAssetsValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGMTOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTotalValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowMarginLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabbedFormControls.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabSounds.SuspendLayout()
        CType(Me.RadPanelSounds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPanelSounds.SuspendLayout()
        CType(Me.dgrdAlertsSounds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAlertsSounds.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCancelAlert, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grpYesNoOptions
        '
        Me.grpYesNoOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpYesNoOptions.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.grpYesNoOptions, "grpYesNoOptions")
        Me.grpYesNoOptions.Name = "grpYesNoOptions"
        Me.grpYesNoOptions.TabStop = False
        Me.grpYesNoOptions.ThemeName = "ControlDefault"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.chkEnableSearch)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkEnableGroupingInLists)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkEnablePnlPriceColoring)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkShowLastNames)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkTopMost)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkShowUnusedScriptsInCurrenciesPolicies)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkExportVisualSettings)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkWindowsCaptionBars)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkPricesAlert)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkDDEEnabled)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblDDEExample)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkBoldOfficesDepartments)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkReEnableCockpitRules)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkEnableFSCharting)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkEnableLiveTrxColoring)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkShowCancelAlert)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'chkEnableSearch
        '
        resources.ApplyResources(Me.chkEnableSearch, "chkEnableSearch")
        Me.chkEnableSearch.Name = "chkEnableSearch"
        '
        'chkEnableGroupingInLists
        '
        resources.ApplyResources(Me.chkEnableGroupingInLists, "chkEnableGroupingInLists")
        Me.chkEnableGroupingInLists.Name = "chkEnableGroupingInLists"
        '
        'chkEnablePnlPriceColoring
        '
        resources.ApplyResources(Me.chkEnablePnlPriceColoring, "chkEnablePnlPriceColoring")
        Me.chkEnablePnlPriceColoring.Name = "chkEnablePnlPriceColoring"
        '
        'chkShowLastNames
        '
        resources.ApplyResources(Me.chkShowLastNames, "chkShowLastNames")
        Me.chkShowLastNames.Name = "chkShowLastNames"
        '
        'chkTopMost
        '
        resources.ApplyResources(Me.chkTopMost, "chkTopMost")
        Me.chkTopMost.Name = "chkTopMost"
        '
        'chkShowUnusedScriptsInCurrenciesPolicies
        '
        resources.ApplyResources(Me.chkShowUnusedScriptsInCurrenciesPolicies, "chkShowUnusedScriptsInCurrenciesPolicies")
        Me.chkShowUnusedScriptsInCurrenciesPolicies.Name = "chkShowUnusedScriptsInCurrenciesPolicies"
        '
        'chkExportVisualSettings
        '
        resources.ApplyResources(Me.chkExportVisualSettings, "chkExportVisualSettings")
        Me.chkExportVisualSettings.Name = "chkExportVisualSettings"
        '
        'chkWindowsCaptionBars
        '
        resources.ApplyResources(Me.chkWindowsCaptionBars, "chkWindowsCaptionBars")
        Me.chkWindowsCaptionBars.Name = "chkWindowsCaptionBars"
        '
        'chkPricesAlert
        '
        resources.ApplyResources(Me.chkPricesAlert, "chkPricesAlert")
        Me.chkPricesAlert.Name = "chkPricesAlert"
        '
        'chkDDEEnabled
        '
        resources.ApplyResources(Me.chkDDEEnabled, "chkDDEEnabled")
        Me.chkDDEEnabled.Name = "chkDDEEnabled"
        '
        'lblDDEExample
        '
        resources.ApplyResources(Me.lblDDEExample, "lblDDEExample")
        Me.lblDDEExample.Name = "lblDDEExample"
        Me.lblDDEExample.ThemeName = "ControlDefault"
        '
        'chkBoldOfficesDepartments
        '
        resources.ApplyResources(Me.chkBoldOfficesDepartments, "chkBoldOfficesDepartments")
        Me.chkBoldOfficesDepartments.Name = "chkBoldOfficesDepartments"
        '
        'chkReEnableCockpitRules
        '
        resources.ApplyResources(Me.chkReEnableCockpitRules, "chkReEnableCockpitRules")
        Me.chkReEnableCockpitRules.Name = "chkReEnableCockpitRules"
        '
        'chkEnableFSCharting
        '
        resources.ApplyResources(Me.chkEnableFSCharting, "chkEnableFSCharting")
        Me.chkEnableFSCharting.Name = "chkEnableFSCharting"
        '
        'chkEnableLiveTrxColoring
        '
        resources.ApplyResources(Me.chkEnableLiveTrxColoring, "chkEnableLiveTrxColoring")
        Me.chkEnableLiveTrxColoring.Name = "chkEnableLiveTrxColoring"
        '
        'DropDownBtnAutoArrange
        '
        Me.DropDownBtnAutoArrange.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemEnableAutoArrange, Me.RadMenuItemDisableAutoArrange})
        resources.ApplyResources(Me.DropDownBtnAutoArrange, "DropDownBtnAutoArrange")
        Me.DropDownBtnAutoArrange.Name = "DropDownBtnAutoArrange"
        Me.DropDownBtnAutoArrange.SvgImageXml = Nothing
        '
        'RadMenuItemEnableAutoArrange
        '
        resources.ApplyResources(Me.RadMenuItemEnableAutoArrange, "RadMenuItemEnableAutoArrange")
        Me.RadMenuItemEnableAutoArrange.Name = "RadMenuItemEnableAutoArrange"
        Me.RadMenuItemEnableAutoArrange.UseCompatibleTextRendering = False
        '
        'RadMenuItemDisableAutoArrange
        '
        resources.ApplyResources(Me.RadMenuItemDisableAutoArrange, "RadMenuItemDisableAutoArrange")
        Me.RadMenuItemDisableAutoArrange.Name = "RadMenuItemDisableAutoArrange"
        Me.RadMenuItemDisableAutoArrange.UseCompatibleTextRendering = False
        '
        'chkReloginWhenSessionExpired
        '
        resources.ApplyResources(Me.chkReloginWhenSessionExpired, "chkReloginWhenSessionExpired")
        Me.chkReloginWhenSessionExpired.Name = "chkReloginWhenSessionExpired"
        '
        'lblMins
        '
        resources.ApplyResources(Me.lblMins, "lblMins")
        Me.lblMins.Name = "lblMins"
        Me.lblMins.ThemeName = "ControlDefault"
        '
        'DropDownMinutes
        '
        Me.DropDownMinutes.AllowShowFocusCues = True
        Me.DropDownMinutes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownMinutes.DropDownAnimationEnabled = False
        Me.DropDownMinutes.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownMinutes, "DropDownMinutes")
        Me.DropDownMinutes.Name = "DropDownMinutes"
        Me.DropDownMinutes.ThemeName = "ControlDefault"
        '
        'lblLockSystem
        '
        resources.ApplyResources(Me.lblLockSystem, "lblLockSystem")
        Me.lblLockSystem.Name = "lblLockSystem"
        Me.lblLockSystem.ThemeName = "ControlDefault"
        '
        'btnChangeFont
        '
        Me.btnChangeFont.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnChangeFont, "btnChangeFont")
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.ThemeName = "ControlDefault"
        '
        'DropDownColoringType
        '
        Me.DropDownColoringType.AllowShowFocusCues = True
        Me.DropDownColoringType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownColoringType.DropDownAnimationEnabled = False
        Me.DropDownColoringType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownColoringType, "DropDownColoringType")
        Me.DropDownColoringType.Name = "DropDownColoringType"
        Me.DropDownColoringType.ThemeName = "ControlDefault"
        '
        'lblColoringType
        '
        resources.ApplyResources(Me.lblColoringType, "lblColoringType")
        Me.lblColoringType.Name = "lblColoringType"
        Me.lblColoringType.ThemeName = "ControlDefault"
        '
        'grpAlertsOptions
        '
        Me.grpAlertsOptions.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpAlertsOptions.Controls.Add(Me.lblAlertSeconds)
        Me.grpAlertsOptions.Controls.Add(Me.dropDownHideAlert)
        Me.grpAlertsOptions.Controls.Add(Me.lblHideAlert)
        Me.grpAlertsOptions.Controls.Add(Me.dgrdAlertsOptions)
        resources.ApplyResources(Me.grpAlertsOptions, "grpAlertsOptions")
        Me.grpAlertsOptions.Name = "grpAlertsOptions"
        '
        'lblAlertSeconds
        '
        resources.ApplyResources(Me.lblAlertSeconds, "lblAlertSeconds")
        Me.lblAlertSeconds.Name = "lblAlertSeconds"
        Me.lblAlertSeconds.ThemeName = "ControlDefault"
        '
        'dropDownHideAlert
        '
        Me.dropDownHideAlert.AllowShowFocusCues = True
        Me.dropDownHideAlert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.dropDownHideAlert.DropDownAnimationEnabled = False
        Me.dropDownHideAlert.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.dropDownHideAlert, "dropDownHideAlert")
        Me.dropDownHideAlert.Name = "dropDownHideAlert"
        Me.dropDownHideAlert.ThemeName = "ControlDefault"
        '
        'lblHideAlert
        '
        resources.ApplyResources(Me.lblHideAlert, "lblHideAlert")
        Me.lblHideAlert.Name = "lblHideAlert"
        Me.lblHideAlert.ThemeName = "ControlDefault"
        '
        'dgrdAlertsOptions
        '
        Me.dgrdAlertsOptions.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAlertsOptions, "dgrdAlertsOptions")
        '
        'dgrdAlertsOptions.MasterTemplate
        '
        Me.dgrdAlertsOptions.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAlertsOptions.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAlertsOptions.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAlertsOptions.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAlertsOptions.MasterTemplate.AllowDragToGroup = False
        Me.dgrdAlertsOptions.MasterTemplate.AllowRowResize = False
        Me.dgrdAlertsOptions.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "PrivilegeID"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "PrivilegeID"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.Width = 722
        GridViewTextBoxColumn2.FieldName = "PrivilegeDesc"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn2.Name = "PrivilegeDesc"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 393
        GridViewCheckBoxColumn1.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn1.FieldName = "PrivilegeEnabled"
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "PrivilegeEnabled"
        GridViewCheckBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewCheckBoxColumn1.Width = 419
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        Me.dgrdAlertsOptions.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewCheckBoxColumn1})
        Me.dgrdAlertsOptions.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAlertsOptions.MasterTemplate.EnableGrouping = False
        Me.dgrdAlertsOptions.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAlertsOptions.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdAlertsOptions.Name = "dgrdAlertsOptions"
        Me.dgrdAlertsOptions.ThemeName = "ControlDefault"
        '
        'grpStatusBarSettings
        '
        Me.grpStatusBarSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpStatusBarSettings.Controls.Add(Me.chkShowAssetsValue)
        Me.grpStatusBarSettings.Controls.Add(Me.chkShowGMTOffset)
        Me.grpStatusBarSettings.Controls.Add(Me.chkShowTime)
        Me.grpStatusBarSettings.Controls.Add(Me.chkShowTotalValues)
        Me.grpStatusBarSettings.Controls.Add(Me.chkShowMarginLevel)
        resources.ApplyResources(Me.grpStatusBarSettings, "grpStatusBarSettings")
        Me.grpStatusBarSettings.Name = "grpStatusBarSettings"
        Me.grpStatusBarSettings.TabStop = False
        Me.grpStatusBarSettings.ThemeName = "ControlDefault"
        '
        'chkShowAssetsValue
        '
        resources.ApplyResources(Me.chkShowAssetsValue, "chkShowAssetsValue")
        Me.chkShowAssetsValue.Name = "chkShowAssetsValue"
        '
        'chkShowGMTOffset
        '
        resources.ApplyResources(Me.chkShowGMTOffset, "chkShowGMTOffset")
        Me.chkShowGMTOffset.Name = "chkShowGMTOffset"
        '
        'chkShowTime
        '
        resources.ApplyResources(Me.chkShowTime, "chkShowTime")
        Me.chkShowTime.Name = "chkShowTime"
        '
        'chkShowTotalValues
        '
        resources.ApplyResources(Me.chkShowTotalValues, "chkShowTotalValues")
        Me.chkShowTotalValues.Name = "chkShowTotalValues"
        '
        'chkShowMarginLevel
        '
        resources.ApplyResources(Me.chkShowMarginLevel, "chkShowMarginLevel")
        Me.chkShowMarginLevel.Name = "chkShowMarginLevel"
        '
        'RadTabbedFormControls
        '
        Me.RadTabbedFormControls.Controls.Add(Me.TabGeneral)
        Me.RadTabbedFormControls.Controls.Add(Me.TabSounds)
        Me.RadTabbedFormControls.ItemDragMode = Telerik.WinControls.UI.TabItemDragMode.None
        resources.ApplyResources(Me.RadTabbedFormControls, "RadTabbedFormControls")
        Me.RadTabbedFormControls.Name = "RadTabbedFormControls"
        Me.RadTabbedFormControls.SelectedTab = Me.TabGeneral
        Me.RadTabbedFormControls.ShowNewTabButton = False
        Me.RadTabbedFormControls.ShowTabCloseButton = False
        Me.RadTabbedFormControls.TabHeight = 28
        Me.RadTabbedFormControls.TabSpacing = -2
        Me.RadTabbedFormControls.ThemeName = "ControlDefault"
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.grpYesNoOptions)
        Me.TabGeneral.Controls.Add(Me.DropDownBtnAutoArrange)
        Me.TabGeneral.Controls.Add(Me.lblColoringType)
        Me.TabGeneral.Controls.Add(Me.chkReloginWhenSessionExpired)
        Me.TabGeneral.Controls.Add(Me.grpStatusBarSettings)
        Me.TabGeneral.Controls.Add(Me.lblMins)
        Me.TabGeneral.Controls.Add(Me.grpAlertsOptions)
        Me.TabGeneral.Controls.Add(Me.DropDownMinutes)
        Me.TabGeneral.Controls.Add(Me.DropDownColoringType)
        Me.TabGeneral.Controls.Add(Me.lblLockSystem)
        Me.TabGeneral.Controls.Add(Me.btnChangeFont)
        resources.ApplyResources(Me.TabGeneral, "TabGeneral")
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabSounds
        '
        Me.TabSounds.Controls.Add(Me.RadPanelSounds)
        resources.ApplyResources(Me.TabSounds, "TabSounds")
        Me.TabSounds.Name = "TabSounds"
        Me.TabSounds.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadPanelSounds
        '
        Me.RadPanelSounds.Controls.Add(Me.dgrdAlertsSounds)
        resources.ApplyResources(Me.RadPanelSounds, "RadPanelSounds")
        Me.RadPanelSounds.Name = "RadPanelSounds"
        '
        'dgrdAlertsSounds
        '
        Me.dgrdAlertsSounds.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAlertsSounds, "dgrdAlertsSounds")
        '
        'dgrdAlertsSounds.MasterTemplate
        '
        Me.dgrdAlertsSounds.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowColumnReorder = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowDragToGroup = False
        Me.dgrdAlertsSounds.MasterTemplate.AllowRowResize = False
        Me.dgrdAlertsSounds.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdAlertsSounds.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn3.FieldName = "SoundType"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "SoundType"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.VisibleInColumnChooser = False
        GridViewTextBoxColumn4.FieldName = "SoundDescription"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn4.Name = "SoundDescription"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.Width = 281
        GridViewTextBoxColumn4.WrapText = True
        GridViewBrowseColumn1.FieldName = "SoundPath"
        resources.ApplyResources(GridViewBrowseColumn1, "GridViewBrowseColumn1")
        GridViewBrowseColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewBrowseColumn1.Name = "SoundPath"
        GridViewBrowseColumn1.Width = 549
        Me.dgrdAlertsSounds.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewBrowseColumn1})
        Me.dgrdAlertsSounds.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAlertsSounds.MasterTemplate.EnableGrouping = False
        Me.dgrdAlertsSounds.MasterTemplate.EnableSorting = False
        Me.dgrdAlertsSounds.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAlertsSounds.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdAlertsSounds.Name = "dgrdAlertsSounds"
        Me.dgrdAlertsSounds.ThemeName = "ControlDefault"
        '
        'chkShowCancelAlert
        '
        resources.ApplyResources(Me.chkShowCancelAlert, "chkShowCancelAlert")
        Me.chkShowCancelAlert.Name = "chkShowCancelAlert"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.RadTabbedFormControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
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
        CType(Me.grpYesNoOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpYesNoOptions.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.chkEnableSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableGroupingInLists, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePnlPriceColoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLastNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTopMost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowUnusedScriptsInCurrenciesPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportVisualSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWindowsCaptionBars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPricesAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDDEEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDDEExample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoldOfficesDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReEnableCockpitRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableFSCharting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableLiveTrxColoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownBtnAutoArrange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReloginWhenSessionExpired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLockSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnChangeFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownColoringType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblColoringType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAlertsOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAlertsOptions.ResumeLayout(False)
        Me.grpAlertsOptions.PerformLayout()
        CType(Me.lblAlertSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dropDownHideAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHideAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAlertsOptions.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAlertsOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStatusBarSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStatusBarSettings.ResumeLayout(False)
        Me.grpStatusBarSettings.PerformLayout()
        CType(Me.chkShowAssetsValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGMTOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTotalValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowMarginLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabbedFormControls.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabSounds.ResumeLayout(False)
        CType(Me.RadPanelSounds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPanelSounds.ResumeLayout(False)
        CType(Me.dgrdAlertsSounds.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAlertsSounds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCancelAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents grpYesNoOptions As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkBoldOfficesDepartments As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkWindowsCaptionBars As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkPricesAlert As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkExportVisualSettings As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkTopMost As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkEnablePnlPriceColoring As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblDDEExample As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkShowUnusedScriptsInCurrenciesPolicies As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkEnableSearch As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkDDEEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkEnableGroupingInLists As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowLastNames As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DropDownBtnAutoArrange As Telerik.WinControls.UI.RadDropDownButton
    Friend WithEvents RadMenuItemEnableAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDisableAutoArrange As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents chkReloginWhenSessionExpired As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblMins As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownMinutes As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblLockSystem As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnChangeFont As Telerik.WinControls.UI.RadButton
    Friend WithEvents DropDownColoringType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblColoringType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents grpAlertsOptions As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAlertsOptions As Telerik.WinControls.UI.RadGridView
    Friend WithEvents grpStatusBarSettings As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkShowAssetsValue As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowGMTOffset As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowTime As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowTotalValues As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowMarginLevel As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblAlertSeconds As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dropDownHideAlert As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblHideAlert As Telerik.WinControls.UI.RadLabel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents chkReEnableCockpitRules As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkEnableFSCharting As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadTabbedFormControls As Telerik.WinControls.UI.RadTabbedFormControl
    Friend WithEvents TabGeneral As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TabSounds As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents RadPanelSounds As Telerik.WinControls.UI.RadPanel
    Friend WithEvents dgrdAlertsSounds As Telerik.WinControls.UI.RadGridView
    Friend WithEvents chkEnableLiveTrxColoring As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkShowCancelAlert As Telerik.WinControls.UI.RadCheckBox
End Class
