<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGaldaRixManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGaldaRixManager))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.GaldaRixPageView = New Telerik.WinControls.UI.RadPageView()
        Me.ItemsPageViewPage = New Telerik.WinControls.UI.RadPageViewPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DropDownListBranches = New Telerik.WinControls.UI.RadCheckedDropDownList()
        Me.lblImageUrl = New Telerik.WinControls.UI.RadLabel()
        Me.txtImageUrl = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAvailableBranches = New Telerik.WinControls.UI.RadLabel()
        Me.txtMakingCharges = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblMakingCharges = New Telerik.WinControls.UI.RadLabel()
        Me.txtDeliveryCharges = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblDeliveryCharges = New Telerik.WinControls.UI.RadLabel()
        Me.txtPremium = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblPremium = New Telerik.WinControls.UI.RadLabel()
        Me.txtVAT = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblVAT = New Telerik.WinControls.UI.RadLabel()
        Me.txtWeight = New Telerik.WinControls.UI.RadSpinEditor()
        Me.lblWeight = New Telerik.WinControls.UI.RadLabel()
        Me.txtCode = New Telerik.WinControls.UI.RadTextBox()
        Me.lblCode = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.lblItemName = New Telerik.WinControls.UI.RadLabel()
        Me.txtItemName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblDescription = New Telerik.WinControls.UI.RadLabel()
        Me.txtDescription = New Telerik.WinControls.UI.RadTextBox()
        Me.chxEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.dgrdItems = New Telerik.WinControls.UI.RadGridView()
        Me.BranchesPageViewPage = New Telerik.WinControls.UI.RadPageViewPage()
        Me.lblAddress = New Telerik.WinControls.UI.RadLabel()
        Me.txtAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.lblBranchName = New Telerik.WinControls.UI.RadLabel()
        Me.txtBranchName = New Telerik.WinControls.UI.RadTextBox()
        Me.dgrdBranches = New Telerik.WinControls.UI.RadGridView()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnUpdate = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        CType(Me.GaldaRixPageView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GaldaRixPageView.SuspendLayout()
        Me.ItemsPageViewPage.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DropDownListBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblImageUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImageUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAvailableBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMakingCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMakingCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDeliveryCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDeliveryCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPremium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPremium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chxEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BranchesPageViewPage.SuspendLayout()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBranchName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBranchName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdBranches.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GaldaRixPageView
        '
        resources.ApplyResources(Me.GaldaRixPageView, "GaldaRixPageView")
        Me.GaldaRixPageView.Controls.Add(Me.ItemsPageViewPage)
        Me.GaldaRixPageView.Controls.Add(Me.BranchesPageViewPage)
        Me.GaldaRixPageView.DefaultPage = Me.ItemsPageViewPage
        Me.GaldaRixPageView.Name = "GaldaRixPageView"
        Me.GaldaRixPageView.SelectedPage = Me.BranchesPageViewPage
        Me.GaldaRixPageView.ThemeName = "ControlDefault"
        CType(Me.GaldaRixPageView.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripScrollingAnimation = Telerik.WinControls.RadEasingType.InOutQuad
        CType(Me.GaldaRixPageView.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = Telerik.WinControls.UI.StripViewButtons.None
        CType(Me.GaldaRixPageView.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ShowItemCloseButton = False
        CType(Me.GaldaRixPageView.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).GradientStyle = Telerik.WinControls.GradientStyles.Solid
        '
        'ItemsPageViewPage
        '
        Me.ItemsPageViewPage.Controls.Add(Me.Panel1)
        Me.ItemsPageViewPage.Controls.Add(Me.lblImageUrl)
        Me.ItemsPageViewPage.Controls.Add(Me.txtImageUrl)
        Me.ItemsPageViewPage.Controls.Add(Me.lblAvailableBranches)
        Me.ItemsPageViewPage.Controls.Add(Me.txtMakingCharges)
        Me.ItemsPageViewPage.Controls.Add(Me.lblMakingCharges)
        Me.ItemsPageViewPage.Controls.Add(Me.txtDeliveryCharges)
        Me.ItemsPageViewPage.Controls.Add(Me.lblDeliveryCharges)
        Me.ItemsPageViewPage.Controls.Add(Me.txtPremium)
        Me.ItemsPageViewPage.Controls.Add(Me.lblPremium)
        Me.ItemsPageViewPage.Controls.Add(Me.txtVAT)
        Me.ItemsPageViewPage.Controls.Add(Me.lblVAT)
        Me.ItemsPageViewPage.Controls.Add(Me.txtWeight)
        Me.ItemsPageViewPage.Controls.Add(Me.lblWeight)
        Me.ItemsPageViewPage.Controls.Add(Me.txtCode)
        Me.ItemsPageViewPage.Controls.Add(Me.lblCode)
        Me.ItemsPageViewPage.Controls.Add(Me.DropDownCurrencies)
        Me.ItemsPageViewPage.Controls.Add(Me.lblScript)
        Me.ItemsPageViewPage.Controls.Add(Me.lblItemName)
        Me.ItemsPageViewPage.Controls.Add(Me.txtItemName)
        Me.ItemsPageViewPage.Controls.Add(Me.lblDescription)
        Me.ItemsPageViewPage.Controls.Add(Me.txtDescription)
        Me.ItemsPageViewPage.Controls.Add(Me.chxEnabled)
        Me.ItemsPageViewPage.Controls.Add(Me.dgrdItems)
        Me.ItemsPageViewPage.ItemSize = New System.Drawing.SizeF(44.0!, 28.0!)
        resources.ApplyResources(Me.ItemsPageViewPage, "ItemsPageViewPage")
        Me.ItemsPageViewPage.Name = "ItemsPageViewPage"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.DropDownListBranches)
        Me.Panel1.Name = "Panel1"
        '
        'DropDownListBranches
        '
        resources.ApplyResources(Me.DropDownListBranches, "DropDownListBranches")
        Me.DropDownListBranches.DropDownAnimationEnabled = False
        Me.DropDownListBranches.Name = "DropDownListBranches"
        Me.DropDownListBranches.ShowCheckAllItems = True
        '
        'lblImageUrl
        '
        resources.ApplyResources(Me.lblImageUrl, "lblImageUrl")
        Me.lblImageUrl.Name = "lblImageUrl"
        '
        'txtImageUrl
        '
        resources.ApplyResources(Me.txtImageUrl, "txtImageUrl")
        Me.txtImageUrl.Name = "txtImageUrl"
        Me.txtImageUrl.ShowClearButton = True
        Me.txtImageUrl.ThemeName = "ControlDefault"
        '
        'lblAvailableBranches
        '
        resources.ApplyResources(Me.lblAvailableBranches, "lblAvailableBranches")
        Me.lblAvailableBranches.Name = "lblAvailableBranches"
        '
        'txtMakingCharges
        '
        resources.ApplyResources(Me.txtMakingCharges, "txtMakingCharges")
        Me.txtMakingCharges.Name = "txtMakingCharges"
        '
        'lblMakingCharges
        '
        resources.ApplyResources(Me.lblMakingCharges, "lblMakingCharges")
        Me.lblMakingCharges.Name = "lblMakingCharges"
        '
        'txtDeliveryCharges
        '
        resources.ApplyResources(Me.txtDeliveryCharges, "txtDeliveryCharges")
        Me.txtDeliveryCharges.Name = "txtDeliveryCharges"
        '
        'lblDeliveryCharges
        '
        resources.ApplyResources(Me.lblDeliveryCharges, "lblDeliveryCharges")
        Me.lblDeliveryCharges.Name = "lblDeliveryCharges"
        '
        'txtPremium
        '
        resources.ApplyResources(Me.txtPremium, "txtPremium")
        Me.txtPremium.Name = "txtPremium"
        '
        'lblPremium
        '
        resources.ApplyResources(Me.lblPremium, "lblPremium")
        Me.lblPremium.Name = "lblPremium"
        '
        'txtVAT
        '
        resources.ApplyResources(Me.txtVAT, "txtVAT")
        Me.txtVAT.Name = "txtVAT"
        '
        'lblVAT
        '
        resources.ApplyResources(Me.lblVAT, "lblVAT")
        Me.lblVAT.Name = "lblVAT"
        '
        'txtWeight
        '
        resources.ApplyResources(Me.txtWeight, "txtWeight")
        Me.txtWeight.Name = "txtWeight"
        '
        'lblWeight
        '
        resources.ApplyResources(Me.lblWeight, "lblWeight")
        Me.lblWeight.Name = "lblWeight"
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ShowClearButton = True
        Me.txtCode.ThemeName = "ControlDefault"
        '
        'lblCode
        '
        resources.ApplyResources(Me.lblCode, "lblCode")
        Me.lblCode.Name = "lblCode"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = False
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'lblScript
        '
        resources.ApplyResources(Me.lblScript, "lblScript")
        Me.lblScript.Name = "lblScript"
        '
        'lblItemName
        '
        resources.ApplyResources(Me.lblItemName, "lblItemName")
        Me.lblItemName.Name = "lblItemName"
        '
        'txtItemName
        '
        resources.ApplyResources(Me.txtItemName, "txtItemName")
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.ShowClearButton = True
        Me.txtItemName.ThemeName = "ControlDefault"
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ShowClearButton = True
        Me.txtDescription.ThemeName = "ControlDefault"
        '
        'chxEnabled
        '
        resources.ApplyResources(Me.chxEnabled, "chxEnabled")
        Me.chxEnabled.Name = "chxEnabled"
        '
        'dgrdItems
        '
        resources.ApplyResources(Me.dgrdItems, "dgrdItems")
        Me.dgrdItems.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdItems.MasterTemplate.AllowAddNewRow = False
        Me.dgrdItems.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdItems.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdItems.MasterTemplate.AllowDeleteRow = False
        Me.dgrdItems.MasterTemplate.AllowEditRow = False
        Me.dgrdItems.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.dgrdItems.MasterTemplate.AllowRowReorder = True
        Me.dgrdItems.MasterTemplate.AllowRowResize = False
        Me.dgrdItems.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.FieldName = "Id"
        resources.ApplyResources(GridViewTextBoxColumn1, "GridViewTextBoxColumn1")
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "Id"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 70
        GridViewTextBoxColumn2.FieldName = "Name"
        resources.ApplyResources(GridViewTextBoxColumn2, "GridViewTextBoxColumn2")
        GridViewTextBoxColumn2.Name = "Name"
        GridViewTextBoxColumn2.Width = 67
        GridViewTextBoxColumn3.FieldName = "Description"
        resources.ApplyResources(GridViewTextBoxColumn3, "GridViewTextBoxColumn3")
        GridViewTextBoxColumn3.Name = "Description"
        GridViewTextBoxColumn3.Width = 69
        GridViewTextBoxColumn4.FieldName = "Script"
        resources.ApplyResources(GridViewTextBoxColumn4, "GridViewTextBoxColumn4")
        GridViewTextBoxColumn4.Name = "Script"
        GridViewTextBoxColumn4.Width = 67
        GridViewTextBoxColumn5.FieldName = "Code"
        resources.ApplyResources(GridViewTextBoxColumn5, "GridViewTextBoxColumn5")
        GridViewTextBoxColumn5.Name = "Code"
        GridViewTextBoxColumn5.Width = 51
        GridViewTextBoxColumn6.FieldName = "Weight"
        resources.ApplyResources(GridViewTextBoxColumn6, "GridViewTextBoxColumn6")
        GridViewTextBoxColumn6.Name = "Weight"
        GridViewTextBoxColumn7.FieldName = "VAT"
        resources.ApplyResources(GridViewTextBoxColumn7, "GridViewTextBoxColumn7")
        GridViewTextBoxColumn7.Name = "VAT"
        GridViewTextBoxColumn7.Width = 49
        GridViewTextBoxColumn8.FieldName = "Premium"
        resources.ApplyResources(GridViewTextBoxColumn8, "GridViewTextBoxColumn8")
        GridViewTextBoxColumn8.Name = "Premium"
        GridViewTextBoxColumn8.Width = 51
        GridViewTextBoxColumn9.FieldName = "DeliveryCharges"
        resources.ApplyResources(GridViewTextBoxColumn9, "GridViewTextBoxColumn9")
        GridViewTextBoxColumn9.Name = "DeliveryCharges"
        GridViewTextBoxColumn9.Width = 91
        GridViewTextBoxColumn10.FieldName = "MakingCharges"
        resources.ApplyResources(GridViewTextBoxColumn10, "GridViewTextBoxColumn10")
        GridViewTextBoxColumn10.Name = "MakingCharges"
        GridViewTextBoxColumn10.Width = 87
        GridViewTextBoxColumn11.FieldName = "AvailableBranches"
        resources.ApplyResources(GridViewTextBoxColumn11, "GridViewTextBoxColumn11")
        GridViewTextBoxColumn11.Name = "AvailableBranches"
        GridViewTextBoxColumn11.Width = 101
        GridViewTextBoxColumn12.FieldName = "ImageUrl"
        resources.ApplyResources(GridViewTextBoxColumn12, "GridViewTextBoxColumn12")
        GridViewTextBoxColumn12.Name = "ImageUrl"
        GridViewTextBoxColumn12.Width = 57
        GridViewTextBoxColumn13.FieldName = "Enabled"
        resources.ApplyResources(GridViewTextBoxColumn13, "GridViewTextBoxColumn13")
        GridViewTextBoxColumn13.Name = "Enabled"
        GridViewTextBoxColumn13.Width = 59
        Me.dgrdItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13})
        Me.dgrdItems.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdItems.MasterTemplate.EnableGrouping = False
        Me.dgrdItems.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdItems.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.dgrdItems.Name = "dgrdItems"
        Me.dgrdItems.ThemeName = "ControlDefault"
        '
        'BranchesPageViewPage
        '
        Me.BranchesPageViewPage.Controls.Add(Me.lblAddress)
        Me.BranchesPageViewPage.Controls.Add(Me.txtAddress)
        Me.BranchesPageViewPage.Controls.Add(Me.lblBranchName)
        Me.BranchesPageViewPage.Controls.Add(Me.txtBranchName)
        Me.BranchesPageViewPage.Controls.Add(Me.dgrdBranches)
        Me.BranchesPageViewPage.ItemSize = New System.Drawing.SizeF(61.0!, 28.0!)
        resources.ApplyResources(Me.BranchesPageViewPage, "BranchesPageViewPage")
        Me.BranchesPageViewPage.Name = "BranchesPageViewPage"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ShowClearButton = True
        Me.txtAddress.ThemeName = "ControlDefault"
        '
        'lblBranchName
        '
        resources.ApplyResources(Me.lblBranchName, "lblBranchName")
        Me.lblBranchName.Name = "lblBranchName"
        '
        'txtBranchName
        '
        resources.ApplyResources(Me.txtBranchName, "txtBranchName")
        Me.txtBranchName.Name = "txtBranchName"
        Me.txtBranchName.ShowClearButton = True
        Me.txtBranchName.ThemeName = "ControlDefault"
        '
        'dgrdBranches
        '
        resources.ApplyResources(Me.dgrdBranches, "dgrdBranches")
        Me.dgrdBranches.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.dgrdBranches.MasterTemplate.AllowAddNewRow = False
        Me.dgrdBranches.MasterTemplate.AllowCellContextMenu = False
        Me.dgrdBranches.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgrdBranches.MasterTemplate.AllowDeleteRow = False
        Me.dgrdBranches.MasterTemplate.AllowEditRow = False
        Me.dgrdBranches.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.dgrdBranches.MasterTemplate.AllowRowReorder = True
        Me.dgrdBranches.MasterTemplate.AllowRowResize = False
        Me.dgrdBranches.MasterTemplate.AutoGenerateColumns = False
        Me.dgrdBranches.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn14.FieldName = "Id"
        resources.ApplyResources(GridViewTextBoxColumn14, "GridViewTextBoxColumn14")
        GridViewTextBoxColumn14.IsVisible = False
        GridViewTextBoxColumn14.Name = "Id"
        GridViewTextBoxColumn14.VisibleInColumnChooser = False
        GridViewTextBoxColumn14.Width = 70
        GridViewTextBoxColumn15.FieldName = "Name"
        resources.ApplyResources(GridViewTextBoxColumn15, "GridViewTextBoxColumn15")
        GridViewTextBoxColumn15.Name = "Name"
        GridViewTextBoxColumn15.Width = 387
        GridViewTextBoxColumn16.FieldName = "Address"
        resources.ApplyResources(GridViewTextBoxColumn16, "GridViewTextBoxColumn16")
        GridViewTextBoxColumn16.Name = "Address"
        GridViewTextBoxColumn16.Width = 402
        Me.dgrdBranches.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16})
        Me.dgrdBranches.MasterTemplate.EnableAlternatingRowColor = True
        Me.dgrdBranches.MasterTemplate.EnableGrouping = False
        Me.dgrdBranches.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgrdBranches.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.dgrdBranches.Name = "dgrdBranches"
        Me.dgrdBranches.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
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
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.ThemeName = "ControlDefault"
        '
        'FrmGaldaRixManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GaldaRixPageView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MinimizeBox = False
        Me.Name = "FrmGaldaRixManager"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.GaldaRixPageView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GaldaRixPageView.ResumeLayout(False)
        Me.ItemsPageViewPage.ResumeLayout(False)
        Me.ItemsPageViewPage.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DropDownListBranches, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblImageUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImageUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAvailableBranches, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMakingCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMakingCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDeliveryCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDeliveryCharges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPremium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPremium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chxEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BranchesPageViewPage.ResumeLayout(False)
        Me.BranchesPageViewPage.PerformLayout()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBranchName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBranchName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdBranches.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdBranches, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GaldaRixPageView As Telerik.WinControls.UI.RadPageView
    Friend WithEvents ItemsPageViewPage As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents BranchesPageViewPage As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents dgrdItems As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents dgrdBranches As Telerik.WinControls.UI.RadGridView
    Friend WithEvents txtBranchName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblImageUrl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtImageUrl As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAvailableBranches As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtMakingCharges As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblMakingCharges As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDeliveryCharges As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblDeliveryCharges As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPremium As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblPremium As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtVAT As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblVAT As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtWeight As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents lblWeight As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtCode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblCode As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblScript As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblItemName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtItemName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDescription As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDescription As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chxEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblBranchName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownListBranches As Telerik.WinControls.UI.RadCheckedDropDownList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel


End Class
