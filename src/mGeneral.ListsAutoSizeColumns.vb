' Switches the column sizing of twenty Telerik grids between stretching to the grid's width and
' keeping their own widths, and keeps each form's auto-arrange menu checkmark in line with the
' result. The single routine takes one of two paths: a forced path that applies one caller-given
' choice to every grid, or a default path that reads a separate flag per form from
' AutoArrangeGridViews. On both paths the grid modes are set first and only then read back into
' the menu checkmarks, so each checkmark shows the mode just applied.
Imports System.Drawing
Imports System.Net.Mail
Imports CyteTro.ARKHelper
Imports CyteTro.ARKSocket
Imports log4net
Imports Newtonsoft.Json


Partial Module mGeneral

#Region "Account Threads"
    ''' <summary>
    ''' forceApply picks where the choice comes from, and isFill only matters when forceApply is
    ''' True; with forceApply False the isFill argument is ignored. Because isFill defaults to
    ''' False, a call with just True turns Fill off on every grid, while True, True turns it on
    ''' everywhere. Adding a grid means adding one mode line and one checkmark line to each branch,
    ''' four lines in all, or that grid is skipped on one of the paths.
    ''' </summary>
    Public Sub ApplyListsAutoSizeColumnsFilling(forceApply As Boolean, Optional isFill As Boolean = False)

        ' Forced path: every grid gets the same mode whatever the per-form flags say, so it
        ' overrides any form whose flag differs. For example, forceApply True and isFill False
        ' sets all twenty grids to None and then clears all twenty checkmarks.
        If (forceApply) Then
            ' IIf evaluates both branches and returns Object, so the result is converted back to
            ' GridViewAutoSizeColumnsMode on assignment; both branches are plain enum constants,
            ' so evaluating both has no side effects. Fill makes the grid stretch its columns
            ' across the grid's width, and None leaves column widths as they are.
            frmClosedSummary.dgrdClosedSummary.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmHistory.dgrdHistory.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmLiveTransactions.dgrdTransactionsLog.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmMarginCall.dgrdMarginCall.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            ' Six of the forms name their grid dgrdItems, so only the form prefix tells these
            ' lines apart; when a line is copied for a new form, both the form and the grid name
            ' have to be changed.
            frmPendingCashRequests.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmPendingCreditLoans.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmChattingScreen.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmPendingRoboOrders.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmLiveUsers.dgrdLiveUsers.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmMailBox.dgrdMailbox.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            ' Assigning the mode a grid already has just sets the same value again, so repeated
            ' calls with the same arguments leave the grids as they were.
            FrmMarketWatch.dgrdSymbols.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmNetTrade.dgrdNetDeals.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmNews.dgrdNews.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmOpenedSummary.dgrdOpenedSummary.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmOrders.dgrdOrders.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmReports.dgrdReport.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmTrade.dgrdOpenPositions.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmAlerts.dgrdAlerts.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmCashRequests.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            ' The last mode assignment must come before the checkmark block below, because those
            ' lines read the mode back from each grid instead of using isFill directly.
            frmCreditLoans.dgrdItems.AutoSizeColumnsMode = IIf(isFill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)

            ' Each checkmark is taken from the grid's current mode rather than from isFill, so the
            ' menu follows the mode the grid actually holds. The second = is a comparison, not an
            ' assignment, and gives True only when the mode equals Fill.
            frmClosedSummary.RadMenuItemAutoArrange.IsChecked = frmClosedSummary.dgrdClosedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmHistory.RadMenuItemAutoArrange.IsChecked = FrmHistory.dgrdHistory.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmLiveTransactions.RadMenuItemAutoArrange.IsChecked = frmLiveTransactions.dgrdTransactionsLog.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmMarginCall.RadMenuItemAutoArrange.IsChecked = frmMarginCall.dgrdMarginCall.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingCashRequests.RadMenuItemAutoArrange.IsChecked = frmPendingCashRequests.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingCreditLoans.RadMenuItemAutoArrange.IsChecked = frmPendingCreditLoans.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmChattingScreen.RadMenuItemAutoArrange.IsChecked = frmChattingScreen.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingRoboOrders.RadMenuItemAutoArrange.IsChecked = frmPendingRoboOrders.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmLiveUsers.RadMenuItemAutoArrange.IsChecked = FrmLiveUsers.dgrdLiveUsers.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmMailBox.RadMenuItemAutoArrange.IsChecked = FrmMailBox.dgrdMailbox.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            ' With forceApply True, all twenty checkmarks end up equal to isFill, because every
            ' grid was just given the same mode.
            FrmMarketWatch.RadMenuItemAutoArrange.IsChecked = FrmMarketWatch.dgrdSymbols.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmNetTrade.RadMenuItemAutoArrange.IsChecked = frmNetTrade.dgrdNetDeals.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmNews.RadMenuItemAutoArrange.IsChecked = FrmNews.dgrdNews.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmOpenedSummary.RadMenuItemAutoArrange.IsChecked = frmOpenedSummary.dgrdOpenedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmOrders.RadMenuItemAutoArrange.IsChecked = frmOrders.dgrdOrders.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmReports.RadMenuItemAutoArrange.IsChecked = FrmReports.dgrdReport.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmTrade.RadMenuItemAutoArrange.IsChecked = FrmTrade.dgrdOpenPositions.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmAlerts.RadMenuItemAutoArrange.IsChecked = FrmAlerts.dgrdAlerts.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmCashRequests.RadMenuItemAutoArrange.IsChecked = frmCashRequests.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            ' This block is identical to the checkmark block at the end of the other branch; a
            ' change to one, such as adding a form, has to be mirrored in the other.
            frmCreditLoans.RadMenuItemAutoArrange.IsChecked = frmCreditLoans.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Else
            ' Default path: each grid reads its own flag from AutoArrangeGridViews, so forms can
            ' end up with different modes, some filled and some not. A True flag selects Fill and
            ' a False flag selects None, and the caller's isFill value plays no part here.
            frmClosedSummary.dgrdClosedSummary.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmClosedSummary, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmHistory.dgrdHistory.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmHistory, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmLiveTransactions.dgrdTransactionsLog.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmLiveTransactions, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmMarginCall.dgrdMarginCall.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmMarginCall, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmPendingCashRequests.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmPendingCashRequests, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmPendingCreditLoans.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmPendingCreditLoans, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            ' Each flag is read under the form's own name, so a flag and its form have to stay
            ' paired; pointing a grid at another form's flag would size it by the wrong setting.
            frmChattingScreen.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmChattingScreen, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmPendingRoboOrders.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmPendingRoboOrders, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmLiveUsers.dgrdLiveUsers.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmLiveUsers, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmMailBox.dgrdMailbox.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmMailBox, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmMarketWatch.dgrdSymbols.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmMarketWatch, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmNetTrade.dgrdNetDeals.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmNetTrade, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmNews.dgrdNews.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmNews, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmOpenedSummary.dgrdOpenedSummary.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmOpenedSummary, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmOrders.dgrdOrders.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmOrders, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmReports.dgrdReport.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmReports, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmTrade.dgrdOpenPositions.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmTrade, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            FrmAlerts.dgrdAlerts.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.FrmAlerts, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            frmCashRequests.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmCashRequests, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)
            ' As on the forced path, all twenty modes are set before any checkmark is updated.
            frmCreditLoans.dgrdItems.AutoSizeColumnsMode = IIf(AutoArrangeGridViews.frmCreditLoans, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.None)

            ' The checkmarks again come from the modes just set, so after this branch each
            ' checkmark matches its form's flag: a form whose flag is True shows a checked
            ' auto-arrange item, and one whose flag is False shows it unchecked.
            frmClosedSummary.RadMenuItemAutoArrange.IsChecked = frmClosedSummary.dgrdClosedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmHistory.RadMenuItemAutoArrange.IsChecked = FrmHistory.dgrdHistory.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmLiveTransactions.RadMenuItemAutoArrange.IsChecked = frmLiveTransactions.dgrdTransactionsLog.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmMarginCall.RadMenuItemAutoArrange.IsChecked = frmMarginCall.dgrdMarginCall.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingCashRequests.RadMenuItemAutoArrange.IsChecked = frmPendingCashRequests.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingCreditLoans.RadMenuItemAutoArrange.IsChecked = frmPendingCreditLoans.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmChattingScreen.RadMenuItemAutoArrange.IsChecked = frmChattingScreen.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmPendingRoboOrders.RadMenuItemAutoArrange.IsChecked = frmPendingRoboOrders.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            ' Example: if only the flag for FrmLiveUsers is True, its grid is set to Fill and this
            ' checkmark becomes True, while the other nineteen grids get None and their checkmarks
            ' False.
            FrmLiveUsers.RadMenuItemAutoArrange.IsChecked = FrmLiveUsers.dgrdLiveUsers.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmMailBox.RadMenuItemAutoArrange.IsChecked = FrmMailBox.dgrdMailbox.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmMarketWatch.RadMenuItemAutoArrange.IsChecked = FrmMarketWatch.dgrdSymbols.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmNetTrade.RadMenuItemAutoArrange.IsChecked = frmNetTrade.dgrdNetDeals.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmNews.RadMenuItemAutoArrange.IsChecked = FrmNews.dgrdNews.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmOpenedSummary.RadMenuItemAutoArrange.IsChecked = frmOpenedSummary.dgrdOpenedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmOrders.RadMenuItemAutoArrange.IsChecked = frmOrders.dgrdOrders.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmReports.RadMenuItemAutoArrange.IsChecked = FrmReports.dgrdReport.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmTrade.RadMenuItemAutoArrange.IsChecked = FrmTrade.dgrdOpenPositions.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            FrmAlerts.RadMenuItemAutoArrange.IsChecked = FrmAlerts.dgrdAlerts.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            frmCashRequests.RadMenuItemAutoArrange.IsChecked = frmCashRequests.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
            ' After either branch, every listed grid and its menu item agree. This routine does
            ' not write the flags back, so a forced call leaves AutoArrangeGridViews unchanged,
            ' and a later unforced call restores the per-form choices.
            frmCreditLoans.RadMenuItemAutoArrange.IsChecked = frmCreditLoans.dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        End If

    End Sub


#End Region

End Module
