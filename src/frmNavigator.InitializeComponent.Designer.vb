Partial Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNavigator))
        Dim RadTreeNode3 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Dim RadTreeNode4 As Telerik.WinControls.UI.RadTreeNode = New Telerik.WinControls.UI.RadTreeNode()
        Me.TreeViewAccounts = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RadContextMenuClients = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.MenuItemNewAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemEditAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemMultiEditAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemDeleteAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemHardDeleteAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemTransferClient = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemHideHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.MenuItemMoneyTransactions = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemTransferMoney = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemTransferMoneyFrom = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemTransferMoneyTo = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.MenuItemClientsDisconnectSession = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemClientsDisconnectAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.MenuItemClientOfficeAnnounceNote = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemClientOfficeSendMail = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem4 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemEditClientPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditClientCurrenciesPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditClientGenericPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditRoboDealerPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditAccountCopierPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditAgentCommissionPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideClientCurrenciesPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideClientGenericPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideRoboDealerPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideAccountCopierPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideAgentCommissionPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverridePercentages = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem8 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemOpenedSummary = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLiveTransactions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLiveUsers = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStatement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCopyAccount = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDeposit = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemResetFinancialStandings = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDealersLiveUsers = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadContextMenuDealers = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.MenuItemNewDealer = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemEditDealer = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemMultiEditDealer = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemDeleteDealer = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemTransferDealer = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem5 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.MenuItemDealersDisconnectSession = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemDealersDisconnectAll = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem6 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.MenuItemDealerDepartmentAnnounceNote = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemDealerDepartmentSendMail = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem7 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RadMenuItemEditDealerPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditDealerCurrenciesPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemEditDealerGenericPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideDealerCurrenciesPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOverrideDealerGenericPolicy = New Telerik.WinControls.UI.RadMenuItem()
        Me.txtSelectAccount = New Telerik.WinControls.UI.RadTextBox()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        CType(Me.TreeViewAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSelectAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TreeViewAccounts
        '
        resources.ApplyResources(Me.TreeViewAccounts, "TreeViewAccounts")
        Me.TreeViewAccounts.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TreeViewAccounts.CheckBoxes = True
        Me.TreeViewAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeViewAccounts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeViewAccounts.ImageList = Me.ImageList1
        Me.TreeViewAccounts.KeyboardSearchEnabled = True
        Me.TreeViewAccounts.Name = "TreeViewAccounts"
        RadTreeNode3.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode3.Expanded = True
        RadTreeNode3.Image = CType(resources.GetObject("RadTreeNode3.Image"), System.Drawing.Image)
        RadTreeNode3.ImageKey = "Accounts"
        RadTreeNode3.Name = "Accounts"
        RadTreeNode3.Text = "Accounts"
        RadTreeNode4.CheckType = Telerik.WinControls.UI.CheckType.CheckBox
        RadTreeNode4.Expanded = True
        RadTreeNode4.Image = CType(resources.GetObject("RadTreeNode4.Image"), System.Drawing.Image)
        RadTreeNode4.ImageKey = "Dealers"
        RadTreeNode4.Name = "Dealers"
        RadTreeNode4.Text = "Dealers"
        RadTreeNode4.Visible = False
        Me.TreeViewAccounts.Nodes.AddRange(New Telerik.WinControls.UI.RadTreeNode() {RadTreeNode3, RadTreeNode4})
        Me.TreeViewAccounts.ShowLines = True
        Me.TreeViewAccounts.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.TreeViewAccounts.SpacingBetweenNodes = -1
        Me.TreeViewAccounts.ThemeName = "ControlDefault"
        Me.TreeViewAccounts.TriStateMode = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Account")
        Me.ImageList1.Images.SetKeyName(1, "Accounts")
        Me.ImageList1.Images.SetKeyName(2, "Dealer")
        Me.ImageList1.Images.SetKeyName(3, "Dealers")
        Me.ImageList1.Images.SetKeyName(4, "Favorites")
        Me.ImageList1.Images.SetKeyName(5, "Folder")
        Me.ImageList1.Images.SetKeyName(6, "Department")
        Me.ImageList1.Images.SetKeyName(7, "Office")
        Me.ImageList1.Images.SetKeyName(8, "AccountConnected")
        Me.ImageList1.Images.SetKeyName(9, "DealerConnected")
        Me.ImageList1.Images.SetKeyName(10, "DepartmentConnected")
        Me.ImageList1.Images.SetKeyName(11, "OfficeConnected")
        '
        'RadContextMenuClients
        '
        Me.RadContextMenuClients.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemNewAccount, Me.MenuItemEditAccount, Me.MenuItemMultiEditAccount, Me.MenuItemDeleteAccount, Me.MenuItemHardDeleteAccount, Me.RadMenuItemCopyAccount, Me.MenuItemTransferClient, Me.RadMenuItemHideHistory, Me.RadMenuSeparatorItem1, Me.MenuItemMoneyTransactions, Me.MenuItemTransferMoney, Me.RadMenuSeparatorItem2, Me.MenuItemClientsDisconnectSession, Me.MenuItemClientsDisconnectAll, Me.RadMenuSeparatorItem3, Me.MenuItemClientOfficeAnnounceNote, Me.MenuItemClientOfficeSendMail, Me.RadMenuSeparatorItem4, Me.RadMenuItemEditClientPolicy, Me.RadMenuItemOverrideClientCurrenciesPolicy, Me.RadMenuItemOverrideClientGenericPolicy, Me.RadMenuItemOverrideRoboDealerPolicy, Me.RadMenuItemOverrideAccountCopierPolicy, Me.RadMenuItemOverrideAgentCommissionPolicy, Me.RadMenuItemOverridePercentages, Me.RadMenuSeparatorItem8, Me.RadMenuItemOpenedSummary, Me.RadMenuItemLiveTransactions, Me.RadMenuItemLiveUsers, Me.RadMenuItemStatement, Me.RadMenuItemDeposit, Me.RadMenuItemResetFinancialStandings})
        Me.RadContextMenuClients.ThemeName = "ControlDefault"
        '
        '
        '
        Me.RadContextMenuClients.DropDown.AnimationEnabled = False
        '
        'MenuItemNewAccount
        '
        resources.ApplyResources(Me.MenuItemNewAccount, "MenuItemNewAccount")
        Me.MenuItemNewAccount.Name = "MenuItemNewAccount"
        '
        'MenuItemEditAccount
        '
        resources.ApplyResources(Me.MenuItemEditAccount, "MenuItemEditAccount")
        Me.MenuItemEditAccount.Name = "MenuItemEditAccount"
        '
        'MenuItemMultiEditAccount
        '
        resources.ApplyResources(Me.MenuItemMultiEditAccount, "MenuItemMultiEditAccount")
        Me.MenuItemMultiEditAccount.Name = "MenuItemMultiEditAccount"
        '
        'MenuItemDeleteAccount
        '
        resources.ApplyResources(Me.MenuItemDeleteAccount, "MenuItemDeleteAccount")
        Me.MenuItemDeleteAccount.Name = "MenuItemDeleteAccount"
        '
        'MenuItemHardDeleteAccount
        '
        resources.ApplyResources(Me.MenuItemHardDeleteAccount, "MenuItemHardDeleteAccount")
        Me.MenuItemHardDeleteAccount.Name = "MenuItemHardDeleteAccount"
        '
        'MenuItemTransferClient
        '
        resources.ApplyResources(Me.MenuItemTransferClient, "MenuItemTransferClient")
        Me.MenuItemTransferClient.Name = "MenuItemTransferClient"
        '
        'RadMenuItemHideHistory
        '
        resources.ApplyResources(Me.RadMenuItemHideHistory, "RadMenuItemHideHistory")
        Me.RadMenuItemHideHistory.Name = "RadMenuItemHideHistory"
        '
        'RadMenuSeparatorItem1
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        '
        'MenuItemMoneyTransactions
        '
        resources.ApplyResources(Me.MenuItemMoneyTransactions, "MenuItemMoneyTransactions")
        Me.MenuItemMoneyTransactions.Name = "MenuItemMoneyTransactions"
        '
        'MenuItemTransferMoney
        '
        resources.ApplyResources(Me.MenuItemTransferMoney, "MenuItemTransferMoney")
        Me.MenuItemTransferMoney.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemTransferMoneyFrom, Me.MenuItemTransferMoneyTo})
        Me.MenuItemTransferMoney.Name = "MenuItemTransferMoney"
        '
        'MenuItemTransferMoneyFrom
        '
        resources.ApplyResources(Me.MenuItemTransferMoneyFrom, "MenuItemTransferMoneyFrom")
        Me.MenuItemTransferMoneyFrom.Name = "MenuItemTransferMoneyFrom"
        '
        'MenuItemTransferMoneyTo
        '
        resources.ApplyResources(Me.MenuItemTransferMoneyTo, "MenuItemTransferMoneyTo")
        Me.MenuItemTransferMoneyTo.Name = "MenuItemTransferMoneyTo"
        '
        'RadMenuSeparatorItem2
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        '
        'MenuItemClientsDisconnectSession
        '
        resources.ApplyResources(Me.MenuItemClientsDisconnectSession, "MenuItemClientsDisconnectSession")
        Me.MenuItemClientsDisconnectSession.Name = "MenuItemClientsDisconnectSession"
        '
        'MenuItemClientsDisconnectAll
        '
        resources.ApplyResources(Me.MenuItemClientsDisconnectAll, "MenuItemClientsDisconnectAll")
        Me.MenuItemClientsDisconnectAll.Name = "MenuItemClientsDisconnectAll"
        '
        'RadMenuSeparatorItem3
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem3, "RadMenuSeparatorItem3")
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        '
        'MenuItemClientOfficeAnnounceNote
        '
        resources.ApplyResources(Me.MenuItemClientOfficeAnnounceNote, "MenuItemClientOfficeAnnounceNote")
        Me.MenuItemClientOfficeAnnounceNote.Name = "MenuItemClientOfficeAnnounceNote"
        '
        'MenuItemClientOfficeSendMail
        '
        resources.ApplyResources(Me.MenuItemClientOfficeSendMail, "MenuItemClientOfficeSendMail")
        Me.MenuItemClientOfficeSendMail.Name = "MenuItemClientOfficeSendMail"
        '
        'RadMenuSeparatorItem4
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem4, "RadMenuSeparatorItem4")
        Me.RadMenuSeparatorItem4.Name = "RadMenuSeparatorItem4"
        '
        'RadMenuItemEditClientPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditClientPolicy, "RadMenuItemEditClientPolicy")
        Me.RadMenuItemEditClientPolicy.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemEditClientCurrenciesPolicy, Me.RadMenuItemEditClientGenericPolicy, Me.RadMenuItemEditRoboDealerPolicy, Me.RadMenuItemEditAccountCopierPolicy, Me.RadMenuItemEditAgentCommissionPolicy})
        Me.RadMenuItemEditClientPolicy.Name = "RadMenuItemEditClientPolicy"
        '
        'RadMenuItemEditClientCurrenciesPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditClientCurrenciesPolicy, "RadMenuItemEditClientCurrenciesPolicy")
        Me.RadMenuItemEditClientCurrenciesPolicy.Name = "RadMenuItemEditClientCurrenciesPolicy"
        '
        'RadMenuItemEditClientGenericPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditClientGenericPolicy, "RadMenuItemEditClientGenericPolicy")
        Me.RadMenuItemEditClientGenericPolicy.Name = "RadMenuItemEditClientGenericPolicy"
        '
        'RadMenuItemEditRoboDealerPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditRoboDealerPolicy, "RadMenuItemEditRoboDealerPolicy")
        Me.RadMenuItemEditRoboDealerPolicy.Name = "RadMenuItemEditRoboDealerPolicy"
        '
        'RadMenuItemEditAccountCopierPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditAccountCopierPolicy, "RadMenuItemEditAccountCopierPolicy")
        Me.RadMenuItemEditAccountCopierPolicy.Name = "RadMenuItemEditAccountCopierPolicy"
        '
        'RadMenuItemEditAgentCommissionPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditAgentCommissionPolicy, "RadMenuItemEditAgentCommissionPolicy")
        Me.RadMenuItemEditAgentCommissionPolicy.Name = "RadMenuItemEditAgentCommissionPolicy"
        '
        'RadMenuItemOverrideClientCurrenciesPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideClientCurrenciesPolicy, "RadMenuItemOverrideClientCurrenciesPolicy")
        Me.RadMenuItemOverrideClientCurrenciesPolicy.Name = "RadMenuItemOverrideClientCurrenciesPolicy"
        '
        'RadMenuItemOverrideClientGenericPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideClientGenericPolicy, "RadMenuItemOverrideClientGenericPolicy")
        Me.RadMenuItemOverrideClientGenericPolicy.Name = "RadMenuItemOverrideClientGenericPolicy"
        '
        'RadMenuItemOverrideRoboDealerPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideRoboDealerPolicy, "RadMenuItemOverrideRoboDealerPolicy")
        Me.RadMenuItemOverrideRoboDealerPolicy.Name = "RadMenuItemOverrideRoboDealerPolicy"
        '
        'RadMenuItemOverrideAccountCopierPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideAccountCopierPolicy, "RadMenuItemOverrideAccountCopierPolicy")
        Me.RadMenuItemOverrideAccountCopierPolicy.Name = "RadMenuItemOverrideAccountCopierPolicy"
        '
        'RadMenuItemOverrideAgentCommissionPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideAgentCommissionPolicy, "RadMenuItemOverrideAgentCommissionPolicy")
        Me.RadMenuItemOverrideAgentCommissionPolicy.Name = "RadMenuItemOverrideAgentCommissionPolicy"
        '
        'RadMenuItemOverridePercentages
        '
        resources.ApplyResources(Me.RadMenuItemOverridePercentages, "RadMenuItemOverridePercentages")
        Me.RadMenuItemOverridePercentages.Name = "RadMenuItemOverridePercentages"
        '
        'RadMenuSeparatorItem8
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem8, "RadMenuSeparatorItem8")
        Me.RadMenuSeparatorItem8.Name = "RadMenuSeparatorItem8"
        '
        'RadMenuItemOpenedSummary
        '
        resources.ApplyResources(Me.RadMenuItemOpenedSummary, "RadMenuItemOpenedSummary")
        Me.RadMenuItemOpenedSummary.Name = "RadMenuItemOpenedSummary"
        '
        'RadMenuItemLiveTransactions
        '
        resources.ApplyResources(Me.RadMenuItemLiveTransactions, "RadMenuItemLiveTransactions")
        Me.RadMenuItemLiveTransactions.Name = "RadMenuItemLiveTransactions"
        '
        'RadMenuItemLiveUsers
        '
        resources.ApplyResources(Me.RadMenuItemLiveUsers, "RadMenuItemLiveUsers")
        Me.RadMenuItemLiveUsers.Name = "RadMenuItemLiveUsers"
        '
        'RadMenuItemStatement
        '
        resources.ApplyResources(Me.RadMenuItemStatement, "RadMenuItemStatement")
        Me.RadMenuItemStatement.Name = "RadMenuItemStatement"
        '
        'RadMenuItemCopyAccount
        '
        resources.ApplyResources(Me.RadMenuItemCopyAccount, "RadMenuItemCopyAccount")
        Me.RadMenuItemCopyAccount.Name = "RadMenuItemCopyAccount"
        '
        'RadMenuItemDeposit
        '
        resources.ApplyResources(Me.RadMenuItemDeposit, "RadMenuItemDeposit")
        Me.RadMenuItemDeposit.Name = "RadMenuItemDeposit"
        '
        'RadMenuItemResetFinancialStandings
        '
        resources.ApplyResources(Me.RadMenuItemResetFinancialStandings, "RadMenuItemResetFinancialStandings")
        Me.RadMenuItemResetFinancialStandings.Name = "RadMenuItemResetFinancialStandings"
        '
        'RadMenuItemDealersLiveUsers
        '
        resources.ApplyResources(Me.RadMenuItemDealersLiveUsers, "RadMenuItemDealersLiveUsers")
        Me.RadMenuItemDealersLiveUsers.Name = "RadMenuItemDealersLiveUsers"
        '
        'RadContextMenuDealers
        '
        Me.RadContextMenuDealers.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemNewDealer, Me.MenuItemEditDealer, Me.MenuItemMultiEditDealer, Me.MenuItemDeleteDealer, Me.MenuItemTransferDealer, Me.RadMenuSeparatorItem5, Me.MenuItemDealersDisconnectSession, Me.MenuItemDealersDisconnectAll, Me.RadMenuSeparatorItem6, Me.MenuItemDealerDepartmentAnnounceNote, Me.MenuItemDealerDepartmentSendMail, Me.RadMenuItemDealersLiveUsers, Me.RadMenuSeparatorItem7, Me.RadMenuItemEditDealerPolicy, Me.RadMenuItemOverrideDealerCurrenciesPolicy, Me.RadMenuItemOverrideDealerGenericPolicy})
        Me.RadContextMenuDealers.ThemeName = "ControlDefault"
        '
        '
        '
        Me.RadContextMenuDealers.DropDown.AnimationEnabled = False
        '
        'MenuItemNewDealer
        '
        resources.ApplyResources(Me.MenuItemNewDealer, "MenuItemNewDealer")
        Me.MenuItemNewDealer.Name = "MenuItemNewDealer"
        Me.MenuItemNewDealer.UseCompatibleTextRendering = False
        '
        'MenuItemEditDealer
        '
        resources.ApplyResources(Me.MenuItemEditDealer, "MenuItemEditDealer")
        Me.MenuItemEditDealer.Name = "MenuItemEditDealer"
        Me.MenuItemEditDealer.UseCompatibleTextRendering = False
        '
        'MenuItemMultiEditDealer
        '
        resources.ApplyResources(Me.MenuItemMultiEditDealer, "MenuItemMultiEditDealer")
        Me.MenuItemMultiEditDealer.Name = "MenuItemMultiEditDealer"
        Me.MenuItemMultiEditDealer.UseCompatibleTextRendering = False
        '
        'MenuItemDeleteDealer
        '
        resources.ApplyResources(Me.MenuItemDeleteDealer, "MenuItemDeleteDealer")
        Me.MenuItemDeleteDealer.Name = "MenuItemDeleteDealer"
        '
        'MenuItemTransferDealer
        '
        resources.ApplyResources(Me.MenuItemTransferDealer, "MenuItemTransferDealer")
        Me.MenuItemTransferDealer.Name = "MenuItemTransferDealer"
        '
        'RadMenuSeparatorItem5
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem5, "RadMenuSeparatorItem5")
        Me.RadMenuSeparatorItem5.Name = "RadMenuSeparatorItem5"
        '
        'MenuItemDealersDisconnectSession
        '
        resources.ApplyResources(Me.MenuItemDealersDisconnectSession, "MenuItemDealersDisconnectSession")
        Me.MenuItemDealersDisconnectSession.Name = "MenuItemDealersDisconnectSession"
        '
        'MenuItemDealersDisconnectAll
        '
        resources.ApplyResources(Me.MenuItemDealersDisconnectAll, "MenuItemDealersDisconnectAll")
        Me.MenuItemDealersDisconnectAll.Name = "MenuItemDealersDisconnectAll"
        '
        'RadMenuSeparatorItem6
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem6, "RadMenuSeparatorItem6")
        Me.RadMenuSeparatorItem6.Name = "RadMenuSeparatorItem6"
        '
        'MenuItemDealerDepartmentAnnounceNote
        '
        resources.ApplyResources(Me.MenuItemDealerDepartmentAnnounceNote, "MenuItemDealerDepartmentAnnounceNote")
        Me.MenuItemDealerDepartmentAnnounceNote.Name = "MenuItemDealerDepartmentAnnounceNote"
        '
        'MenuItemDealerDepartmentSendMail
        '
        resources.ApplyResources(Me.MenuItemDealerDepartmentSendMail, "MenuItemDealerDepartmentSendMail")
        Me.MenuItemDealerDepartmentSendMail.Name = "MenuItemDealerDepartmentSendMail"
        '
        'RadMenuSeparatorItem7
        '
        resources.ApplyResources(Me.RadMenuSeparatorItem7, "RadMenuSeparatorItem7")
        Me.RadMenuSeparatorItem7.Name = "RadMenuSeparatorItem7"
        '
        'RadMenuItemEditDealerPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditDealerPolicy, "RadMenuItemEditDealerPolicy")
        Me.RadMenuItemEditDealerPolicy.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemEditDealerCurrenciesPolicy, Me.RadMenuItemEditDealerGenericPolicy})
        Me.RadMenuItemEditDealerPolicy.Name = "RadMenuItemEditDealerPolicy"
        '
        'RadMenuItemEditDealerCurrenciesPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditDealerCurrenciesPolicy, "RadMenuItemEditDealerCurrenciesPolicy")
        Me.RadMenuItemEditDealerCurrenciesPolicy.Name = "RadMenuItemEditDealerCurrenciesPolicy"
        '
        'RadMenuItemEditDealerGenericPolicy
        '
        resources.ApplyResources(Me.RadMenuItemEditDealerGenericPolicy, "RadMenuItemEditDealerGenericPolicy")
        Me.RadMenuItemEditDealerGenericPolicy.Name = "RadMenuItemEditDealerGenericPolicy"
        '
        'RadMenuItemOverrideDealerCurrenciesPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideDealerCurrenciesPolicy, "RadMenuItemOverrideDealerCurrenciesPolicy")
        Me.RadMenuItemOverrideDealerCurrenciesPolicy.Name = "RadMenuItemOverrideDealerCurrenciesPolicy"
        '
        'RadMenuItemOverrideDealerGenericPolicy
        '
        resources.ApplyResources(Me.RadMenuItemOverrideDealerGenericPolicy, "RadMenuItemOverrideDealerGenericPolicy")
        Me.RadMenuItemOverrideDealerGenericPolicy.Name = "RadMenuItemOverrideDealerGenericPolicy"
        '
        'txtSelectAccount
        '
        resources.ApplyResources(Me.txtSelectAccount, "txtSelectAccount")
        Me.txtSelectAccount.Name = "txtSelectAccount"
        Me.txtSelectAccount.ShowClearButton = True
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
        'frmNavigator
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TreeViewAccounts)
        Me.Controls.Add(Me.txtSelectAccount)
        Me.Controls.Add(Me.lblNote)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNavigator"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.TreeViewAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSelectAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
