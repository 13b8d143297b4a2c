Partial Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDI))
        Me.DockManager = New Telerik.WinControls.UI.Docking.RadDock()
        Me.tradeHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.RadSplitContainer1 = New Telerik.WinControls.UI.RadSplitContainer()
        Me.ToolTabStrip1 = New Telerik.WinControls.UI.Docking.ToolTabStrip()
        Me.navigatorHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.ToolTabStrip2 = New Telerik.WinControls.UI.Docking.ToolTabStrip()
        Me.marketWatchHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.DocumentContainer2 = New Telerik.WinControls.UI.Docking.DocumentContainer()
        Me.ToolTabStrip4 = New Telerik.WinControls.UI.Docking.ToolTabStrip()
        Me.netTradeHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.entryOrdersHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.historyHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.mailBoxHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.alertsHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.cashrequestsHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.creditLoansHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.newsHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.transactionsLogHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.liveUsersHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.openedSummaryHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.closedSummaryHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.reportsHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.marginCallHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.pendingCreditLoansHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.chattingHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.pendingRoboOrdersHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.pendingCashRequestsHost = New Telerik.WinControls.UI.Docking.HostWindow()
        Me.lblGMTOffset = New Telerik.WinControls.UI.RadLabelElement()
        Me.TimerServerTime = New System.Windows.Forms.Timer(Me.components)
        Me.TimeSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.AssetsSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.TotalValuesSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblServerTime = New Telerik.WinControls.UI.RadLabelElement()
        Me.StatusBarMain = New Telerik.WinControls.UI.RadStatusStrip()
        Me.lblStatus = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblBalanceDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblBalanceValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorBalance = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblFundBalanceDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblFundBalanceValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorFundBalance = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblPnlDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblPnlValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorPnl = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblCreditDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblCreditValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorCredit = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblEquityDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblEquityValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorEquity = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblUsedMarginDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblUsedMarginValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorUsedMargin = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblFreeMarginDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblFreeMarginValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorFreeMargin = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblMarginLevelDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblMarginLevelValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.CommandBarSeparatorMarginLevel = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblTotalValuesDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblTotalValuesValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblAssetsValueDesc = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblAssetsValueValue = New Telerik.WinControls.UI.RadLabelElement()
        Me.GMTSeperator = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.lblNote = New Telerik.WinControls.UI.RadLabelElement()
        Me.WaitingBar = New Telerik.WinControls.UI.RadWaitingBarElement()
        Me.RadRibbonBarGroup1 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RadButtonElement1 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadButtonElement2 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RibbonTab2 = New Telerik.WinControls.UI.RibbonTab()
        Me.RadMenuItem2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem3 = New Telerik.WinControls.UI.RadMenuItem()
        Me.VisualStudio2012DarkTheme1 = New Telerik.WinControls.Themes.VisualStudio2012DarkTheme()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.VisualStudio2012LightTheme1 = New Telerik.WinControls.Themes.VisualStudio2012LightTheme()
        Me.Office2007BlackTheme1 = New Telerik.WinControls.Themes.Office2007BlackTheme()
        Me.Office2007SilverTheme1 = New Telerik.WinControls.Themes.Office2007SilverTheme()
        Me.TimerSessionChecker = New System.Windows.Forms.Timer(Me.components)
        Me.RibbonBarMain = New Telerik.WinControls.UI.RadRibbonBar()
        Me.TabHome = New Telerik.WinControls.UI.RibbonTab()
        Me.GroupTrade = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementManualNewPos = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementNewPosition = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementNewEntryOrder = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementPriroVelBuyOrder = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementPriroVelSellOrder = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementStatement = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementBroadcastMessage = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementNewChartWindow = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementNewFSChartWindow = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementeSouq = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementeDeposit = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupOptions = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementOptions = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementLiquidationCockpit = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementSignalBroadcaster = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementSessionMonitorCockpit = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementChangePassword = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementSendMail = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementLockSystem = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementSound = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementHeavenSound = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.GroupConnection = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementLand = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementTakeOff = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupInterface = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementResetInterface = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementSaveInterface = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupExitSystem = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.GroupDummy = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementExitSystem = New Telerik.WinControls.UI.RadButtonElement()
        Me.TabView = New Telerik.WinControls.UI.RibbonTab()
        Me.GroupLanguages = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.DropDownElementLanguages = New Telerik.WinControls.UI.RadDropDownButtonElement()
        Me.btnElementSettlement = New Telerik.WinControls.UI.RadDropDownButtonElement()
        Me.RadMenuItemEnglish = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemWeeklySettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemPositionsSettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemExpirySettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMoneySettlement = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemArabic = New Telerik.WinControls.UI.RadMenuItem()
        Me.GroupWindowsVisibility = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementLiveUsersShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementOpenedSummaryShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementClosedSummaryShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementTransactionsLogShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementMarginCallShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementPendingCashRequestsShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementPendingCreditLoansShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementPendingRoboOrdersShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementReportsShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementMailboxShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementTradeShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementNetTradeShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementEntryOrdersShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementHistoryShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementNewsShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementMarketWatchShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementNavigatorShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementAlertsShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementCashRequestsShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementCreditLoansShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.GroupThemes = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.DropDownThemes = New Telerik.WinControls.UI.RadDropDownButtonElement()
        Me.MenuItemDarkMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemLightMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemBlueMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemSilverMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemBlackMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.MenuItemFluentMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.btnElementArkProView = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementPriroVel = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementArkSilverView = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementPriroVelShortcuts = New Telerik.WinControls.UI.RadButtonElement()
        Me.TabAdministrationAndManagement = New Telerik.WinControls.UI.RibbonTab()
        Me.GroupPolicies = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementDealersPolicies = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementClientsPolicies = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupAdmin = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementChattingScreenShowHide = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.btnElementSymbolsManager = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementeSouqManager = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementAmountUnits = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementSpacestationSettings = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupReports = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.DropDownElementReport = New Telerik.WinControls.UI.RadDropDownButtonElement()
        Me.RadMenuItemTransactionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMoneyTransactionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemUsersDetailsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemHistoryReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemClosedPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedClosedPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetClosedPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOrdersReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFinancialStandingReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemDetailedFinancialStanding = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemNetFinancialStanding = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemFinancialStandingHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemLoginHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemMarketOrderHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemOpenMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCloseMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCashRequestsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemJournalReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemCreditLoansReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemTradeBookReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.TabHelp = New Telerik.WinControls.UI.RibbonTab()
        Me.GroupAbout = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementAbout = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementShortcuts = New Telerik.WinControls.UI.RadButtonElement()
        Me.GroupMaintenance = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.btnElementCheckForUpdates = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnElementWhatsNew = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnTitleTakeOff = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnTitleLand = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnTitleOptions = New Telerik.WinControls.UI.RadButtonElement()
        Me.btnTitleAbout = New Telerik.WinControls.UI.RadButtonElement()
        Me.StartMenuTakeOff = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.StartMenuLand = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.StartMenuOptions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.StartMenuReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuTransactionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuMoneyTransactionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuUsersDetailsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuOpenPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuDetailedOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuNetOpenPositions = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuHistoryReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuClosedPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuDetailedClosedPositionsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuNetClosedPositionsReports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuDetailedOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuNetOpenHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuOrdersReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuFinancialStandingReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuDetailedFinancialStanding = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuNetFinancialStanding = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuFinancialStandingHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuLoginHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuMarketOrderHistoryReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuOpenMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuCloseMarketHistory = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuCashRequestsReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuJournalReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuCreditLoansReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemStartMenuTradeBookReport = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem4 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.StartMenuExit = New Telerik.WinControls.UI.RadMenuItem()
        Me.PrivateNT = New NewsTicker.NewsTicker()
        Me.PublicNT = New NewsTicker.NewsTicker()
        Me.FluentTheme1 = New Telerik.WinControls.Themes.FluentTheme()
        Me.ToolTabStrip5 = New Telerik.WinControls.UI.Docking.ToolTabStrip()
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockManager.SuspendLayout()
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer1.SuspendLayout()
        CType(Me.ToolTabStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip1.SuspendLayout()
        CType(Me.ToolTabStrip2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip2.SuspendLayout()
        CType(Me.DocumentContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolTabStrip4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolTabStrip4.SuspendLayout()
        CType(Me.StatusBarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonBarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolTabStrip5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'DockManager
        Me.DockManager.ActiveWindow = Me.newsHost
        Me.DockManager.CausesValidation = False
        Me.DockManager.Controls.Add(Me.RadSplitContainer1)
        Me.DockManager.Controls.Add(Me.DocumentContainer2)
        Me.DockManager.Controls.Add(Me.ToolTabStrip4)
        resources.ApplyResources(Me.DockManager, "DockManager")
        Me.DockManager.IsCleanUpTarget = True
        Me.DockManager.MainDocumentContainer = Me.DocumentContainer2
        Me.DockManager.MainDocumentContainerVisible = False
        Me.DockManager.Name = "DockManager"
        Me.DockManager.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DockManager.SplitterWidth = 2
        Me.DockManager.TabStop = False
        Me.DockManager.ThemeName = "ControlDefault"
        'tradeHost
        resources.ApplyResources(Me.tradeHost, "tradeHost")
        Me.tradeHost.Name = "tradeHost"
        Me.tradeHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'RadSplitContainer1
        Me.RadSplitContainer1.Controls.Add(Me.ToolTabStrip1)
        Me.RadSplitContainer1.Controls.Add(Me.ToolTabStrip2)
        Me.RadSplitContainer1.IsCleanUpTarget = True
        resources.ApplyResources(Me.RadSplitContainer1, "RadSplitContainer1")
        Me.RadSplitContainer1.Name = "RadSplitContainer1"
        Me.RadSplitContainer1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.RadSplitContainer1.SizeInfo.AbsoluteSize = New System.Drawing.Size(200, 114)
        Me.RadSplitContainer1.SizeInfo.AutoSizeScale = New System.Drawing.SizeF(0.0!, -0.05313351!)
        Me.RadSplitContainer1.SizeInfo.SplitterCorrection = New System.Drawing.Size(0, 66)
        Me.RadSplitContainer1.SplitterWidth = 2
        Me.RadSplitContainer1.TabStop = False
        Me.RadSplitContainer1.ThemeName = "ControlDefault"
        'ToolTabStrip1
        Me.ToolTabStrip1.CanUpdateChildIndex = True
        Me.ToolTabStrip1.Controls.Add(Me.navigatorHost)
        resources.ApplyResources(Me.ToolTabStrip1, "ToolTabStrip1")
        Me.ToolTabStrip1.Name = "ToolTabStrip1"
        Me.ToolTabStrip1.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip1.SelectedIndex = 0
        Me.ToolTabStrip1.SizeInfo.AutoSizeScale = New System.Drawing.SizeF(-0.3773758!, 0.0!)
        Me.ToolTabStrip1.TabStop = False
        Me.ToolTabStrip1.AutoHidePosition = Telerik.WinControls.UI.Docking.AutoHidePosition.Left
        Me.ToolTabStrip1.ThemeName = "ControlDefault"
        'navigatorHost
        resources.ApplyResources(Me.navigatorHost, "navigatorHost")
        Me.navigatorHost.Name = "navigatorHost"
        Me.navigatorHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'ToolTabStrip2
        Me.ToolTabStrip2.CanUpdateChildIndex = True
        Me.ToolTabStrip2.Controls.Add(Me.marketWatchHost)
        resources.ApplyResources(Me.ToolTabStrip2, "ToolTabStrip2")
        Me.ToolTabStrip2.Name = "ToolTabStrip2"
        Me.ToolTabStrip2.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip2.SelectedIndex = 0
        Me.ToolTabStrip2.TabStop = False
        Me.ToolTabStrip2.AutoHidePosition = Telerik.WinControls.UI.Docking.AutoHidePosition.Top
        Me.ToolTabStrip2.ThemeName = "ControlDefault"
        'marketWatchHost
        resources.ApplyResources(Me.marketWatchHost, "marketWatchHost")
        Me.marketWatchHost.Name = "marketWatchHost"
        Me.marketWatchHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'DocumentContainer2
        Me.DocumentContainer2.Collapsed = True
        Me.DocumentContainer2.Name = "DocumentContainer2"
        Me.DocumentContainer2.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.DocumentContainer2.SizeInfo.AbsoluteSize = New System.Drawing.Size(73, 35)
        Me.DocumentContainer2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill
        Me.DocumentContainer2.SizeInfo.SplitterCorrection = New System.Drawing.Size(-1154, 71)
        Me.DocumentContainer2.SplitterWidth = 2
        resources.ApplyResources(Me.DocumentContainer2, "DocumentContainer2")
        Me.DocumentContainer2.ThemeName = "ControlDefault"
        'ToolTabStrip4
        Me.ToolTabStrip4.CanUpdateChildIndex = True
        Me.ToolTabStrip4.CausesValidation = False
        Me.ToolTabStrip4.Controls.Add(Me.reportsHost)
        Me.ToolTabStrip4.Controls.Add(Me.liveUsersHost)
        Me.ToolTabStrip4.Controls.Add(Me.closedSummaryHost)
        Me.ToolTabStrip4.Controls.Add(Me.openedSummaryHost)
        Me.ToolTabStrip4.Controls.Add(Me.transactionsLogHost)
        Me.ToolTabStrip4.Controls.Add(Me.marginCallHost)
        Me.ToolTabStrip4.Controls.Add(Me.pendingCashRequestsHost)
        Me.ToolTabStrip4.Controls.Add(Me.pendingCreditLoansHost)
        Me.ToolTabStrip4.Controls.Add(Me.chattingHost)
        Me.ToolTabStrip4.Controls.Add(Me.pendingRoboOrdersHost)
        Me.ToolTabStrip4.Controls.Add(Me.tradeHost)
        Me.ToolTabStrip4.Controls.Add(Me.entryOrdersHost)
        Me.ToolTabStrip4.Controls.Add(Me.netTradeHost)
        Me.ToolTabStrip4.Controls.Add(Me.historyHost)
        Me.ToolTabStrip4.Controls.Add(Me.alertsHost)
        Me.ToolTabStrip4.Controls.Add(Me.creditLoansHost)
        Me.ToolTabStrip4.Controls.Add(Me.cashrequestsHost)
        Me.ToolTabStrip4.Controls.Add(Me.mailBoxHost)
        Me.ToolTabStrip4.Controls.Add(Me.newsHost)
        resources.ApplyResources(Me.ToolTabStrip4, "ToolTabStrip4")
        Me.ToolTabStrip4.Name = "ToolTabStrip4"
        Me.ToolTabStrip4.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip4.SelectedIndex = 16
        Me.ToolTabStrip4.SizeInfo.AbsoluteSize = New System.Drawing.Size(200, 250)
        Me.ToolTabStrip4.SizeInfo.AutoSizeScale = New System.Drawing.SizeF(0.0!, 0.05313351!)
        Me.ToolTabStrip4.SizeInfo.SplitterCorrection = New System.Drawing.Size(0, -21)
        Me.ToolTabStrip4.TabStop = False
        Me.ToolTabStrip4.AutoHidePosition = Telerik.WinControls.UI.Docking.AutoHidePosition.Bottom
        Me.ToolTabStrip4.ThemeName = "ControlDefault"
        'netTradeHost
        resources.ApplyResources(Me.netTradeHost, "netTradeHost")
        Me.netTradeHost.Name = "netTradeHost"
        Me.netTradeHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'entryOrdersHost
        resources.ApplyResources(Me.entryOrdersHost, "entryOrdersHost")
        Me.entryOrdersHost.Name = "entryOrdersHost"
        Me.entryOrdersHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'historyHost
        resources.ApplyResources(Me.historyHost, "historyHost")
        Me.historyHost.Name = "historyHost"
        Me.historyHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'mailBoxHost
        resources.ApplyResources(Me.mailBoxHost, "mailBoxHost")
        Me.mailBoxHost.Name = "mailBoxHost"
        Me.mailBoxHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'alertsHost
        resources.ApplyResources(Me.alertsHost, "alertsHost")
        Me.alertsHost.Name = "alertsHost"
        Me.alertsHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'cashrequestsHost
        resources.ApplyResources(Me.cashrequestsHost, "cashrequestsHost")
        Me.cashrequestsHost.Name = "cashrequestsHost"
        Me.cashrequestsHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'creditLoansHost
        resources.ApplyResources(Me.creditLoansHost, "creditLoansHost")
        Me.creditLoansHost.Name = "creditLoansHost"
        Me.creditLoansHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'newsHost
        resources.ApplyResources(Me.newsHost, "newsHost")
        Me.newsHost.Name = "newsHost"
        Me.newsHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Docked
        'transactionsLogHost
        resources.ApplyResources(Me.transactionsLogHost, "transactionsLogHost")
        Me.transactionsLogHost.Name = "transactionsLogHost"
        Me.transactionsLogHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'liveUsersHost
        resources.ApplyResources(Me.liveUsersHost, "liveUsersHost")
        Me.liveUsersHost.Name = "liveUsersHost"
        Me.liveUsersHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'openedSummaryHost
        resources.ApplyResources(Me.openedSummaryHost, "openedSummaryHost")
        Me.openedSummaryHost.Name = "openedSummaryHost"
        Me.openedSummaryHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'closedSummaryHost
        resources.ApplyResources(Me.closedSummaryHost, "closedSummaryHost")
        Me.closedSummaryHost.Name = "closedSummaryHost"
        Me.closedSummaryHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'reportsHost
        resources.ApplyResources(Me.reportsHost, "reportsHost")
        Me.reportsHost.Name = "reportsHost"
        Me.reportsHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'marginCallHost
        resources.ApplyResources(Me.marginCallHost, "marginCallHost")
        Me.marginCallHost.Name = "marginCallHost"
        Me.marginCallHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'pendingCreditLoansHost
        resources.ApplyResources(Me.pendingCreditLoansHost, "pendingCreditLoansHost")
        Me.pendingCreditLoansHost.Name = "pendingCreditLoansHost"
        Me.pendingCreditLoansHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'chattingHost
        resources.ApplyResources(Me.chattingHost, "chattingHost")
        Me.chattingHost.Name = "chattingHost"
        Me.chattingHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'pendingRoboOrdersHost
        resources.ApplyResources(Me.pendingRoboOrdersHost, "pendingRoboOrdersHost")
        Me.pendingRoboOrdersHost.Name = "pendingRoboOrdersHost"
        Me.pendingRoboOrdersHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'pendingCashRequestsHost
        resources.ApplyResources(Me.pendingCashRequestsHost, "pendingCashRequestsHost")
        Me.pendingCashRequestsHost.Name = "pendingCashRequestsHost"
        Me.pendingCashRequestsHost.PreviousDockState = Telerik.WinControls.UI.Docking.DockState.Floating
        'lblGMTOffset
        Me.lblGMTOffset.Name = "lblGMTOffset"
        Me.StatusBarMain.SetSpring(Me.lblGMTOffset, False)
        Me.lblGMTOffset.TextWrap = True
        'TimerServerTime
        Me.TimerServerTime.Enabled = True
        Me.TimerServerTime.Interval = 1000
        'TimeSeperator
        Me.TimeSeperator.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TimeSeperator.Name = "TimeSeperator"
        Me.StatusBarMain.SetSpring(Me.TimeSeperator, False)
        Me.TimeSeperator.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TimeSeperator.UseCompatibleTextRendering = False
        Me.TimeSeperator.VisibleInOverflowMenu = False
        'AssetsSeperator
        Me.AssetsSeperator.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.AssetsSeperator.Name = "AssetsSeperator"
        Me.StatusBarMain.SetSpring(Me.AssetsSeperator, False)
        Me.AssetsSeperator.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.AssetsSeperator.UseCompatibleTextRendering = False
        Me.AssetsSeperator.VisibleInOverflowMenu = False
        'TotalValuesSeperator
        Me.TotalValuesSeperator.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TotalValuesSeperator.Name = "TotalValuesSeperator"
        Me.StatusBarMain.SetSpring(Me.TotalValuesSeperator, False)
        Me.TotalValuesSeperator.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TotalValuesSeperator.UseCompatibleTextRendering = False
        Me.TotalValuesSeperator.VisibleInOverflowMenu = False
        'lblServerTime
        Me.lblServerTime.BorderHighlightThickness = 1
        Me.lblServerTime.BorderVisible = False
        Me.lblServerTime.EnableBorderHighlight = False
        Me.lblServerTime.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerTime.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblServerTime.Name = "lblServerTime"
        Me.StatusBarMain.SetSpring(Me.lblServerTime, False)
        resources.ApplyResources(Me.lblServerTime, "lblServerTime")
        Me.lblServerTime.TextWrap = True
        Me.lblServerTime.UseCompatibleTextRendering = False
        'StatusBarMain
        Me.StatusBarMain.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblStatus, Me.lblBalanceDesc, Me.lblBalanceValue, Me.CommandBarSeparatorBalance, Me.lblPnlDesc, Me.lblPnlValue, Me.CommandBarSeparatorPnl, Me.lblCreditDesc, Me.lblCreditValue, Me.CommandBarSeparatorCredit, Me.lblEquityDesc, Me.lblEquityValue, Me.CommandBarSeparatorEquity, Me.lblUsedMarginDesc, Me.lblUsedMarginValue, Me.CommandBarSeparatorUsedMargin, Me.lblFreeMarginDesc, Me.lblFreeMarginValue, Me.CommandBarSeparatorFreeMargin, Me.lblMarginLevelDesc, Me.lblMarginLevelValue, Me.CommandBarSeparatorMarginLevel, Me.lblTotalValuesDesc, Me.lblTotalValuesValue, Me.TotalValuesSeperator, Me.lblAssetsValueDesc, Me.lblAssetsValueValue, Me.AssetsSeperator, Me.lblFundBalanceDesc, Me.lblFundBalanceValue, Me.CommandBarSeparatorFundBalance, Me.lblServerTime, Me.TimeSeperator, Me.lblGMTOffset, Me.GMTSeperator, Me.lblNote, Me.WaitingBar})
        Me.StatusBarMain.LayoutStyle = Telerik.WinControls.UI.RadStatusBarLayoutStyle.Overflow
        resources.ApplyResources(Me.StatusBarMain, "StatusBarMain")
        Me.StatusBarMain.Name = "StatusBarMain"
        Me.StatusBarMain.ThemeName = "ControlDefault"
        'lblStatus
        Me.lblStatus.EnableBorderHighlight = False
        Me.lblStatus.Image = My.Resources.Resources.Red
        Me.lblStatus.Name = "lblStatus"
        Me.StatusBarMain.SetSpring(Me.lblStatus, False)
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.TextWrap = True
        Me.lblStatus.UseCompatibleTextRendering = False
        'lblBalanceDesc
        Me.lblBalanceDesc.EnableBorderHighlight = False
        Me.lblBalanceDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBalanceDesc.Name = "lblBalanceDesc"
        Me.StatusBarMain.SetSpring(Me.lblBalanceDesc, False)
        resources.ApplyResources(Me.lblBalanceDesc, "lblBalanceDesc")
        Me.lblBalanceDesc.TextWrap = True
        'lblBalanceValue
        Me.lblBalanceValue.EnableBorderHighlight = False
        Me.lblBalanceValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBalanceValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblBalanceValue.Name = "lblBalanceValue"
        Me.StatusBarMain.SetSpring(Me.lblBalanceValue, False)
        resources.ApplyResources(Me.lblBalanceValue, "lblBalanceValue")
        Me.lblBalanceValue.TextWrap = True
        'CommandBarSeparatorBalance
        Me.CommandBarSeparatorBalance.Name = "CommandBarSeparatorBalance"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorBalance, False)
        Me.CommandBarSeparatorBalance.VisibleInOverflowMenu = False
        'lblFundBalanceDesc
        Me.lblFundBalanceDesc.EnableBorderHighlight = False
        Me.lblFundBalanceDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundBalanceDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblFundBalanceDesc.Name = "lblFundBalanceDesc"
        Me.StatusBarMain.SetSpring(Me.lblFundBalanceDesc, False)
        resources.ApplyResources(Me.lblFundBalanceDesc, "lblFundBalanceDesc")
        Me.lblFundBalanceDesc.TextWrap = True
        Me.lblFundBalanceDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'lblFundBalanceValue
        Me.lblFundBalanceValue.EnableBorderHighlight = False
        Me.lblFundBalanceValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFundBalanceValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblFundBalanceValue.Name = "lblFundBalanceValue"
        Me.StatusBarMain.SetSpring(Me.lblFundBalanceValue, False)
        resources.ApplyResources(Me.lblFundBalanceValue, "lblFundBalanceValue")
        Me.lblFundBalanceValue.TextWrap = True
        Me.lblFundBalanceValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'CommandBarSeparatorFundBalance
        Me.CommandBarSeparatorFundBalance.Name = "CommandBarSeparatorFundBalance"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorFundBalance, False)
        Me.CommandBarSeparatorFundBalance.VisibleInOverflowMenu = False
        Me.CommandBarSeparatorFundBalance.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'lblPnlDesc
        Me.lblPnlDesc.EnableBorderHighlight = False
        Me.lblPnlDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPnlDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPnlDesc.Name = "lblPnlDesc"
        Me.StatusBarMain.SetSpring(Me.lblPnlDesc, False)
        resources.ApplyResources(Me.lblPnlDesc, "lblPnlDesc")
        Me.lblPnlDesc.TextWrap = True
        'lblPnlValue
        Me.lblPnlValue.EnableBorderHighlight = False
        Me.lblPnlValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPnlValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPnlValue.Name = "lblPnlValue"
        Me.StatusBarMain.SetSpring(Me.lblPnlValue, False)
        resources.ApplyResources(Me.lblPnlValue, "lblPnlValue")
        Me.lblPnlValue.TextWrap = True
        'CommandBarSeparatorPnl
        Me.CommandBarSeparatorPnl.Name = "CommandBarSeparatorPnl"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorPnl, False)
        Me.CommandBarSeparatorPnl.VisibleInOverflowMenu = False
        'lblCreditDesc
        Me.lblCreditDesc.EnableBorderHighlight = False
        Me.lblCreditDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreditDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblCreditDesc.Name = "lblCreditDesc"
        Me.StatusBarMain.SetSpring(Me.lblCreditDesc, False)
        resources.ApplyResources(Me.lblCreditDesc, "lblCreditDesc")
        Me.lblCreditDesc.TextWrap = True
        Me.lblCreditDesc.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'lblCreditValue
        Me.lblCreditValue.EnableBorderHighlight = False
        Me.lblCreditValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreditValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblCreditValue.Name = "lblCreditValue"
        Me.StatusBarMain.SetSpring(Me.lblCreditValue, False)
        resources.ApplyResources(Me.lblCreditValue, "lblCreditValue")
        Me.lblCreditValue.TextWrap = True
        Me.lblCreditValue.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'CommandBarSeparatorCredit
        Me.CommandBarSeparatorCredit.Name = "CommandBarSeparatorCredit"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorCredit, False)
        Me.CommandBarSeparatorCredit.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.CommandBarSeparatorCredit.VisibleInOverflowMenu = False
        'lblEquityDesc
        Me.lblEquityDesc.EnableBorderHighlight = False
        Me.lblEquityDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquityDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblEquityDesc.Name = "lblEquityDesc"
        Me.StatusBarMain.SetSpring(Me.lblEquityDesc, False)
        resources.ApplyResources(Me.lblEquityDesc, "lblEquityDesc")
        Me.lblEquityDesc.TextWrap = True
        'lblEquityValue
        Me.lblEquityValue.EnableBorderHighlight = False
        Me.lblEquityValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquityValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblEquityValue.Name = "lblEquityValue"
        Me.StatusBarMain.SetSpring(Me.lblEquityValue, False)
        resources.ApplyResources(Me.lblEquityValue, "lblEquityValue")
        Me.lblEquityValue.TextWrap = True
        'CommandBarSeparatorEquity
        Me.CommandBarSeparatorEquity.Name = "CommandBarSeparatorEquity"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorEquity, False)
        Me.CommandBarSeparatorEquity.VisibleInOverflowMenu = False
        'lblUsedMarginDesc
        Me.lblUsedMarginDesc.EnableBorderHighlight = False
        Me.lblUsedMarginDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsedMarginDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblUsedMarginDesc.Name = "lblUsedMarginDesc"
        Me.StatusBarMain.SetSpring(Me.lblUsedMarginDesc, False)
        resources.ApplyResources(Me.lblUsedMarginDesc, "lblUsedMarginDesc")
        Me.lblUsedMarginDesc.TextWrap = True
        'lblUsedMarginValue
        Me.lblUsedMarginValue.EnableBorderHighlight = False
        Me.lblUsedMarginValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsedMarginValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblUsedMarginValue.Name = "lblUsedMarginValue"
        Me.StatusBarMain.SetSpring(Me.lblUsedMarginValue, False)
        resources.ApplyResources(Me.lblUsedMarginValue, "lblUsedMarginValue")
        Me.lblUsedMarginValue.TextWrap = True
        'CommandBarSeparatorUsedMargin
        Me.CommandBarSeparatorUsedMargin.Name = "CommandBarSeparatorUsedMargin"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorUsedMargin, False)
        Me.CommandBarSeparatorUsedMargin.VisibleInOverflowMenu = False
        'lblFreeMarginDesc
        Me.lblFreeMarginDesc.EnableBorderHighlight = False
        Me.lblFreeMarginDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreeMarginDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblFreeMarginDesc.Name = "lblFreeMarginDesc"
        Me.StatusBarMain.SetSpring(Me.lblFreeMarginDesc, False)
        resources.ApplyResources(Me.lblFreeMarginDesc, "lblFreeMarginDesc")
        Me.lblFreeMarginDesc.TextWrap = True
        'lblFreeMarginValue
        Me.lblFreeMarginValue.EnableBorderHighlight = False
        Me.lblFreeMarginValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreeMarginValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblFreeMarginValue.Name = "lblFreeMarginValue"
        Me.StatusBarMain.SetSpring(Me.lblFreeMarginValue, False)
        resources.ApplyResources(Me.lblFreeMarginValue, "lblFreeMarginValue")
        Me.lblFreeMarginValue.TextWrap = True
        'CommandBarSeparatorFreeMargin
        Me.CommandBarSeparatorFreeMargin.Name = "CommandBarSeparatorFreeMargin"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorFreeMargin, False)
        Me.CommandBarSeparatorFreeMargin.VisibleInOverflowMenu = False
        'lblMarginLevelDesc
        Me.lblMarginLevelDesc.EnableBorderHighlight = False
        Me.lblMarginLevelDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarginLevelDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblMarginLevelDesc.Name = "lblMarginLevelDesc"
        Me.StatusBarMain.SetSpring(Me.lblMarginLevelDesc, False)
        resources.ApplyResources(Me.lblMarginLevelDesc, "lblMarginLevelDesc")
        Me.lblMarginLevelDesc.TextWrap = True
        'lblMarginLevelValue
        Me.lblMarginLevelValue.EnableBorderHighlight = False
        Me.lblMarginLevelValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarginLevelValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblMarginLevelValue.Name = "lblMarginLevelValue"
        Me.StatusBarMain.SetSpring(Me.lblMarginLevelValue, False)
        resources.ApplyResources(Me.lblMarginLevelValue, "lblMarginLevelValue")
        Me.lblMarginLevelValue.TextWrap = True
        'CommandBarSeparatorMarginLevel
        Me.CommandBarSeparatorMarginLevel.Name = "CommandBarSeparatorMarginLevel"
        Me.StatusBarMain.SetSpring(Me.CommandBarSeparatorMarginLevel, False)
        Me.CommandBarSeparatorMarginLevel.VisibleInOverflowMenu = False
        'lblTotalValuesDesc
        Me.lblTotalValuesDesc.EnableBorderHighlight = False
        Me.lblTotalValuesDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalValuesDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblTotalValuesDesc.Name = "lblTotalValuesDesc"
        Me.StatusBarMain.SetSpring(Me.lblTotalValuesDesc, False)
        resources.ApplyResources(Me.lblTotalValuesDesc, "lblTotalValuesDesc")
        Me.lblTotalValuesDesc.TextWrap = True
        'lblTotalValuesValue
        Me.lblTotalValuesValue.EnableBorderHighlight = False
        Me.lblTotalValuesValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalValuesValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblTotalValuesValue.Name = "lblTotalValuesValue"
        Me.StatusBarMain.SetSpring(Me.lblTotalValuesValue, False)
        resources.ApplyResources(Me.lblTotalValuesValue, "lblTotalValuesValue")
        Me.lblTotalValuesValue.TextWrap = True
        'lblAssetsValueDesc
        Me.lblAssetsValueDesc.EnableBorderHighlight = False
        Me.lblAssetsValueDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssetsValueDesc.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblAssetsValueDesc.Name = "lblAssetsValueDesc"
        Me.StatusBarMain.SetSpring(Me.lblAssetsValueDesc, False)
        resources.ApplyResources(Me.lblAssetsValueDesc, "lblAssetsValueDesc")
        Me.lblAssetsValueDesc.TextWrap = True
        'lblAssetsValueValue
        Me.lblAssetsValueValue.EnableBorderHighlight = False
        Me.lblAssetsValueValue.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssetsValueValue.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblAssetsValueValue.Name = "lblAssetsValueValue"
        Me.StatusBarMain.SetSpring(Me.lblAssetsValueValue, False)
        resources.ApplyResources(Me.lblAssetsValueValue, "lblAssetsValueValue")
        Me.lblAssetsValueValue.TextWrap = True
        'GMTSeperator
        Me.GMTSeperator.Name = "GMTSeperator"
        Me.GMTSeperator.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StatusBarMain.SetSpring(Me.GMTSeperator, False)
        Me.GMTSeperator.VisibleInOverflowMenu = False
        'lblNote
        Me.lblNote.EnableBorderHighlight = False
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.StatusBarMain.SetSpring(Me.lblNote, False)
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.TextWrap = True
        'WaitingBar
        Me.WaitingBar.AutoSize = False
        Me.WaitingBar.Bounds = New System.Drawing.Rectangle(0, 0, 54, 26)
        Me.WaitingBar.Name = "WaitingBar"
        Me.WaitingBar.SeparatorElement.Alignment = CType(resources.GetObject("WaitingBar.SeparatorElement.Alignment"), System.Drawing.ContentAlignment)
        Me.WaitingBar.SeparatorElement.AngleTransform = CType(resources.GetObject("WaitingBar.SeparatorElement.AngleTransform"), Single)
        Me.WaitingBar.SeparatorElement.FlipText = CType(resources.GetObject("WaitingBar.SeparatorElement.FlipText"), Boolean)
        Me.WaitingBar.SeparatorElement.Margin = CType(resources.GetObject("WaitingBar.SeparatorElement.Margin"), System.Windows.Forms.Padding)
        Me.WaitingBar.SeparatorElement.Padding = CType(resources.GetObject("WaitingBar.SeparatorElement.Padding"), System.Windows.Forms.Padding)
        Me.WaitingBar.SeparatorElement.RightToLeft = CType(resources.GetObject("WaitingBar.SeparatorElement.RightToLeft"), Boolean)
        Me.WaitingBar.SeparatorElement.Text = resources.GetString("WaitingBar.SeparatorElement.Text")
        Me.WaitingBar.SeparatorElement.TextOrientation = CType(resources.GetObject("WaitingBar.SeparatorElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.WaitingBar.SeparatorElement.TextWrap = CType(resources.GetObject("WaitingBar.SeparatorElement.TextWrap"), Boolean)
        Me.StatusBarMain.SetSpring(Me.WaitingBar, False)
        resources.ApplyResources(Me.WaitingBar, "WaitingBar")
        Me.WaitingBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.WaitingBar.WaitingIndicatorSize = New System.Drawing.Size(50, 10)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).TextWrap = CType(resources.GetObject("WaitingBar.SeparatorElement.TextWrap1"), Boolean)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).TextOrientation = CType(resources.GetObject("WaitingBar.SeparatorElement.TextOrientation1"), System.Windows.Forms.Orientation)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).FlipText = CType(resources.GetObject("WaitingBar.SeparatorElement.FlipText1"), Boolean)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).Text = resources.GetString("WaitingBar.SeparatorElement.Text1")
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).Padding = CType(resources.GetObject("WaitingBar.SeparatorElement.Padding1"), System.Windows.Forms.Padding)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).Margin = CType(resources.GetObject("WaitingBar.SeparatorElement.Margin1"), System.Windows.Forms.Padding)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).Alignment = CType(resources.GetObject("WaitingBar.SeparatorElement.Alignment1"), System.Drawing.ContentAlignment)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).RightToLeft = CType(resources.GetObject("WaitingBar.SeparatorElement.RightToLeft1"), Boolean)
        CType(Me.WaitingBar.GetChildAt(0).GetChildAt(0), Telerik.WinControls.UI.WaitingBarSeparatorElement).AngleTransform = CType(resources.GetObject("WaitingBar.SeparatorElement.AngleTransform1"), Single)
        'RadRibbonBarGroup1
        Me.RadRibbonBarGroup1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadButtonElement1, Me.RadButtonElement2})
        resources.ApplyResources(Me.RadRibbonBarGroup1, "RadRibbonBarGroup1")
        Me.RadRibbonBarGroup1.MaxSize = New System.Drawing.Size(0, 144)
        Me.RadRibbonBarGroup1.MinSize = New System.Drawing.Size(70, 144)
        Me.RadRibbonBarGroup1.Name = "RadRibbonBarGroup1"
        Me.RadRibbonBarGroup1.UseCompatibleTextRendering = False
        'RadButtonElement1
        Me.RadButtonElement1.CanFocus = False
        Me.RadButtonElement1.Image = My.Resources.Resources.Accounts
        Me.RadButtonElement1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement1.Name = "RadButtonElement1"
        resources.ApplyResources(Me.RadButtonElement1, "RadButtonElement1")
        Me.RadButtonElement1.UseCompatibleTextRendering = False
        'RadButtonElement2
        Me.RadButtonElement2.CanFocus = False
        Me.RadButtonElement2.Image = My.Resources.Resources.Account
        Me.RadButtonElement2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement2.Name = "RadButtonElement2"
        Me.RadButtonElement2.SmallImage = Nothing
        resources.ApplyResources(Me.RadButtonElement2, "RadButtonElement2")
        Me.RadButtonElement2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadButtonElement2.UseCompatibleTextRendering = False
        'RibbonTab2
        Me.RibbonTab2.AutoEllipsis = False
        Me.RibbonTab2.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.RibbonTab2.Name = "RibbonTab2"
        Me.RibbonTab2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.RibbonTab2.UseCompatibleTextRendering = False
        'RadMenuItem2
        Me.RadMenuItem2.Name = "RadMenuItem2"
        resources.ApplyResources(Me.RadMenuItem2, "RadMenuItem2")
        Me.RadMenuItem2.UseCompatibleTextRendering = False
        'RadMenuItem1
        Me.RadMenuItem1.Name = "RadMenuItem1"
        resources.ApplyResources(Me.RadMenuItem1, "RadMenuItem1")
        Me.RadMenuItem1.UseCompatibleTextRendering = False
        'RadMenuItem3
        Me.RadMenuItem3.Name = "RadMenuItem3"
        resources.ApplyResources(Me.RadMenuItem3, "RadMenuItem3")
        Me.RadMenuItem3.UseCompatibleTextRendering = False
        'CommandBarSeparator3
        Me.CommandBarSeparator3.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.CommandBarSeparator3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator3.UseCompatibleTextRendering = False
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        'TimerSessionChecker
        Me.TimerSessionChecker.Enabled = True
        Me.TimerSessionChecker.Interval = 600000
        'RibbonBarMain
        Me.RibbonBarMain.CommandTabs.AddRange(New Telerik.WinControls.RadItem() {Me.TabHome, Me.TabView, Me.TabAdministrationAndManagement, Me.TabHelp})
        Me.RibbonBarMain.ExitButton.ButtonElement.ShowBorder = False
        Me.RibbonBarMain.ExitButton.Text = resources.GetString("RibbonBarMain.ExitButton.Text")
        Me.RibbonBarMain.ExitButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.RibbonBarMain.LocalizationSettings.LayoutModeText = resources.GetString("RibbonBarMain.LocalizationSettings.LayoutModeText")
        resources.ApplyResources(Me.RibbonBarMain, "RibbonBarMain")
        Me.RibbonBarMain.Name = "RibbonBarMain"
        Me.RibbonBarMain.OptionsButton.ButtonElement.ShowBorder = False
        Me.RibbonBarMain.OptionsButton.Text = resources.GetString("RibbonBarMain.OptionsButton.Text")
        Me.RibbonBarMain.OptionsButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.RibbonBarMain.QuickAccessToolBarItems.AddRange(New Telerik.WinControls.RadItem() {Me.btnTitleTakeOff, Me.btnTitleLand, Me.btnTitleOptions, Me.btnTitleAbout})
        Me.RibbonBarMain.ShowLayoutModeButton = True
        Me.RibbonBarMain.SimplifiedHeight = 100
        Me.RibbonBarMain.StartButtonImage = My.Resources.Resources.StartMenu1
        Me.RibbonBarMain.StartMenuItems.AddRange(New Telerik.WinControls.RadItem() {Me.StartMenuTakeOff, Me.RadMenuSeparatorItem1, Me.StartMenuLand, Me.RadMenuSeparatorItem2, Me.StartMenuOptions, Me.RadMenuSeparatorItem3, Me.StartMenuReports, Me.RadMenuSeparatorItem4, Me.StartMenuExit})
        Me.RibbonBarMain.ThemeName = "ControlDefault"
        'TabHome
        Me.TabHome.AutoEllipsis = False
        Me.TabHome.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(99, Byte), Integer))
        Me.TabHome.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabHome.IsSelected = True
        Me.TabHome.Items.AddRange(New Telerik.WinControls.RadItem() {Me.GroupTrade, Me.GroupOptions, Me.GroupConnection, Me.GroupInterface, Me.GroupExitSystem, Me.GroupDummy})
        Me.TabHome.Name = "TabHome"
        resources.ApplyResources(Me.TabHome, "TabHome")
        Me.TabHome.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabHome.UseCompatibleTextRendering = False
        Me.TabHome.UseMnemonic = False
        'GroupTrade
        Me.GroupTrade.EnableBorderHighlight = False
        Me.GroupTrade.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementManualNewPos, Me.btnElementNewPosition, Me.btnElementNewEntryOrder, Me.btnElementPriroVelBuyOrder, Me.btnElementPriroVelSellOrder, Me.btnElementStatement, Me.btnElementBroadcastMessage, Me.btnElementNewChartWindow, Me.btnElementNewFSChartWindow, Me.btnElementeSouq, Me.btnElementeDeposit})
        resources.ApplyResources(Me.GroupTrade, "GroupTrade")
        Me.GroupTrade.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupTrade.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupTrade.Name = "GroupTrade"
        Me.GroupTrade.UseCompatibleTextRendering = False
        'btnElementManualNewPos
        Me.btnElementManualNewPos.AutoSize = True
        Me.btnElementManualNewPos.EnableBorderHighlight = False
        Me.btnElementManualNewPos.EnableElementShadow = False
        Me.btnElementManualNewPos.Image = My.Resources.Resources.ManualDeal
        Me.btnElementManualNewPos.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementManualNewPos.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementManualNewPos.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementManualNewPos.Name = "btnElementManualNewPos"
        resources.ApplyResources(Me.btnElementManualNewPos, "btnElementManualNewPos")
        Me.btnElementManualNewPos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementManualNewPos.TextWrap = True
        Me.btnElementManualNewPos.UseCompatibleTextRendering = False
        Me.btnElementManualNewPos.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementNewPosition
        Me.btnElementNewPosition.EnableBorderHighlight = False
        Me.btnElementNewPosition.Image = My.Resources.Resources.NewDeal
        Me.btnElementNewPosition.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNewPosition.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNewPosition.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementNewPosition.Name = "btnElementNewPosition"
        resources.ApplyResources(Me.btnElementNewPosition, "btnElementNewPosition")
        Me.btnElementNewPosition.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNewPosition.TextWrap = True
        Me.btnElementNewPosition.UseCompatibleTextRendering = False
        'btnElementNewEntryOrder
        Me.btnElementNewEntryOrder.CanFocus = False
        Me.btnElementNewEntryOrder.EnableBorderHighlight = False
        Me.btnElementNewEntryOrder.Image = My.Resources.Resources.EntryOrder
        Me.btnElementNewEntryOrder.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNewEntryOrder.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNewEntryOrder.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementNewEntryOrder.Name = "btnElementNewEntryOrder"
        resources.ApplyResources(Me.btnElementNewEntryOrder, "btnElementNewEntryOrder")
        Me.btnElementNewEntryOrder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNewEntryOrder.TextWrap = True
        Me.btnElementNewEntryOrder.UseCompatibleTextRendering = False
        'btnElementPriroVelBuyOrder
        Me.btnElementPriroVelBuyOrder.CanFocus = False
        Me.btnElementPriroVelBuyOrder.EnableBorderHighlight = False
        Me.btnElementPriroVelBuyOrder.Image = My.Resources.Resources.BlueCircle
        Me.btnElementPriroVelBuyOrder.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPriroVelBuyOrder.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPriroVelBuyOrder.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementPriroVelBuyOrder.Name = "btnElementPriroVelBuyOrder"
        resources.ApplyResources(Me.btnElementPriroVelBuyOrder, "btnElementPriroVelBuyOrder")
        Me.btnElementPriroVelBuyOrder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPriroVelBuyOrder.TextWrap = True
        Me.btnElementPriroVelBuyOrder.UseCompatibleTextRendering = False
        Me.btnElementPriroVelBuyOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementPriroVelSellOrder
        Me.btnElementPriroVelSellOrder.CanFocus = False
        Me.btnElementPriroVelSellOrder.EnableBorderHighlight = False
        Me.btnElementPriroVelSellOrder.Image = My.Resources.Resources.RedCircle
        Me.btnElementPriroVelSellOrder.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPriroVelSellOrder.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPriroVelSellOrder.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementPriroVelSellOrder.Name = "btnElementPriroVelSellOrder"
        resources.ApplyResources(Me.btnElementPriroVelSellOrder, "btnElementPriroVelSellOrder")
        Me.btnElementPriroVelSellOrder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPriroVelSellOrder.TextWrap = True
        Me.btnElementPriroVelSellOrder.UseCompatibleTextRendering = False
        Me.btnElementPriroVelSellOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementStatement
        Me.btnElementStatement.CanFocus = False
        Me.btnElementStatement.EnableBorderHighlight = False
        Me.btnElementStatement.Image = My.Resources.Resources.Statement
        Me.btnElementStatement.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementStatement.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementStatement.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementStatement.Name = "btnElementStatement"
        resources.ApplyResources(Me.btnElementStatement, "btnElementStatement")
        Me.btnElementStatement.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementStatement.TextWrap = True
        Me.btnElementStatement.UseCompatibleTextRendering = False
        'btnElementBroadcastMessage
        Me.btnElementBroadcastMessage.CanFocus = False
        Me.btnElementBroadcastMessage.EnableBorderHighlight = False
        Me.btnElementBroadcastMessage.Image = My.Resources.Resources.Account
        Me.btnElementBroadcastMessage.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementBroadcastMessage.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementBroadcastMessage.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementBroadcastMessage.Name = "btnElementBroadcastMessage"
        resources.ApplyResources(Me.btnElementBroadcastMessage, "btnElementBroadcastMessage")
        Me.btnElementBroadcastMessage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementBroadcastMessage.TextWrap = True
        Me.btnElementBroadcastMessage.UseCompatibleTextRendering = False
        Me.btnElementBroadcastMessage.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementNewChartWindow
        Me.btnElementNewChartWindow.CanFocus = False
        Me.btnElementNewChartWindow.EnableBorderHighlight = False
        Me.btnElementNewChartWindow.Image = My.Resources.Resources.NewChart
        Me.btnElementNewChartWindow.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNewChartWindow.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNewChartWindow.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementNewChartWindow.Name = "btnElementNewChartWindow"
        resources.ApplyResources(Me.btnElementNewChartWindow, "btnElementNewChartWindow")
        Me.btnElementNewChartWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNewChartWindow.TextWrap = True
        Me.btnElementNewChartWindow.UseCompatibleTextRendering = False
        'btnElementNewFSChartWindow
        Me.btnElementNewFSChartWindow.CanFocus = False
        Me.btnElementNewFSChartWindow.EnableBorderHighlight = False
        Me.btnElementNewFSChartWindow.Image = My.Resources.Resources.NewFSChart
        Me.btnElementNewFSChartWindow.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNewFSChartWindow.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNewFSChartWindow.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementNewFSChartWindow.Name = "btnElementNewFSChartWindow"
        resources.ApplyResources(Me.btnElementNewFSChartWindow, "btnElementNewFSChartWindow")
        Me.btnElementNewFSChartWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNewFSChartWindow.TextWrap = True
        Me.btnElementNewFSChartWindow.UseCompatibleTextRendering = False
        'btnElementeSouq
        Me.btnElementeSouq.CanFocus = False
        Me.btnElementeSouq.EnableBorderHighlight = False
        Me.btnElementeSouq.Image = My.Resources.Resources.Galdarix
        Me.btnElementeSouq.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementeSouq.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementeSouq.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementeSouq.Name = "btnElementeSouq"
        resources.ApplyResources(Me.btnElementeSouq, "btnElementeSouq")
        Me.btnElementeSouq.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementeSouq.TextWrap = True
        Me.btnElementeSouq.UseCompatibleTextRendering = False
        'btnElementeDeposit
        Me.btnElementeDeposit.CanFocus = False
        Me.btnElementeDeposit.EnableBorderHighlight = False
        Me.btnElementeDeposit.Image = My.Resources.Resources.MoneyDeposit
        Me.btnElementeDeposit.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementeDeposit.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementeDeposit.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementeDeposit.Name = "btnElementeDeposit"
        resources.ApplyResources(Me.btnElementeDeposit, "btnElementeDeposit")
        Me.btnElementeDeposit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementeDeposit.TextWrap = True
        Me.btnElementeDeposit.UseCompatibleTextRendering = False
        'GroupOptions
        Me.GroupOptions.EnableBorderHighlight = False
        Me.GroupOptions.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementOptions, Me.btnElementLiquidationCockpit, Me.btnElementSessionMonitorCockpit, Me.btnElementSignalBroadcaster, Me.btnElementChangePassword, Me.btnElementSendMail, Me.btnElementLockSystem, Me.btnElementSound, Me.btnElementHeavenSound})
        resources.ApplyResources(Me.GroupOptions, "GroupOptions")
        Me.GroupOptions.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupOptions.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupOptions.Name = "GroupOptions"
        Me.GroupOptions.UseCompatibleTextRendering = False
        'btnElementOptions
        Me.btnElementOptions.CanFocus = False
        Me.btnElementOptions.EnableBorderHighlight = False
        Me.btnElementOptions.Image = My.Resources.Resources._Option
        Me.btnElementOptions.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementOptions.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementOptions.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementOptions.Name = "btnElementOptions"
        resources.ApplyResources(Me.btnElementOptions, "btnElementOptions")
        Me.btnElementOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementOptions.TextWrap = True
        Me.btnElementOptions.UseCompatibleTextRendering = False
        'btnElementLiquidationCockpit
        Me.btnElementLiquidationCockpit.CanFocus = False
        Me.btnElementLiquidationCockpit.EnableBorderHighlight = False
        Me.btnElementLiquidationCockpit.Image = My.Resources.Resources.cockpit
        Me.btnElementLiquidationCockpit.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementLiquidationCockpit.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementLiquidationCockpit.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementLiquidationCockpit.Name = "btnElementLiquidationCockpit"
        Me.btnElementLiquidationCockpit.ReadOnly = False
        resources.ApplyResources(Me.btnElementLiquidationCockpit, "btnElementLiquidationCockpit")
        Me.btnElementLiquidationCockpit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementLiquidationCockpit.TextWrap = True
        Me.btnElementLiquidationCockpit.UseCompatibleTextRendering = False
        'btnElementSignalBroadcaster
        Me.btnElementSignalBroadcaster.CanFocus = False
        Me.btnElementSignalBroadcaster.EnableBorderHighlight = False
        Me.btnElementSignalBroadcaster.Image = My.Resources.Resources.Signal
        Me.btnElementSignalBroadcaster.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSignalBroadcaster.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSignalBroadcaster.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSignalBroadcaster.Name = "btnElementSignalBroadcaster"
        Me.btnElementSignalBroadcaster.ReadOnly = False
        resources.ApplyResources(Me.btnElementSignalBroadcaster, "btnElementSignalBroadcaster")
        Me.btnElementSignalBroadcaster.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSignalBroadcaster.TextWrap = True
        Me.btnElementSignalBroadcaster.UseCompatibleTextRendering = False
        Me.btnElementSignalBroadcaster.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementSessionMonitorCockpit
        Me.btnElementSessionMonitorCockpit.CanFocus = False
        Me.btnElementSessionMonitorCockpit.EnableBorderHighlight = False
        Me.btnElementSessionMonitorCockpit.Image = My.Resources.Resources.SessionsCockpit
        Me.btnElementSessionMonitorCockpit.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSessionMonitorCockpit.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSessionMonitorCockpit.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSessionMonitorCockpit.Name = "btnElementSessionMonitorCockpit"
        resources.ApplyResources(Me.btnElementSessionMonitorCockpit, "btnElementSessionMonitorCockpit")
        Me.btnElementSessionMonitorCockpit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSessionMonitorCockpit.TextWrap = True
        Me.btnElementSessionMonitorCockpit.UseCompatibleTextRendering = False
        Me.btnElementSessionMonitorCockpit.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementChangePassword
        Me.btnElementChangePassword.CanFocus = False
        Me.btnElementChangePassword.EnableBorderHighlight = False
        Me.btnElementChangePassword.Image = My.Resources.Resources.ProfileRibbon
        Me.btnElementChangePassword.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementChangePassword.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementChangePassword.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementChangePassword.Name = "btnElementChangePassword"
        resources.ApplyResources(Me.btnElementChangePassword, "btnElementChangePassword")
        Me.btnElementChangePassword.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementChangePassword.TextWrap = True
        Me.btnElementChangePassword.UseCompatibleTextRendering = False
        'btnElementSendMail
        Me.btnElementSendMail.CanFocus = False
        Me.btnElementSendMail.EnableBorderHighlight = False
        Me.btnElementSendMail.Image = My.Resources.Resources.Mail
        Me.btnElementSendMail.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSendMail.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSendMail.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSendMail.Name = "btnElementSendMail"
        resources.ApplyResources(Me.btnElementSendMail, "btnElementSendMail")
        Me.btnElementSendMail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSendMail.TextWrap = True
        Me.btnElementSendMail.UseCompatibleTextRendering = False
        'btnElementLockSystem
        Me.btnElementLockSystem.CanFocus = False
        Me.btnElementLockSystem.EnableBorderHighlight = False
        Me.btnElementLockSystem.Image = My.Resources.Resources.lock
        Me.btnElementLockSystem.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementLockSystem.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementLockSystem.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementLockSystem.Name = "btnElementLockSystem"
        resources.ApplyResources(Me.btnElementLockSystem, "btnElementLockSystem")
        Me.btnElementLockSystem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementLockSystem.TextWrap = True
        Me.btnElementLockSystem.UseCompatibleTextRendering = False
        'btnElementSound
        Me.btnElementSound.CanFocus = False
        Me.btnElementSound.EnableBorderHighlight = False
        Me.btnElementSound.Image = My.Resources.Resources.Sounds
        Me.btnElementSound.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSound.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSound.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSound.Name = "btnElementSound"
        Me.btnElementSound.ReadOnly = False
        resources.ApplyResources(Me.btnElementSound, "btnElementSound")
        Me.btnElementSound.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSound.TextWrap = True
        Me.btnElementSound.UseCompatibleTextRendering = False
        'btnElementHeavenSound
        Me.btnElementHeavenSound.CanFocus = False
        Me.btnElementHeavenSound.EnableBorderHighlight = False
        Me.btnElementHeavenSound.Image = My.Resources.Resources.heavenMode
        Me.btnElementHeavenSound.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementHeavenSound.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementHeavenSound.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementHeavenSound.Name = "btnElementHeavenSound"
        Me.btnElementHeavenSound.ReadOnly = False
        resources.ApplyResources(Me.btnElementHeavenSound, "btnElementHeavenSound")
        Me.btnElementHeavenSound.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementHeavenSound.TextWrap = True
        Me.btnElementHeavenSound.UseCompatibleTextRendering = False
        Me.btnElementHeavenSound.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'GroupConnection
        resources.ApplyResources(Me.GroupConnection, "GroupConnection")
        Me.GroupConnection.AutoSize = True
        Me.GroupConnection.EnableBorderHighlight = False
        Me.GroupConnection.EnableFocusBorderAnimation = True
        Me.GroupConnection.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentContent
        Me.GroupConnection.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementLand, Me.btnElementTakeOff})
        Me.GroupConnection.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupConnection.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupConnection.Name = "GroupConnection"
        Me.GroupConnection.UseCompatibleTextRendering = False
        'btnElementLand
        resources.ApplyResources(Me.btnElementLand, "btnElementLand")
        Me.btnElementLand.CanFocus = False
        Me.btnElementLand.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText
        Me.btnElementLand.EnableBorderHighlight = False
        Me.btnElementLand.Image = My.Resources.Resources.Land
        Me.btnElementLand.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementLand.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementLand.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementLand.Name = "btnElementLand"
        Me.btnElementLand.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementLand.TextWrap = True
        Me.btnElementLand.UseCompatibleTextRendering = False
        'btnElementTakeOff
        resources.ApplyResources(Me.btnElementTakeOff, "btnElementTakeOff")
        Me.btnElementTakeOff.CanFocus = False
        Me.btnElementTakeOff.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText
        Me.btnElementTakeOff.EnableBorderHighlight = False
        Me.btnElementTakeOff.Image = My.Resources.Resources.TakeOff
        Me.btnElementTakeOff.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementTakeOff.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementTakeOff.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementTakeOff.Name = "btnElementTakeOff"
        Me.btnElementTakeOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementTakeOff.TextWrap = True
        Me.btnElementTakeOff.UseCompatibleTextRendering = False
        'GroupInterface
        Me.GroupInterface.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementResetInterface, Me.btnElementSaveInterface})
        resources.ApplyResources(Me.GroupInterface, "GroupInterface")
        Me.GroupInterface.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupInterface.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupInterface.Name = "GroupInterface"
        Me.GroupInterface.UseCompatibleTextRendering = False
        'btnElementResetInterface
        Me.btnElementResetInterface.EnableBorderHighlight = False
        Me.btnElementResetInterface.Image = My.Resources.Resources.DefaultScreens
        Me.btnElementResetInterface.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementResetInterface.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementResetInterface.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementResetInterface.Name = "btnElementResetInterface"
        resources.ApplyResources(Me.btnElementResetInterface, "btnElementResetInterface")
        Me.btnElementResetInterface.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementResetInterface.TextWrap = True
        Me.btnElementResetInterface.UseCompatibleTextRendering = False
        'btnElementSaveInterface
        Me.btnElementSaveInterface.EnableBorderHighlight = False
        Me.btnElementSaveInterface.Image = My.Resources.Resources.SaveUI
        Me.btnElementSaveInterface.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSaveInterface.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSaveInterface.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSaveInterface.Name = "btnElementSaveInterface"
        resources.ApplyResources(Me.btnElementSaveInterface, "btnElementSaveInterface")
        Me.btnElementSaveInterface.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSaveInterface.TextWrap = True
        Me.btnElementSaveInterface.UseCompatibleTextRendering = False
        'GroupExitSystem
        Me.GroupExitSystem.EnableBorderHighlight = False
        Me.GroupExitSystem.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementExitSystem})
        resources.ApplyResources(Me.GroupExitSystem, "GroupExitSystem")
        Me.GroupExitSystem.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupExitSystem.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupExitSystem.Name = "GroupExitSystem"
        Me.GroupExitSystem.UseCompatibleTextRendering = False
        'GroupDummy
        Me.GroupDummy.EnableBorderHighlight = False
        resources.ApplyResources(Me.GroupDummy, "GroupDummy")
        Me.GroupDummy.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupDummy.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupDummy.Name = "GroupDummy"
        Me.GroupDummy.UseCompatibleTextRendering = False
        Me.GroupDummy.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementExitSystem
        Me.btnElementExitSystem.CanFocus = False
        Me.btnElementExitSystem.EnableBorderHighlight = False
        Me.btnElementExitSystem.Image = My.Resources.Resources._Exit
        Me.btnElementExitSystem.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementExitSystem.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementExitSystem.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementExitSystem.Name = "btnElementExitSystem"
        resources.ApplyResources(Me.btnElementExitSystem, "btnElementExitSystem")
        Me.btnElementExitSystem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementExitSystem.TextWrap = True
        Me.btnElementExitSystem.UseCompatibleTextRendering = False
        'TabView
        Me.TabView.AutoEllipsis = False
        Me.TabView.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabView.IsSelected = False
        Me.TabView.Items.AddRange(New Telerik.WinControls.RadItem() {Me.GroupLanguages, Me.GroupWindowsVisibility, Me.GroupThemes})
        Me.TabView.Name = "TabView"
        resources.ApplyResources(Me.TabView, "TabView")
        Me.TabView.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabView.UseCompatibleTextRendering = False
        Me.TabView.UseMnemonic = False
        'GroupLanguages
        Me.GroupLanguages.Items.AddRange(New Telerik.WinControls.RadItem() {Me.DropDownElementLanguages})
        resources.ApplyResources(Me.GroupLanguages, "GroupLanguages")
        Me.GroupLanguages.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupLanguages.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupLanguages.Name = "GroupLanguages"
        Me.GroupLanguages.UseCompatibleTextRendering = False
        'DropDownElementLanguages
        Me.DropDownElementLanguages.ArrowButtonMinSize = New System.Drawing.Size(12, 12)
        Me.DropDownElementLanguages.ArrowPosition = Telerik.WinControls.UI.DropDownButtonArrowPosition.Bottom
        Me.DropDownElementLanguages.DropDownDirection = Telerik.WinControls.UI.RadDirection.Down
        Me.DropDownElementLanguages.EnableBorderHighlight = False
        Me.DropDownElementLanguages.ExpandArrowButton = False
        Me.DropDownElementLanguages.Image = My.Resources.Resources.Language
        Me.DropDownElementLanguages.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.DropDownElementLanguages.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemEnglish, Me.RadMenuItemArabic})
        Me.DropDownElementLanguages.MaxSize = New System.Drawing.Size(85, 0)
        Me.DropDownElementLanguages.Name = "DropDownElementLanguages"
        resources.ApplyResources(Me.DropDownElementLanguages, "DropDownElementLanguages")
        Me.DropDownElementLanguages.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.DropDownElementLanguages.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DropDownElementLanguages.UseCompatibleTextRendering = False
        Me.DropDownElementLanguages.DropDownMenu.AnimationEnabled = False
        'btnElementSettlement
        Me.btnElementSettlement.ArrowButtonMinSize = New System.Drawing.Size(12, 12)
        Me.btnElementSettlement.ArrowPosition = Telerik.WinControls.UI.DropDownButtonArrowPosition.Bottom
        Me.btnElementSettlement.DropDownDirection = Telerik.WinControls.UI.RadDirection.Down
        Me.btnElementSettlement.EnableBorderHighlight = False
        Me.btnElementSettlement.ExpandArrowButton = False
        Me.btnElementSettlement.Image = My.Resources.Resources.Settlement
        Me.btnElementSettlement.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSettlement.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemWeeklySettlement, Me.RadMenuItemPositionsSettlement, Me.RadMenuItemMoneySettlement, Me.RadMenuItemExpirySettlement})
        Me.btnElementSettlement.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSettlement.Name = "btnElementSettlement"
        resources.ApplyResources(Me.btnElementSettlement, "btnElementSettlement")
        Me.btnElementSettlement.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnElementSettlement.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSettlement.UseCompatibleTextRendering = False
        Me.btnElementSettlement.DropDownMenu.AnimationEnabled = False
        'RadMenuItemEnglish
        Me.RadMenuItemEnglish.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemEnglish.Name = "RadMenuItemEnglish"
        resources.ApplyResources(Me.RadMenuItemEnglish, "RadMenuItemEnglish")
        Me.RadMenuItemEnglish.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemEnglish.UseCompatibleTextRendering = False
        'RadMenuItemWeeklySettlement
        Me.RadMenuItemWeeklySettlement.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemWeeklySettlement.Name = "RadMenuItemWeeklySettlement"
        resources.ApplyResources(Me.RadMenuItemWeeklySettlement, "RadMenuItemWeeklySettlement")
        Me.RadMenuItemWeeklySettlement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemWeeklySettlement.UseCompatibleTextRendering = False
        'RadMenuItemPositionsSettlement
        Me.RadMenuItemPositionsSettlement.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemPositionsSettlement.Name = "RadMenuItemPositionsSettlement"
        resources.ApplyResources(Me.RadMenuItemPositionsSettlement, "RadMenuItemPositionsSettlement")
        Me.RadMenuItemPositionsSettlement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemPositionsSettlement.UseCompatibleTextRendering = False
        'RadMenuItemExpirySettlement
        Me.RadMenuItemExpirySettlement.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemExpirySettlement.Name = "RadMenuItemExpirySettlement"
        resources.ApplyResources(Me.RadMenuItemExpirySettlement, "RadMenuItemExpirySettlement")
        Me.RadMenuItemExpirySettlement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemExpirySettlement.UseCompatibleTextRendering = False
        'RadMenuItemMoneySettlement
        Me.RadMenuItemMoneySettlement.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemMoneySettlement.Name = "RadMenuItemMoneySettlement"
        resources.ApplyResources(Me.RadMenuItemMoneySettlement, "RadMenuItemMoneySettlement")
        Me.RadMenuItemMoneySettlement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemMoneySettlement.UseCompatibleTextRendering = False
        'RadMenuItemArabic
        Me.RadMenuItemArabic.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadMenuItemArabic.Name = "RadMenuItemArabic"
        resources.ApplyResources(Me.RadMenuItemArabic, "RadMenuItemArabic")
        Me.RadMenuItemArabic.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.RadMenuItemArabic.UseCompatibleTextRendering = False
        'GroupWindowsVisibility
        Me.GroupWindowsVisibility.EnableBorderHighlight = False
        Me.GroupWindowsVisibility.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementLiveUsersShowHide, Me.btnElementOpenedSummaryShowHide, Me.btnElementClosedSummaryShowHide, Me.btnElementTransactionsLogShowHide, Me.btnElementMarginCallShowHide, Me.btnElementPendingCashRequestsShowHide, Me.btnElementPendingCreditLoansShowHide, Me.btnElementChattingScreenShowHide, Me.btnElementPendingRoboOrdersShowHide, Me.btnElementReportsShowHide, Me.btnElementMailboxShowHide, Me.btnElementTradeShowHide, Me.btnElementNetTradeShowHide, Me.btnElementEntryOrdersShowHide, Me.btnElementHistoryShowHide, Me.btnElementNewsShowHide, Me.btnElementMarketWatchShowHide, Me.btnElementNavigatorShowHide, Me.btnElementAlertsShowHide, Me.btnElementCashRequestsShowHide, Me.btnElementCreditLoansShowHide})
        resources.ApplyResources(Me.GroupWindowsVisibility, "GroupWindowsVisibility")
        Me.GroupWindowsVisibility.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupWindowsVisibility.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupWindowsVisibility.Name = "GroupWindowsVisibility"
        Me.GroupWindowsVisibility.UseCompatibleTextRendering = False
        'btnElementLiveUsersShowHide
        Me.btnElementLiveUsersShowHide.CanFocus = False
        Me.btnElementLiveUsersShowHide.EnableBorderHighlight = False
        Me.btnElementLiveUsersShowHide.Image = My.Resources.Resources.Location
        Me.btnElementLiveUsersShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementLiveUsersShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementLiveUsersShowHide.Name = "btnElementLiveUsersShowHide"
        Me.btnElementLiveUsersShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementLiveUsersShowHide, "btnElementLiveUsersShowHide")
        Me.btnElementLiveUsersShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementLiveUsersShowHide.TextWrap = True
        Me.btnElementLiveUsersShowHide.UseCompatibleTextRendering = False
        Me.btnElementLiveUsersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementOpenedSummaryShowHide
        Me.btnElementOpenedSummaryShowHide.CanFocus = False
        Me.btnElementOpenedSummaryShowHide.EnableBorderHighlight = False
        Me.btnElementOpenedSummaryShowHide.Image = My.Resources.Resources.OpenedSummary
        Me.btnElementOpenedSummaryShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementOpenedSummaryShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementOpenedSummaryShowHide.Name = "btnElementOpenedSummaryShowHide"
        Me.btnElementOpenedSummaryShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementOpenedSummaryShowHide, "btnElementOpenedSummaryShowHide")
        Me.btnElementOpenedSummaryShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementOpenedSummaryShowHide.TextWrap = True
        Me.btnElementOpenedSummaryShowHide.UseCompatibleTextRendering = False
        Me.btnElementOpenedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementClosedSummaryShowHide
        Me.btnElementClosedSummaryShowHide.CanFocus = False
        Me.btnElementClosedSummaryShowHide.EnableBorderHighlight = False
        Me.btnElementClosedSummaryShowHide.Image = My.Resources.Resources.ClosedSummary
        Me.btnElementClosedSummaryShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementClosedSummaryShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementClosedSummaryShowHide.Name = "btnElementClosedSummaryShowHide"
        Me.btnElementClosedSummaryShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementClosedSummaryShowHide, "btnElementClosedSummaryShowHide")
        Me.btnElementClosedSummaryShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementClosedSummaryShowHide.TextWrap = True
        Me.btnElementClosedSummaryShowHide.UseCompatibleTextRendering = False
        Me.btnElementClosedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementTransactionsLogShowHide
        Me.btnElementTransactionsLogShowHide.CanFocus = False
        Me.btnElementTransactionsLogShowHide.EnableBorderHighlight = False
        Me.btnElementTransactionsLogShowHide.Image = My.Resources.Resources.LiveTransactions
        Me.btnElementTransactionsLogShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementTransactionsLogShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementTransactionsLogShowHide.Name = "btnElementTransactionsLogShowHide"
        Me.btnElementTransactionsLogShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementTransactionsLogShowHide, "btnElementTransactionsLogShowHide")
        Me.btnElementTransactionsLogShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementTransactionsLogShowHide.TextWrap = True
        Me.btnElementTransactionsLogShowHide.UseCompatibleTextRendering = False
        Me.btnElementTransactionsLogShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementMarginCallShowHide
        Me.btnElementMarginCallShowHide.CanFocus = False
        Me.btnElementMarginCallShowHide.EnableBorderHighlight = False
        Me.btnElementMarginCallShowHide.Image = My.Resources.Resources.MarginCall
        Me.btnElementMarginCallShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementMarginCallShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementMarginCallShowHide.Name = "btnElementMarginCallShowHide"
        Me.btnElementMarginCallShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementMarginCallShowHide, "btnElementMarginCallShowHide")
        Me.btnElementMarginCallShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementMarginCallShowHide.TextWrap = True
        Me.btnElementMarginCallShowHide.UseCompatibleTextRendering = False
        Me.btnElementMarginCallShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementPendingCashRequestsShowHide
        Me.btnElementPendingCashRequestsShowHide.CanFocus = False
        Me.btnElementPendingCashRequestsShowHide.EnableBorderHighlight = False
        Me.btnElementPendingCashRequestsShowHide.Image = My.Resources.Resources.PendingCashRequestsShowHide
        Me.btnElementPendingCashRequestsShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPendingCashRequestsShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPendingCashRequestsShowHide.Name = "btnElementPendingCashRequestsShowHide"
        Me.btnElementPendingCashRequestsShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementPendingCashRequestsShowHide, "btnElementPendingCashRequestsShowHide")
        Me.btnElementPendingCashRequestsShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPendingCashRequestsShowHide.TextWrap = True
        Me.btnElementPendingCashRequestsShowHide.UseCompatibleTextRendering = False
        Me.btnElementPendingCashRequestsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementPendingCreditLoansShowHide
        Me.btnElementPendingCreditLoansShowHide.CanFocus = False
        Me.btnElementPendingCreditLoansShowHide.EnableBorderHighlight = False
        Me.btnElementPendingCreditLoansShowHide.Image = My.Resources.Resources.PendingCreditLoansShowHide
        Me.btnElementPendingCreditLoansShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPendingCreditLoansShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPendingCreditLoansShowHide.Name = "btnElementPendingCreditLoansShowHide"
        Me.btnElementPendingCreditLoansShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementPendingCreditLoansShowHide, "btnElementPendingCreditLoansShowHide")
        Me.btnElementPendingCreditLoansShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPendingCreditLoansShowHide.TextWrap = True
        Me.btnElementPendingCreditLoansShowHide.UseCompatibleTextRendering = False
        Me.btnElementPendingCreditLoansShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementPendingRoboOrdersShowHide
        Me.btnElementPendingRoboOrdersShowHide.CanFocus = False
        Me.btnElementPendingRoboOrdersShowHide.EnableBorderHighlight = False
        Me.btnElementPendingRoboOrdersShowHide.Image = My.Resources.Resources.PendingCreditLoansShowHide
        Me.btnElementPendingRoboOrdersShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPendingRoboOrdersShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPendingRoboOrdersShowHide.Name = "btnElementPendingRoboOrdersShowHide"
        Me.btnElementPendingRoboOrdersShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementPendingRoboOrdersShowHide, "btnElementPendingRoboOrdersShowHide")
        Me.btnElementPendingRoboOrdersShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPendingRoboOrdersShowHide.TextWrap = True
        Me.btnElementPendingRoboOrdersShowHide.UseCompatibleTextRendering = False
        Me.btnElementPendingRoboOrdersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementReportsShowHide
        Me.btnElementReportsShowHide.CanFocus = False
        Me.btnElementReportsShowHide.EnableBorderHighlight = False
        Me.btnElementReportsShowHide.Image = My.Resources.Resources.Report
        Me.btnElementReportsShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementReportsShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementReportsShowHide.Name = "btnElementReportsShowHide"
        Me.btnElementReportsShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementReportsShowHide, "btnElementReportsShowHide")
        Me.btnElementReportsShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementReportsShowHide.TextWrap = True
        Me.btnElementReportsShowHide.UseCompatibleTextRendering = False
        Me.btnElementReportsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementMailboxShowHide
        Me.btnElementMailboxShowHide.CanFocus = False
        Me.btnElementMailboxShowHide.EnableBorderHighlight = False
        Me.btnElementMailboxShowHide.Image = My.Resources.Resources.Mail
        Me.btnElementMailboxShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementMailboxShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementMailboxShowHide.Name = "btnElementMailboxShowHide"
        Me.btnElementMailboxShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementMailboxShowHide, "btnElementMailboxShowHide")
        Me.btnElementMailboxShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementMailboxShowHide.TextWrap = True
        Me.btnElementMailboxShowHide.UseCompatibleTextRendering = False
        'btnElementTradeShowHide
        Me.btnElementTradeShowHide.CanFocus = False
        Me.btnElementTradeShowHide.EnableBorderHighlight = False
        Me.btnElementTradeShowHide.Image = My.Resources.Resources.DealsView
        Me.btnElementTradeShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementTradeShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementTradeShowHide.Name = "btnElementTradeShowHide"
        Me.btnElementTradeShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementTradeShowHide, "btnElementTradeShowHide")
        Me.btnElementTradeShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementTradeShowHide.TextWrap = True
        Me.btnElementTradeShowHide.UseCompatibleTextRendering = False
        'btnElementNetTradeShowHide
        Me.btnElementNetTradeShowHide.CanFocus = False
        Me.btnElementNetTradeShowHide.EnableBorderHighlight = False
        Me.btnElementNetTradeShowHide.Image = My.Resources.Resources.DealsView
        Me.btnElementNetTradeShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNetTradeShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNetTradeShowHide.Name = "btnElementNetTradeShowHide"
        Me.btnElementNetTradeShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementNetTradeShowHide, "btnElementNetTradeShowHide")
        Me.btnElementNetTradeShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNetTradeShowHide.TextWrap = True
        Me.btnElementNetTradeShowHide.UseCompatibleTextRendering = False
        'btnElementEntryOrdersShowHide
        Me.btnElementEntryOrdersShowHide.CanFocus = False
        Me.btnElementEntryOrdersShowHide.EnableBorderHighlight = False
        Me.btnElementEntryOrdersShowHide.Image = My.Resources.Resources.EntryOrderView
        Me.btnElementEntryOrdersShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementEntryOrdersShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementEntryOrdersShowHide.Name = "btnElementEntryOrdersShowHide"
        Me.btnElementEntryOrdersShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementEntryOrdersShowHide, "btnElementEntryOrdersShowHide")
        Me.btnElementEntryOrdersShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementEntryOrdersShowHide.TextWrap = True
        Me.btnElementEntryOrdersShowHide.UseCompatibleTextRendering = False
        'btnElementHistoryShowHide
        Me.btnElementHistoryShowHide.CanFocus = False
        Me.btnElementHistoryShowHide.EnableBorderHighlight = False
        Me.btnElementHistoryShowHide.Image = My.Resources.Resources.History2
        Me.btnElementHistoryShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementHistoryShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementHistoryShowHide.Name = "btnElementHistoryShowHide"
        Me.btnElementHistoryShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementHistoryShowHide, "btnElementHistoryShowHide")
        Me.btnElementHistoryShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementHistoryShowHide.TextWrap = True
        Me.btnElementHistoryShowHide.UseCompatibleTextRendering = False
        'btnElementNewsShowHide
        Me.btnElementNewsShowHide.CanFocus = False
        Me.btnElementNewsShowHide.EnableBorderHighlight = False
        Me.btnElementNewsShowHide.Image = My.Resources.Resources.News
        Me.btnElementNewsShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNewsShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNewsShowHide.Name = "btnElementNewsShowHide"
        Me.btnElementNewsShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementNewsShowHide, "btnElementNewsShowHide")
        Me.btnElementNewsShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNewsShowHide.TextWrap = True
        Me.btnElementNewsShowHide.UseCompatibleTextRendering = False
        'btnElementMarketWatchShowHide
        Me.btnElementMarketWatchShowHide.CanFocus = False
        Me.btnElementMarketWatchShowHide.EnableBorderHighlight = False
        Me.btnElementMarketWatchShowHide.Image = My.Resources.Resources.QouteScree
        Me.btnElementMarketWatchShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementMarketWatchShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementMarketWatchShowHide.Name = "btnElementMarketWatchShowHide"
        Me.btnElementMarketWatchShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementMarketWatchShowHide, "btnElementMarketWatchShowHide")
        Me.btnElementMarketWatchShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementMarketWatchShowHide.TextWrap = True
        Me.btnElementMarketWatchShowHide.UseCompatibleTextRendering = False
        'btnElementNavigatorShowHide
        Me.btnElementNavigatorShowHide.CanFocus = False
        Me.btnElementNavigatorShowHide.EnableBorderHighlight = False
        Me.btnElementNavigatorShowHide.Image = My.Resources.Resources.Navigation2
        Me.btnElementNavigatorShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementNavigatorShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementNavigatorShowHide.Name = "btnElementNavigatorShowHide"
        Me.btnElementNavigatorShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementNavigatorShowHide, "btnElementNavigatorShowHide")
        Me.btnElementNavigatorShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementNavigatorShowHide.TextWrap = True
        Me.btnElementNavigatorShowHide.UseCompatibleTextRendering = False
        'btnElementAlertsShowHide
        Me.btnElementAlertsShowHide.CanFocus = False
        Me.btnElementAlertsShowHide.EnableBorderHighlight = False
        Me.btnElementAlertsShowHide.Image = My.Resources.Resources.Alerts
        Me.btnElementAlertsShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementAlertsShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementAlertsShowHide.Name = "btnElementAlertsShowHide"
        Me.btnElementAlertsShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementAlertsShowHide, "btnElementAlertsShowHide")
        Me.btnElementAlertsShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementAlertsShowHide.TextWrap = True
        Me.btnElementAlertsShowHide.UseCompatibleTextRendering = False
        'btnElementCashRequestsShowHide
        Me.btnElementCashRequestsShowHide.CanFocus = False
        Me.btnElementCashRequestsShowHide.EnableBorderHighlight = False
        Me.btnElementCashRequestsShowHide.Image = My.Resources.Resources.CashRequestsShowHide
        Me.btnElementCashRequestsShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementCashRequestsShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementCashRequestsShowHide.Name = "btnElementCashRequestsShowHide"
        Me.btnElementCashRequestsShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementCashRequestsShowHide, "btnElementCashRequestsShowHide")
        Me.btnElementCashRequestsShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementCashRequestsShowHide.TextWrap = True
        Me.btnElementCashRequestsShowHide.UseCompatibleTextRendering = False
        'btnElementCreditLoansShowHide
        Me.btnElementCreditLoansShowHide.CanFocus = False
        Me.btnElementCreditLoansShowHide.EnableBorderHighlight = False
        Me.btnElementCreditLoansShowHide.Image = My.Resources.Resources.CreditLoansShowHide
        Me.btnElementCreditLoansShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementCreditLoansShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementCreditLoansShowHide.Name = "btnElementCreditLoansShowHide"
        Me.btnElementCreditLoansShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementCreditLoansShowHide, "btnElementCreditLoansShowHide")
        Me.btnElementCreditLoansShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementCreditLoansShowHide.TextWrap = True
        Me.btnElementCreditLoansShowHide.UseCompatibleTextRendering = False
        'GroupThemes
        Me.GroupThemes.Items.AddRange(New Telerik.WinControls.RadItem() {Me.DropDownThemes, Me.btnElementArkProView, Me.btnElementPriroVel, Me.btnElementArkSilverView, Me.btnElementPriroVelShortcuts})
        resources.ApplyResources(Me.GroupThemes, "GroupThemes")
        Me.GroupThemes.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupThemes.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupThemes.Name = "GroupThemes"
        Me.GroupThemes.UseCompatibleTextRendering = False
        'DropDownThemes
        Me.DropDownThemes.ArrowButtonMinSize = New System.Drawing.Size(12, 12)
        Me.DropDownThemes.ArrowPosition = Telerik.WinControls.UI.DropDownButtonArrowPosition.Bottom
        Me.DropDownThemes.DropDownDirection = Telerik.WinControls.UI.RadDirection.Down
        Me.DropDownThemes.EnableBorderHighlight = False
        Me.DropDownThemes.ExpandArrowButton = False
        Me.DropDownThemes.Image = My.Resources.Resources.Theme
        Me.DropDownThemes.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.DropDownThemes.Items.AddRange(New Telerik.WinControls.RadItem() {Me.MenuItemDarkMode, Me.MenuItemLightMode, Me.MenuItemBlueMode, Me.MenuItemSilverMode, Me.MenuItemBlackMode, Me.MenuItemFluentMode})
        Me.DropDownThemes.MaxSize = New System.Drawing.Size(85, 0)
        Me.DropDownThemes.Name = "DropDownThemes"
        resources.ApplyResources(Me.DropDownThemes, "DropDownThemes")
        Me.DropDownThemes.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.DropDownThemes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DropDownThemes.UseCompatibleTextRendering = False
        Me.DropDownThemes.DropDownMenu.AnimationEnabled = False
        'MenuItemDarkMode
        Me.MenuItemDarkMode.Name = "MenuItemDarkMode"
        resources.ApplyResources(Me.MenuItemDarkMode, "MenuItemDarkMode")
        Me.MenuItemDarkMode.UseCompatibleTextRendering = False
        'MenuItemLightMode
        Me.MenuItemLightMode.Name = "MenuItemLightMode"
        resources.ApplyResources(Me.MenuItemLightMode, "MenuItemLightMode")
        Me.MenuItemLightMode.UseCompatibleTextRendering = False
        'MenuItemBlueMode
        Me.MenuItemBlueMode.Name = "MenuItemBlueMode"
        resources.ApplyResources(Me.MenuItemBlueMode, "MenuItemBlueMode")
        Me.MenuItemBlueMode.UseCompatibleTextRendering = False
        'MenuItemSilverMode
        Me.MenuItemSilverMode.Name = "MenuItemSilverMode"
        resources.ApplyResources(Me.MenuItemSilverMode, "MenuItemSilverMode")
        Me.MenuItemSilverMode.UseCompatibleTextRendering = False
        'MenuItemBlackMode
        Me.MenuItemBlackMode.Name = "MenuItemBlackMode"
        resources.ApplyResources(Me.MenuItemBlackMode, "MenuItemBlackMode")
        Me.MenuItemBlackMode.UseCompatibleTextRendering = False
        'MenuItemFluentMode
        Me.MenuItemFluentMode.Name = "MenuItemFluentMode"
        resources.ApplyResources(Me.MenuItemFluentMode, "MenuItemFluentMode")
        Me.MenuItemFluentMode.UseCompatibleTextRendering = False
        'btnElementArkProView
        Me.btnElementArkProView.CanFocus = False
        Me.btnElementArkProView.EnableBorderHighlight = False
        Me.btnElementArkProView.Image = My.Resources.Resources.StartMenu1
        Me.btnElementArkProView.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementArkProView.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementArkProView.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementArkProView.Name = "btnElementArkProView"
        Me.btnElementArkProView.ReadOnly = False
        resources.ApplyResources(Me.btnElementArkProView, "btnElementArkProView")
        Me.btnElementArkProView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementArkProView.TextWrap = True
        Me.btnElementArkProView.UseCompatibleTextRendering = False
        'btnElementPriroVel
        Me.btnElementPriroVel.CanFocus = False
        Me.btnElementPriroVel.EnableBorderHighlight = False
        Me.btnElementPriroVel.Image = My.Resources.Resources.ExchangeView
        Me.btnElementPriroVel.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPriroVel.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPriroVel.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementPriroVel.Name = "btnElementPriroVel"
        Me.btnElementPriroVel.ReadOnly = False
        resources.ApplyResources(Me.btnElementPriroVel, "btnElementPriroVel")
        Me.btnElementPriroVel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPriroVel.TextWrap = True
        Me.btnElementPriroVel.UseCompatibleTextRendering = False
        'btnElementArkSilverView
        Me.btnElementArkSilverView.CanFocus = False
        Me.btnElementArkSilverView.EnableBorderHighlight = False
        Me.btnElementArkSilverView.Image = My.Resources.Resources.Legacy
        Me.btnElementArkSilverView.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementArkSilverView.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementArkSilverView.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementArkSilverView.Name = "btnElementArkSilverView"
        Me.btnElementArkSilverView.ReadOnly = False
        resources.ApplyResources(Me.btnElementArkSilverView, "btnElementArkSilverView")
        Me.btnElementArkSilverView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementArkSilverView.TextWrap = True
        Me.btnElementArkSilverView.UseCompatibleTextRendering = False
        'btnElementPriroVelShortcuts
        Me.btnElementPriroVelShortcuts.CanFocus = False
        Me.btnElementPriroVelShortcuts.EnableBorderHighlight = False
        Me.btnElementPriroVelShortcuts.Image = My.Resources.Resources.KeyboardShortcuts
        Me.btnElementPriroVelShortcuts.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementPriroVelShortcuts.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementPriroVelShortcuts.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementPriroVelShortcuts.Name = "btnElementPriroVelShortcuts"
        resources.ApplyResources(Me.btnElementPriroVelShortcuts, "btnElementPriroVelShortcuts")
        Me.btnElementPriroVelShortcuts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementPriroVelShortcuts.TextWrap = True
        Me.btnElementPriroVelShortcuts.UseCompatibleTextRendering = False
        'TabAdministrationAndManagement
        Me.TabAdministrationAndManagement.AutoEllipsis = False
        Me.TabAdministrationAndManagement.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabAdministrationAndManagement.IsSelected = False
        Me.TabAdministrationAndManagement.Items.AddRange(New Telerik.WinControls.RadItem() {Me.GroupPolicies, Me.GroupAdmin, Me.GroupReports})
        Me.TabAdministrationAndManagement.Name = "TabAdministrationAndManagement"
        resources.ApplyResources(Me.TabAdministrationAndManagement, "TabAdministrationAndManagement")
        Me.TabAdministrationAndManagement.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabAdministrationAndManagement.UseCompatibleTextRendering = False
        Me.TabAdministrationAndManagement.UseMnemonic = False
        'GroupPolicies
        Me.GroupPolicies.EnableBorderHighlight = False
        Me.GroupPolicies.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementDealersPolicies, Me.btnElementClientsPolicies})
        resources.ApplyResources(Me.GroupPolicies, "GroupPolicies")
        Me.GroupPolicies.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupPolicies.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupPolicies.Name = "GroupPolicies"
        Me.GroupPolicies.UseCompatibleTextRendering = False
        Me.GroupPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementDealersPolicies
        Me.btnElementDealersPolicies.CanFocus = False
        Me.btnElementDealersPolicies.EnableBorderHighlight = False
        Me.btnElementDealersPolicies.Image = My.Resources.Resources.DealerGeneralPolicy
        Me.btnElementDealersPolicies.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementDealersPolicies.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementDealersPolicies.Name = "btnElementDealersPolicies"
        resources.ApplyResources(Me.btnElementDealersPolicies, "btnElementDealersPolicies")
        Me.btnElementDealersPolicies.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementDealersPolicies.TextWrap = True
        Me.btnElementDealersPolicies.UseCompatibleTextRendering = False
        'btnElementClientsPolicies
        Me.btnElementClientsPolicies.CanFocus = False
        Me.btnElementClientsPolicies.EnableBorderHighlight = False
        Me.btnElementClientsPolicies.Image = My.Resources.Resources.ClientGeneralPolicy
        Me.btnElementClientsPolicies.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementClientsPolicies.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementClientsPolicies.Name = "btnElementClientsPolicies"
        resources.ApplyResources(Me.btnElementClientsPolicies, "btnElementClientsPolicies")
        Me.btnElementClientsPolicies.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementClientsPolicies.TextWrap = True
        Me.btnElementClientsPolicies.UseCompatibleTextRendering = False
        'GroupAdmin
        Me.GroupAdmin.EnableBorderHighlight = False
        Me.GroupAdmin.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementSymbolsManager, Me.btnElementeSouqManager, Me.btnElementAmountUnits, Me.btnElementSpacestationSettings, Me.btnElementSettlement})
        resources.ApplyResources(Me.GroupAdmin, "GroupAdmin")
        Me.GroupAdmin.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupAdmin.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupAdmin.Name = "GroupAdmin"
        Me.GroupAdmin.UseCompatibleTextRendering = False
        Me.GroupAdmin.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementChattingScreenShowHide
        Me.btnElementChattingScreenShowHide.CanFocus = False
        Me.btnElementChattingScreenShowHide.EnableBorderHighlight = False
        Me.btnElementChattingScreenShowHide.Image = My.Resources.Resources.Account
        Me.btnElementChattingScreenShowHide.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementChattingScreenShowHide.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementChattingScreenShowHide.Name = "btnElementChattingScreenShowHide"
        Me.btnElementChattingScreenShowHide.ReadOnly = False
        resources.ApplyResources(Me.btnElementChattingScreenShowHide, "btnElementChattingScreenShowHide")
        Me.btnElementChattingScreenShowHide.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementChattingScreenShowHide.TextWrap = True
        Me.btnElementChattingScreenShowHide.UseCompatibleTextRendering = False
        Me.btnElementChattingScreenShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementSymbolsManager
        Me.btnElementSymbolsManager.CanFocus = False
        Me.btnElementSymbolsManager.EnableBorderHighlight = False
        Me.btnElementSymbolsManager.Image = My.Resources.Resources.ScriptManager
        Me.btnElementSymbolsManager.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSymbolsManager.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSymbolsManager.Name = "btnElementSymbolsManager"
        resources.ApplyResources(Me.btnElementSymbolsManager, "btnElementSymbolsManager")
        Me.btnElementSymbolsManager.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSymbolsManager.TextWrap = True
        Me.btnElementSymbolsManager.UseCompatibleTextRendering = False
        Me.btnElementSymbolsManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementeSouqManager
        Me.btnElementeSouqManager.CanFocus = False
        Me.btnElementeSouqManager.EnableBorderHighlight = False
        Me.btnElementeSouqManager.Image = My.Resources.Resources.GaldarixManager
        Me.btnElementeSouqManager.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementeSouqManager.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementeSouqManager.Name = "btnElementeSouqManager"
        resources.ApplyResources(Me.btnElementeSouqManager, "btnElementeSouqManager")
        Me.btnElementeSouqManager.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementeSouqManager.TextWrap = True
        Me.btnElementeSouqManager.UseCompatibleTextRendering = False
        Me.btnElementeSouqManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'btnElementAmountUnits
        Me.btnElementAmountUnits.CanFocus = False
        Me.btnElementAmountUnits.EnableBorderHighlight = False
        Me.btnElementAmountUnits.Image = My.Resources.Resources.AmountUnit
        Me.btnElementAmountUnits.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementAmountUnits.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementAmountUnits.Name = "btnElementAmountUnits"
        resources.ApplyResources(Me.btnElementAmountUnits, "btnElementAmountUnits")
        Me.btnElementAmountUnits.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementAmountUnits.TextWrap = True
        Me.btnElementAmountUnits.UseCompatibleTextRendering = False
        'btnElementSpacestationSettings
        Me.btnElementSpacestationSettings.CanFocus = False
        Me.btnElementSpacestationSettings.EnableBorderHighlight = False
        Me.btnElementSpacestationSettings.Image = My.Resources.Resources.Spacestation
        Me.btnElementSpacestationSettings.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementSpacestationSettings.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementSpacestationSettings.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementSpacestationSettings.Name = "btnElementSpacestationSettings"
        resources.ApplyResources(Me.btnElementSpacestationSettings, "btnElementSpacestationSettings")
        Me.btnElementSpacestationSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementSpacestationSettings.TextWrap = True
        Me.btnElementSpacestationSettings.UseCompatibleTextRendering = False
        'GroupReports
        Me.GroupReports.EnableBorderHighlight = False
        Me.GroupReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.DropDownElementReport})
        resources.ApplyResources(Me.GroupReports, "GroupReports")
        Me.GroupReports.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupReports.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupReports.Name = "GroupReports"
        Me.GroupReports.UseCompatibleTextRendering = False
        Me.GroupReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        'DropDownElementReport
        Me.DropDownElementReport.ArrowButtonMinSize = New System.Drawing.Size(12, 12)
        Me.DropDownElementReport.ArrowPosition = Telerik.WinControls.UI.DropDownButtonArrowPosition.Bottom
        Me.DropDownElementReport.DropDownDirection = Telerik.WinControls.UI.RadDirection.Down
        Me.DropDownElementReport.EnableBorderHighlight = False
        Me.DropDownElementReport.ExpandArrowButton = False
        Me.DropDownElementReport.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentContent
        Me.DropDownElementReport.Image = My.Resources.Resources.Report
        Me.DropDownElementReport.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.DropDownElementReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemTransactionsReport, Me.RadMenuItemMoneyTransactionsReport, Me.RadMenuItemUsersDetailsReport, Me.RadMenuItemOpenPositionsReport, Me.RadMenuItemHistoryReports, Me.RadMenuItemOrdersReport, Me.RadMenuItemFinancialStandingReport, Me.RadMenuItemLoginHistoryReport, Me.RadMenuItemMarketOrderHistoryReport, Me.RadMenuItemCashRequestsReport, Me.RadMenuItemCreditLoansReport, Me.RadMenuItemTradeBookReport, Me.RadMenuItemJournalReport})
        Me.DropDownElementReport.MaxSize = New System.Drawing.Size(85, 0)
        Me.DropDownElementReport.Name = "DropDownElementReport"
        resources.ApplyResources(Me.DropDownElementReport, "DropDownElementReport")
        Me.DropDownElementReport.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.DropDownElementReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DropDownElementReport.UseCompatibleTextRendering = False
        Me.DropDownElementReport.DropDownMenu.AnimationEnabled = False
        'RadMenuItemTransactionsReport
        Me.RadMenuItemTransactionsReport.Name = "RadMenuItemTransactionsReport"
        resources.ApplyResources(Me.RadMenuItemTransactionsReport, "RadMenuItemTransactionsReport")
        Me.RadMenuItemTransactionsReport.UseCompatibleTextRendering = False
        'RadMenuItemMoneyTransactionsReport
        Me.RadMenuItemMoneyTransactionsReport.Name = "RadMenuItemMoneyTransactionsReport"
        resources.ApplyResources(Me.RadMenuItemMoneyTransactionsReport, "RadMenuItemMoneyTransactionsReport")
        Me.RadMenuItemMoneyTransactionsReport.UseCompatibleTextRendering = False
        'RadMenuItemUsersDetailsReport
        Me.RadMenuItemUsersDetailsReport.Name = "RadMenuItemUsersDetailsReport"
        resources.ApplyResources(Me.RadMenuItemUsersDetailsReport, "RadMenuItemUsersDetailsReport")
        Me.RadMenuItemUsersDetailsReport.UseCompatibleTextRendering = False
        'RadMenuItemOpenPositionsReport
        Me.RadMenuItemOpenPositionsReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedOpenPositions, Me.RadMenuItemNetOpenPositions})
        Me.RadMenuItemOpenPositionsReport.Name = "RadMenuItemOpenPositionsReport"
        resources.ApplyResources(Me.RadMenuItemOpenPositionsReport, "RadMenuItemOpenPositionsReport")
        Me.RadMenuItemOpenPositionsReport.UseCompatibleTextRendering = False
        'RadMenuItemDetailedOpenPositions
        Me.RadMenuItemDetailedOpenPositions.Name = "RadMenuItemDetailedOpenPositions"
        resources.ApplyResources(Me.RadMenuItemDetailedOpenPositions, "RadMenuItemDetailedOpenPositions")
        Me.RadMenuItemDetailedOpenPositions.UseCompatibleTextRendering = False
        'RadMenuItemNetOpenPositions
        Me.RadMenuItemNetOpenPositions.Name = "RadMenuItemNetOpenPositions"
        resources.ApplyResources(Me.RadMenuItemNetOpenPositions, "RadMenuItemNetOpenPositions")
        Me.RadMenuItemNetOpenPositions.UseCompatibleTextRendering = False
        'RadMenuItemHistoryReports
        Me.RadMenuItemHistoryReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemClosedPositionsReports, Me.RadMenuItemOpenHistoryReport})
        Me.RadMenuItemHistoryReports.Name = "RadMenuItemHistoryReports"
        resources.ApplyResources(Me.RadMenuItemHistoryReports, "RadMenuItemHistoryReports")
        Me.RadMenuItemHistoryReports.UseCompatibleTextRendering = False
        'RadMenuItemClosedPositionsReports
        Me.RadMenuItemClosedPositionsReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedClosedPositionsReport, Me.RadMenuItemNetClosedPositionsReports})
        Me.RadMenuItemClosedPositionsReports.Name = "RadMenuItemClosedPositionsReports"
        resources.ApplyResources(Me.RadMenuItemClosedPositionsReports, "RadMenuItemClosedPositionsReports")
        'RadMenuItemDetailedClosedPositionsReport
        Me.RadMenuItemDetailedClosedPositionsReport.Name = "RadMenuItemDetailedClosedPositionsReport"
        resources.ApplyResources(Me.RadMenuItemDetailedClosedPositionsReport, "RadMenuItemDetailedClosedPositionsReport")
        Me.RadMenuItemDetailedClosedPositionsReport.UseCompatibleTextRendering = False
        'RadMenuItemNetClosedPositionsReports
        Me.RadMenuItemNetClosedPositionsReports.Name = "RadMenuItemNetClosedPositionsReports"
        resources.ApplyResources(Me.RadMenuItemNetClosedPositionsReports, "RadMenuItemNetClosedPositionsReports")
        'RadMenuItemOpenHistoryReport
        Me.RadMenuItemOpenHistoryReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedOpenHistoryReport, Me.RadMenuItemNetOpenHistoryReport})
        Me.RadMenuItemOpenHistoryReport.Name = "RadMenuItemOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemOpenHistoryReport, "RadMenuItemOpenHistoryReport")
        Me.RadMenuItemOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemDetailedOpenHistoryReport
        Me.RadMenuItemDetailedOpenHistoryReport.Name = "RadMenuItemDetailedOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemDetailedOpenHistoryReport, "RadMenuItemDetailedOpenHistoryReport")
        Me.RadMenuItemDetailedOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemNetOpenHistoryReport
        Me.RadMenuItemNetOpenHistoryReport.Name = "RadMenuItemNetOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemNetOpenHistoryReport, "RadMenuItemNetOpenHistoryReport")
        Me.RadMenuItemNetOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemOrdersReport
        Me.RadMenuItemOrdersReport.Name = "RadMenuItemOrdersReport"
        resources.ApplyResources(Me.RadMenuItemOrdersReport, "RadMenuItemOrdersReport")
        Me.RadMenuItemOrdersReport.UseCompatibleTextRendering = False
        'RadMenuItemFinancialStandingReport
        Me.RadMenuItemFinancialStandingReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemDetailedFinancialStanding, Me.RadMenuItemNetFinancialStanding, Me.RadMenuItemFinancialStandingHistory})
        Me.RadMenuItemFinancialStandingReport.Name = "RadMenuItemFinancialStandingReport"
        resources.ApplyResources(Me.RadMenuItemFinancialStandingReport, "RadMenuItemFinancialStandingReport")
        Me.RadMenuItemFinancialStandingReport.UseCompatibleTextRendering = False
        'RadMenuItemDetailedFinancialStanding
        Me.RadMenuItemDetailedFinancialStanding.Name = "RadMenuItemDetailedFinancialStanding"
        resources.ApplyResources(Me.RadMenuItemDetailedFinancialStanding, "RadMenuItemDetailedFinancialStanding")
        Me.RadMenuItemDetailedFinancialStanding.UseCompatibleTextRendering = False
        'RadMenuItemNetFinancialStanding
        Me.RadMenuItemNetFinancialStanding.Name = "RadMenuItemNetFinancialStanding"
        resources.ApplyResources(Me.RadMenuItemNetFinancialStanding, "RadMenuItemNetFinancialStanding")
        Me.RadMenuItemNetFinancialStanding.UseCompatibleTextRendering = False
        'RadMenuItemFinancialStandingHistory
        Me.RadMenuItemFinancialStandingHistory.Name = "RadMenuItemFinancialStandingHistory"
        resources.ApplyResources(Me.RadMenuItemFinancialStandingHistory, "RadMenuItemFinancialStandingHistory")
        Me.RadMenuItemFinancialStandingHistory.UseCompatibleTextRendering = False
        'RadMenuItemLoginHistoryReport
        Me.RadMenuItemLoginHistoryReport.Name = "RadMenuItemLoginHistoryReport"
        resources.ApplyResources(Me.RadMenuItemLoginHistoryReport, "RadMenuItemLoginHistoryReport")
        Me.RadMenuItemLoginHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemMarketOrderHistoryReport
        Me.RadMenuItemMarketOrderHistoryReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemOpenMarketHistory, Me.RadMenuItemCloseMarketHistory})
        Me.RadMenuItemMarketOrderHistoryReport.Name = "RadMenuItemMarketOrderHistoryReport"
        resources.ApplyResources(Me.RadMenuItemMarketOrderHistoryReport, "RadMenuItemMarketOrderHistoryReport")
        Me.RadMenuItemMarketOrderHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemOpenMarketHistory
        Me.RadMenuItemOpenMarketHistory.Name = "RadMenuItemOpenMarketHistory"
        resources.ApplyResources(Me.RadMenuItemOpenMarketHistory, "RadMenuItemOpenMarketHistory")
        Me.RadMenuItemOpenMarketHistory.UseCompatibleTextRendering = False
        'RadMenuItemCloseMarketHistory
        Me.RadMenuItemCloseMarketHistory.Name = "RadMenuItemCloseMarketHistory"
        resources.ApplyResources(Me.RadMenuItemCloseMarketHistory, "RadMenuItemCloseMarketHistory")
        Me.RadMenuItemCloseMarketHistory.UseCompatibleTextRendering = False
        'RadMenuItemCashRequestsReport
        Me.RadMenuItemCashRequestsReport.Name = "RadMenuItemCashRequestsReport"
        resources.ApplyResources(Me.RadMenuItemCashRequestsReport, "RadMenuItemCashRequestsReport")
        Me.RadMenuItemCashRequestsReport.UseCompatibleTextRendering = False
        'RadMenuItemJournalReport
        Me.RadMenuItemJournalReport.Name = "RadMenuItemJournalReport"
        resources.ApplyResources(Me.RadMenuItemJournalReport, "RadMenuItemJournalReport")
        Me.RadMenuItemJournalReport.UseCompatibleTextRendering = False
        'RadMenuItemCreditLoansReport
        Me.RadMenuItemCreditLoansReport.Name = "RadMenuItemCreditLoansReport"
        resources.ApplyResources(Me.RadMenuItemCreditLoansReport, "RadMenuItemCreditLoansReport")
        Me.RadMenuItemCreditLoansReport.UseCompatibleTextRendering = False
        'RadMenuItemTradeBookReport
        Me.RadMenuItemTradeBookReport.Name = "RadMenuItemTradeBookReport"
        resources.ApplyResources(Me.RadMenuItemTradeBookReport, "RadMenuItemTradeBookReport")
        Me.RadMenuItemTradeBookReport.UseCompatibleTextRendering = False
        'TabHelp
        Me.TabHelp.AutoEllipsis = False
        Me.TabHelp.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(99, Byte), Integer))
        Me.TabHelp.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabHelp.IsSelected = False
        Me.TabHelp.Items.AddRange(New Telerik.WinControls.RadItem() {Me.GroupAbout, Me.GroupMaintenance})
        Me.TabHelp.Name = "TabHelp"
        resources.ApplyResources(Me.TabHelp, "TabHelp")
        Me.TabHelp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.TabHelp.UseCompatibleTextRendering = False
        Me.TabHelp.UseMnemonic = False
        'GroupAbout
        Me.GroupAbout.EnableBorderHighlight = False
        Me.GroupAbout.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementAbout, Me.btnElementShortcuts})
        resources.ApplyResources(Me.GroupAbout, "GroupAbout")
        Me.GroupAbout.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupAbout.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupAbout.Name = "GroupAbout"
        Me.GroupAbout.UseCompatibleTextRendering = True
        'btnElementAbout
        Me.btnElementAbout.EnableBorderHighlight = False
        Me.btnElementAbout.EnableElementShadow = False
        Me.btnElementAbout.Image = My.Resources.Resources.About
        Me.btnElementAbout.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementAbout.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementAbout.Name = "btnElementAbout"
        resources.ApplyResources(Me.btnElementAbout, "btnElementAbout")
        Me.btnElementAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementAbout.TextWrap = True
        Me.btnElementAbout.UseCompatibleTextRendering = False
        'btnElementShortcuts
        Me.btnElementShortcuts.CanFocus = False
        Me.btnElementShortcuts.EnableBorderHighlight = False
        Me.btnElementShortcuts.Image = My.Resources.Resources.KeyboardShortcuts
        Me.btnElementShortcuts.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementShortcuts.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementShortcuts.MinSize = New System.Drawing.Size(0, 0)
        Me.btnElementShortcuts.Name = "btnElementShortcuts"
        resources.ApplyResources(Me.btnElementShortcuts, "btnElementShortcuts")
        Me.btnElementShortcuts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementShortcuts.TextWrap = True
        Me.btnElementShortcuts.UseCompatibleTextRendering = False
        'GroupMaintenance
        Me.GroupMaintenance.EnableBorderHighlight = False
        Me.GroupMaintenance.Items.AddRange(New Telerik.WinControls.RadItem() {Me.btnElementCheckForUpdates, Me.btnElementWhatsNew})
        resources.ApplyResources(Me.GroupMaintenance, "GroupMaintenance")
        Me.GroupMaintenance.MaxSize = New System.Drawing.Size(0, 0)
        Me.GroupMaintenance.MinSize = New System.Drawing.Size(0, 0)
        Me.GroupMaintenance.Name = "GroupMaintenance"
        Me.GroupMaintenance.UseCompatibleTextRendering = True
        'btnElementCheckForUpdates
        Me.btnElementCheckForUpdates.EnableBorderHighlight = False
        Me.btnElementCheckForUpdates.EnableElementShadow = False
        Me.btnElementCheckForUpdates.Image = My.Resources.Resources.CheckUpdates
        Me.btnElementCheckForUpdates.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementCheckForUpdates.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementCheckForUpdates.Name = "btnElementCheckForUpdates"
        resources.ApplyResources(Me.btnElementCheckForUpdates, "btnElementCheckForUpdates")
        Me.btnElementCheckForUpdates.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementCheckForUpdates.TextWrap = True
        Me.btnElementCheckForUpdates.UseCompatibleTextRendering = False
        'btnElementWhatsNew
        Me.btnElementWhatsNew.EnableBorderHighlight = False
        Me.btnElementWhatsNew.EnableElementShadow = False
        Me.btnElementWhatsNew.Image = My.Resources.Resources.WhatsNew
        Me.btnElementWhatsNew.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnElementWhatsNew.MaxSize = New System.Drawing.Size(85, 0)
        Me.btnElementWhatsNew.Name = "btnElementWhatsNew"
        resources.ApplyResources(Me.btnElementWhatsNew, "btnElementWhatsNew")
        Me.btnElementWhatsNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnElementWhatsNew.TextWrap = True
        Me.btnElementWhatsNew.UseCompatibleTextRendering = False
        'btnTitleTakeOff
        Me.btnTitleTakeOff.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnTitleTakeOff.EnableBorderHighlight = False
        Me.btnTitleTakeOff.EnableElementShadow = True
        Me.btnTitleTakeOff.EnableFocusBorder = False
        Me.btnTitleTakeOff.EnableHighlight = True
        Me.btnTitleTakeOff.Image = My.Resources.Resources.TitleTakeOff
        Me.btnTitleTakeOff.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnTitleTakeOff.Name = "btnTitleTakeOff"
        resources.ApplyResources(Me.btnTitleTakeOff, "btnTitleTakeOff")
        Me.btnTitleTakeOff.StretchHorizontally = False
        Me.btnTitleTakeOff.StretchVertically = False
        Me.btnTitleTakeOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnTitleTakeOff.TextWrap = True
        'btnTitleLand
        Me.btnTitleLand.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnTitleLand.EnableBorderHighlight = False
        Me.btnTitleLand.EnableElementShadow = True
        Me.btnTitleLand.EnableFocusBorder = False
        Me.btnTitleLand.EnableHighlight = True
        Me.btnTitleLand.Image = My.Resources.Resources.TitleLand
        Me.btnTitleLand.Name = "btnTitleLand"
        resources.ApplyResources(Me.btnTitleLand, "btnTitleLand")
        Me.btnTitleLand.StretchHorizontally = False
        Me.btnTitleLand.StretchVertically = False
        'btnTitleOptions
        Me.btnTitleOptions.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnTitleOptions.EnableBorderHighlight = False
        Me.btnTitleOptions.EnableElementShadow = True
        Me.btnTitleOptions.EnableFocusBorder = False
        Me.btnTitleOptions.EnableHighlight = True
        Me.btnTitleOptions.Image = My.Resources.Resources.TitleOptions
        Me.btnTitleOptions.Name = "btnTitleOptions"
        resources.ApplyResources(Me.btnTitleOptions, "btnTitleOptions")
        Me.btnTitleOptions.StretchHorizontally = False
        Me.btnTitleOptions.StretchVertically = False
        'btnTitleAbout
        Me.btnTitleAbout.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnTitleAbout.EnableBorderHighlight = False
        Me.btnTitleAbout.EnableElementShadow = True
        Me.btnTitleAbout.EnableFocusBorder = False
        Me.btnTitleAbout.EnableHighlight = True
        Me.btnTitleAbout.Image = My.Resources.Resources.TitleAbout
        Me.btnTitleAbout.Name = "btnTitleAbout"
        resources.ApplyResources(Me.btnTitleAbout, "btnTitleAbout")
        Me.btnTitleAbout.StretchHorizontally = False
        Me.btnTitleAbout.StretchVertically = False
        'StartMenuTakeOff
        Me.StartMenuTakeOff.Image = My.Resources.Resources.TakeOff
        Me.StartMenuTakeOff.Name = "StartMenuTakeOff"
        resources.ApplyResources(Me.StartMenuTakeOff, "StartMenuTakeOff")
        'RadMenuSeparatorItem1
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        resources.ApplyResources(Me.RadMenuSeparatorItem1, "RadMenuSeparatorItem1")
        'StartMenuLand
        Me.StartMenuLand.Image = My.Resources.Resources.Land
        Me.StartMenuLand.Name = "StartMenuLand"
        resources.ApplyResources(Me.StartMenuLand, "StartMenuLand")
        'RadMenuSeparatorItem2
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        resources.ApplyResources(Me.RadMenuSeparatorItem2, "RadMenuSeparatorItem2")
        'StartMenuOptions
        Me.StartMenuOptions.Image = My.Resources.Resources._Option
        Me.StartMenuOptions.Name = "StartMenuOptions"
        resources.ApplyResources(Me.StartMenuOptions, "StartMenuOptions")
        'RadMenuSeparatorItem3
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        resources.ApplyResources(Me.RadMenuSeparatorItem3, "RadMenuSeparatorItem3")
        'StartMenuReports
        Me.StartMenuReports.Image = My.Resources.Resources.Report
        Me.StartMenuReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuTransactionsReport, Me.RadMenuItemStartMenuMoneyTransactionsReport, Me.RadMenuItemStartMenuUsersDetailsReport, Me.RadMenuItemStartMenuOpenPositionsReport, Me.RadMenuItemStartMenuHistoryReports, Me.RadMenuItemStartMenuOrdersReport, Me.RadMenuItemStartMenuFinancialStandingReport, Me.RadMenuItemStartMenuLoginHistoryReport, Me.RadMenuItemStartMenuMarketOrderHistoryReport, Me.RadMenuItemStartMenuCashRequestsReport, Me.RadMenuItemStartMenuCreditLoansReport, Me.RadMenuItemStartMenuTradeBookReport, Me.RadMenuItemStartMenuJournalReport})
        Me.StartMenuReports.Name = "StartMenuReports"
        resources.ApplyResources(Me.StartMenuReports, "StartMenuReports")
        'RadMenuItemStartMenuTransactionsReport
        Me.RadMenuItemStartMenuTransactionsReport.Name = "RadMenuItemStartMenuTransactionsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuTransactionsReport, "RadMenuItemStartMenuTransactionsReport")
        Me.RadMenuItemStartMenuTransactionsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuMoneyTransactionsReport
        Me.RadMenuItemStartMenuMoneyTransactionsReport.Name = "RadMenuItemStartMenuMoneyTransactionsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuMoneyTransactionsReport, "RadMenuItemStartMenuMoneyTransactionsReport")
        Me.RadMenuItemStartMenuMoneyTransactionsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuUsersDetailsReport
        Me.RadMenuItemStartMenuUsersDetailsReport.Name = "RadMenuItemStartMenuUsersDetailsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuUsersDetailsReport, "RadMenuItemStartMenuUsersDetailsReport")
        Me.RadMenuItemStartMenuUsersDetailsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuOpenPositionsReport
        Me.RadMenuItemStartMenuOpenPositionsReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuDetailedOpenPositions, Me.RadMenuItemStartMenuNetOpenPositions})
        Me.RadMenuItemStartMenuOpenPositionsReport.Name = "RadMenuItemStartMenuOpenPositionsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuOpenPositionsReport, "RadMenuItemStartMenuOpenPositionsReport")
        Me.RadMenuItemStartMenuOpenPositionsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuDetailedOpenPositions
        Me.RadMenuItemStartMenuDetailedOpenPositions.Name = "RadMenuItemStartMenuDetailedOpenPositions"
        resources.ApplyResources(Me.RadMenuItemStartMenuDetailedOpenPositions, "RadMenuItemStartMenuDetailedOpenPositions")
        Me.RadMenuItemStartMenuDetailedOpenPositions.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuNetOpenPositions
        Me.RadMenuItemStartMenuNetOpenPositions.Name = "RadMenuItemStartMenuNetOpenPositions"
        resources.ApplyResources(Me.RadMenuItemStartMenuNetOpenPositions, "RadMenuItemStartMenuNetOpenPositions")
        Me.RadMenuItemStartMenuNetOpenPositions.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuHistoryReports
        Me.RadMenuItemStartMenuHistoryReports.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuClosedPositionsReport, Me.RadMenuItemStartMenuOpenHistoryReport})
        Me.RadMenuItemStartMenuHistoryReports.Name = "RadMenuItemStartMenuHistoryReports"
        resources.ApplyResources(Me.RadMenuItemStartMenuHistoryReports, "RadMenuItemStartMenuHistoryReports")
        Me.RadMenuItemStartMenuHistoryReports.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuClosedPositionsReport
        Me.RadMenuItemStartMenuClosedPositionsReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuDetailedClosedPositionsReport, Me.RadMenuItemStartMenuNetClosedPositionsReports})
        Me.RadMenuItemStartMenuClosedPositionsReport.Name = "RadMenuItemStartMenuClosedPositionsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuClosedPositionsReport, "RadMenuItemStartMenuClosedPositionsReport")
        'RadMenuItemStartMenuDetailedClosedPositionsReport
        Me.RadMenuItemStartMenuDetailedClosedPositionsReport.Name = "RadMenuItemStartMenuDetailedClosedPositionsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuDetailedClosedPositionsReport, "RadMenuItemStartMenuDetailedClosedPositionsReport")
        Me.RadMenuItemStartMenuDetailedClosedPositionsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuNetClosedPositionsReports
        Me.RadMenuItemStartMenuNetClosedPositionsReports.Name = "RadMenuItemStartMenuNetClosedPositionsReports"
        resources.ApplyResources(Me.RadMenuItemStartMenuNetClosedPositionsReports, "RadMenuItemStartMenuNetClosedPositionsReports")
        'RadMenuItemStartMenuOpenHistoryReport
        Me.RadMenuItemStartMenuOpenHistoryReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuDetailedOpenHistoryReport, Me.RadMenuItemStartMenuNetOpenHistoryReport})
        Me.RadMenuItemStartMenuOpenHistoryReport.Name = "RadMenuItemStartMenuOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuOpenHistoryReport, "RadMenuItemStartMenuOpenHistoryReport")
        Me.RadMenuItemStartMenuOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuDetailedOpenHistoryReport
        Me.RadMenuItemStartMenuDetailedOpenHistoryReport.Name = "RadMenuItemStartMenuDetailedOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuDetailedOpenHistoryReport, "RadMenuItemStartMenuDetailedOpenHistoryReport")
        Me.RadMenuItemStartMenuDetailedOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuNetOpenHistoryReport
        Me.RadMenuItemStartMenuNetOpenHistoryReport.Name = "RadMenuItemStartMenuNetOpenHistoryReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuNetOpenHistoryReport, "RadMenuItemStartMenuNetOpenHistoryReport")
        Me.RadMenuItemStartMenuNetOpenHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuOrdersReport
        Me.RadMenuItemStartMenuOrdersReport.Name = "RadMenuItemStartMenuOrdersReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuOrdersReport, "RadMenuItemStartMenuOrdersReport")
        Me.RadMenuItemStartMenuOrdersReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuFinancialStandingReport
        Me.RadMenuItemStartMenuFinancialStandingReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuDetailedFinancialStanding, Me.RadMenuItemStartMenuNetFinancialStanding, Me.RadMenuItemStartMenuFinancialStandingHistory})
        Me.RadMenuItemStartMenuFinancialStandingReport.Name = "RadMenuItemStartMenuFinancialStandingReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuFinancialStandingReport, "RadMenuItemStartMenuFinancialStandingReport")
        Me.RadMenuItemStartMenuFinancialStandingReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuDetailedFinancialStanding
        Me.RadMenuItemStartMenuDetailedFinancialStanding.Name = "RadMenuItemStartMenuDetailedFinancialStanding"
        resources.ApplyResources(Me.RadMenuItemStartMenuDetailedFinancialStanding, "RadMenuItemStartMenuDetailedFinancialStanding")
        Me.RadMenuItemStartMenuDetailedFinancialStanding.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuNetFinancialStanding
        Me.RadMenuItemStartMenuNetFinancialStanding.Name = "RadMenuItemStartMenuNetFinancialStanding"
        resources.ApplyResources(Me.RadMenuItemStartMenuNetFinancialStanding, "RadMenuItemStartMenuNetFinancialStanding")
        Me.RadMenuItemStartMenuNetFinancialStanding.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuFinancialStandingHistory
        Me.RadMenuItemStartMenuFinancialStandingHistory.Name = "RadMenuItemStartMenuFinancialStandingHistory"
        resources.ApplyResources(Me.RadMenuItemStartMenuFinancialStandingHistory, "RadMenuItemStartMenuFinancialStandingHistory")
        Me.RadMenuItemStartMenuFinancialStandingHistory.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuLoginHistoryReport
        Me.RadMenuItemStartMenuLoginHistoryReport.Name = "RadMenuItemStartMenuLoginHistoryReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuLoginHistoryReport, "RadMenuItemStartMenuLoginHistoryReport")
        Me.RadMenuItemStartMenuLoginHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuMarketOrderHistoryReport
        Me.RadMenuItemStartMenuMarketOrderHistoryReport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItemStartMenuOpenMarketHistory, Me.RadMenuItemStartMenuCloseMarketHistory})
        Me.RadMenuItemStartMenuMarketOrderHistoryReport.Name = "RadMenuItemStartMenuMarketOrderHistoryReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuMarketOrderHistoryReport, "RadMenuItemStartMenuMarketOrderHistoryReport")
        Me.RadMenuItemStartMenuMarketOrderHistoryReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuOpenMarketHistory
        Me.RadMenuItemStartMenuOpenMarketHistory.Name = "RadMenuItemStartMenuOpenMarketHistory"
        resources.ApplyResources(Me.RadMenuItemStartMenuOpenMarketHistory, "RadMenuItemStartMenuOpenMarketHistory")
        Me.RadMenuItemStartMenuOpenMarketHistory.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuCloseMarketHistory
        Me.RadMenuItemStartMenuCloseMarketHistory.Name = "RadMenuItemStartMenuCloseMarketHistory"
        resources.ApplyResources(Me.RadMenuItemStartMenuCloseMarketHistory, "RadMenuItemStartMenuCloseMarketHistory")
        Me.RadMenuItemStartMenuCloseMarketHistory.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuCashRequestsReport
        Me.RadMenuItemStartMenuCashRequestsReport.Name = "RadMenuItemStartMenuCashRequestsReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuCashRequestsReport, "RadMenuItemStartMenuCashRequestsReport")
        Me.RadMenuItemStartMenuCashRequestsReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuJournalReport
        Me.RadMenuItemStartMenuJournalReport.Name = "RadMenuItemStartMenuJournalReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuJournalReport, "RadMenuItemStartMenuJournalReport")
        Me.RadMenuItemStartMenuJournalReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuCreditLoansReport
        Me.RadMenuItemStartMenuCreditLoansReport.Name = "RadMenuItemStartMenuCreditLoansReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuCreditLoansReport, "RadMenuItemStartMenuCreditLoansReport")
        Me.RadMenuItemStartMenuCreditLoansReport.UseCompatibleTextRendering = False
        'RadMenuItemStartMenuTradeBookReport
        Me.RadMenuItemStartMenuTradeBookReport.Name = "RadMenuItemStartMenuTradeBookReport"
        resources.ApplyResources(Me.RadMenuItemStartMenuTradeBookReport, "RadMenuItemStartMenuTradeBookReport")
        Me.RadMenuItemStartMenuTradeBookReport.UseCompatibleTextRendering = False
        'RadMenuSeparatorItem4
        Me.RadMenuSeparatorItem4.Name = "RadMenuSeparatorItem4"
        resources.ApplyResources(Me.RadMenuSeparatorItem4, "RadMenuSeparatorItem4")
        'StartMenuExit
        Me.StartMenuExit.Image = My.Resources.Resources._Exit
        Me.StartMenuExit.Name = "StartMenuExit"
        resources.ApplyResources(Me.StartMenuExit, "StartMenuExit")
        'PrivateNT
        Me.PrivateNT.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PrivateNT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PrivateNT, "PrivateNT")
        Me.PrivateNT.ForeColor = System.Drawing.Color.White
        Me.PrivateNT.Name = "PrivateNT"
        Me.PrivateNT.News = "Welcome to the best trading platform you will ever see!"
        Me.PrivateNT.Speed = 1.0R
        Me.PrivateNT.TextPosition = NewsTicker.NewsTicker.TextPlacement.Middle
        'PublicNT
        Me.PublicNT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PublicNT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PublicNT, "PublicNT")
        Me.PublicNT.ForeColor = System.Drawing.Color.Black
        Me.PublicNT.Name = "PublicNT"
        Me.PublicNT.News = "Welcome to the best trading platform you will ever see!"
        Me.PublicNT.Speed = 1.0R
        Me.PublicNT.TextPosition = NewsTicker.NewsTicker.TextPlacement.Middle
        'ToolTabStrip5
        Me.ToolTabStrip5.CanUpdateChildIndex = True
        resources.ApplyResources(Me.ToolTabStrip5, "ToolTabStrip5")
        Me.ToolTabStrip5.Name = "ToolTabStrip5"
        Me.ToolTabStrip5.RootElement.MinSize = New System.Drawing.Size(25, 25)
        Me.ToolTabStrip5.SelectedIndex = 1
        Me.ToolTabStrip5.SizeInfo.AbsoluteSize = New System.Drawing.Size(200, 90)
        Me.ToolTabStrip5.SizeInfo.AutoSizeScale = New System.Drawing.SizeF(0.0!, -0.01552512!)
        Me.ToolTabStrip5.SizeInfo.SplitterCorrection = New System.Drawing.Size(0, -4)
        Me.ToolTabStrip5.TabStop = False
        Me.ToolTabStrip5.AutoHidePosition = Telerik.WinControls.UI.Docking.AutoHidePosition.Bottom
        Me.ToolTabStrip5.ThemeName = "ControlDefault"
        'frmMDI
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DockManager)
        Me.Controls.Add(Me.RibbonBarMain)
        Me.Controls.Add(Me.StatusBarMain)
        Me.Controls.Add(Me.PublicNT)
        Me.Controls.Add(Me.PrivateNT)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Nothing
        Me.Name = "frmMDI"
        Me.RootElement.ApplyShapeToControl = True
        Me.ThemeName = "ControlDefault"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.DockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockManager.ResumeLayout(False)
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer1.ResumeLayout(False)
        CType(Me.ToolTabStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip1.ResumeLayout(False)
        CType(Me.ToolTabStrip2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip2.ResumeLayout(False)
        CType(Me.DocumentContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolTabStrip4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolTabStrip4.ResumeLayout(False)
        CType(Me.StatusBarMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonBarMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolTabStrip5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
