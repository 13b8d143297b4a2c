Partial Class frmMDI
    Inherits Telerik.WinControls.UI.RadRibbonForm

    Friend WithEvents RadMenuItemTransactionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMoneyTransactionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCashRequestsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemJournalReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCreditLoansReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemTradeBookReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemUsersDetailsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenPositionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemMarketOrderHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedClosedPositionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOrdersReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFinancialStandingReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemHistoryReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuHistoryReports As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLoginHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemOpenMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCloseMarketHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetOpenPositions As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDetailedFinancialStanding As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemFinancialStandingHistory As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemNetFinancialStanding As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuTransactionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuMoneyTransactionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuCashRequestsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuJournalReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuCreditLoansReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuTradeBookReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuUsersDetailsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuOpenPositionsReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuDetailedOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuNetOpenHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuMarketOrderHistoryReport As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemStartMenuDetailedClosedPositionsReport As Telerik.WinControls.UI.RadMenuItem

End Class
