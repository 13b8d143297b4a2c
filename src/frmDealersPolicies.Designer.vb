Partial Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDealersPolicies))
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadTreeNode1 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Dim GridViewCheckBoxColumn2 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn3 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GroupDescriptor1 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim GroupDescriptor2 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor2 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn4 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor3 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition4 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadTabbedFormControls = New Telerik.WinControls.UI.RadTabbedFormControl()
        Me.TabDealerCurrenciesPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnEnabledDisableGroupng = New System.Windows.Forms.LinkLabel()
        Me.GrpMultiEdit = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdMultiEdit = New Telerik.WinControls.UI.RadGridView()
        Me.GroupDealerCurrenciesPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewDealerCurrencies = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtDealerCurrenciesFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupSelectedCurrenciesPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownParent = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkIsGroup = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtCurrenciesPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblParent = New Telerik.WinControls.UI.RadLabel()
        Me.lblCurrenciesPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.dgrdSelectedCurrenciesPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.lblCurrenciesNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnCurrenciesHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCurrenciesUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnCurrenciesDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCurrenciesAdd = New Telerik.WinControls.UI.RadButton()
        Me.btnCurrenciesCancel = New Telerik.WinControls.UI.RadButton()
        Me.TabDealerGenericPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.lblGenericNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnGenericHideNote = New System.Windows.Forms.LinkLabel()
        Me.GroupSelectedGenericPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownGMTOffset = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtSlideNews = New Telerik.WinControls.UI.RadTextBox()
        Me.txtGenericPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblGenericPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.lblGMTOffset = New Telerik.WinControls.UI.RadLabel()
        Me.lblSlideNews = New Telerik.WinControls.UI.RadLabel()
        Me.dgrdSelectedGenericPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.GroupDealerGenericPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdDealerGenericPolicies = New Telerik.WinControls.UI.RadGridView()
        Me.btnGenericUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericAdd = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericDelete = New Telerik.WinControls.UI.RadButton()
        Me.RadTabbedFormControlTab1 = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.MenuItemSelectAllGenericPolicies2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadContextMenuDealerGenPolicies2 = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabbedFormControls.SuspendLayout()
        Me.TabDealerCurrenciesPolicies.SuspendLayout()
        CType(Me.GrpMultiEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMultiEdit.SuspendLayout()
        CType(Me.dgrdMultiEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdMultiEdit.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupDealerCurrenciesPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupDealerCurrenciesPolicies.SuspendLayout()
        CType(Me.TreeViewDealerCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDealerCurrenciesFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupSelectedCurrenciesPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSelectedCurrenciesPolicies.SuspendLayout()
        CType(Me.DropDownParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSelectedCurrenciesPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSelectedCurrenciesPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrenciesNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblCurrenciesNote.SuspendLayout()
        CType(Me.btnCurrenciesUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDealerGenericPolicies.SuspendLayout()
        CType(Me.lblGenericNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblGenericNote.SuspendLayout()
        CType(Me.GroupSelectedGenericPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSelectedGenericPolicies.SuspendLayout()
        CType(Me.DropDownGMTOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenericPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenericPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGMTOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSelectedGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdSelectedGenericPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupDealerGenericPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupDealerGenericPolicies.SuspendLayout()
        CType(Me.dgrdDealerGenericPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDealerGenericPolicies.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadTabbedFormControls
        '
        Me.RadTabbedFormControls.Controls.Add(Me.TabDealerCurrenciesPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.TabDealerGenericPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.RadTabbedFormControlTab1)
        Me.RadTabbedFormControls.ItemDragMode = Telerik.WinControls.UI.TabItemDragMode.None
        resources.ApplyResources(Me.RadTabbedFormControls, "RadTabbedFormControls")
        Me.RadTabbedFormControls.Name = "RadTabbedFormControls"
        Me.RadTabbedFormControls.SelectedTab = Me.RadTabbedFormControlTab1
        Me.RadTabbedFormControls.ShowNewTabButton = False
        Me.RadTabbedFormControls.ShowTabCloseButton = False
        Me.RadTabbedFormControls.TabHeight = 28
        Me.RadTabbedFormControls.TabSpacing = -2
        Me.RadTabbedFormControls.ThemeName = "ControlDefault"
        '
        'TabDealerCurrenciesPolicies
        '
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.btnEnabledDisableGroupng)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.GrpMultiEdit)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.GroupDealerCurrenciesPolicies)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.GroupSelectedCurrenciesPolicies)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.lblCurrenciesNote)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.btnCurrenciesUpdate)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.btnCurrenciesDelete)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.btnCurrenciesAdd)
        Me.TabDealerCurrenciesPolicies.Controls.Add(Me.btnCurrenciesCancel)
        resources.ApplyResources(Me.TabDealerCurrenciesPolicies, "TabDealerCurrenciesPolicies")
        Me.TabDealerCurrenciesPolicies.Name = "TabDealerCurrenciesPolicies"
        Me.TabDealerCurrenciesPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEnabledDisableGroupng
        '
        resources.ApplyResources(Me.btnEnabledDisableGroupng, "btnEnabledDisableGroupng")
        Me.btnEnabledDisableGroupng.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnEnabledDisableGroupng.Name = "btnEnabledDisableGroupng"
        Me.btnEnabledDisableGroupng.TabStop = True
        '
        'GrpMultiEdit
        '
        Me.GrpMultiEdit.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpMultiEdit, "GrpMultiEdit")
        Me.GrpMultiEdit.Controls.Add(Me.dgrdMultiEdit)
        Me.GrpMultiEdit.Name = "GrpMultiEdit"
        Me.GrpMultiEdit.ThemeName = "ControlDefault"
        '
        'dgrdMultiEdit
        '
        Me.dgrdMultiEdit.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdMultiEdit, "dgrdMultiEdit")
        Me.dgrdMultiEdit.MasterTemplate.AllowAddNewRow = False
        Me.dgrdMultiEdit.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdMultiEdit.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdMultiEdit.MasterTemplate.AllowDeleteRow = False
        Me.dgrdMultiEdit.MasterTemplate.AllowRowResize = False
        Me.dgrdMultiEdit.MasterTemplate.AutoExpandGroups = True
        Me.dgrdMultiEdit.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        resources.ApplyResources(GridViewCheckBoxColumn1, "GridViewCheckBoxColumn1")
        GridViewCheckBoxColumn1.Name = "cVisible"
        GridViewCheckBoxColumn1.Width = 495
        GridViewCheckBoxColumn1.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        Me.dgrdMultiEdit.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn1})
        Me.dgrdMultiEdit.MasterTemplate.EnableGrouping = False
        Me.dgrdMultiEdit.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdMultiEdit.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdMultiEdit.Name = "dgrdMultiEdit"
        Me.dgrdMultiEdit.ThemeName = "ControlDefault"
        '
        'GroupDealerCurrenciesPolicies
        '
        Me.GroupDealerCurrenciesPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupDealerCurrenciesPolicies, "GroupDealerCurrenciesPolicies")
        Me.GroupDealerCurrenciesPolicies.Controls.Add(Me.TreeViewDealerCurrencies)
        Me.GroupDealerCurrenciesPolicies.Controls.Add(Me.txtDealerCurrenciesFilter)
        Me.GroupDealerCurrenciesPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupDealerCurrenciesPolicies.Name = "GroupDealerCurrenciesPolicies"
        Me.GroupDealerCurrenciesPolicies.ThemeName = "ControlDefault"
        '
        'TreeViewDealerCurrencies
        '
        Me.TreeViewDealerCurrencies.AllowDragDrop = True
        Me.TreeViewDealerCurrencies.AllowDrop = True
        Me.TreeViewDealerCurrencies.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewDealerCurrencies.CheckBoxes = True
        Me.TreeViewDealerCurrencies.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewDealerCurrencies, "TreeViewDealerCurrencies")
        Me.TreeViewDealerCurrencies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewDealerCurrencies.ImageList = Me.ImageList1
        Me.TreeViewDealerCurrencies.KeyboardSearchEnabled = True
        Me.TreeViewDealerCurrencies.Name = "TreeViewDealerCurrencies"
        RadTreeNode1.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode1.Expanded = True
        RadTreeNode1.Image = CType(resources.GetObject("RadTreeNode1.Image"), System.Drawing.Image)
        RadTreeNode1.ImageKey = "RootSymbols"
        RadTreeNode1.Name = "Root"
        RadTreeNode1.Text = "Root"
        Me.TreeViewDealerCurrencies.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode1})
        Me.TreeViewDealerCurrencies.ShowLines = True
        Me.TreeViewDealerCurrencies.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewDealerCurrencies.SpacingBetweenNodes = -1
        Me.TreeViewDealerCurrencies.ThemeName = "ControlDefault"
        Me.TreeViewDealerCurrencies.TriStateMode = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Group")
        Me.ImageList1.Images.SetKeyName(1, "Policy")
        '
        'txtDealerCurrenciesFilter
        '
        resources.ApplyResources(Me.txtDealerCurrenciesFilter, "txtDealerCurrenciesFilter")
        Me.txtDealerCurrenciesFilter.Name = "txtDealerCurrenciesFilter"
        Me.txtDealerCurrenciesFilter.ShowClearButton = True
        '
        'GroupSelectedCurrenciesPolicies
        '
        Me.GroupSelectedCurrenciesPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupSelectedCurrenciesPolicies, "GroupSelectedCurrenciesPolicies")
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.DropDownParent)
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.chkIsGroup)
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.txtCurrenciesPolicyName)
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.lblParent)
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.lblCurrenciesPolicyName)
        Me.GroupSelectedCurrenciesPolicies.Controls.Add(Me.dgrdSelectedCurrenciesPolicy)
        Me.GroupSelectedCurrenciesPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSelectedCurrenciesPolicies.Name = "GroupSelectedCurrenciesPolicies"
        Me.GroupSelectedCurrenciesPolicies.ThemeName = "ControlDefault"
        '
        'DropDownParent
        '
        Me.DropDownParent.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownParent, "DropDownParent")
        Me.DropDownParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownParent.DropDownAnimationEnabled = False
        Me.DropDownParent.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownParent.Name = "DropDownParent"
        Me.DropDownParent.ThemeName = "ControlDefault"
        '
        'chkIsGroup
        '
        resources.ApplyResources(Me.chkIsGroup, "chkIsGroup")
        Me.chkIsGroup.Name = "chkIsGroup"
        Me.chkIsGroup.ThemeName = "ControlDefault"
        '
        'txtCurrenciesPolicyName
        '
        resources.ApplyResources(Me.txtCurrenciesPolicyName, "txtCurrenciesPolicyName")
        Me.txtCurrenciesPolicyName.Name = "txtCurrenciesPolicyName"
        Me.txtCurrenciesPolicyName.ShowClearButton = True
        Me.txtCurrenciesPolicyName.ThemeName = "ControlDefault"
        '
        'lblParent
        '
        resources.ApplyResources(Me.lblParent, "lblParent")
        Me.lblParent.Name = "lblParent"
        Me.lblParent.ThemeName = "ControlDefault"
        '
        'lblCurrenciesPolicyName
        '
        resources.ApplyResources(Me.lblCurrenciesPolicyName, "lblCurrenciesPolicyName")
        Me.lblCurrenciesPolicyName.Name = "lblCurrenciesPolicyName"
        Me.lblCurrenciesPolicyName.ThemeName = "ControlDefault"
        '
        'dgrdSelectedCurrenciesPolicy
        '
        resources.ApplyResources(Me.dgrdSelectedCurrenciesPolicy, "dgrdSelectedCurrenciesPolicy")
        Me.dgrdSelectedCurrenciesPolicy.AutoSizeRows = True
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn2.AllowResize = False
        GridViewCheckBoxColumn2.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn2.FieldName = "isSelected"
        resources.ApplyResources(GridViewCheckBoxColumn2, "GridViewCheckBoxColumn2")
        GridViewCheckBoxColumn2.Name = "cSelected"
        GridViewCheckBoxColumn2.Width = 47
        GridViewCheckBoxColumn2.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn1.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn1.Name = "cSymbolName"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn1.Width = 226
        GridViewTextBoxColumn2.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.IsVisible = False
        GridViewTextBoxColumn2.Name = "cSymbolID"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 48
        GridViewTextBoxColumn3.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "cParentName"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.Width = 86
        GridViewCheckBoxColumn3.FieldName = "Visible"
        resources.ApplyResources(GridViewCheckBoxColumn3, "GridViewCheckBoxColumn3")
        GridViewCheckBoxColumn3.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn3.Name = "cVisible"
        GridViewCheckBoxColumn3.Width = 223
        GridViewCheckBoxColumn3.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn2, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewCheckBoxColumn3})
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.EnableGrouping = True
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.AllowSearchRow = True
        GroupDescriptor1.Format = "{1}"
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor1})
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "cSymbolName"
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdSelectedCurrenciesPolicy.Name = "dgrdSelectedCurrenciesPolicy"
        Me.dgrdSelectedCurrenciesPolicy.ShowGroupPanel = False
        GroupDescriptor2.Format = "{1}"
        SortDescriptor2.PropertyName = "cParentName"
        GroupDescriptor2.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor2})
        Me.dgrdSelectedCurrenciesPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor2})
        Me.dgrdSelectedCurrenciesPolicy.ThemeName = "ControlDefault"
        '
        'lblCurrenciesNote
        '
        resources.ApplyResources(Me.lblCurrenciesNote, "lblCurrenciesNote")
        Me.lblCurrenciesNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblCurrenciesNote.BorderVisible = True
        Me.lblCurrenciesNote.Controls.Add(Me.btnCurrenciesHideNote)
        Me.lblCurrenciesNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblCurrenciesNote.Image = My.Resources.Resources.Warning
        Me.lblCurrenciesNote.Name = "lblCurrenciesNote"
        Me.lblCurrenciesNote.ThemeName = "ControlDefault"
        '
        'btnCurrenciesHideNote
        '
        resources.ApplyResources(Me.btnCurrenciesHideNote, "btnCurrenciesHideNote")
        Me.btnCurrenciesHideNote.Name = "btnCurrenciesHideNote"
        Me.btnCurrenciesHideNote.TabStop = True
        '
        'btnCurrenciesUpdate
        '
        resources.ApplyResources(Me.btnCurrenciesUpdate, "btnCurrenciesUpdate")
        Me.btnCurrenciesUpdate.Name = "btnCurrenciesUpdate"
        Me.btnCurrenciesUpdate.ThemeName = "ControlDefault"
        '
        'btnCurrenciesDelete
        '
        resources.ApplyResources(Me.btnCurrenciesDelete, "btnCurrenciesDelete")
        Me.btnCurrenciesDelete.Name = "btnCurrenciesDelete"
        Me.btnCurrenciesDelete.ThemeName = "ControlDefault"
        '
        'btnCurrenciesAdd
        '
        resources.ApplyResources(Me.btnCurrenciesAdd, "btnCurrenciesAdd")
        Me.btnCurrenciesAdd.Name = "btnCurrenciesAdd"
        Me.btnCurrenciesAdd.ThemeName = "ControlDefault"
        '
        'btnCurrenciesCancel
        '
        resources.ApplyResources(Me.btnCurrenciesCancel, "btnCurrenciesCancel")
        Me.btnCurrenciesCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCurrenciesCancel.Name = "btnCurrenciesCancel"
        Me.btnCurrenciesCancel.ThemeName = "ControlDefault"
        '
        'TabDealerGenericPolicies
        '
        Me.TabDealerGenericPolicies.Controls.Add(Me.lblGenericNote)
        Me.TabDealerGenericPolicies.Controls.Add(Me.GroupSelectedGenericPolicies)
        Me.TabDealerGenericPolicies.Controls.Add(Me.GroupDealerGenericPolicies)
        Me.TabDealerGenericPolicies.Controls.Add(Me.btnGenericUpdate)
        Me.TabDealerGenericPolicies.Controls.Add(Me.btnGenericCancel)
        Me.TabDealerGenericPolicies.Controls.Add(Me.btnGenericAdd)
        Me.TabDealerGenericPolicies.Controls.Add(Me.btnGenericDelete)
        resources.ApplyResources(Me.TabDealerGenericPolicies, "TabDealerGenericPolicies")
        Me.TabDealerGenericPolicies.Name = "TabDealerGenericPolicies"
        Me.TabDealerGenericPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenericNote
        '
        resources.ApplyResources(Me.lblGenericNote, "lblGenericNote")
        Me.lblGenericNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblGenericNote.BorderVisible = True
        Me.lblGenericNote.Controls.Add(Me.btnGenericHideNote)
        Me.lblGenericNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblGenericNote.Image = My.Resources.Resources.Warning
        Me.lblGenericNote.Name = "lblGenericNote"
        Me.lblGenericNote.ThemeName = "ControlDefault"
        '
        'btnGenericHideNote
        '
        resources.ApplyResources(Me.btnGenericHideNote, "btnGenericHideNote")
        Me.btnGenericHideNote.Name = "btnGenericHideNote"
        Me.btnGenericHideNote.TabStop = True
        '
        'GroupSelectedGenericPolicies
        '
        Me.GroupSelectedGenericPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupSelectedGenericPolicies, "GroupSelectedGenericPolicies")
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.DropDownGMTOffset)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.txtSlideNews)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.txtGenericPolicyName)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.lblGenericPolicyName)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.lblGMTOffset)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.lblSlideNews)
        Me.GroupSelectedGenericPolicies.Controls.Add(Me.dgrdSelectedGenericPolicy)
        Me.GroupSelectedGenericPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupSelectedGenericPolicies.Name = "GroupSelectedGenericPolicies"
        Me.GroupSelectedGenericPolicies.ThemeName = "ControlDefault"
        '
        'DropDownGMTOffset
        '
        Me.DropDownGMTOffset.AllowShowFocusCues = True
        Me.DropDownGMTOffset.DropDownAnimationEnabled = False
        Me.DropDownGMTOffset.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownGMTOffset, "DropDownGMTOffset")
        Me.DropDownGMTOffset.Name = "DropDownGMTOffset"
        Me.DropDownGMTOffset.ThemeName = "ControlDefault"
        '
        'txtSlideNews
        '
        resources.ApplyResources(Me.txtSlideNews, "txtSlideNews")
        Me.txtSlideNews.Name = "txtSlideNews"
        Me.txtSlideNews.ShowClearButton = True
        Me.txtSlideNews.ThemeName = "ControlDefault"
        '
        'txtGenericPolicyName
        '
        resources.ApplyResources(Me.txtGenericPolicyName, "txtGenericPolicyName")
        Me.txtGenericPolicyName.Name = "txtGenericPolicyName"
        Me.txtGenericPolicyName.ShowClearButton = True
        Me.txtGenericPolicyName.ThemeName = "ControlDefault"
        '
        'lblGenericPolicyName
        '
        resources.ApplyResources(Me.lblGenericPolicyName, "lblGenericPolicyName")
        Me.lblGenericPolicyName.Name = "lblGenericPolicyName"
        Me.lblGenericPolicyName.ThemeName = "ControlDefault"
        '
        'lblGMTOffset
        '
        resources.ApplyResources(Me.lblGMTOffset, "lblGMTOffset")
        Me.lblGMTOffset.Name = "lblGMTOffset"
        Me.lblGMTOffset.ThemeName = "ControlDefault"
        '
        'lblSlideNews
        '
        resources.ApplyResources(Me.lblSlideNews, "lblSlideNews")
        Me.lblSlideNews.Name = "lblSlideNews"
        Me.lblSlideNews.ThemeName = "ControlDefault"
        '
        'dgrdSelectedGenericPolicy
        '
        resources.ApplyResources(Me.dgrdSelectedGenericPolicy, "dgrdSelectedGenericPolicy")
        Me.dgrdSelectedGenericPolicy.AutoSizeRows = True
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowDragToGroup = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdSelectedGenericPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdSelectedGenericPolicy.MasterTemplate.EnableGrouping = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdSelectedGenericPolicy.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdSelectedGenericPolicy.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.dgrdSelectedGenericPolicy.Name = "dgrdSelectedGenericPolicy"
        Me.dgrdSelectedGenericPolicy.ThemeName = "ControlDefault"
        '
        'GroupDealerGenericPolicies
        '
        Me.GroupDealerGenericPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupDealerGenericPolicies, "GroupDealerGenericPolicies")
        Me.GroupDealerGenericPolicies.Controls.Add(Me.dgrdDealerGenericPolicies)
        Me.GroupDealerGenericPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupDealerGenericPolicies.Name = "GroupDealerGenericPolicies"
        Me.GroupDealerGenericPolicies.ThemeName = "ControlDefault"
        '
        'dgrdDealerGenericPolicies
        '
        Me.dgrdDealerGenericPolicies.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdDealerGenericPolicies, "dgrdDealerGenericPolicies")
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowAddNewRow = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowDeleteRow = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowDragToGroup = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowRowResize = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn4.AllowResize = False
        GridViewCheckBoxColumn4.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn4, "GridViewCheckBoxColumn4")
        GridViewCheckBoxColumn4.Name = "Selected"
        GridViewCheckBoxColumn4.Width = 39
        GridViewCheckBoxColumn4.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn4.FieldName = "PolicyId"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.IsVisible = False
        GridViewTextBoxColumn4.Name = "PolicyId"
        GridViewTextBoxColumn4.Width = 46
        GridViewTextBoxColumn5.FieldName = "PolicyNameWithId"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn5.Name = "PolicyName"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn5.Width = 219
        Me.dgrdDealerGenericPolicies.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn4, GridViewTextBoxColumn4, GridViewTextBoxColumn5})
        Me.dgrdDealerGenericPolicies.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdDealerGenericPolicies.MasterTemplate.EnableGrouping = False
        Me.dgrdDealerGenericPolicies.MasterTemplate.AllowSearchRow = True
        Me.dgrdDealerGenericPolicies.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor3.PropertyName = "PolicyName"
        Me.dgrdDealerGenericPolicies.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor3})
        Me.dgrdDealerGenericPolicies.MasterTemplate.ViewDefinition = TableViewDefinition4
        Me.dgrdDealerGenericPolicies.Name = "dgrdDealerGenericPolicies"
        Me.dgrdDealerGenericPolicies.ThemeName = "ControlDefault"
        '
        'btnGenericUpdate
        '
        resources.ApplyResources(Me.btnGenericUpdate, "btnGenericUpdate")
        Me.btnGenericUpdate.Name = "btnGenericUpdate"
        Me.btnGenericUpdate.ThemeName = "ControlDefault"
        '
        'btnGenericCancel
        '
        resources.ApplyResources(Me.btnGenericCancel, "btnGenericCancel")
        Me.btnGenericCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGenericCancel.Name = "btnGenericCancel"
        Me.btnGenericCancel.ThemeName = "ControlDefault"
        '
        'btnGenericAdd
        '
        resources.ApplyResources(Me.btnGenericAdd, "btnGenericAdd")
        Me.btnGenericAdd.Name = "btnGenericAdd"
        Me.btnGenericAdd.ThemeName = "ControlDefault"
        '
        'btnGenericDelete
        '
        resources.ApplyResources(Me.btnGenericDelete, "btnGenericDelete")
        Me.btnGenericDelete.Name = "btnGenericDelete"
        Me.btnGenericDelete.ThemeName = "ControlDefault"
        '
        'RadTabbedFormControlTab1
        '
        resources.ApplyResources(Me.RadTabbedFormControlTab1, "RadTabbedFormControlTab1")
        Me.RadTabbedFormControlTab1.Name = "RadTabbedFormControlTab1"
        '
        'MenuItemSelectAllGenericPolicies2
        '
        Me.MenuItemSelectAllGenericPolicies2.Name = "MenuItemSelectAllGenericPolicies2"
        resources.ApplyResources(Me.MenuItemSelectAllGenericPolicies2, "MenuItemSelectAllGenericPolicies2")
        Me.MenuItemSelectAllGenericPolicies2.UseCompatibleTextRendering = False
        '
        'RadContextMenuDealerGenPolicies2
        '
        Me.RadContextMenuDealerGenPolicies2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemSelectAllGenericPolicies2})
        Me.RadContextMenuDealerGenPolicies2.ThemeName = "ControlDefault"
        '
        'frmDealersPolicies
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnGenericCancel
        Me.Controls.Add(Me.RadTabbedFormControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "frmDealersPolicies"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ThemeName = "ControlDefault"
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabbedFormControls.ResumeLayout(False)
        Me.TabDealerCurrenciesPolicies.ResumeLayout(False)
        Me.TabDealerCurrenciesPolicies.PerformLayout()
        CType(Me.GrpMultiEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMultiEdit.ResumeLayout(False)
        CType(Me.dgrdMultiEdit.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdMultiEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupDealerCurrenciesPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupDealerCurrenciesPolicies.ResumeLayout(False)
        Me.GroupDealerCurrenciesPolicies.PerformLayout()
        CType(Me.TreeViewDealerCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDealerCurrenciesFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupSelectedCurrenciesPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSelectedCurrenciesPolicies.ResumeLayout(False)
        Me.GroupSelectedCurrenciesPolicies.PerformLayout()
        CType(Me.DropDownParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSelectedCurrenciesPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSelectedCurrenciesPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrenciesNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblCurrenciesNote.ResumeLayout(False)
        Me.lblCurrenciesNote.PerformLayout()
        CType(Me.btnCurrenciesUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDealerGenericPolicies.ResumeLayout(False)
        CType(Me.lblGenericNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblGenericNote.ResumeLayout(False)
        Me.lblGenericNote.PerformLayout()
        CType(Me.GroupSelectedGenericPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSelectedGenericPolicies.ResumeLayout(False)
        Me.GroupSelectedGenericPolicies.PerformLayout()
        CType(Me.DropDownGMTOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenericPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenericPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGMTOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSelectedGenericPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdSelectedGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupDealerGenericPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupDealerGenericPolicies.ResumeLayout(False)
        CType(Me.dgrdDealerGenericPolicies.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDealerGenericPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
