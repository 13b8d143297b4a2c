Partial Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientsPolicies))
        Dim GridViewComboBoxColumn29 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn65 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn20 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn30 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn66 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn31 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn67 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn68 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn69 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn70 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn71 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn72 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn73 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn74 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn75 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn32 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn76 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn77 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn33 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn78 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn21 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn22 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn34 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewComboBoxColumn35 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn79 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn23 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn80 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn81 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn82 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn24 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn36 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn83 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn37 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn84 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn38 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn85 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn86 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn87 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn88 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn89 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn90 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn91 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn92 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn39 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn93 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn40 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn94 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn95 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn96 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn25 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn26 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn41 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewComboBoxColumn42 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn97 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadTreeNode5 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn27 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn98 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn99 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor2 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition4 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewComboBoxColumn43 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn100 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn101 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn44 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn102 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn103 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn45 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn104 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn105 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition5 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn28 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn106 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn107 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn108 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn46 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn109 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn110 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn47 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn111 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn112 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn48 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn113 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn114 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor3 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition6 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadTreeNode1 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Dim GridViewCheckBoxColumn29 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn30 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn31 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn49 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewComboBoxColumn50 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn115 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn116 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition7 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn32 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn117 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn118 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn119 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn33 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn34 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn35 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn51 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewComboBoxColumn52 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn120 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn121 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor4 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition8 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadTreeNode2 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Dim GridViewCheckBoxColumn36 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn53 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn122 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn54 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn123 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition9 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewCheckBoxColumn37 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn124 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn125 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn126 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn38 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewComboBoxColumn55 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn127 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewComboBoxColumn56 As Telerik.WinControls.UI.GridViewComboBoxColumn = New Telerik.WinControls.UI.GridViewComboBoxColumn()
        Dim GridViewTextBoxColumn128 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor5 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition10 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GroupDescriptor1 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor6 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim GroupDescriptor2 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor7 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim GroupDescriptor3 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor8 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim GroupDescriptor4 As Telerik.WinControls.Data.GroupDescriptor = New Telerik.WinControls.Data.GroupDescriptor()
        Dim SortDescriptor9 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim RadTreeNode3 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Me.RadTabbedFormControls = New Telerik.WinControls.UI.RadTabbedFormControl()
        Me.TabClientCurrenciesPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.GrpMultieditDgrd = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdMultiedit = New Telerik.WinControls.UI.RadGridView()
        Me.btnEnabledDisableGroupng = New System.Windows.Forms.LinkLabel()
        Me.btnCurrenciesDelete = New Telerik.WinControls.UI.RadButton()
        Me.lblCurrenciesNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnCurrenciesHideNote = New System.Windows.Forms.LinkLabel()
        Me.btnCurrenciesUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnCurrenciesCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnCurrenciesAdd = New Telerik.WinControls.UI.RadButton()
        Me.GrpPolicyName = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkIsGroup = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownParent = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblParent = New Telerik.WinControls.UI.RadLabel()
        Me.txtCurrenciesPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblCurrenciesPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.GroupCurrenciesSelectedPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdCurrenciesSelectedPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.DropDownParams = New Telerik.WinControls.UI.RadDropDownList()
        Me.GroupClientCurrenciesPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewClientCurrencies = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtClientCurrenciesFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.TabClientGenericPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.lblGenericNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnGenericHideNote = New System.Windows.Forms.LinkLabel()
        Me.GroupGenericSelectedPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.PageViewGenericPolicy = New Telerik.WinControls.UI.RadPageView()
        Me.PageGeneralInfo = New Telerik.WinControls.UI.RadPageViewPage()
        Me.txtGenericPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblSlideNews = New Telerik.WinControls.UI.RadLabel()
        Me.lblGenericPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.txtSlideNews = New Telerik.WinControls.UI.RadTextBox()
        Me.lblGMTOffset = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownGMTOffset = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtStatementHeader = New Telerik.WinControls.UI.RadTextBox()
        Me.lblStatementHeader = New Telerik.WinControls.UI.RadLabel()
        Me.lblStatementFooter = New Telerik.WinControls.UI.RadLabel()
        Me.txtStatementFooter = New Telerik.WinControls.UI.RadTextBox()
        Me.PageTradingProperties = New Telerik.WinControls.UI.RadPageViewPage()
        Me.lblCloseCommissionSameDay = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMarginCallType = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownCloseCommissionSameDay = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownLiquidationType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblCloseCommissionHedge = New Telerik.WinControls.UI.RadLabel()
        Me.lblMarginCallType = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCloseCommissionHedge = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblLiquidationType = New Telerik.WinControls.UI.RadLabel()
        Me.txtMarginCallValue = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMarginCallValue = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownHedgeCalcType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblLiqPoint = New Telerik.WinControls.UI.RadLabel()
        Me.lblHedgeCalcType = New Telerik.WinControls.UI.RadLabel()
        Me.txtLiquidationPoint = New Telerik.WinControls.UI.RadTextBox()
        Me.lblOpenCommissionHedge = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownOpenCommissionHedge = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownOpenCommissionSameDay = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblOpenCommissionSameDay = New Telerik.WinControls.UI.RadLabel()
        Me.PageYesNo = New Telerik.WinControls.UI.RadPageViewPage()
        Me.dgrdGenericSelectedPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.btnGenericUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericAdd = New Telerik.WinControls.UI.RadButton()
        Me.btnGenericDelete = New Telerik.WinControls.UI.RadButton()
        Me.GroupClientGenericPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdGenericPolicies = New Telerik.WinControls.UI.RadGridView()
        Me.TabRoboPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnRoboDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnRoboUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnRoboClose = New Telerik.WinControls.UI.RadButton()
        Me.btnRoboAdd = New Telerik.WinControls.UI.RadButton()
        Me.lblRoboNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnRoboHideNote = New System.Windows.Forms.LinkLabel()
        Me.GrpRoboMultieditDgrd = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdRoboMultiedit = New Telerik.WinControls.UI.RadGridView()
        Me.btnRoboEnabledDisableGroupng = New System.Windows.Forms.LinkLabel()
        Me.GroupRoboSelectedPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdRoboSelectedPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.DropDownRoboParams = New Telerik.WinControls.UI.RadDropDownList()
        Me.GrpRoboPolicyName = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownRoboParent = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkRoboIsGroup = New Telerik.WinControls.UI.RadCheckBox()
        Me.RadCheckBox1 = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblRoboParent = New Telerik.WinControls.UI.RadLabel()
        Me.txtRoboPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblRoboPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.GroupRoboPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewRobo = New Telerik.WinControls.UI.RadTreeView()
        Me.txtRoboFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.TabAccountCopierPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnAccountCopierDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnAccountCopierUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnAccountCopierClose = New Telerik.WinControls.UI.RadButton()
        Me.btnAccountCopierAdd = New Telerik.WinControls.UI.RadButton()
        Me.lblAccountCopierNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnAccountCopierHideNote = New System.Windows.Forms.LinkLabel()
        Me.GrpAccountCopierMultieditDgrd = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAccountCopierMultiedit = New Telerik.WinControls.UI.RadGridView()
        Me.btnAccountCopierEnabledDisableGroupng = New System.Windows.Forms.LinkLabel()
        Me.GroupAccountCopierSelectedPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAccountCopierSelectedPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.GrpAccountCopierPolicyName = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownCopierParent = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkCopierIsGroup = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblCopierParent = New Telerik.WinControls.UI.RadLabel()
        Me.txtAccountCopierPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAccountCopierPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.GroupAccountCopierPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewCopier = New Telerik.WinControls.UI.RadTreeView()
        Me.txtCopierFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.TabAgentCommissionPolicies = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.btnAgentCommissionDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnAgentCommissionUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnAgentCommissionClose = New Telerik.WinControls.UI.RadButton()
        Me.btnAgentCommissionAdd = New Telerik.WinControls.UI.RadButton()
        Me.lblAgentCommissionNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnAgentCommissionHideNote = New System.Windows.Forms.LinkLabel()
        Me.GrpAgentCommissionMultieditDgrd = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAgentCommissionMultiedit = New Telerik.WinControls.UI.RadGridView()
        Me.btnAgentCommissionEnabledDisableGroupng = New System.Windows.Forms.LinkLabel()
        Me.GroupAgentCommissionSelectedPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgrdAgentCommissionSelectedPolicy = New Telerik.WinControls.UI.RadGridView()
        Me.GrpAgentCommissionPolicyName = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownAgentParent = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkAgentIsGroup = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblAgentParent = New Telerik.WinControls.UI.RadLabel()
        Me.txtAgentCommissionPolicyName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAgentCommissionPolicyName = New Telerik.WinControls.UI.RadLabel()
        Me.GroupAgentCommissionPolicies = New Telerik.WinControls.UI.RadGroupBox()
        Me.TreeViewAgent = New Telerik.WinControls.UI.RadTreeView()
        Me.txtAgentFilter = New Telerik.WinControls.UI.RadTextBox()
        Me.RadTabbedFormControlTab1 = New Telerik.WinControls.UI.RadTabbedFormControlTab()
        Me.RadContextMenuClientGenPolicies2 = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.MenuItemSelectAllClientGenericPolicies2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.txtMaxQuantity = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMaxQuantity = New Telerik.WinControls.UI.RadLabel()
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabbedFormControls.SuspendLayout()
        Me.TabClientCurrenciesPolicies.SuspendLayout()
        CType(Me.GrpMultieditDgrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMultieditDgrd.SuspendLayout()
        CType(Me.dgrdMultiedit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrenciesNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblCurrenciesNote.SuspendLayout()
        CType(Me.btnCurrenciesUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCurrenciesAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPolicyName.SuspendLayout()
        CType(Me.chkIsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupCurrenciesSelectedPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupCurrenciesSelectedPolicies.SuspendLayout()
        CType(Me.dgrdCurrenciesSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdCurrenciesSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownParams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupClientCurrenciesPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupClientCurrenciesPolicies.SuspendLayout()
        CType(Me.TreeViewClientCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientCurrenciesFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabClientGenericPolicies.SuspendLayout()
        CType(Me.lblGenericNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblGenericNote.SuspendLayout()
        CType(Me.GroupGenericSelectedPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupGenericSelectedPolicies.SuspendLayout()
        CType(Me.PageViewGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageViewGenericPolicy.SuspendLayout()
        Me.PageGeneralInfo.SuspendLayout()
        CType(Me.txtGenericPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenericPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSlideNews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGMTOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownGMTOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStatementHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStatementFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageTradingProperties.SuspendLayout()
        CType(Me.lblCloseCommissionSameDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMarginCallType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCloseCommissionSameDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownLiquidationType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCloseCommissionHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarginCallType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCloseCommissionHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLiquidationType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarginCallValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarginCallValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownHedgeCalcType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLiqPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHedgeCalcType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLiquidationPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenCommissionHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownOpenCommissionHedge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownOpenCommissionSameDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOpenCommissionSameDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageYesNo.SuspendLayout()
        CType(Me.dgrdGenericSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdGenericSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenericDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupClientGenericPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupClientGenericPolicies.SuspendLayout()
        CType(Me.dgrdGenericPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdGenericPolicies.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRoboPolicies.SuspendLayout()
        CType(Me.btnRoboDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRoboUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRoboClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRoboAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoboNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblRoboNote.SuspendLayout()
        CType(Me.GrpRoboMultieditDgrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRoboMultieditDgrd.SuspendLayout()
        CType(Me.dgrdRoboMultiedit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdRoboMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupRoboSelectedPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupRoboSelectedPolicies.SuspendLayout()
        CType(Me.dgrdRoboSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdRoboSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownRoboParams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpRoboPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRoboPolicyName.SuspendLayout()
        CType(Me.DropDownRoboParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoboIsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadCheckBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoboParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRoboPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoboPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupRoboPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupRoboPolicies.SuspendLayout()
        CType(Me.TreeViewRobo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRoboFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAccountCopierPolicies.SuspendLayout()
        CType(Me.btnAccountCopierDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAccountCopierUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAccountCopierClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAccountCopierAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccountCopierNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblAccountCopierNote.SuspendLayout()
        CType(Me.GrpAccountCopierMultieditDgrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAccountCopierMultieditDgrd.SuspendLayout()
        CType(Me.dgrdAccountCopierMultiedit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAccountCopierMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupAccountCopierSelectedPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAccountCopierSelectedPolicies.SuspendLayout()
        CType(Me.dgrdAccountCopierSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAccountCopierSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAccountCopierPolicyName.SuspendLayout()
        CType(Me.DropDownCopierParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopierIsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCopierParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupAccountCopierPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAccountCopierPolicies.SuspendLayout()
        CType(Me.TreeViewCopier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopierFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAgentCommissionPolicies.SuspendLayout()
        CType(Me.btnAgentCommissionDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAgentCommissionUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAgentCommissionClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAgentCommissionAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAgentCommissionNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblAgentCommissionNote.SuspendLayout()
        CType(Me.GrpAgentCommissionMultieditDgrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAgentCommissionMultieditDgrd.SuspendLayout()
        CType(Me.dgrdAgentCommissionMultiedit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAgentCommissionMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupAgentCommissionSelectedPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAgentCommissionSelectedPolicies.SuspendLayout()
        CType(Me.dgrdAgentCommissionSelectedPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAgentCommissionPolicyName.SuspendLayout()
        CType(Me.DropDownAgentParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAgentIsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAgentParent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupAgentCommissionPolicies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAgentCommissionPolicies.SuspendLayout()
        CType(Me.TreeViewAgent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAgentFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMaxQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadTabbedFormControls
        '
        Me.RadTabbedFormControls.Controls.Add(Me.TabClientCurrenciesPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.TabClientGenericPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.TabRoboPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.TabAccountCopierPolicies)
        Me.RadTabbedFormControls.Controls.Add(Me.TabAgentCommissionPolicies)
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
        'TabClientCurrenciesPolicies
        '
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.GrpMultieditDgrd)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.btnEnabledDisableGroupng)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.btnCurrenciesDelete)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.lblCurrenciesNote)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.btnCurrenciesUpdate)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.btnCurrenciesCancel)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.btnCurrenciesAdd)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.GrpPolicyName)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.GroupCurrenciesSelectedPolicies)
        Me.TabClientCurrenciesPolicies.Controls.Add(Me.GroupClientCurrenciesPolicies)
        resources.ApplyResources(Me.TabClientCurrenciesPolicies, "TabClientCurrenciesPolicies")
        Me.TabClientCurrenciesPolicies.Name = "TabClientCurrenciesPolicies"
        Me.TabClientCurrenciesPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrpMultieditDgrd
        '
        Me.GrpMultieditDgrd.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpMultieditDgrd, "GrpMultieditDgrd")
        Me.GrpMultieditDgrd.Controls.Add(Me.dgrdMultiedit)
        Me.GrpMultieditDgrd.Name = "GrpMultieditDgrd"
        Me.GrpMultieditDgrd.ThemeName = "ControlDefault"
        '
        'dgrdMultiedit
        '
        Me.dgrdMultiedit.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdMultiedit, "dgrdMultiedit")
        '
        'dgrdMultiedit.MasterTemplate
        '
        Me.dgrdMultiedit.MasterTemplate.AllowAddNewRow = False
        Me.dgrdMultiedit.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdMultiedit.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdMultiedit.MasterTemplate.AllowDeleteRow = False
        Me.dgrdMultiedit.MasterTemplate.AllowRowResize = False
        Me.dgrdMultiedit.MasterTemplate.AutoExpandGroups = True
        Me.dgrdMultiedit.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewComboBoxColumn29.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn29, "GridViewComboBoxColumn29")
        GridViewComboBoxColumn29.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn29.IsVisible = False
        GridViewComboBoxColumn29.Name = "cOpenCommissionType"
        GridViewComboBoxColumn29.VisibleInColumnChooser = False
        GridViewComboBoxColumn29.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn65, "GridViewTextBoxColumn65")
        GridViewTextBoxColumn65.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn65.IsVisible = False
        GridViewTextBoxColumn65.Name = "cOpenCommissionValue"
        GridViewTextBoxColumn65.VisibleInColumnChooser = False
        GridViewTextBoxColumn65.Width = 120
        resources.ApplyResources(GridViewCheckBoxColumn20, "GridViewCheckBoxColumn20")
        GridViewCheckBoxColumn20.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn20.IsVisible = False
        GridViewCheckBoxColumn20.Name = "cVisible"
        GridViewCheckBoxColumn20.VisibleInColumnChooser = False
        GridViewCheckBoxColumn20.Width = 62
        GridViewCheckBoxColumn20.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn30.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn30, "GridViewComboBoxColumn30")
        GridViewComboBoxColumn30.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn30.IsVisible = False
        GridViewComboBoxColumn30.Name = "cCloseCommissionType"
        GridViewComboBoxColumn30.VisibleInColumnChooser = False
        GridViewComboBoxColumn30.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn66, "GridViewTextBoxColumn66")
        GridViewTextBoxColumn66.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn66.IsVisible = False
        GridViewTextBoxColumn66.Name = "cClosedCommissionValue"
        GridViewTextBoxColumn66.VisibleInColumnChooser = False
        GridViewTextBoxColumn66.Width = 120
        GridViewComboBoxColumn31.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn31, "GridViewComboBoxColumn31")
        GridViewComboBoxColumn31.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn31.IsVisible = False
        GridViewComboBoxColumn31.Name = "cIntraDayCommissionType"
        GridViewComboBoxColumn31.VisibleInColumnChooser = False
        GridViewComboBoxColumn31.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn67, "GridViewTextBoxColumn67")
        GridViewTextBoxColumn67.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn67.IsVisible = False
        GridViewTextBoxColumn67.Name = "cIntraDayCommissionValue"
        GridViewTextBoxColumn67.VisibleInColumnChooser = False
        GridViewTextBoxColumn67.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn68, "GridViewTextBoxColumn68")
        GridViewTextBoxColumn68.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn68.IsVisible = False
        GridViewTextBoxColumn68.Name = "cAutoOrders"
        GridViewTextBoxColumn68.VisibleInColumnChooser = False
        GridViewTextBoxColumn68.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn69, "GridViewTextBoxColumn69")
        GridViewTextBoxColumn69.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn69.IsVisible = False
        GridViewTextBoxColumn69.Name = "cLimitOffset"
        GridViewTextBoxColumn69.VisibleInColumnChooser = False
        GridViewTextBoxColumn69.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn70, "GridViewTextBoxColumn70")
        GridViewTextBoxColumn70.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn70.IsVisible = False
        GridViewTextBoxColumn70.Name = "cAutoMarket"
        GridViewTextBoxColumn70.VisibleInColumnChooser = False
        GridViewTextBoxColumn70.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn71, "GridViewTextBoxColumn71")
        GridViewTextBoxColumn71.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn71.IsVisible = False
        GridViewTextBoxColumn71.Name = "cMinimumAmountPerDeal"
        GridViewTextBoxColumn71.VisibleInColumnChooser = False
        GridViewTextBoxColumn71.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn72, "GridViewTextBoxColumn72")
        GridViewTextBoxColumn72.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn72.IsVisible = False
        GridViewTextBoxColumn72.Name = "cMaximumAmountPerDeal"
        GridViewTextBoxColumn72.VisibleInColumnChooser = False
        GridViewTextBoxColumn72.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn73, "GridViewTextBoxColumn73")
        GridViewTextBoxColumn73.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn73.IsVisible = False
        GridViewTextBoxColumn73.Name = "cMaximumQuantity"
        GridViewTextBoxColumn73.VisibleInColumnChooser = False
        GridViewTextBoxColumn73.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn74, "GridViewTextBoxColumn74")
        GridViewTextBoxColumn74.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn74.IsVisible = False
        GridViewTextBoxColumn74.Name = "cMaximumValue"
        GridViewTextBoxColumn74.VisibleInColumnChooser = False
        GridViewTextBoxColumn74.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn75, "GridViewTextBoxColumn75")
        GridViewTextBoxColumn75.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn75.IsVisible = False
        GridViewTextBoxColumn75.Name = "cRequiredMargin"
        GridViewTextBoxColumn75.VisibleInColumnChooser = False
        GridViewTextBoxColumn75.Width = 120
        GridViewComboBoxColumn32.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn32, "GridViewComboBoxColumn32")
        GridViewComboBoxColumn32.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn32.IsVisible = False
        GridViewComboBoxColumn32.Name = "cRequiredMarginType"
        GridViewComboBoxColumn32.VisibleInColumnChooser = False
        GridViewComboBoxColumn32.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn76, "GridViewTextBoxColumn76")
        GridViewTextBoxColumn76.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn76.IsVisible = False
        GridViewTextBoxColumn76.Name = "cSpread"
        GridViewTextBoxColumn76.VisibleInColumnChooser = False
        GridViewTextBoxColumn76.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn77, "GridViewTextBoxColumn77")
        GridViewTextBoxColumn77.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn77.IsVisible = False
        GridViewTextBoxColumn77.Name = "cSpreadBalance"
        GridViewTextBoxColumn77.VisibleInColumnChooser = False
        GridViewTextBoxColumn77.Width = 120
        GridViewComboBoxColumn33.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn33, "GridViewComboBoxColumn33")
        GridViewComboBoxColumn33.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn33.IsVisible = False
        GridViewComboBoxColumn33.Name = "cSpreadType"
        GridViewComboBoxColumn33.VisibleInColumnChooser = False
        GridViewComboBoxColumn33.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn78, "GridViewTextBoxColumn78")
        GridViewTextBoxColumn78.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn78.IsVisible = False
        GridViewTextBoxColumn78.Name = "cStopOffset"
        GridViewTextBoxColumn78.VisibleInColumnChooser = False
        GridViewTextBoxColumn78.Width = 120
        resources.ApplyResources(GridViewCheckBoxColumn21, "GridViewCheckBoxColumn21")
        GridViewCheckBoxColumn21.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn21.IsVisible = False
        GridViewCheckBoxColumn21.Name = "cCanBuy"
        GridViewCheckBoxColumn21.VisibleInColumnChooser = False
        GridViewCheckBoxColumn21.Width = 495
        GridViewCheckBoxColumn21.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        resources.ApplyResources(GridViewCheckBoxColumn22, "GridViewCheckBoxColumn22")
        GridViewCheckBoxColumn22.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn22.IsVisible = False
        GridViewCheckBoxColumn22.Name = "cCanSell"
        GridViewCheckBoxColumn22.VisibleInColumnChooser = False
        GridViewCheckBoxColumn22.Width = 540
        GridViewCheckBoxColumn22.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn34.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn34, "GridViewComboBoxColumn34")
        GridViewComboBoxColumn34.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn34.IsVisible = False
        GridViewComboBoxColumn34.Name = "cLimitOffsetType"
        GridViewComboBoxColumn34.VisibleInColumnChooser = False
        GridViewComboBoxColumn34.Width = 120
        GridViewComboBoxColumn35.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn35, "GridViewComboBoxColumn35")
        GridViewComboBoxColumn35.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn35.IsVisible = False
        GridViewComboBoxColumn35.Name = "cStopOffsetType"
        GridViewComboBoxColumn35.VisibleInColumnChooser = False
        GridViewComboBoxColumn35.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn79, "GridViewTextBoxColumn79")
        GridViewTextBoxColumn79.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn79.IsVisible = False
        GridViewTextBoxColumn79.Name = "cPercentage"
        GridViewTextBoxColumn79.VisibleInColumnChooser = False
        GridViewTextBoxColumn79.Width = 120
        Me.dgrdMultiedit.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewComboBoxColumn29, GridViewTextBoxColumn65, GridViewCheckBoxColumn20, GridViewComboBoxColumn30, GridViewTextBoxColumn66, GridViewComboBoxColumn31, GridViewTextBoxColumn67, GridViewTextBoxColumn68, GridViewTextBoxColumn69, GridViewTextBoxColumn70, GridViewTextBoxColumn71, GridViewTextBoxColumn72, GridViewTextBoxColumn73, GridViewTextBoxColumn74, GridViewTextBoxColumn75, GridViewComboBoxColumn32, GridViewTextBoxColumn76, GridViewTextBoxColumn77, GridViewComboBoxColumn33, GridViewTextBoxColumn78, GridViewCheckBoxColumn21, GridViewCheckBoxColumn22, GridViewComboBoxColumn34, GridViewComboBoxColumn35, GridViewTextBoxColumn79})
        Me.dgrdMultiedit.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdMultiedit.MasterTemplate.EnableGrouping = False
        Me.dgrdMultiedit.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdMultiedit.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdMultiedit.Name = "dgrdMultiedit"
        Me.dgrdMultiedit.ThemeName = "ControlDefault"
        '
        'btnEnabledDisableGroupng
        '
        resources.ApplyResources(Me.btnEnabledDisableGroupng, "btnEnabledDisableGroupng")
        Me.btnEnabledDisableGroupng.BackColor = System.Drawing.Color.Transparent
        Me.btnEnabledDisableGroupng.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnEnabledDisableGroupng.Name = "btnEnabledDisableGroupng"
        Me.btnEnabledDisableGroupng.TabStop = True
        '
        'btnCurrenciesDelete
        '
        resources.ApplyResources(Me.btnCurrenciesDelete, "btnCurrenciesDelete")
        Me.btnCurrenciesDelete.Name = "btnCurrenciesDelete"
        Me.btnCurrenciesDelete.ThemeName = "ControlDefault"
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
        'btnCurrenciesCancel
        '
        resources.ApplyResources(Me.btnCurrenciesCancel, "btnCurrenciesCancel")
        Me.btnCurrenciesCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCurrenciesCancel.Name = "btnCurrenciesCancel"
        Me.btnCurrenciesCancel.ThemeName = "ControlDefault"
        '
        'btnCurrenciesAdd
        '
        resources.ApplyResources(Me.btnCurrenciesAdd, "btnCurrenciesAdd")
        Me.btnCurrenciesAdd.Name = "btnCurrenciesAdd"
        Me.btnCurrenciesAdd.ThemeName = "ControlDefault"
        '
        'GrpPolicyName
        '
        Me.GrpPolicyName.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpPolicyName, "GrpPolicyName")
        Me.GrpPolicyName.Controls.Add(Me.chkIsGroup)
        Me.GrpPolicyName.Controls.Add(Me.DropDownParent)
        Me.GrpPolicyName.Controls.Add(Me.lblParent)
        Me.GrpPolicyName.Controls.Add(Me.txtCurrenciesPolicyName)
        Me.GrpPolicyName.Controls.Add(Me.lblCurrenciesPolicyName)
        Me.GrpPolicyName.Name = "GrpPolicyName"
        Me.GrpPolicyName.ThemeName = "ControlDefault"
        '
        'chkIsGroup
        '
        resources.ApplyResources(Me.chkIsGroup, "chkIsGroup")
        Me.chkIsGroup.Name = "chkIsGroup"
        Me.chkIsGroup.ThemeName = "ControlDefault"
        '
        'DropDownParent
        '
        Me.DropDownParent.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownParent, "DropDownParent")
        Me.DropDownParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownParent.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownParent.Name = "DropDownParent"
        Me.DropDownParent.ThemeName = "ControlDefault"
        '
        'lblParent
        '
        resources.ApplyResources(Me.lblParent, "lblParent")
        Me.lblParent.Name = "lblParent"
        Me.lblParent.ThemeName = "ControlDefault"
        '
        'txtCurrenciesPolicyName
        '
        resources.ApplyResources(Me.txtCurrenciesPolicyName, "txtCurrenciesPolicyName")
        Me.txtCurrenciesPolicyName.Name = "txtCurrenciesPolicyName"
        Me.txtCurrenciesPolicyName.ShowClearButton = True
        Me.txtCurrenciesPolicyName.ThemeName = "ControlDefault"
        '
        'lblCurrenciesPolicyName
        '
        resources.ApplyResources(Me.lblCurrenciesPolicyName, "lblCurrenciesPolicyName")
        Me.lblCurrenciesPolicyName.Name = "lblCurrenciesPolicyName"
        Me.lblCurrenciesPolicyName.ThemeName = "ControlDefault"
        '
        'GroupCurrenciesSelectedPolicies
        '
        Me.GroupCurrenciesSelectedPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupCurrenciesSelectedPolicies, "GroupCurrenciesSelectedPolicies")
        Me.GroupCurrenciesSelectedPolicies.Controls.Add(Me.dgrdCurrenciesSelectedPolicy)
        Me.GroupCurrenciesSelectedPolicies.Controls.Add(Me.DropDownParams)
        Me.GroupCurrenciesSelectedPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupCurrenciesSelectedPolicies.Name = "GroupCurrenciesSelectedPolicies"
        Me.GroupCurrenciesSelectedPolicies.ThemeName = "ControlDefault"
        '
        'dgrdCurrenciesSelectedPolicy
        '
        Me.dgrdCurrenciesSelectedPolicy.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdCurrenciesSelectedPolicy, "dgrdCurrenciesSelectedPolicy")
        '
        'dgrdCurrenciesSelectedPolicy.MasterTemplate
        '
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn23.AllowResize = False
        GridViewCheckBoxColumn23.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn23.FieldName = "isSelected"
        resources.ApplyResources(GridViewCheckBoxColumn23, "GridViewCheckBoxColumn23")
        GridViewCheckBoxColumn23.Name = "cSelected"
        GridViewCheckBoxColumn23.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn80.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn80, "GridViewTextBoxColumn80")
        GridViewTextBoxColumn80.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn80.Name = "cSymbolName"
        GridViewTextBoxColumn80.ReadOnly = True
        GridViewTextBoxColumn80.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn80.Width = 490
        GridViewTextBoxColumn81.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn81, "GridViewTextBoxColumn81")
        GridViewTextBoxColumn81.IsVisible = False
        GridViewTextBoxColumn81.Name = "cSymbolID"
        GridViewTextBoxColumn81.ReadOnly = True
        GridViewTextBoxColumn81.Width = 48
        GridViewTextBoxColumn82.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn82, "GridViewTextBoxColumn82")
        GridViewTextBoxColumn82.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn82.IsVisible = False
        GridViewTextBoxColumn82.Name = "cParentName"
        GridViewTextBoxColumn82.ReadOnly = True
        GridViewTextBoxColumn82.Width = 32
        GridViewCheckBoxColumn24.FieldName = "Visible"
        resources.ApplyResources(GridViewCheckBoxColumn24, "GridViewCheckBoxColumn24")
        GridViewCheckBoxColumn24.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn24.IsVisible = False
        GridViewCheckBoxColumn24.Name = "cVisible"
        GridViewCheckBoxColumn24.VisibleInColumnChooser = False
        GridViewCheckBoxColumn24.Width = 62
        GridViewCheckBoxColumn24.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn36.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn36.FieldName = "OpenCommissionType"
        resources.ApplyResources(GridViewComboBoxColumn36, "GridViewComboBoxColumn36")
        GridViewComboBoxColumn36.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn36.IsVisible = False
        GridViewComboBoxColumn36.Name = "cOpenCommissionType"
        GridViewComboBoxColumn36.VisibleInColumnChooser = False
        GridViewComboBoxColumn36.Width = 120
        GridViewTextBoxColumn83.FieldName = "OpenCommissionValue"
        resources.ApplyResources(GridViewTextBoxColumn83, "GridViewTextBoxColumn83")
        GridViewTextBoxColumn83.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn83.IsVisible = False
        GridViewTextBoxColumn83.Name = "cOpenCommissionValue"
        GridViewTextBoxColumn83.VisibleInColumnChooser = False
        GridViewTextBoxColumn83.Width = 120
        GridViewComboBoxColumn37.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn37.FieldName = "CloseCommissionType"
        resources.ApplyResources(GridViewComboBoxColumn37, "GridViewComboBoxColumn37")
        GridViewComboBoxColumn37.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn37.IsVisible = False
        GridViewComboBoxColumn37.Name = "cCloseCommissionType"
        GridViewComboBoxColumn37.VisibleInColumnChooser = False
        GridViewComboBoxColumn37.Width = 120
        GridViewTextBoxColumn84.FieldName = "ClosedCommissionValue"
        resources.ApplyResources(GridViewTextBoxColumn84, "GridViewTextBoxColumn84")
        GridViewTextBoxColumn84.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn84.IsVisible = False
        GridViewTextBoxColumn84.Name = "cClosedCommissionValue"
        GridViewTextBoxColumn84.VisibleInColumnChooser = False
        GridViewTextBoxColumn84.Width = 120
        GridViewComboBoxColumn38.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn38.FieldName = "IntraDayCommissionType"
        resources.ApplyResources(GridViewComboBoxColumn38, "GridViewComboBoxColumn38")
        GridViewComboBoxColumn38.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn38.IsVisible = False
        GridViewComboBoxColumn38.Name = "cIntraDayCommissionType"
        GridViewComboBoxColumn38.VisibleInColumnChooser = False
        GridViewComboBoxColumn38.Width = 100
        GridViewTextBoxColumn85.FieldName = "IntraDayCommissionValue"
        resources.ApplyResources(GridViewTextBoxColumn85, "GridViewTextBoxColumn85")
        GridViewTextBoxColumn85.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn85.IsVisible = False
        GridViewTextBoxColumn85.Name = "cIntraDayCommissionValue"
        GridViewTextBoxColumn85.VisibleInColumnChooser = False
        GridViewTextBoxColumn85.Width = 100
        GridViewTextBoxColumn86.FieldName = "EntryAutoBroker"
        resources.ApplyResources(GridViewTextBoxColumn86, "GridViewTextBoxColumn86")
        GridViewTextBoxColumn86.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn86.IsVisible = False
        GridViewTextBoxColumn86.Name = "cAutoOrders"
        GridViewTextBoxColumn86.VisibleInColumnChooser = False
        GridViewTextBoxColumn86.Width = 120
        GridViewTextBoxColumn87.FieldName = "LimitOffset"
        resources.ApplyResources(GridViewTextBoxColumn87, "GridViewTextBoxColumn87")
        GridViewTextBoxColumn87.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn87.IsVisible = False
        GridViewTextBoxColumn87.Name = "cLimitOffset"
        GridViewTextBoxColumn87.VisibleInColumnChooser = False
        GridViewTextBoxColumn87.Width = 120
        GridViewTextBoxColumn88.FieldName = "MarketAutoBroker"
        resources.ApplyResources(GridViewTextBoxColumn88, "GridViewTextBoxColumn88")
        GridViewTextBoxColumn88.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn88.IsVisible = False
        GridViewTextBoxColumn88.Name = "cAutoMarket"
        GridViewTextBoxColumn88.VisibleInColumnChooser = False
        GridViewTextBoxColumn88.Width = 120
        GridViewTextBoxColumn89.FieldName = "MinimumAmountPerDeal"
        resources.ApplyResources(GridViewTextBoxColumn89, "GridViewTextBoxColumn89")
        GridViewTextBoxColumn89.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn89.IsVisible = False
        GridViewTextBoxColumn89.Name = "cMinimumAmountPerDeal"
        GridViewTextBoxColumn89.VisibleInColumnChooser = False
        GridViewTextBoxColumn89.Width = 120
        GridViewTextBoxColumn90.FieldName = "MaximumAmountPerDeal"
        resources.ApplyResources(GridViewTextBoxColumn90, "GridViewTextBoxColumn90")
        GridViewTextBoxColumn90.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn90.IsVisible = False
        GridViewTextBoxColumn90.Name = "cMaximumAmountPerDeal"
        GridViewTextBoxColumn90.VisibleInColumnChooser = False
        GridViewTextBoxColumn90.Width = 120
        GridViewTextBoxColumn91.FieldName = "MaximumQuantity"
        resources.ApplyResources(GridViewTextBoxColumn91, "GridViewTextBoxColumn91")
        GridViewTextBoxColumn91.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn91.IsVisible = False
        GridViewTextBoxColumn91.Name = "cMaximumQuantity"
        GridViewTextBoxColumn91.VisibleInColumnChooser = False
        GridViewTextBoxColumn91.Width = 120
        GridViewTextBoxColumn92.FieldName = "MaximumValueString"
        resources.ApplyResources(GridViewTextBoxColumn92, "GridViewTextBoxColumn92")
        GridViewTextBoxColumn92.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn92.IsVisible = False
        GridViewTextBoxColumn92.Name = "cMaximumValue"
        GridViewTextBoxColumn92.VisibleInColumnChooser = False
        GridViewTextBoxColumn92.Width = 120
        GridViewComboBoxColumn39.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn39.FieldName = "RequiredMarginType"
        resources.ApplyResources(GridViewComboBoxColumn39, "GridViewComboBoxColumn39")
        GridViewComboBoxColumn39.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn39.IsVisible = False
        GridViewComboBoxColumn39.Name = "cRequiredMarginType"
        GridViewComboBoxColumn39.VisibleInColumnChooser = False
        GridViewComboBoxColumn39.Width = 120
        GridViewTextBoxColumn93.FieldName = "RequiredMargin"
        resources.ApplyResources(GridViewTextBoxColumn93, "GridViewTextBoxColumn93")
        GridViewTextBoxColumn93.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn93.IsVisible = False
        GridViewTextBoxColumn93.Name = "cRequiredMargin"
        GridViewTextBoxColumn93.VisibleInColumnChooser = False
        GridViewTextBoxColumn93.Width = 120
        GridViewComboBoxColumn40.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn40.FieldName = "SpreadType"
        resources.ApplyResources(GridViewComboBoxColumn40, "GridViewComboBoxColumn40")
        GridViewComboBoxColumn40.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn40.IsVisible = False
        GridViewComboBoxColumn40.Name = "cSpreadType"
        GridViewComboBoxColumn40.VisibleInColumnChooser = False
        GridViewComboBoxColumn40.Width = 120
        GridViewTextBoxColumn94.FieldName = "Spread"
        resources.ApplyResources(GridViewTextBoxColumn94, "GridViewTextBoxColumn94")
        GridViewTextBoxColumn94.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn94.IsVisible = False
        GridViewTextBoxColumn94.Name = "cSpread"
        GridViewTextBoxColumn94.VisibleInColumnChooser = False
        GridViewTextBoxColumn94.Width = 120
        GridViewTextBoxColumn95.FieldName = "SpreadBalance"
        resources.ApplyResources(GridViewTextBoxColumn95, "GridViewTextBoxColumn95")
        GridViewTextBoxColumn95.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn95.IsVisible = False
        GridViewTextBoxColumn95.Name = "cSpreadBalance"
        GridViewTextBoxColumn95.VisibleInColumnChooser = False
        GridViewTextBoxColumn95.Width = 120
        GridViewTextBoxColumn96.FieldName = "StopOffset"
        resources.ApplyResources(GridViewTextBoxColumn96, "GridViewTextBoxColumn96")
        GridViewTextBoxColumn96.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn96.IsVisible = False
        GridViewTextBoxColumn96.Name = "cStopOffset"
        GridViewTextBoxColumn96.VisibleInColumnChooser = False
        GridViewTextBoxColumn96.Width = 120
        GridViewCheckBoxColumn25.FieldName = "BuyOnly"
        resources.ApplyResources(GridViewCheckBoxColumn25, "GridViewCheckBoxColumn25")
        GridViewCheckBoxColumn25.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn25.IsVisible = False
        GridViewCheckBoxColumn25.Name = "cCanBuy"
        GridViewCheckBoxColumn25.VisibleInColumnChooser = False
        GridViewCheckBoxColumn25.Width = 45
        GridViewCheckBoxColumn25.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewCheckBoxColumn26.FieldName = "SellOnly"
        resources.ApplyResources(GridViewCheckBoxColumn26, "GridViewCheckBoxColumn26")
        GridViewCheckBoxColumn26.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn26.IsVisible = False
        GridViewCheckBoxColumn26.Name = "cCanSell"
        GridViewCheckBoxColumn26.VisibleInColumnChooser = False
        GridViewCheckBoxColumn26.Width = 45
        GridViewCheckBoxColumn26.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn41.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn41.FieldName = "LimitOffsetType"
        resources.ApplyResources(GridViewComboBoxColumn41, "GridViewComboBoxColumn41")
        GridViewComboBoxColumn41.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn41.IsVisible = False
        GridViewComboBoxColumn41.Name = "cLimitOffsetType"
        GridViewComboBoxColumn41.VisibleInColumnChooser = False
        GridViewComboBoxColumn41.Width = 120
        GridViewComboBoxColumn42.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn42.FieldName = "StopOffsetType"
        resources.ApplyResources(GridViewComboBoxColumn42, "GridViewComboBoxColumn42")
        GridViewComboBoxColumn42.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn42.IsVisible = False
        GridViewComboBoxColumn42.Name = "cStopOffsetType"
        GridViewComboBoxColumn42.VisibleInColumnChooser = False
        GridViewComboBoxColumn42.Width = 120
        GridViewTextBoxColumn97.FieldName = "PercentageString"
        resources.ApplyResources(GridViewTextBoxColumn97, "GridViewTextBoxColumn97")
        GridViewTextBoxColumn97.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn97.IsVisible = False
        GridViewTextBoxColumn97.Name = "cPercentage"
        GridViewTextBoxColumn97.VisibleInColumnChooser = False
        GridViewTextBoxColumn97.Width = 120
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn23, GridViewTextBoxColumn80, GridViewTextBoxColumn81, GridViewTextBoxColumn82, GridViewCheckBoxColumn24, GridViewComboBoxColumn36, GridViewTextBoxColumn83, GridViewComboBoxColumn37, GridViewTextBoxColumn84, GridViewComboBoxColumn38, GridViewTextBoxColumn85, GridViewTextBoxColumn86, GridViewTextBoxColumn87, GridViewTextBoxColumn88, GridViewTextBoxColumn89, GridViewTextBoxColumn90, GridViewTextBoxColumn91, GridViewTextBoxColumn92, GridViewComboBoxColumn39, GridViewTextBoxColumn93, GridViewComboBoxColumn40, GridViewTextBoxColumn94, GridViewTextBoxColumn95, GridViewTextBoxColumn96, GridViewCheckBoxColumn25, GridViewCheckBoxColumn26, GridViewComboBoxColumn41, GridViewComboBoxColumn42, GridViewTextBoxColumn97})
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.EnableGrouping = True
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "cSymbolName"
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdCurrenciesSelectedPolicy.Name = "dgrdCurrenciesSelectedPolicy"
        Me.dgrdCurrenciesSelectedPolicy.ShowGroupPanel = False
        GroupDescriptor1.Format = "{1}"
        SortDescriptor6.PropertyName = "cParentName"
        GroupDescriptor1.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor6})
        Me.dgrdCurrenciesSelectedPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor1})
        Me.dgrdCurrenciesSelectedPolicy.ThemeName = "ControlDefault"
        '
        'DropDownParams
        '
        Me.DropDownParams.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownParams.DefaultItemsCountInDropDown = 7
        resources.ApplyResources(Me.DropDownParams, "DropDownParams")
        Me.DropDownParams.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownParams.Name = "DropDownParams"
        Me.DropDownParams.ThemeName = "ControlDefault"
        '
        'GroupClientCurrenciesPolicies
        '
        Me.GroupClientCurrenciesPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupClientCurrenciesPolicies, "GroupClientCurrenciesPolicies")
        Me.GroupClientCurrenciesPolicies.Controls.Add(Me.TreeViewClientCurrencies)
        Me.GroupClientCurrenciesPolicies.Controls.Add(Me.txtClientCurrenciesFilter)
        Me.GroupClientCurrenciesPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupClientCurrenciesPolicies.Name = "GroupClientCurrenciesPolicies"
        Me.GroupClientCurrenciesPolicies.ThemeName = "ControlDefault"
        '
        'TreeViewClientCurrencies
        '
        Me.TreeViewClientCurrencies.AllowDragDrop = True
        Me.TreeViewClientCurrencies.AllowDrop = True
        Me.TreeViewClientCurrencies.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewClientCurrencies.CheckBoxes = True
        Me.TreeViewClientCurrencies.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewClientCurrencies, "TreeViewClientCurrencies")
        Me.TreeViewClientCurrencies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewClientCurrencies.ImageList = Me.ImageList1
        Me.TreeViewClientCurrencies.KeyboardSearchEnabled = True
        Me.TreeViewClientCurrencies.Name = "TreeViewClientCurrencies"
        RadTreeNode5.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode5.Expanded = True
        RadTreeNode5.Image = CType(resources.GetObject("RadTreeNode5.Image"), System.Drawing.Image)
        RadTreeNode5.ImageKey = "RootSymbols"
        RadTreeNode5.Name = "Root"
        RadTreeNode5.Text = "Root"
        Me.TreeViewClientCurrencies.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode5})
        Me.TreeViewClientCurrencies.ShowLines = True
        Me.TreeViewClientCurrencies.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewClientCurrencies.SpacingBetweenNodes = -1
        Me.TreeViewClientCurrencies.ThemeName = "ControlDefault"
        Me.TreeViewClientCurrencies.TriStateMode = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Group")
        Me.ImageList1.Images.SetKeyName(1, "Policy")
        '
        'txtClientCurrenciesFilter
        '
        resources.ApplyResources(Me.txtClientCurrenciesFilter, "txtClientCurrenciesFilter")
        Me.txtClientCurrenciesFilter.Name = "txtClientCurrenciesFilter"
        Me.txtClientCurrenciesFilter.ShowClearButton = True
        '
        'TabClientGenericPolicies
        '
        Me.TabClientGenericPolicies.Controls.Add(Me.lblGenericNote)
        Me.TabClientGenericPolicies.Controls.Add(Me.GroupGenericSelectedPolicies)
        Me.TabClientGenericPolicies.Controls.Add(Me.btnGenericUpdate)
        Me.TabClientGenericPolicies.Controls.Add(Me.btnGenericCancel)
        Me.TabClientGenericPolicies.Controls.Add(Me.btnGenericAdd)
        Me.TabClientGenericPolicies.Controls.Add(Me.btnGenericDelete)
        Me.TabClientGenericPolicies.Controls.Add(Me.GroupClientGenericPolicies)
        resources.ApplyResources(Me.TabClientGenericPolicies, "TabClientGenericPolicies")
        Me.TabClientGenericPolicies.Name = "TabClientGenericPolicies"
        Me.TabClientGenericPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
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
        'GroupGenericSelectedPolicies
        '
        Me.GroupGenericSelectedPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupGenericSelectedPolicies, "GroupGenericSelectedPolicies")
        Me.GroupGenericSelectedPolicies.Controls.Add(Me.PageViewGenericPolicy)
        Me.GroupGenericSelectedPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupGenericSelectedPolicies.Name = "GroupGenericSelectedPolicies"
        Me.GroupGenericSelectedPolicies.ThemeName = "ControlDefault"
        '
        'PageViewGenericPolicy
        '
        Me.PageViewGenericPolicy.Controls.Add(Me.PageGeneralInfo)
        Me.PageViewGenericPolicy.Controls.Add(Me.PageTradingProperties)
        Me.PageViewGenericPolicy.Controls.Add(Me.PageYesNo)
        resources.ApplyResources(Me.PageViewGenericPolicy, "PageViewGenericPolicy")
        Me.PageViewGenericPolicy.Name = "PageViewGenericPolicy"
        Me.PageViewGenericPolicy.SelectedPage = Me.PageTradingProperties
        CType(Me.PageViewGenericPolicy.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = Telerik.WinControls.UI.StripViewButtons.None
        '
        'PageGeneralInfo
        '
        Me.PageGeneralInfo.Controls.Add(Me.txtGenericPolicyName)
        Me.PageGeneralInfo.Controls.Add(Me.lblSlideNews)
        Me.PageGeneralInfo.Controls.Add(Me.lblGenericPolicyName)
        Me.PageGeneralInfo.Controls.Add(Me.txtSlideNews)
        Me.PageGeneralInfo.Controls.Add(Me.lblGMTOffset)
        Me.PageGeneralInfo.Controls.Add(Me.DropDownGMTOffset)
        Me.PageGeneralInfo.Controls.Add(Me.txtStatementHeader)
        Me.PageGeneralInfo.Controls.Add(Me.lblStatementHeader)
        Me.PageGeneralInfo.Controls.Add(Me.lblStatementFooter)
        Me.PageGeneralInfo.Controls.Add(Me.txtStatementFooter)
        Me.PageGeneralInfo.ItemSize = New System.Drawing.SizeF(109.0!, 28.0!)
        resources.ApplyResources(Me.PageGeneralInfo, "PageGeneralInfo")
        Me.PageGeneralInfo.Name = "PageGeneralInfo"
        '
        'txtGenericPolicyName
        '
        resources.ApplyResources(Me.txtGenericPolicyName, "txtGenericPolicyName")
        Me.txtGenericPolicyName.Name = "txtGenericPolicyName"
        Me.txtGenericPolicyName.ShowClearButton = True
        Me.txtGenericPolicyName.ThemeName = "ControlDefault"
        '
        'lblSlideNews
        '
        resources.ApplyResources(Me.lblSlideNews, "lblSlideNews")
        Me.lblSlideNews.Name = "lblSlideNews"
        Me.lblSlideNews.ThemeName = "ControlDefault"
        '
        'lblGenericPolicyName
        '
        resources.ApplyResources(Me.lblGenericPolicyName, "lblGenericPolicyName")
        Me.lblGenericPolicyName.Name = "lblGenericPolicyName"
        Me.lblGenericPolicyName.ThemeName = "ControlDefault"
        '
        'txtSlideNews
        '
        resources.ApplyResources(Me.txtSlideNews, "txtSlideNews")
        Me.txtSlideNews.Name = "txtSlideNews"
        Me.txtSlideNews.ShowClearButton = True
        Me.txtSlideNews.ThemeName = "ControlDefault"
        '
        'lblGMTOffset
        '
        resources.ApplyResources(Me.lblGMTOffset, "lblGMTOffset")
        Me.lblGMTOffset.Name = "lblGMTOffset"
        Me.lblGMTOffset.ThemeName = "ControlDefault"
        '
        'DropDownGMTOffset
        '
        Me.DropDownGMTOffset.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownGMTOffset, "DropDownGMTOffset")
        Me.DropDownGMTOffset.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownGMTOffset.Name = "DropDownGMTOffset"
        Me.DropDownGMTOffset.ThemeName = "ControlDefault"
        '
        'txtStatementHeader
        '
        resources.ApplyResources(Me.txtStatementHeader, "txtStatementHeader")
        Me.txtStatementHeader.Name = "txtStatementHeader"
        Me.txtStatementHeader.ShowClearButton = True
        Me.txtStatementHeader.ThemeName = "ControlDefault"
        '
        'lblStatementHeader
        '
        resources.ApplyResources(Me.lblStatementHeader, "lblStatementHeader")
        Me.lblStatementHeader.Name = "lblStatementHeader"
        Me.lblStatementHeader.ThemeName = "ControlDefault"
        '
        'lblStatementFooter
        '
        resources.ApplyResources(Me.lblStatementFooter, "lblStatementFooter")
        Me.lblStatementFooter.Name = "lblStatementFooter"
        Me.lblStatementFooter.ThemeName = "ControlDefault"
        '
        'txtStatementFooter
        '
        resources.ApplyResources(Me.txtStatementFooter, "txtStatementFooter")
        Me.txtStatementFooter.Name = "txtStatementFooter"
        Me.txtStatementFooter.ShowClearButton = True
        Me.txtStatementFooter.ThemeName = "ControlDefault"
        '
        'PageTradingProperties
        '
        Me.PageTradingProperties.Controls.Add(Me.txtMaxQuantity)
        Me.PageTradingProperties.Controls.Add(Me.lblMaxQuantity)
        Me.PageTradingProperties.Controls.Add(Me.lblCloseCommissionSameDay)
        Me.PageTradingProperties.Controls.Add(Me.DropDownMarginCallType)
        Me.PageTradingProperties.Controls.Add(Me.DropDownCloseCommissionSameDay)
        Me.PageTradingProperties.Controls.Add(Me.DropDownLiquidationType)
        Me.PageTradingProperties.Controls.Add(Me.lblCloseCommissionHedge)
        Me.PageTradingProperties.Controls.Add(Me.lblMarginCallType)
        Me.PageTradingProperties.Controls.Add(Me.DropDownCloseCommissionHedge)
        Me.PageTradingProperties.Controls.Add(Me.lblLiquidationType)
        Me.PageTradingProperties.Controls.Add(Me.txtMarginCallValue)
        Me.PageTradingProperties.Controls.Add(Me.lblMarginCallValue)
        Me.PageTradingProperties.Controls.Add(Me.DropDownHedgeCalcType)
        Me.PageTradingProperties.Controls.Add(Me.lblLiqPoint)
        Me.PageTradingProperties.Controls.Add(Me.lblHedgeCalcType)
        Me.PageTradingProperties.Controls.Add(Me.txtLiquidationPoint)
        Me.PageTradingProperties.Controls.Add(Me.lblOpenCommissionHedge)
        Me.PageTradingProperties.Controls.Add(Me.DropDownOpenCommissionHedge)
        Me.PageTradingProperties.Controls.Add(Me.DropDownOpenCommissionSameDay)
        Me.PageTradingProperties.Controls.Add(Me.lblOpenCommissionSameDay)
        Me.PageTradingProperties.ItemSize = New System.Drawing.SizeF(108.0!, 28.0!)
        resources.ApplyResources(Me.PageTradingProperties, "PageTradingProperties")
        Me.PageTradingProperties.Name = "PageTradingProperties"
        '
        'lblCloseCommissionSameDay
        '
        resources.ApplyResources(Me.lblCloseCommissionSameDay, "lblCloseCommissionSameDay")
        Me.lblCloseCommissionSameDay.Name = "lblCloseCommissionSameDay"
        Me.lblCloseCommissionSameDay.ThemeName = "ControlDefault"
        '
        'DropDownMarginCallType
        '
        Me.DropDownMarginCallType.AllowShowFocusCues = True
        Me.DropDownMarginCallType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownMarginCallType, "DropDownMarginCallType")
        Me.DropDownMarginCallType.Name = "DropDownMarginCallType"
        Me.DropDownMarginCallType.ThemeName = "ControlDefault"
        '
        'DropDownCloseCommissionSameDay
        '
        Me.DropDownCloseCommissionSameDay.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownCloseCommissionSameDay, "DropDownCloseCommissionSameDay")
        Me.DropDownCloseCommissionSameDay.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownCloseCommissionSameDay.Name = "DropDownCloseCommissionSameDay"
        Me.DropDownCloseCommissionSameDay.ThemeName = "ControlDefault"
        '
        'DropDownLiquidationType
        '
        Me.DropDownLiquidationType.AllowShowFocusCues = True
        Me.DropDownLiquidationType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownLiquidationType, "DropDownLiquidationType")
        Me.DropDownLiquidationType.Name = "DropDownLiquidationType"
        Me.DropDownLiquidationType.ThemeName = "ControlDefault"
        '
        'lblCloseCommissionHedge
        '
        resources.ApplyResources(Me.lblCloseCommissionHedge, "lblCloseCommissionHedge")
        Me.lblCloseCommissionHedge.Name = "lblCloseCommissionHedge"
        Me.lblCloseCommissionHedge.ThemeName = "ControlDefault"
        '
        'lblMarginCallType
        '
        resources.ApplyResources(Me.lblMarginCallType, "lblMarginCallType")
        Me.lblMarginCallType.Name = "lblMarginCallType"
        Me.lblMarginCallType.ThemeName = "ControlDefault"
        '
        'DropDownCloseCommissionHedge
        '
        Me.DropDownCloseCommissionHedge.AllowShowFocusCues = True
        Me.DropDownCloseCommissionHedge.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownCloseCommissionHedge, "DropDownCloseCommissionHedge")
        Me.DropDownCloseCommissionHedge.Name = "DropDownCloseCommissionHedge"
        Me.DropDownCloseCommissionHedge.ThemeName = "ControlDefault"
        '
        'lblLiquidationType
        '
        resources.ApplyResources(Me.lblLiquidationType, "lblLiquidationType")
        Me.lblLiquidationType.Name = "lblLiquidationType"
        Me.lblLiquidationType.ThemeName = "ControlDefault"
        '
        'txtMarginCallValue
        '
        resources.ApplyResources(Me.txtMarginCallValue, "txtMarginCallValue")
        Me.txtMarginCallValue.Name = "txtMarginCallValue"
        Me.txtMarginCallValue.ShowClearButton = True
        Me.txtMarginCallValue.ThemeName = "ControlDefault"
        '
        'lblMarginCallValue
        '
        resources.ApplyResources(Me.lblMarginCallValue, "lblMarginCallValue")
        Me.lblMarginCallValue.Name = "lblMarginCallValue"
        Me.lblMarginCallValue.ThemeName = "ControlDefault"
        '
        'DropDownHedgeCalcType
        '
        Me.DropDownHedgeCalcType.AllowShowFocusCues = True
        Me.DropDownHedgeCalcType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownHedgeCalcType, "DropDownHedgeCalcType")
        Me.DropDownHedgeCalcType.Name = "DropDownHedgeCalcType"
        Me.DropDownHedgeCalcType.ThemeName = "ControlDefault"
        '
        'lblLiqPoint
        '
        resources.ApplyResources(Me.lblLiqPoint, "lblLiqPoint")
        Me.lblLiqPoint.Name = "lblLiqPoint"
        Me.lblLiqPoint.ThemeName = "ControlDefault"
        '
        'lblHedgeCalcType
        '
        resources.ApplyResources(Me.lblHedgeCalcType, "lblHedgeCalcType")
        Me.lblHedgeCalcType.Name = "lblHedgeCalcType"
        Me.lblHedgeCalcType.ThemeName = "ControlDefault"
        '
        'txtLiquidationPoint
        '
        resources.ApplyResources(Me.txtLiquidationPoint, "txtLiquidationPoint")
        Me.txtLiquidationPoint.Name = "txtLiquidationPoint"
        Me.txtLiquidationPoint.ShowClearButton = True
        Me.txtLiquidationPoint.ThemeName = "ControlDefault"
        '
        'lblOpenCommissionHedge
        '
        resources.ApplyResources(Me.lblOpenCommissionHedge, "lblOpenCommissionHedge")
        Me.lblOpenCommissionHedge.Name = "lblOpenCommissionHedge"
        Me.lblOpenCommissionHedge.ThemeName = "ControlDefault"
        '
        'DropDownOpenCommissionHedge
        '
        Me.DropDownOpenCommissionHedge.AllowShowFocusCues = True
        Me.DropDownOpenCommissionHedge.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownOpenCommissionHedge, "DropDownOpenCommissionHedge")
        Me.DropDownOpenCommissionHedge.Name = "DropDownOpenCommissionHedge"
        Me.DropDownOpenCommissionHedge.ThemeName = "ControlDefault"
        '
        'DropDownOpenCommissionSameDay
        '
        Me.DropDownOpenCommissionSameDay.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownOpenCommissionSameDay, "DropDownOpenCommissionSameDay")
        Me.DropDownOpenCommissionSameDay.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownOpenCommissionSameDay.Name = "DropDownOpenCommissionSameDay"
        Me.DropDownOpenCommissionSameDay.ThemeName = "ControlDefault"
        '
        'lblOpenCommissionSameDay
        '
        resources.ApplyResources(Me.lblOpenCommissionSameDay, "lblOpenCommissionSameDay")
        Me.lblOpenCommissionSameDay.Name = "lblOpenCommissionSameDay"
        Me.lblOpenCommissionSameDay.ThemeName = "ControlDefault"
        '
        'PageYesNo
        '
        Me.PageYesNo.Controls.Add(Me.dgrdGenericSelectedPolicy)
        Me.PageYesNo.ItemSize = New System.Drawing.SizeF(107.0!, 28.0!)
        resources.ApplyResources(Me.PageYesNo, "PageYesNo")
        Me.PageYesNo.Name = "PageYesNo"
        '
        'dgrdGenericSelectedPolicy
        '
        Me.dgrdGenericSelectedPolicy.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdGenericSelectedPolicy, "dgrdGenericSelectedPolicy")
        '
        'dgrdGenericSelectedPolicy.MasterTemplate
        '
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowDragToGroup = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Me.dgrdGenericSelectedPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdGenericSelectedPolicy.MasterTemplate.EnableGrouping = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdGenericSelectedPolicy.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdGenericSelectedPolicy.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.dgrdGenericSelectedPolicy.Name = "dgrdGenericSelectedPolicy"
        Me.dgrdGenericSelectedPolicy.ThemeName = "ControlDefault"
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
        'GroupClientGenericPolicies
        '
        Me.GroupClientGenericPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupClientGenericPolicies, "GroupClientGenericPolicies")
        Me.GroupClientGenericPolicies.Controls.Add(Me.dgrdGenericPolicies)
        Me.GroupClientGenericPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupClientGenericPolicies.Name = "GroupClientGenericPolicies"
        Me.GroupClientGenericPolicies.ThemeName = "ControlDefault"
        '
        'dgrdGenericPolicies
        '
        Me.dgrdGenericPolicies.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdGenericPolicies, "dgrdGenericPolicies")
        '
        'dgrdGenericPolicies.MasterTemplate
        '
        Me.dgrdGenericPolicies.MasterTemplate.AllowAddNewRow = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowDeleteRow = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowDragToGroup = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowRowResize = False
        Me.dgrdGenericPolicies.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdGenericPolicies.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn27.AllowResize = False
        GridViewCheckBoxColumn27.EnableHeaderCheckBox = True
        resources.ApplyResources(GridViewCheckBoxColumn27, "GridViewCheckBoxColumn27")
        GridViewCheckBoxColumn27.Name = "Selected"
        GridViewCheckBoxColumn27.Width = 39
        GridViewCheckBoxColumn27.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn98.FieldName = "PolicyNameWithId"
        resources.ApplyResources(GridViewTextBoxColumn98, "GridViewTextBoxColumn98")
        GridViewTextBoxColumn98.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn98.Name = "PolicyName"
        GridViewTextBoxColumn98.ReadOnly = True
        GridViewTextBoxColumn98.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn98.Width = 219
        GridViewTextBoxColumn99.FieldName = "PolicyId"
        resources.ApplyResources(GridViewTextBoxColumn99, "GridViewTextBoxColumn99")
        GridViewTextBoxColumn99.IsVisible = False
        GridViewTextBoxColumn99.Name = "PolicyId"
        GridViewTextBoxColumn99.Width = 875
        Me.dgrdGenericPolicies.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn27, GridViewTextBoxColumn98, GridViewTextBoxColumn99})
        Me.dgrdGenericPolicies.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdGenericPolicies.MasterTemplate.EnableGrouping = False
        Me.dgrdGenericPolicies.MasterTemplate.AllowSearchRow = True
        Me.dgrdGenericPolicies.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor2.PropertyName = "PolicyName"
        Me.dgrdGenericPolicies.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor2})
        Me.dgrdGenericPolicies.MasterTemplate.ViewDefinition = TableViewDefinition4
        Me.dgrdGenericPolicies.Name = "dgrdGenericPolicies"
        Me.dgrdGenericPolicies.ThemeName = "ControlDefault"
        '
        'TabRoboPolicies
        '
        Me.TabRoboPolicies.Controls.Add(Me.btnRoboDelete)
        Me.TabRoboPolicies.Controls.Add(Me.btnRoboUpdate)
        Me.TabRoboPolicies.Controls.Add(Me.btnRoboClose)
        Me.TabRoboPolicies.Controls.Add(Me.btnRoboAdd)
        Me.TabRoboPolicies.Controls.Add(Me.lblRoboNote)
        Me.TabRoboPolicies.Controls.Add(Me.GrpRoboMultieditDgrd)
        Me.TabRoboPolicies.Controls.Add(Me.btnRoboEnabledDisableGroupng)
        Me.TabRoboPolicies.Controls.Add(Me.GroupRoboSelectedPolicies)
        Me.TabRoboPolicies.Controls.Add(Me.GrpRoboPolicyName)
        Me.TabRoboPolicies.Controls.Add(Me.GroupRoboPolicies)
        resources.ApplyResources(Me.TabRoboPolicies, "TabRoboPolicies")
        Me.TabRoboPolicies.Name = "TabRoboPolicies"
        Me.TabRoboPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRoboDelete
        '
        resources.ApplyResources(Me.btnRoboDelete, "btnRoboDelete")
        Me.btnRoboDelete.Name = "btnRoboDelete"
        Me.btnRoboDelete.ThemeName = "ControlDefault"
        '
        'btnRoboUpdate
        '
        resources.ApplyResources(Me.btnRoboUpdate, "btnRoboUpdate")
        Me.btnRoboUpdate.Name = "btnRoboUpdate"
        Me.btnRoboUpdate.ThemeName = "ControlDefault"
        '
        'btnRoboClose
        '
        resources.ApplyResources(Me.btnRoboClose, "btnRoboClose")
        Me.btnRoboClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRoboClose.Name = "btnRoboClose"
        Me.btnRoboClose.ThemeName = "ControlDefault"
        '
        'btnRoboAdd
        '
        resources.ApplyResources(Me.btnRoboAdd, "btnRoboAdd")
        Me.btnRoboAdd.Name = "btnRoboAdd"
        Me.btnRoboAdd.ThemeName = "ControlDefault"
        '
        'lblRoboNote
        '
        resources.ApplyResources(Me.lblRoboNote, "lblRoboNote")
        Me.lblRoboNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblRoboNote.BorderVisible = True
        Me.lblRoboNote.Controls.Add(Me.btnRoboHideNote)
        Me.lblRoboNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblRoboNote.Image = My.Resources.Resources.Warning
        Me.lblRoboNote.Name = "lblRoboNote"
        Me.lblRoboNote.ThemeName = "ControlDefault"
        '
        'btnRoboHideNote
        '
        resources.ApplyResources(Me.btnRoboHideNote, "btnRoboHideNote")
        Me.btnRoboHideNote.Name = "btnRoboHideNote"
        Me.btnRoboHideNote.TabStop = True
        '
        'GrpRoboMultieditDgrd
        '
        Me.GrpRoboMultieditDgrd.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpRoboMultieditDgrd, "GrpRoboMultieditDgrd")
        Me.GrpRoboMultieditDgrd.Controls.Add(Me.dgrdRoboMultiedit)
        Me.GrpRoboMultieditDgrd.Name = "GrpRoboMultieditDgrd"
        Me.GrpRoboMultieditDgrd.ThemeName = "ControlDefault"
        '
        'dgrdRoboMultiedit
        '
        Me.dgrdRoboMultiedit.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdRoboMultiedit, "dgrdRoboMultiedit")
        '
        'dgrdRoboMultiedit.MasterTemplate
        '
        Me.dgrdRoboMultiedit.MasterTemplate.AllowAddNewRow = False
        Me.dgrdRoboMultiedit.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdRoboMultiedit.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdRoboMultiedit.MasterTemplate.AllowDeleteRow = False
        Me.dgrdRoboMultiedit.MasterTemplate.AllowRowResize = False
        Me.dgrdRoboMultiedit.MasterTemplate.AutoExpandGroups = True
        Me.dgrdRoboMultiedit.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewComboBoxColumn43.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn43, "GridViewComboBoxColumn43")
        GridViewComboBoxColumn43.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn43.IsVisible = False
        GridViewComboBoxColumn43.Name = "cMarketMode"
        GridViewComboBoxColumn43.VisibleInColumnChooser = False
        GridViewComboBoxColumn43.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn100, "GridViewTextBoxColumn100")
        GridViewTextBoxColumn100.IsVisible = False
        GridViewTextBoxColumn100.Name = "cMarketValue"
        GridViewTextBoxColumn100.VisibleInColumnChooser = False
        GridViewTextBoxColumn100.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn101, "GridViewTextBoxColumn101")
        GridViewTextBoxColumn101.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn101.IsVisible = False
        GridViewTextBoxColumn101.Name = "cMarketMarkup"
        GridViewTextBoxColumn101.VisibleInColumnChooser = False
        GridViewTextBoxColumn101.Width = 120
        GridViewComboBoxColumn44.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn44, "GridViewComboBoxColumn44")
        GridViewComboBoxColumn44.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn44.IsVisible = False
        GridViewComboBoxColumn44.Name = "cLimitMode"
        GridViewComboBoxColumn44.VisibleInColumnChooser = False
        GridViewComboBoxColumn44.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn102, "GridViewTextBoxColumn102")
        GridViewTextBoxColumn102.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn102.IsVisible = False
        GridViewTextBoxColumn102.Name = "cLimitValue"
        GridViewTextBoxColumn102.VisibleInColumnChooser = False
        GridViewTextBoxColumn102.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn103, "GridViewTextBoxColumn103")
        GridViewTextBoxColumn103.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn103.IsVisible = False
        GridViewTextBoxColumn103.Name = "cLimitMarkup"
        GridViewTextBoxColumn103.VisibleInColumnChooser = False
        GridViewTextBoxColumn103.Width = 120
        GridViewComboBoxColumn45.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn45, "GridViewComboBoxColumn45")
        GridViewComboBoxColumn45.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn45.IsVisible = False
        GridViewComboBoxColumn45.Name = "cStopMode"
        GridViewComboBoxColumn45.VisibleInColumnChooser = False
        GridViewComboBoxColumn45.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn104, "GridViewTextBoxColumn104")
        GridViewTextBoxColumn104.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn104.IsVisible = False
        GridViewTextBoxColumn104.Name = "cStopValue"
        GridViewTextBoxColumn104.VisibleInColumnChooser = False
        GridViewTextBoxColumn104.Width = 120
        resources.ApplyResources(GridViewTextBoxColumn105, "GridViewTextBoxColumn105")
        GridViewTextBoxColumn105.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn105.IsVisible = False
        GridViewTextBoxColumn105.Name = "cStopMarkup"
        GridViewTextBoxColumn105.VisibleInColumnChooser = False
        GridViewTextBoxColumn105.Width = 120
        Me.dgrdRoboMultiedit.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewComboBoxColumn43, GridViewTextBoxColumn100, GridViewTextBoxColumn101, GridViewComboBoxColumn44, GridViewTextBoxColumn102, GridViewTextBoxColumn103, GridViewComboBoxColumn45, GridViewTextBoxColumn104, GridViewTextBoxColumn105})
        Me.dgrdRoboMultiedit.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdRoboMultiedit.MasterTemplate.EnableGrouping = False
        Me.dgrdRoboMultiedit.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdRoboMultiedit.MasterTemplate.ViewDefinition = TableViewDefinition5
        Me.dgrdRoboMultiedit.Name = "dgrdRoboMultiedit"
        Me.dgrdRoboMultiedit.ThemeName = "ControlDefault"
        '
        'btnRoboEnabledDisableGroupng
        '
        resources.ApplyResources(Me.btnRoboEnabledDisableGroupng, "btnRoboEnabledDisableGroupng")
        Me.btnRoboEnabledDisableGroupng.BackColor = System.Drawing.Color.Transparent
        Me.btnRoboEnabledDisableGroupng.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnRoboEnabledDisableGroupng.Name = "btnRoboEnabledDisableGroupng"
        Me.btnRoboEnabledDisableGroupng.TabStop = True
        '
        'GroupRoboSelectedPolicies
        '
        Me.GroupRoboSelectedPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupRoboSelectedPolicies, "GroupRoboSelectedPolicies")
        Me.GroupRoboSelectedPolicies.Controls.Add(Me.dgrdRoboSelectedPolicy)
        Me.GroupRoboSelectedPolicies.Controls.Add(Me.DropDownRoboParams)
        Me.GroupRoboSelectedPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupRoboSelectedPolicies.Name = "GroupRoboSelectedPolicies"
        Me.GroupRoboSelectedPolicies.ThemeName = "ControlDefault"
        '
        'dgrdRoboSelectedPolicy
        '
        Me.dgrdRoboSelectedPolicy.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdRoboSelectedPolicy, "dgrdRoboSelectedPolicy")
        '
        'dgrdRoboSelectedPolicy.MasterTemplate
        '
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn28.AllowResize = False
        GridViewCheckBoxColumn28.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn28.FieldName = "isSelected"
        resources.ApplyResources(GridViewCheckBoxColumn28, "GridViewCheckBoxColumn28")
        GridViewCheckBoxColumn28.Name = "cSelected"
        GridViewCheckBoxColumn28.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn106.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn106, "GridViewTextBoxColumn106")
        GridViewTextBoxColumn106.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn106.Name = "cSymbolName"
        GridViewTextBoxColumn106.ReadOnly = True
        GridViewTextBoxColumn106.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn106.Width = 490
        GridViewTextBoxColumn107.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn107, "GridViewTextBoxColumn107")
        GridViewTextBoxColumn107.IsVisible = False
        GridViewTextBoxColumn107.Name = "cSymbolID"
        GridViewTextBoxColumn107.ReadOnly = True
        GridViewTextBoxColumn107.Width = 48
        GridViewTextBoxColumn108.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn108, "GridViewTextBoxColumn108")
        GridViewTextBoxColumn108.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn108.IsVisible = False
        GridViewTextBoxColumn108.Name = "cParentName"
        GridViewTextBoxColumn108.ReadOnly = True
        GridViewTextBoxColumn108.Width = 32
        GridViewComboBoxColumn46.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn46.FieldName = "MarketHandlingMode"
        resources.ApplyResources(GridViewComboBoxColumn46, "GridViewComboBoxColumn46")
        GridViewComboBoxColumn46.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn46.IsVisible = False
        GridViewComboBoxColumn46.Name = "cMarketMode"
        GridViewComboBoxColumn46.VisibleInColumnChooser = False
        GridViewComboBoxColumn46.Width = 120
        GridViewTextBoxColumn109.FieldName = "MarketHandlingValue"
        resources.ApplyResources(GridViewTextBoxColumn109, "GridViewTextBoxColumn109")
        GridViewTextBoxColumn109.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn109.IsVisible = False
        GridViewTextBoxColumn109.Name = "cMarketValue"
        GridViewTextBoxColumn109.VisibleInColumnChooser = False
        GridViewTextBoxColumn109.Width = 120
        GridViewTextBoxColumn110.FieldName = "MarketHandlingMarkup"
        resources.ApplyResources(GridViewTextBoxColumn110, "GridViewTextBoxColumn110")
        GridViewTextBoxColumn110.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn110.IsVisible = False
        GridViewTextBoxColumn110.Name = "cMarketMarkup"
        GridViewTextBoxColumn110.VisibleInColumnChooser = False
        GridViewTextBoxColumn110.Width = 120
        GridViewComboBoxColumn47.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn47.FieldName = "LimitHandlingMode"
        resources.ApplyResources(GridViewComboBoxColumn47, "GridViewComboBoxColumn47")
        GridViewComboBoxColumn47.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn47.IsVisible = False
        GridViewComboBoxColumn47.Name = "cLimitMode"
        GridViewComboBoxColumn47.VisibleInColumnChooser = False
        GridViewComboBoxColumn47.Width = 120
        GridViewTextBoxColumn111.FieldName = "LimitHandlingValue"
        resources.ApplyResources(GridViewTextBoxColumn111, "GridViewTextBoxColumn111")
        GridViewTextBoxColumn111.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn111.IsVisible = False
        GridViewTextBoxColumn111.Name = "cLimitValue"
        GridViewTextBoxColumn111.VisibleInColumnChooser = False
        GridViewTextBoxColumn111.Width = 120
        GridViewTextBoxColumn112.FieldName = "LimitHandlingMarkup"
        resources.ApplyResources(GridViewTextBoxColumn112, "GridViewTextBoxColumn112")
        GridViewTextBoxColumn112.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn112.IsVisible = False
        GridViewTextBoxColumn112.Name = "cLimitMarkup"
        GridViewTextBoxColumn112.VisibleInColumnChooser = False
        GridViewTextBoxColumn112.Width = 120
        GridViewComboBoxColumn48.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn48.FieldName = "StopHandlingMode"
        resources.ApplyResources(GridViewComboBoxColumn48, "GridViewComboBoxColumn48")
        GridViewComboBoxColumn48.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn48.IsVisible = False
        GridViewComboBoxColumn48.Name = "cStopMode"
        GridViewComboBoxColumn48.VisibleInColumnChooser = False
        GridViewComboBoxColumn48.Width = 120
        GridViewTextBoxColumn113.FieldName = "StopHandlingValue"
        resources.ApplyResources(GridViewTextBoxColumn113, "GridViewTextBoxColumn113")
        GridViewTextBoxColumn113.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn113.IsVisible = False
        GridViewTextBoxColumn113.Name = "cStopValue"
        GridViewTextBoxColumn113.VisibleInColumnChooser = False
        GridViewTextBoxColumn113.Width = 120
        GridViewTextBoxColumn114.FieldName = "StopHandlingMarkup"
        resources.ApplyResources(GridViewTextBoxColumn114, "GridViewTextBoxColumn114")
        GridViewTextBoxColumn114.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn114.IsVisible = False
        GridViewTextBoxColumn114.Name = "cStopMarkup"
        GridViewTextBoxColumn114.VisibleInColumnChooser = False
        GridViewTextBoxColumn114.Width = 120
        Me.dgrdRoboSelectedPolicy.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn28, GridViewTextBoxColumn106, GridViewTextBoxColumn107, GridViewTextBoxColumn108, GridViewComboBoxColumn46, GridViewTextBoxColumn109, GridViewTextBoxColumn110, GridViewComboBoxColumn47, GridViewTextBoxColumn111, GridViewTextBoxColumn112, GridViewComboBoxColumn48, GridViewTextBoxColumn113, GridViewTextBoxColumn114})
        Me.dgrdRoboSelectedPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdRoboSelectedPolicy.MasterTemplate.EnableGrouping = True
        Me.dgrdRoboSelectedPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdRoboSelectedPolicy.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor3.PropertyName = "cSymbolName"
        Me.dgrdRoboSelectedPolicy.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor3})
        Me.dgrdRoboSelectedPolicy.MasterTemplate.ViewDefinition = TableViewDefinition6
        Me.dgrdRoboSelectedPolicy.Name = "dgrdRoboSelectedPolicy"
        Me.dgrdRoboSelectedPolicy.ShowGroupPanel = False
        GroupDescriptor2.Format = "{1}"
        SortDescriptor7.PropertyName = "cParentName"
        GroupDescriptor2.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor7})
        Me.dgrdRoboSelectedPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor2})
        Me.dgrdRoboSelectedPolicy.ThemeName = "ControlDefault"
        '
        'DropDownRoboParams
        '
        Me.DropDownRoboParams.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(Me.DropDownRoboParams, "DropDownRoboParams")
        Me.DropDownRoboParams.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownRoboParams.Name = "DropDownRoboParams"
        Me.DropDownRoboParams.ThemeName = "ControlDefault"
        '
        'GrpRoboPolicyName
        '
        Me.GrpRoboPolicyName.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpRoboPolicyName, "GrpRoboPolicyName")
        Me.GrpRoboPolicyName.Controls.Add(Me.DropDownRoboParent)
        Me.GrpRoboPolicyName.Controls.Add(Me.chkRoboIsGroup)
        Me.GrpRoboPolicyName.Controls.Add(Me.RadCheckBox1)
        Me.GrpRoboPolicyName.Controls.Add(Me.lblRoboParent)
        Me.GrpRoboPolicyName.Controls.Add(Me.txtRoboPolicyName)
        Me.GrpRoboPolicyName.Controls.Add(Me.lblRoboPolicyName)
        Me.GrpRoboPolicyName.Name = "GrpRoboPolicyName"
        Me.GrpRoboPolicyName.ThemeName = "ControlDefault"
        '
        'DropDownRoboParent
        '
        Me.DropDownRoboParent.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownRoboParent, "DropDownRoboParent")
        Me.DropDownRoboParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownRoboParent.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownRoboParent.Name = "DropDownRoboParent"
        Me.DropDownRoboParent.ThemeName = "ControlDefault"
        '
        'chkRoboIsGroup
        '
        resources.ApplyResources(Me.chkRoboIsGroup, "chkRoboIsGroup")
        Me.chkRoboIsGroup.Name = "chkRoboIsGroup"
        Me.chkRoboIsGroup.ThemeName = "ControlDefault"
        '
        'RadCheckBox1
        '
        resources.ApplyResources(Me.RadCheckBox1, "RadCheckBox1")
        Me.RadCheckBox1.Name = "RadCheckBox1"
        Me.RadCheckBox1.ThemeName = "ControlDefault"
        '
        'lblRoboParent
        '
        resources.ApplyResources(Me.lblRoboParent, "lblRoboParent")
        Me.lblRoboParent.Name = "lblRoboParent"
        Me.lblRoboParent.ThemeName = "ControlDefault"
        '
        'txtRoboPolicyName
        '
        resources.ApplyResources(Me.txtRoboPolicyName, "txtRoboPolicyName")
        Me.txtRoboPolicyName.Name = "txtRoboPolicyName"
        Me.txtRoboPolicyName.ShowClearButton = True
        Me.txtRoboPolicyName.ThemeName = "ControlDefault"
        '
        'lblRoboPolicyName
        '
        resources.ApplyResources(Me.lblRoboPolicyName, "lblRoboPolicyName")
        Me.lblRoboPolicyName.Name = "lblRoboPolicyName"
        Me.lblRoboPolicyName.ThemeName = "ControlDefault"
        '
        'GroupRoboPolicies
        '
        Me.GroupRoboPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupRoboPolicies, "GroupRoboPolicies")
        Me.GroupRoboPolicies.Controls.Add(Me.TreeViewRobo)
        Me.GroupRoboPolicies.Controls.Add(Me.txtRoboFilter)
        Me.GroupRoboPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupRoboPolicies.Name = "GroupRoboPolicies"
        Me.GroupRoboPolicies.ThemeName = "ControlDefault"
        '
        'TreeViewRobo
        '
        Me.TreeViewRobo.AllowDragDrop = True
        Me.TreeViewRobo.AllowDrop = True
        Me.TreeViewRobo.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewRobo.CheckBoxes = True
        Me.TreeViewRobo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewRobo, "TreeViewRobo")
        Me.TreeViewRobo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewRobo.ImageList = Me.ImageList1
        Me.TreeViewRobo.KeyboardSearchEnabled = True
        Me.TreeViewRobo.Name = "TreeViewRobo"
        RadTreeNode1.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode1.Expanded = True
        RadTreeNode1.Image = CType(resources.GetObject("RadTreeNode1.Image"), System.Drawing.Image)
        RadTreeNode1.ImageKey = "RootSymbols"
        RadTreeNode1.Name = "Root"
        RadTreeNode1.Text = "Root"
        Me.TreeViewRobo.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode1})
        Me.TreeViewRobo.ShowLines = True
        Me.TreeViewRobo.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewRobo.SpacingBetweenNodes = -1
        Me.TreeViewRobo.ThemeName = "ControlDefault"
        Me.TreeViewRobo.TriStateMode = True
        '
        'txtRoboFilter
        '
        resources.ApplyResources(Me.txtRoboFilter, "txtRoboFilter")
        Me.txtRoboFilter.Name = "txtRoboFilter"
        Me.txtRoboFilter.ShowClearButton = True
        '
        'TabAccountCopierPolicies
        '
        Me.TabAccountCopierPolicies.Controls.Add(Me.btnAccountCopierDelete)
        Me.TabAccountCopierPolicies.Controls.Add(Me.btnAccountCopierUpdate)
        Me.TabAccountCopierPolicies.Controls.Add(Me.btnAccountCopierClose)
        Me.TabAccountCopierPolicies.Controls.Add(Me.btnAccountCopierAdd)
        Me.TabAccountCopierPolicies.Controls.Add(Me.lblAccountCopierNote)
        Me.TabAccountCopierPolicies.Controls.Add(Me.GrpAccountCopierMultieditDgrd)
        Me.TabAccountCopierPolicies.Controls.Add(Me.btnAccountCopierEnabledDisableGroupng)
        Me.TabAccountCopierPolicies.Controls.Add(Me.GroupAccountCopierSelectedPolicies)
        Me.TabAccountCopierPolicies.Controls.Add(Me.GrpAccountCopierPolicyName)
        Me.TabAccountCopierPolicies.Controls.Add(Me.GroupAccountCopierPolicies)
        resources.ApplyResources(Me.TabAccountCopierPolicies, "TabAccountCopierPolicies")
        Me.TabAccountCopierPolicies.Name = "TabAccountCopierPolicies"
        Me.TabAccountCopierPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAccountCopierDelete
        '
        resources.ApplyResources(Me.btnAccountCopierDelete, "btnAccountCopierDelete")
        Me.btnAccountCopierDelete.Name = "btnAccountCopierDelete"
        Me.btnAccountCopierDelete.ThemeName = "ControlDefault"
        '
        'btnAccountCopierUpdate
        '
        resources.ApplyResources(Me.btnAccountCopierUpdate, "btnAccountCopierUpdate")
        Me.btnAccountCopierUpdate.Name = "btnAccountCopierUpdate"
        Me.btnAccountCopierUpdate.ThemeName = "ControlDefault"
        '
        'btnAccountCopierClose
        '
        resources.ApplyResources(Me.btnAccountCopierClose, "btnAccountCopierClose")
        Me.btnAccountCopierClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAccountCopierClose.Name = "btnAccountCopierClose"
        Me.btnAccountCopierClose.ThemeName = "ControlDefault"
        '
        'btnAccountCopierAdd
        '
        resources.ApplyResources(Me.btnAccountCopierAdd, "btnAccountCopierAdd")
        Me.btnAccountCopierAdd.Name = "btnAccountCopierAdd"
        Me.btnAccountCopierAdd.ThemeName = "ControlDefault"
        '
        'lblAccountCopierNote
        '
        resources.ApplyResources(Me.lblAccountCopierNote, "lblAccountCopierNote")
        Me.lblAccountCopierNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblAccountCopierNote.BorderVisible = True
        Me.lblAccountCopierNote.Controls.Add(Me.btnAccountCopierHideNote)
        Me.lblAccountCopierNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblAccountCopierNote.Image = My.Resources.Resources.Warning
        Me.lblAccountCopierNote.Name = "lblAccountCopierNote"
        Me.lblAccountCopierNote.ThemeName = "ControlDefault"
        '
        'btnAccountCopierHideNote
        '
        resources.ApplyResources(Me.btnAccountCopierHideNote, "btnAccountCopierHideNote")
        Me.btnAccountCopierHideNote.Name = "btnAccountCopierHideNote"
        Me.btnAccountCopierHideNote.TabStop = True
        '
        'GrpAccountCopierMultieditDgrd
        '
        Me.GrpAccountCopierMultieditDgrd.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpAccountCopierMultieditDgrd, "GrpAccountCopierMultieditDgrd")
        Me.GrpAccountCopierMultieditDgrd.Controls.Add(Me.dgrdAccountCopierMultiedit)
        Me.GrpAccountCopierMultieditDgrd.Name = "GrpAccountCopierMultieditDgrd"
        Me.GrpAccountCopierMultieditDgrd.ThemeName = "ControlDefault"
        '
        'dgrdAccountCopierMultiedit
        '
        Me.dgrdAccountCopierMultiedit.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAccountCopierMultiedit, "dgrdAccountCopierMultiedit")
        '
        'dgrdAccountCopierMultiedit.MasterTemplate
        '
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AllowRowResize = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AutoExpandGroups = True
        Me.dgrdAccountCopierMultiedit.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        resources.ApplyResources(GridViewCheckBoxColumn29, "GridViewCheckBoxColumn29")
        GridViewCheckBoxColumn29.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn29.Name = "cEnable"
        GridViewCheckBoxColumn29.Width = 54
        GridViewCheckBoxColumn29.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        resources.ApplyResources(GridViewCheckBoxColumn30, "GridViewCheckBoxColumn30")
        GridViewCheckBoxColumn30.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn30.Name = "cSameDirection"
        GridViewCheckBoxColumn30.Width = 76
        GridViewCheckBoxColumn30.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        resources.ApplyResources(GridViewCheckBoxColumn31, "GridViewCheckBoxColumn31")
        GridViewCheckBoxColumn31.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn31.Name = "cOppositeMirrorIfCloseNotFound"
        GridViewCheckBoxColumn31.Width = 76
        GridViewCheckBoxColumn31.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn49.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn49, "GridViewComboBoxColumn49")
        GridViewComboBoxColumn49.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn49.Name = "cTypesToMirror"
        GridViewComboBoxColumn49.Width = 79
        GridViewComboBoxColumn50.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn50, "GridViewComboBoxColumn50")
        GridViewComboBoxColumn50.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn50.Name = "cOrdersToMirror"
        GridViewComboBoxColumn50.Width = 81
        resources.ApplyResources(GridViewTextBoxColumn115, "GridViewTextBoxColumn115")
        GridViewTextBoxColumn115.Name = "cPercentageValue"
        GridViewTextBoxColumn115.Width = 69
        resources.ApplyResources(GridViewTextBoxColumn116, "GridViewTextBoxColumn116")
        GridViewTextBoxColumn116.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn116.Name = "cSlippage"
        GridViewTextBoxColumn116.Width = 111
        Me.dgrdAccountCopierMultiedit.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn29, GridViewCheckBoxColumn30, GridViewCheckBoxColumn31, GridViewComboBoxColumn49, GridViewComboBoxColumn50, GridViewTextBoxColumn115, GridViewTextBoxColumn116})
        Me.dgrdAccountCopierMultiedit.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAccountCopierMultiedit.MasterTemplate.EnableGrouping = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAccountCopierMultiedit.MasterTemplate.ViewDefinition = TableViewDefinition7
        Me.dgrdAccountCopierMultiedit.Name = "dgrdAccountCopierMultiedit"
        Me.dgrdAccountCopierMultiedit.ThemeName = "ControlDefault"
        '
        'btnAccountCopierEnabledDisableGroupng
        '
        resources.ApplyResources(Me.btnAccountCopierEnabledDisableGroupng, "btnAccountCopierEnabledDisableGroupng")
        Me.btnAccountCopierEnabledDisableGroupng.BackColor = System.Drawing.Color.Transparent
        Me.btnAccountCopierEnabledDisableGroupng.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnAccountCopierEnabledDisableGroupng.Name = "btnAccountCopierEnabledDisableGroupng"
        Me.btnAccountCopierEnabledDisableGroupng.TabStop = True
        '
        'GroupAccountCopierSelectedPolicies
        '
        Me.GroupAccountCopierSelectedPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupAccountCopierSelectedPolicies, "GroupAccountCopierSelectedPolicies")
        Me.GroupAccountCopierSelectedPolicies.Controls.Add(Me.dgrdAccountCopierSelectedPolicy)
        Me.GroupAccountCopierSelectedPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupAccountCopierSelectedPolicies.Name = "GroupAccountCopierSelectedPolicies"
        Me.GroupAccountCopierSelectedPolicies.ThemeName = "ControlDefault"
        '
        'dgrdAccountCopierSelectedPolicy
        '
        Me.dgrdAccountCopierSelectedPolicy.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAccountCopierSelectedPolicy, "dgrdAccountCopierSelectedPolicy")
        '
        'dgrdAccountCopierSelectedPolicy.MasterTemplate
        '
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn32.AllowResize = False
        GridViewCheckBoxColumn32.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn32.FieldName = "isSelected"
        resources.ApplyResources(GridViewCheckBoxColumn32, "GridViewCheckBoxColumn32")
        GridViewCheckBoxColumn32.Name = "cSelected"
        GridViewCheckBoxColumn32.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn117.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn117, "GridViewTextBoxColumn117")
        GridViewTextBoxColumn117.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn117.Name = "cSymbolName"
        GridViewTextBoxColumn117.ReadOnly = True
        GridViewTextBoxColumn117.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn117.Width = 97
        GridViewTextBoxColumn118.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn118, "GridViewTextBoxColumn118")
        GridViewTextBoxColumn118.IsVisible = False
        GridViewTextBoxColumn118.Name = "cSymbolID"
        GridViewTextBoxColumn118.ReadOnly = True
        GridViewTextBoxColumn118.Width = 48
        GridViewTextBoxColumn119.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn119, "GridViewTextBoxColumn119")
        GridViewTextBoxColumn119.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn119.IsVisible = False
        GridViewTextBoxColumn119.Name = "cParentName"
        GridViewTextBoxColumn119.ReadOnly = True
        GridViewTextBoxColumn119.Width = 32
        GridViewCheckBoxColumn33.FieldName = "Enable"
        resources.ApplyResources(GridViewCheckBoxColumn33, "GridViewCheckBoxColumn33")
        GridViewCheckBoxColumn33.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn33.Name = "cEnable"
        GridViewCheckBoxColumn33.Width = 56
        GridViewCheckBoxColumn33.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewCheckBoxColumn34.FieldName = "SameDirection"
        resources.ApplyResources(GridViewCheckBoxColumn34, "GridViewCheckBoxColumn34")
        GridViewCheckBoxColumn34.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn34.Name = "cSameDirection"
        GridViewCheckBoxColumn34.Width = 56
        GridViewCheckBoxColumn34.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewCheckBoxColumn35.FieldName = "OppositeMirrorIfCloseNotFound"
        resources.ApplyResources(GridViewCheckBoxColumn35, "GridViewCheckBoxColumn35")
        GridViewCheckBoxColumn35.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn35.Name = "cOppositeMirrorIfCloseNotFound"
        GridViewCheckBoxColumn35.Width = 56
        GridViewCheckBoxColumn35.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn51.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn51.FieldName = "TypesToMirror"
        resources.ApplyResources(GridViewComboBoxColumn51, "GridViewComboBoxColumn51")
        GridViewComboBoxColumn51.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn51.Name = "cTypesToMirror"
        GridViewComboBoxColumn51.Width = 44
        GridViewComboBoxColumn52.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn52.FieldName = "OrdersToMirror"
        resources.ApplyResources(GridViewComboBoxColumn52, "GridViewComboBoxColumn52")
        GridViewComboBoxColumn52.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn52.Name = "cOrdersToMirror"
        GridViewComboBoxColumn52.Width = 56
        GridViewTextBoxColumn120.FieldName = "PercentageValue"
        resources.ApplyResources(GridViewTextBoxColumn120, "GridViewTextBoxColumn120")
        GridViewTextBoxColumn120.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn120.Name = "cPercentageValue"
        GridViewTextBoxColumn120.Width = 60
        GridViewTextBoxColumn121.FieldName = "Slippage"
        resources.ApplyResources(GridViewTextBoxColumn121, "GridViewTextBoxColumn121")
        GridViewTextBoxColumn121.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn121.Name = "cSlippage"
        GridViewTextBoxColumn121.Width = 72
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn32, GridViewTextBoxColumn117, GridViewTextBoxColumn118, GridViewTextBoxColumn119, GridViewCheckBoxColumn33, GridViewCheckBoxColumn34, GridViewCheckBoxColumn35, GridViewComboBoxColumn51, GridViewComboBoxColumn52, GridViewTextBoxColumn120, GridViewTextBoxColumn121})
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.EnableGrouping = True
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor4.PropertyName = "cSymbolName"
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor4})
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.ViewDefinition = TableViewDefinition8
        Me.dgrdAccountCopierSelectedPolicy.Name = "dgrdAccountCopierSelectedPolicy"
        Me.dgrdAccountCopierSelectedPolicy.ShowGroupPanel = False
        GroupDescriptor3.Format = "{1}"
        SortDescriptor8.PropertyName = "cParentName"
        GroupDescriptor3.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor8})
        Me.dgrdAccountCopierSelectedPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor3})
        Me.dgrdAccountCopierSelectedPolicy.ThemeName = "ControlDefault"
        '
        'GrpAccountCopierPolicyName
        '
        Me.GrpAccountCopierPolicyName.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpAccountCopierPolicyName, "GrpAccountCopierPolicyName")
        Me.GrpAccountCopierPolicyName.Controls.Add(Me.DropDownCopierParent)
        Me.GrpAccountCopierPolicyName.Controls.Add(Me.chkCopierIsGroup)
        Me.GrpAccountCopierPolicyName.Controls.Add(Me.lblCopierParent)
        Me.GrpAccountCopierPolicyName.Controls.Add(Me.txtAccountCopierPolicyName)
        Me.GrpAccountCopierPolicyName.Controls.Add(Me.lblAccountCopierPolicyName)
        Me.GrpAccountCopierPolicyName.Name = "GrpAccountCopierPolicyName"
        Me.GrpAccountCopierPolicyName.ThemeName = "ControlDefault"
        '
        'DropDownCopierParent
        '
        Me.DropDownCopierParent.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownCopierParent, "DropDownCopierParent")
        Me.DropDownCopierParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCopierParent.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownCopierParent.Name = "DropDownCopierParent"
        Me.DropDownCopierParent.ThemeName = "ControlDefault"
        '
        'chkCopierIsGroup
        '
        resources.ApplyResources(Me.chkCopierIsGroup, "chkCopierIsGroup")
        Me.chkCopierIsGroup.Name = "chkCopierIsGroup"
        Me.chkCopierIsGroup.ThemeName = "ControlDefault"
        '
        'lblCopierParent
        '
        resources.ApplyResources(Me.lblCopierParent, "lblCopierParent")
        Me.lblCopierParent.Name = "lblCopierParent"
        Me.lblCopierParent.ThemeName = "ControlDefault"
        '
        'txtAccountCopierPolicyName
        '
        resources.ApplyResources(Me.txtAccountCopierPolicyName, "txtAccountCopierPolicyName")
        Me.txtAccountCopierPolicyName.Name = "txtAccountCopierPolicyName"
        Me.txtAccountCopierPolicyName.ShowClearButton = True
        Me.txtAccountCopierPolicyName.ThemeName = "ControlDefault"
        '
        'lblAccountCopierPolicyName
        '
        resources.ApplyResources(Me.lblAccountCopierPolicyName, "lblAccountCopierPolicyName")
        Me.lblAccountCopierPolicyName.Name = "lblAccountCopierPolicyName"
        Me.lblAccountCopierPolicyName.ThemeName = "ControlDefault"
        '
        'GroupAccountCopierPolicies
        '
        Me.GroupAccountCopierPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupAccountCopierPolicies, "GroupAccountCopierPolicies")
        Me.GroupAccountCopierPolicies.Controls.Add(Me.TreeViewCopier)
        Me.GroupAccountCopierPolicies.Controls.Add(Me.txtCopierFilter)
        Me.GroupAccountCopierPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupAccountCopierPolicies.Name = "GroupAccountCopierPolicies"
        Me.GroupAccountCopierPolicies.ThemeName = "ControlDefault"
        '
        'TreeViewCopier
        '
        Me.TreeViewCopier.AllowDragDrop = True
        Me.TreeViewCopier.AllowDrop = True
        Me.TreeViewCopier.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewCopier.CheckBoxes = True
        Me.TreeViewCopier.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewCopier, "TreeViewCopier")
        Me.TreeViewCopier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewCopier.ImageList = Me.ImageList1
        Me.TreeViewCopier.KeyboardSearchEnabled = True
        Me.TreeViewCopier.Name = "TreeViewCopier"
        RadTreeNode2.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode2.Expanded = True
        RadTreeNode2.Image = CType(resources.GetObject("RadTreeNode2.Image"), System.Drawing.Image)
        RadTreeNode2.ImageKey = "RootSymbols"
        RadTreeNode2.Name = "Root"
        RadTreeNode2.Text = "Root"
        Me.TreeViewCopier.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode2})
        Me.TreeViewCopier.ShowLines = True
        Me.TreeViewCopier.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewCopier.SpacingBetweenNodes = -1
        Me.TreeViewCopier.ThemeName = "ControlDefault"
        Me.TreeViewCopier.TriStateMode = True
        '
        'txtCopierFilter
        '
        resources.ApplyResources(Me.txtCopierFilter, "txtCopierFilter")
        Me.txtCopierFilter.Name = "txtCopierFilter"
        Me.txtCopierFilter.ShowClearButton = True
        '
        'TabAgentCommissionPolicies
        '
        Me.TabAgentCommissionPolicies.Controls.Add(Me.btnAgentCommissionDelete)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.btnAgentCommissionUpdate)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.btnAgentCommissionClose)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.btnAgentCommissionAdd)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.lblAgentCommissionNote)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.GrpAgentCommissionMultieditDgrd)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.btnAgentCommissionEnabledDisableGroupng)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.GroupAgentCommissionSelectedPolicies)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.GrpAgentCommissionPolicyName)
        Me.TabAgentCommissionPolicies.Controls.Add(Me.GroupAgentCommissionPolicies)
        resources.ApplyResources(Me.TabAgentCommissionPolicies, "TabAgentCommissionPolicies")
        Me.TabAgentCommissionPolicies.Name = "TabAgentCommissionPolicies"
        Me.TabAgentCommissionPolicies.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAgentCommissionDelete
        '
        resources.ApplyResources(Me.btnAgentCommissionDelete, "btnAgentCommissionDelete")
        Me.btnAgentCommissionDelete.Name = "btnAgentCommissionDelete"
        Me.btnAgentCommissionDelete.ThemeName = "ControlDefault"
        '
        'btnAgentCommissionUpdate
        '
        resources.ApplyResources(Me.btnAgentCommissionUpdate, "btnAgentCommissionUpdate")
        Me.btnAgentCommissionUpdate.Name = "btnAgentCommissionUpdate"
        Me.btnAgentCommissionUpdate.ThemeName = "ControlDefault"
        '
        'btnAgentCommissionClose
        '
        resources.ApplyResources(Me.btnAgentCommissionClose, "btnAgentCommissionClose")
        Me.btnAgentCommissionClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAgentCommissionClose.Name = "btnAgentCommissionClose"
        Me.btnAgentCommissionClose.ThemeName = "ControlDefault"
        '
        'btnAgentCommissionAdd
        '
        resources.ApplyResources(Me.btnAgentCommissionAdd, "btnAgentCommissionAdd")
        Me.btnAgentCommissionAdd.Name = "btnAgentCommissionAdd"
        Me.btnAgentCommissionAdd.ThemeName = "ControlDefault"
        '
        'lblAgentCommissionNote
        '
        resources.ApplyResources(Me.lblAgentCommissionNote, "lblAgentCommissionNote")
        Me.lblAgentCommissionNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblAgentCommissionNote.BorderVisible = True
        Me.lblAgentCommissionNote.Controls.Add(Me.btnAgentCommissionHideNote)
        Me.lblAgentCommissionNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblAgentCommissionNote.Image = My.Resources.Resources.Warning
        Me.lblAgentCommissionNote.Name = "lblAgentCommissionNote"
        Me.lblAgentCommissionNote.ThemeName = "ControlDefault"
        '
        'btnAgentCommissionHideNote
        '
        resources.ApplyResources(Me.btnAgentCommissionHideNote, "btnAgentCommissionHideNote")
        Me.btnAgentCommissionHideNote.Name = "btnAgentCommissionHideNote"
        Me.btnAgentCommissionHideNote.TabStop = True
        '
        'GrpAgentCommissionMultieditDgrd
        '
        Me.GrpAgentCommissionMultieditDgrd.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpAgentCommissionMultieditDgrd, "GrpAgentCommissionMultieditDgrd")
        Me.GrpAgentCommissionMultieditDgrd.Controls.Add(Me.dgrdAgentCommissionMultiedit)
        Me.GrpAgentCommissionMultieditDgrd.Name = "GrpAgentCommissionMultieditDgrd"
        Me.GrpAgentCommissionMultieditDgrd.ThemeName = "ControlDefault"
        '
        'dgrdAgentCommissionMultiedit
        '
        Me.dgrdAgentCommissionMultiedit.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAgentCommissionMultiedit, "dgrdAgentCommissionMultiedit")
        '
        'dgrdAgentCommissionMultiedit.MasterTemplate
        '
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AllowRowResize = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AutoExpandGroups = True
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        resources.ApplyResources(GridViewCheckBoxColumn36, "GridViewCheckBoxColumn36")
        GridViewCheckBoxColumn36.Name = "cBrokerCommission"
        GridViewCheckBoxColumn36.Width = 77
        GridViewCheckBoxColumn36.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn53.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn53, "GridViewComboBoxColumn53")
        GridViewComboBoxColumn53.Name = "cOpenCommissionType"
        GridViewComboBoxColumn53.Width = 117
        resources.ApplyResources(GridViewTextBoxColumn122, "GridViewTextBoxColumn122")
        GridViewTextBoxColumn122.Name = "cOpenCommission"
        GridViewTextBoxColumn122.Width = 120
        GridViewComboBoxColumn54.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        resources.ApplyResources(GridViewComboBoxColumn54, "GridViewComboBoxColumn54")
        GridViewComboBoxColumn54.Name = "cCloseCommissionType"
        GridViewComboBoxColumn54.Width = 111
        resources.ApplyResources(GridViewTextBoxColumn123, "GridViewTextBoxColumn123")
        GridViewTextBoxColumn123.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn123.Name = "cCloseCommission"
        GridViewTextBoxColumn123.Width = 119
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn36, GridViewComboBoxColumn53, GridViewTextBoxColumn122, GridViewComboBoxColumn54, GridViewTextBoxColumn123})
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.EnableGrouping = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdAgentCommissionMultiedit.MasterTemplate.ViewDefinition = TableViewDefinition9
        Me.dgrdAgentCommissionMultiedit.Name = "dgrdAgentCommissionMultiedit"
        Me.dgrdAgentCommissionMultiedit.ThemeName = "ControlDefault"
        '
        'btnAgentCommissionEnabledDisableGroupng
        '
        resources.ApplyResources(Me.btnAgentCommissionEnabledDisableGroupng, "btnAgentCommissionEnabledDisableGroupng")
        Me.btnAgentCommissionEnabledDisableGroupng.BackColor = System.Drawing.Color.Transparent
        Me.btnAgentCommissionEnabledDisableGroupng.LinkColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnAgentCommissionEnabledDisableGroupng.Name = "btnAgentCommissionEnabledDisableGroupng"
        Me.btnAgentCommissionEnabledDisableGroupng.TabStop = True
        '
        'GroupAgentCommissionSelectedPolicies
        '
        Me.GroupAgentCommissionSelectedPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupAgentCommissionSelectedPolicies, "GroupAgentCommissionSelectedPolicies")
        Me.GroupAgentCommissionSelectedPolicies.Controls.Add(Me.dgrdAgentCommissionSelectedPolicy)
        Me.GroupAgentCommissionSelectedPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupAgentCommissionSelectedPolicies.Name = "GroupAgentCommissionSelectedPolicies"
        Me.GroupAgentCommissionSelectedPolicies.ThemeName = "ControlDefault"
        '
        'dgrdAgentCommissionSelectedPolicy
        '
        Me.dgrdAgentCommissionSelectedPolicy.AutoSizeRows = True
        resources.ApplyResources(Me.dgrdAgentCommissionSelectedPolicy, "dgrdAgentCommissionSelectedPolicy")
        '
        'dgrdAgentCommissionSelectedPolicy.MasterTemplate
        '
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowAddNewRow = False
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowDeleteRow = False
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowRowResize = False
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewCheckBoxColumn37.AllowResize = False
        GridViewCheckBoxColumn37.EnableHeaderCheckBox = True
        GridViewCheckBoxColumn37.FieldName = "isSelected"
        resources.ApplyResources(GridViewCheckBoxColumn37, "GridViewCheckBoxColumn37")
        GridViewCheckBoxColumn37.Name = "cSelected"
        GridViewCheckBoxColumn37.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewTextBoxColumn124.FieldName = "CurrencyName"
        resources.ApplyResources(GridViewTextBoxColumn124, "GridViewTextBoxColumn124")
        GridViewTextBoxColumn124.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn124.Name = "cSymbolName"
        GridViewTextBoxColumn124.ReadOnly = True
        GridViewTextBoxColumn124.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn124.Width = 162
        GridViewTextBoxColumn125.FieldName = "CurrencyId"
        resources.ApplyResources(GridViewTextBoxColumn125, "GridViewTextBoxColumn125")
        GridViewTextBoxColumn125.IsVisible = False
        GridViewTextBoxColumn125.Name = "cSymbolID"
        GridViewTextBoxColumn125.ReadOnly = True
        GridViewTextBoxColumn125.Width = 48
        GridViewTextBoxColumn126.FieldName = "ParentName"
        resources.ApplyResources(GridViewTextBoxColumn126, "GridViewTextBoxColumn126")
        GridViewTextBoxColumn126.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn126.IsVisible = False
        GridViewTextBoxColumn126.Name = "cParentName"
        GridViewTextBoxColumn126.ReadOnly = True
        GridViewTextBoxColumn126.Width = 32
        GridViewCheckBoxColumn38.FieldName = "BrokerCommission"
        resources.ApplyResources(GridViewCheckBoxColumn38, "GridViewCheckBoxColumn38")
        GridViewCheckBoxColumn38.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewCheckBoxColumn38.Name = "cBrokerCommission"
        GridViewCheckBoxColumn38.Width = 58
        GridViewCheckBoxColumn38.EditMode = Telerik.WinControls.UI.EditMode.OnValueChange
        GridViewComboBoxColumn55.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn55.FieldName = "OpenCommissionType"
        resources.ApplyResources(GridViewComboBoxColumn55, "GridViewComboBoxColumn55")
        GridViewComboBoxColumn55.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn55.Name = "cOpenCommissionType"
        GridViewComboBoxColumn55.Width = 69
        GridViewTextBoxColumn127.FieldName = "OpenCommissionValue"
        resources.ApplyResources(GridViewTextBoxColumn127, "GridViewTextBoxColumn127")
        GridViewTextBoxColumn127.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn127.Name = "cOpenCommission"
        GridViewTextBoxColumn127.Width = 73
        GridViewComboBoxColumn56.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        GridViewComboBoxColumn56.FieldName = "CloseCommissionType"
        resources.ApplyResources(GridViewComboBoxColumn56, "GridViewComboBoxColumn56")
        GridViewComboBoxColumn56.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewComboBoxColumn56.Name = "cCloseCommissionType"
        GridViewComboBoxColumn56.Width = 73
        GridViewTextBoxColumn128.FieldName = "CloseCommissionValue"
        resources.ApplyResources(GridViewTextBoxColumn128, "GridViewTextBoxColumn128")
        GridViewTextBoxColumn128.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GridViewTextBoxColumn128.Name = "cCloseCommission"
        GridViewTextBoxColumn128.Width = 60
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewCheckBoxColumn37, GridViewTextBoxColumn124, GridViewTextBoxColumn125, GridViewTextBoxColumn126, GridViewCheckBoxColumn38, GridViewComboBoxColumn55, GridViewTextBoxColumn127, GridViewComboBoxColumn56, GridViewTextBoxColumn128})
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.EnableGrouping = True
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.AllowSearchRow = True
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor5.PropertyName = "cSymbolName"
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor5})
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.ViewDefinition = TableViewDefinition10
        Me.dgrdAgentCommissionSelectedPolicy.Name = "dgrdAgentCommissionSelectedPolicy"
        Me.dgrdAgentCommissionSelectedPolicy.ShowGroupPanel = False
        GroupDescriptor4.Format = "{1}"
        SortDescriptor9.PropertyName = "cParentName"
        GroupDescriptor4.GroupNames.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor9})
        Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate.GroupDescriptors.AddRange(New Telerik.WinControls.Data.GroupDescriptor() {GroupDescriptor4})
        Me.dgrdAgentCommissionSelectedPolicy.ThemeName = "ControlDefault"
        '
        'GrpAgentCommissionPolicyName
        '
        Me.GrpAgentCommissionPolicyName.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GrpAgentCommissionPolicyName, "GrpAgentCommissionPolicyName")
        Me.GrpAgentCommissionPolicyName.Controls.Add(Me.DropDownAgentParent)
        Me.GrpAgentCommissionPolicyName.Controls.Add(Me.chkAgentIsGroup)
        Me.GrpAgentCommissionPolicyName.Controls.Add(Me.lblAgentParent)
        Me.GrpAgentCommissionPolicyName.Controls.Add(Me.txtAgentCommissionPolicyName)
        Me.GrpAgentCommissionPolicyName.Controls.Add(Me.lblAgentCommissionPolicyName)
        Me.GrpAgentCommissionPolicyName.Name = "GrpAgentCommissionPolicyName"
        Me.GrpAgentCommissionPolicyName.ThemeName = "ControlDefault"
        '
        'DropDownAgentParent
        '
        Me.DropDownAgentParent.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownAgentParent, "DropDownAgentParent")
        Me.DropDownAgentParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownAgentParent.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.DropDownAgentParent.Name = "DropDownAgentParent"
        Me.DropDownAgentParent.ThemeName = "ControlDefault"
        '
        'chkAgentIsGroup
        '
        resources.ApplyResources(Me.chkAgentIsGroup, "chkAgentIsGroup")
        Me.chkAgentIsGroup.Name = "chkAgentIsGroup"
        Me.chkAgentIsGroup.ThemeName = "ControlDefault"
        '
        'lblAgentParent
        '
        resources.ApplyResources(Me.lblAgentParent, "lblAgentParent")
        Me.lblAgentParent.Name = "lblAgentParent"
        Me.lblAgentParent.ThemeName = "ControlDefault"
        '
        'txtAgentCommissionPolicyName
        '
        resources.ApplyResources(Me.txtAgentCommissionPolicyName, "txtAgentCommissionPolicyName")
        Me.txtAgentCommissionPolicyName.Name = "txtAgentCommissionPolicyName"
        Me.txtAgentCommissionPolicyName.ShowClearButton = True
        Me.txtAgentCommissionPolicyName.ThemeName = "ControlDefault"
        '
        'lblAgentCommissionPolicyName
        '
        resources.ApplyResources(Me.lblAgentCommissionPolicyName, "lblAgentCommissionPolicyName")
        Me.lblAgentCommissionPolicyName.Name = "lblAgentCommissionPolicyName"
        Me.lblAgentCommissionPolicyName.ThemeName = "ControlDefault"
        '
        'GroupAgentCommissionPolicies
        '
        Me.GroupAgentCommissionPolicies.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        resources.ApplyResources(Me.GroupAgentCommissionPolicies, "GroupAgentCommissionPolicies")
        Me.GroupAgentCommissionPolicies.Controls.Add(Me.TreeViewAgent)
        Me.GroupAgentCommissionPolicies.Controls.Add(Me.txtAgentFilter)
        Me.GroupAgentCommissionPolicies.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.GroupAgentCommissionPolicies.Name = "GroupAgentCommissionPolicies"
        Me.GroupAgentCommissionPolicies.ThemeName = "ControlDefault"
        '
        'TreeViewAgent
        '
        Me.TreeViewAgent.AllowDragDrop = True
        Me.TreeViewAgent.AllowDrop = True
        Me.TreeViewAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewAgent.CheckBoxes = True
        Me.TreeViewAgent.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.TreeViewAgent, "TreeViewAgent")
        Me.TreeViewAgent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewAgent.ImageList = Me.ImageList1
        Me.TreeViewAgent.KeyboardSearchEnabled = True
        Me.TreeViewAgent.Name = "TreeViewAgent"
        RadTreeNode3.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode3.Expanded = True
        RadTreeNode3.Image = CType(resources.GetObject("RadTreeNode3.Image"), System.Drawing.Image)
        RadTreeNode3.ImageKey = "RootSymbols"
        RadTreeNode3.Name = "Root"
        RadTreeNode3.Text = "Root"
        Me.TreeViewAgent.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode3})
        Me.TreeViewAgent.ShowLines = True
        Me.TreeViewAgent.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewAgent.SpacingBetweenNodes = -1
        Me.TreeViewAgent.ThemeName = "ControlDefault"
        Me.TreeViewAgent.TriStateMode = True
        '
        'txtAgentFilter
        '
        resources.ApplyResources(Me.txtAgentFilter, "txtAgentFilter")
        Me.txtAgentFilter.Name = "txtAgentFilter"
        Me.txtAgentFilter.ShowClearButton = True
        '
        'RadTabbedFormControlTab1
        '
        resources.ApplyResources(Me.RadTabbedFormControlTab1, "RadTabbedFormControlTab1")
        Me.RadTabbedFormControlTab1.Name = "RadTabbedFormControlTab1"
        '
        'RadContextMenuClientGenPolicies2
        '
        Me.RadContextMenuClientGenPolicies2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemSelectAllClientGenericPolicies2})
        Me.RadContextMenuClientGenPolicies2.ThemeName = "ControlDefault"
        '
        'MenuItemSelectAllClientGenericPolicies2
        '
        Me.MenuItemSelectAllClientGenericPolicies2.Name = "MenuItemSelectAllClientGenericPolicies2"
        resources.ApplyResources(Me.MenuItemSelectAllClientGenericPolicies2, "MenuItemSelectAllClientGenericPolicies2")
        Me.MenuItemSelectAllClientGenericPolicies2.UseCompatibleTextRendering = False
        '
        'txtMaxQuantity
        '
        resources.ApplyResources(Me.txtMaxQuantity, "txtMaxQuantity")
        Me.txtMaxQuantity.Name = "txtMaxQuantity"
        Me.txtMaxQuantity.ShowClearButton = True
        Me.txtMaxQuantity.ThemeName = "ControlDefault"
        '
        'lblMaxQuantity
        '
        resources.ApplyResources(Me.lblMaxQuantity, "lblMaxQuantity")
        Me.lblMaxQuantity.Name = "lblMaxQuantity"
        Me.lblMaxQuantity.ThemeName = "ControlDefault"
        '
        'frmClientsPolicies
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnGenericCancel
        Me.Controls.Add(Me.RadTabbedFormControls)
        Me.MinimizeBox = False
        Me.Name = "frmClientsPolicies"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ThemeName = "ControlDefault"
        CType(Me.RadTabbedFormControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabbedFormControls.ResumeLayout(False)
        Me.TabClientCurrenciesPolicies.ResumeLayout(False)
        Me.TabClientCurrenciesPolicies.PerformLayout()
        CType(Me.GrpMultieditDgrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMultieditDgrd.ResumeLayout(False)
        CType(Me.dgrdMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdMultiedit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrenciesNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblCurrenciesNote.ResumeLayout(False)
        Me.lblCurrenciesNote.PerformLayout()
        CType(Me.btnCurrenciesUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCurrenciesAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPolicyName.ResumeLayout(False)
        Me.GrpPolicyName.PerformLayout()
        CType(Me.chkIsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrenciesPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupCurrenciesSelectedPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupCurrenciesSelectedPolicies.ResumeLayout(False)
        Me.GroupCurrenciesSelectedPolicies.PerformLayout()
        CType(Me.dgrdCurrenciesSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdCurrenciesSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownParams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupClientCurrenciesPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupClientCurrenciesPolicies.ResumeLayout(False)
        Me.GroupClientCurrenciesPolicies.PerformLayout()
        CType(Me.TreeViewClientCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientCurrenciesFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabClientGenericPolicies.ResumeLayout(False)
        CType(Me.lblGenericNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblGenericNote.ResumeLayout(False)
        Me.lblGenericNote.PerformLayout()
        CType(Me.GroupGenericSelectedPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupGenericSelectedPolicies.ResumeLayout(False)
        CType(Me.PageViewGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageViewGenericPolicy.ResumeLayout(False)
        Me.PageGeneralInfo.ResumeLayout(False)
        Me.PageGeneralInfo.PerformLayout()
        CType(Me.txtGenericPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenericPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSlideNews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGMTOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownGMTOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStatementHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStatementFooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementFooter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageTradingProperties.ResumeLayout(False)
        Me.PageTradingProperties.PerformLayout()
        CType(Me.lblCloseCommissionSameDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMarginCallType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCloseCommissionSameDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownLiquidationType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCloseCommissionHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarginCallType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCloseCommissionHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLiquidationType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarginCallValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarginCallValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownHedgeCalcType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLiqPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHedgeCalcType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLiquidationPoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenCommissionHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownOpenCommissionHedge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownOpenCommissionSameDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOpenCommissionSameDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageYesNo.ResumeLayout(False)
        CType(Me.dgrdGenericSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdGenericSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenericDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupClientGenericPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupClientGenericPolicies.ResumeLayout(False)
        CType(Me.dgrdGenericPolicies.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdGenericPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabRoboPolicies.ResumeLayout(False)
        Me.TabRoboPolicies.PerformLayout()
        CType(Me.btnRoboDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRoboUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRoboClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRoboAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoboNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblRoboNote.ResumeLayout(False)
        Me.lblRoboNote.PerformLayout()
        CType(Me.GrpRoboMultieditDgrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRoboMultieditDgrd.ResumeLayout(False)
        CType(Me.dgrdRoboMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdRoboMultiedit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupRoboSelectedPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupRoboSelectedPolicies.ResumeLayout(False)
        Me.GroupRoboSelectedPolicies.PerformLayout()
        CType(Me.dgrdRoboSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdRoboSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownRoboParams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpRoboPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRoboPolicyName.ResumeLayout(False)
        Me.GrpRoboPolicyName.PerformLayout()
        CType(Me.DropDownRoboParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoboIsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadCheckBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoboParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRoboPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoboPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupRoboPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupRoboPolicies.ResumeLayout(False)
        Me.GroupRoboPolicies.PerformLayout()
        CType(Me.TreeViewRobo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRoboFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAccountCopierPolicies.ResumeLayout(False)
        Me.TabAccountCopierPolicies.PerformLayout()
        CType(Me.btnAccountCopierDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAccountCopierUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAccountCopierClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAccountCopierAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccountCopierNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblAccountCopierNote.ResumeLayout(False)
        Me.lblAccountCopierNote.PerformLayout()
        CType(Me.GrpAccountCopierMultieditDgrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAccountCopierMultieditDgrd.ResumeLayout(False)
        CType(Me.dgrdAccountCopierMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAccountCopierMultiedit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupAccountCopierSelectedPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAccountCopierSelectedPolicies.ResumeLayout(False)
        CType(Me.dgrdAccountCopierSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAccountCopierSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAccountCopierPolicyName.ResumeLayout(False)
        Me.GrpAccountCopierPolicyName.PerformLayout()
        CType(Me.DropDownCopierParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopierIsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCopierParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccountCopierPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupAccountCopierPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAccountCopierPolicies.ResumeLayout(False)
        Me.GroupAccountCopierPolicies.PerformLayout()
        CType(Me.TreeViewCopier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopierFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAgentCommissionPolicies.ResumeLayout(False)
        Me.TabAgentCommissionPolicies.PerformLayout()
        CType(Me.btnAgentCommissionDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAgentCommissionUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAgentCommissionClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAgentCommissionAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAgentCommissionNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblAgentCommissionNote.ResumeLayout(False)
        Me.lblAgentCommissionNote.PerformLayout()
        CType(Me.GrpAgentCommissionMultieditDgrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAgentCommissionMultieditDgrd.ResumeLayout(False)
        CType(Me.dgrdAgentCommissionMultiedit.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAgentCommissionMultiedit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupAgentCommissionSelectedPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAgentCommissionSelectedPolicies.ResumeLayout(False)
        CType(Me.dgrdAgentCommissionSelectedPolicy.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdAgentCommissionSelectedPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAgentCommissionPolicyName.ResumeLayout(False)
        Me.GrpAgentCommissionPolicyName.PerformLayout()
        CType(Me.DropDownAgentParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAgentIsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAgentParent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAgentCommissionPolicyName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupAgentCommissionPolicies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAgentCommissionPolicies.ResumeLayout(False)
        Me.GroupAgentCommissionPolicies.PerformLayout()
        CType(Me.TreeViewAgent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAgentFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMaxQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
