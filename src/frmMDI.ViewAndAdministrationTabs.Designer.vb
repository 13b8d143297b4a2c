Partial Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm

    Friend WithEvents RadMenuItemArabic As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents GroupWindowsVisibility As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementLiveUsersShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementOpenedSummaryShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementClosedSummaryShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementTransactionsLogShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementMarginCallShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementPendingCashRequestsShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementPendingCreditLoansShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementPendingRoboOrdersShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementReportsShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementMailboxShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementTradeShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementAlertsShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementCashRequestsShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementCreditLoansShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementNetTradeShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementEntryOrdersShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementHistoryShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementNewsShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementMarketWatchShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementNavigatorShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents GroupThemes As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents DropDownThemes As Telerik.WinControls.UI.RadDropDownButtonElement
    Friend WithEvents MenuItemDarkMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemBlueMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemSilverMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemBlackMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemLightMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents MenuItemFluentMode As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents TabAdministrationAndManagement As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents GroupPolicies As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementDealersPolicies As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementClientsPolicies As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents GroupAdmin As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents btnElementChattingScreenShowHide As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents btnElementSymbolsManager As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementeSouqManager As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents btnElementAmountUnits As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents GroupReports As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents DropDownElementReport As Telerik.WinControls.UI.RadDropDownButtonElement
End Class
