' Applies the logged-in user's generic policy to the trading client's interface by setting the
' visibility of menu items, buttons, host panels and grid columns on frmTrade, frmNetTrade,
' frmMDI, frmNavigator, FrmReports, frmMarketWatch, frmOrders and the summary forms. A single
' module routine reads shared module state: the logged user type, the client or dealer generic
' policy, the selected broker, the system settings and the percentage-feature flag. Client and
' Office users get broker-driven trade items and the galdaRix button. Every other user type is
' driven by the dealer policy, which also hides host panels and closes open forms whose right is
' denied. The ribbon groups and the administration tab are derived afterwards from the buttons
' just set, so the order of the blocks matters.
Imports CyteTro.General.Enums
Imports log4net
Imports System.Reflection
Imports CyteTro.Models
Imports StackExchange.Redis
Imports CyteTro.Models.GenericPolicies


Partial Module mGeneral

    ''' <summary>
    ''' Returns nothing; its whole effect is on form controls. Most blocks assign both the shown and
    ''' the collapsed state, so calling it again after a policy or broker change re-applies the
    ''' current rights instead of only adding restrictions. The exceptions are host panels, which
    ''' are only ever hidden and never re-shown here, the client galdaRix button when there is no
    ''' client policy, and the PriroVel buttons.
    ''' </summary>
    Public Sub ConfigureSystemAccordingToLoggedGenericUserPolicy()
        ' In VB, comparing with = Nothing tests for the default value of the ID's type. An unset
        ' user type therefore returns before any control is touched, and the forms keep whatever
        ' they showed before.
        If loggedUserTypeID = Nothing Then Exit Sub
        ' Only Client and Office take this branch; every other type, not just dealers, goes to the
        ' dealer branch and needs a dealer policy. This branch touches only the broker trade items
        ' and the galdaRix button. Reports, navigator menus, policy and admin groups, and the
        ' percentage columns are set only in the dealer branch.
        If loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office Then
            ' Each broker flag below drives one group of trade-screen controls. With no selected
            ' broker, every group takes the Else path and collapses. Example: a broker with
            ' ShowCloseItems True and ShowDuplicateItems False shows the close separator, label
            ' and menu item on frmTrade, and collapses the three duplicate controls.
            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowCloseItems = True Then
                frmTrade.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                ' The Else path collapses the three close controls as well. A flag turned off
                ' since an earlier run therefore takes the items away again instead of leaving
                ' them as they were.
                frmTrade.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' The net-trade close-all item and its separator share one flag, so they appear and
            ' disappear as a pair.
            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowNetDealsCloseItems = True Then
                frmNetTrade.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNetTrade.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmNetTrade.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' The duplicate group is three controls: a separator, a menu item and a label. All
            ' three take the same state.
            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowDuplicateItems = True Then
                frmTrade.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmTrade.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' Hedge has no separator on frmTrade. Only the menu item and its label follow this
            ' flag.
            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowHedgeItems = True Then
                frmTrade.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmTrade.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' The net-deals hedge item and its separator are paired, in the same way as close-all
            ' above.
            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowNetDealsHedgeItems = True Then
                frmNetTrade.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNetTrade.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmNetTrade.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' A missing client policy leaves the galdaRix button as it was; it is neither shown nor
            ' hidden.
            If loggedClientGenericPolicy IsNot Nothing Then
                If loggedClientGenericPolicy.EnableGaldaRix = False Then
                    frmMDI.btnElementeSouq.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    ' This is the last step of the client branch, so leaving here skips nothing
                    ' now. Anything placed after this block would not run for clients whose galdaRix
                    ' is disabled.
                    Exit Sub
                Else
                    ' An earlier run of this method may have collapsed the button on the
                    ' EnableGaldaRix False path, so it is set back to visible explicitly.
                    frmMDI.btnElementeSouq.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If
            End If

        Else
            ' A non-client user without a dealer policy returns here with no control changed.
            ' Everything in the dealer branch, including the galdaRix button, keeps its previous
            ' state.
            If loggedDealerGenericPolicy Is Nothing Then Exit Sub
            ' Dealers with a policy always get the galdaRix button, regardless of any client galdaRix
            ' setting.
            frmMDI.btnElementeSouq.Visibility = Telerik.WinControls.ElementVisibility.Visible
            ' Host panels follow one pattern throughout this branch. A denied right hides the host
            ' and collapses its show/hide button. A granted right only makes the button visible
            ' and never re-opens the host, so the user decides whether to show it.
            If loggedDealerGenericPolicy.CanSeeFloatingScreen = False Then
                Call frmMDI.openedSummaryHost.Hide()
                frmMDI.btnElementOpenedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementOpenedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Live users also has a navigator menu entry, so a denial removes both the MDI toggle
            ' and the navigator item.
            If loggedDealerGenericPolicy.CanSeeLiveUsersScreen = False Then
                Call frmMDI.liveUsersHost.Hide()
                frmMDI.btnElementLiveUsersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.RadMenuItemLiveUsers.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementLiveUsersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.RadMenuItemLiveUsers.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Each report right drives three copies of the same entry: the item on FrmReports, the
            ' frmMDI menu item and the frmMDI start-menu item. All three are always given the same
            ' state.
            If loggedDealerGenericPolicy.canSeeReportCloseHistory = False Then
                FrmReports.RadMenuItemClosedPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemClosedPositionsReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuClosedPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemClosedPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemClosedPositionsReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuClosedPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Trade book needs both history rights, because the Or collapses it when either one is
            ' denied. Example: canSeeReportCloseHistory True and canSeeReportOpenHistory False
            ' gives Collapsed. VB's Or does not short-circuit, so both properties are read.
            If loggedDealerGenericPolicy.canSeeReportCloseHistory = False Or loggedDealerGenericPolicy.canSeeReportOpenHistory = False Then
                FrmReports.RadMenuItemTradeBook.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemTradeBookReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuTradeBookReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemTradeBook.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemTradeBookReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuTradeBookReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The close robo orders right maps to the CloseMarketHistory items. Its open
            ' counterpart, further down, maps to the OpenMarketHistory items.
            If loggedDealerGenericPolicy.canSeeReportCloseRoboOrders = False Then
                FrmReports.RadMenuItemCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuCloseMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The financial standings report right controls the FS reports items only. The
            ' navigator's reset financial standings item follows canRestartServices instead.
            If loggedDealerGenericPolicy.canSeeReportFinancialStandings = False Then
                FrmReports.RadMenuItemFSReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemFinancialStandingReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuFinancialStandingReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemFSReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemFinancialStandingReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuFinancialStandingReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.canSeeReportLoginHistory = False Then
                FrmReports.RadMenuItemLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuLoginHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.canSeeReportMoneyTransactions = False Then
                FrmReports.RadMenuItemMoneyTransactions.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemMoneyTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuMoneyTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemMoneyTransactions.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemMoneyTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuMoneyTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The cash requests report is independent of the pending cash requests host, which
            ' follows CanChangeCashDeliveryStatus further down. A dealer can therefore see one
            ' without the other.
            If loggedDealerGenericPolicy.CanSeeReportCashRequest = False Then
                FrmReports.RadMenuItemCashRequests.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemCashRequestsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuCashRequestsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemCashRequests.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemCashRequestsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuCashRequestsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The credit loans report follows CanSeeReportCreditLoans, while the pending credit
            ' loans host is tied to CanChangeCreditLoanStatus.
            If loggedDealerGenericPolicy.CanSeeReportCreditLoans = False Then
                FrmReports.RadMenuItemCreditLoans.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemCreditLoansReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuCreditLoansReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemCreditLoans.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemCreditLoansReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuCreditLoansReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.CanSeeReportJournal = False Then
                FrmReports.RadMenuItemJournal.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemJournalReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuJournalReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemJournal.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemJournalReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuJournalReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' canSeeReportOpenHistory is also read by the trade book check above and by the
            ' history group check below. Changing how it is set therefore affects three sets of
            ' items.
            If loggedDealerGenericPolicy.canSeeReportOpenHistory = False Then
                FrmReports.RadMenuItemOpenHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemOpenHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuOpenHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemOpenHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemOpenHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuOpenHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.canSeeReportOpenPositions = False Then
                FrmReports.RadMenuItemOpenPositionsReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemOpenPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuOpenPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemOpenPositionsReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemOpenPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuOpenPositionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The open robo orders right maps to the OpenMarketHistory items. It is read again,
            ' together with the close right, for the market order history entry.
            If loggedDealerGenericPolicy.canSeeReportOpenRoboOrders = False Then
                FrmReports.RadMenuItemOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuOpenMarketHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.canSeeReportOrders = False Then
                FrmReports.RadMenuItemOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuOrdersReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The transactions log report uses FrmReports' RadMenuItemLiveTransactions. The
            ' navigator's item of the same name is controlled separately, by
            ' CanSeeTransactionLogScreen.
            If loggedDealerGenericPolicy.canSeeReportTransactionsLog = False Then
                FrmReports.RadMenuItemLiveTransactions.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemLiveTransactions.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuTransactionsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.canSeeReportUserDetails = False Then
                FrmReports.RadMenuItemUsersDetails.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemUsersDetailsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuUsersDetailsReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemUsersDetails.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemUsersDetailsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuUsersDetailsReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The market order history entry stays visible while at least one robo orders right is
            ' granted, because And collapses it only when both are denied. Example: open False and
            ' close True leaves it Visible. The CloseMarketHistory items then show and the
            ' OpenMarketHistory items are collapsed.
            If loggedDealerGenericPolicy.canSeeReportOpenRoboOrders = False And loggedDealerGenericPolicy.canSeeReportCloseRoboOrders = False Then
                FrmReports.RadMenuItemMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuMarketOrderHistoryReport.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The history reports entry reverses the trade book rule: it hides only when both
            ' history rights are denied, while trade book hides when either one is. Example: open
            ' False and close True leaves history reports Visible but trade book Collapsed.
            If loggedDealerGenericPolicy.canSeeReportOpenHistory = False And loggedDealerGenericPolicy.canSeeReportCloseHistory = False Then
                FrmReports.RadMenuItemHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuItemStartMenuHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                FrmReports.RadMenuItemHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuItemStartMenuHistoryReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If


            ' The reports group, its toggle button, its start-menu entry and its separator follow
            ' HasReportPermission rather than any single flag above. GroupReports must be settled
            ' here, before the administration tab check near the end reads it. A denial also hides
            ' the reports host. A grant shows the controls but leaves the host as it was.
            If HasReportPermission() = False Then
                Call frmMDI.reportsHost.Hide()
                frmMDI.GroupReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.btnElementReportsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.StartMenuReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.RadMenuSeparatorItem4.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.GroupReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.btnElementReportsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.StartMenuReports.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.RadMenuSeparatorItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Only the floating-screen block above and this settled-screen block hide a summary
            ' host. The navigator item shared by both screens is decided next.
            If loggedDealerGenericPolicy.CanSeeSettledScreen = False Then
                Call frmMDI.closedSummaryHost.Hide()
                frmMDI.btnElementClosedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            Else
                frmMDI.btnElementClosedSummaryShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The navigator's opened summary item stays while either summary screen is allowed;
            ' only denying both the settled and the floating screens removes it. Example: floating
            ' False and settled True keeps the item Visible, even though the floating host was
            ' hidden above.
            If loggedDealerGenericPolicy.CanSeeSettledScreen = False And loggedDealerGenericPolicy.CanSeeFloatingScreen = False Then
                frmNavigator.RadMenuItemOpenedSummary.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            Else
                frmNavigator.RadMenuItemOpenedSummary.Visibility = Telerik.WinControls.ElementVisibility.Visible

            End If

            ' In this method, canRestartServices controls only the navigator's reset financial
            ' standings item.
            If loggedDealerGenericPolicy.canRestartServices = False Then
                frmNavigator.RadMenuItemResetFinancialStandings.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.RadMenuItemResetFinancialStandings.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Transaction log denial hides the host, its MDI toggle and the navigator live
            ' transactions item together.
            If loggedDealerGenericPolicy.CanSeeTransactionLogScreen = False Then
                Call frmMDI.transactionsLogHost.Hide()
                frmMDI.btnElementTransactionsLogShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.RadMenuItemLiveTransactions.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementTransactionsLogShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.RadMenuItemLiveTransactions.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.CanSeeMarginCallScreen = False Then
                Call frmMDI.marginCallHost.Hide()
                frmMDI.btnElementMarginCallShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementMarginCallShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Pending cash requests are gated by the right to change delivery status, not by a
            ' see-screen right. A dealer who can view the cash requests report may still lose this
            ' host.
            If loggedDealerGenericPolicy.CanChangeCashDeliveryStatus = False Then
                Call frmMDI.pendingCashRequestsHost.Hide()
                frmMDI.btnElementPendingCashRequestsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementPendingCashRequestsShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Pending credit loans follow the same rule as cash requests: the status-change right
            ' decides whether the host and its toggle are available.
            If loggedDealerGenericPolicy.CanChangeCreditLoanStatus = False Then
                Call frmMDI.pendingCreditLoansHost.Hide()
                frmMDI.btnElementPendingCreditLoansShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementPendingCreditLoansShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The chatting host and its toggle follow CanSeeManualHandlingScreen.
            If loggedDealerGenericPolicy.CanSeeManualHandlingScreen = False Then
                Call frmMDI.chattingHost.Hide()
                frmMDI.btnElementChattingScreenShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementChattingScreenShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.CanSeePendingRoboOrdersScreen = False Then
                Call frmMDI.pendingRoboOrdersHost.Hide()
                frmMDI.btnElementPendingRoboOrdersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementPendingRoboOrdersShowHide.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Starts False and is set True by any one of the five money rights below. Nothing sets
            ' it back to False, so one granted right is enough. Example: with only CanDeposit True
            ' it ends True, and the navigator money transactions item and its separator stay
            ' visible.
            Dim gotSomeTransactionsRight As Boolean = False

            If loggedDealerGenericPolicy.CanAdjustment = True Then gotSomeTransactionsRight = True
            If loggedDealerGenericPolicy.CanCreditIn = True Then gotSomeTransactionsRight = True
            If loggedDealerGenericPolicy.CanCreditOut = True Then gotSomeTransactionsRight = True
            If loggedDealerGenericPolicy.CanDeposit = True Then gotSomeTransactionsRight = True
            If loggedDealerGenericPolicy.CanWithdraw = True Then gotSomeTransactionsRight = True


            If gotSomeTransactionsRight = False Then
                frmNavigator.MenuItemMoneyTransactions.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.RadMenuSeparatorItem2.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemMoneyTransactions.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.RadMenuSeparatorItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If


            ' Client account rights are split: create, update and delete each have their own flag.
            If loggedDealerGenericPolicy.CanCreateClient = False Then
                frmNavigator.MenuItemNewAccount.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemNewAccount.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Update covers both single and multi edit of accounts, while delete has its own right
            ' below.
            If loggedDealerGenericPolicy.CanUpdateClient = False Then
                frmNavigator.MenuItemEditAccount.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemMultiEditAccount.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemEditAccount.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemMultiEditAccount.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If
            If loggedDealerGenericPolicy.CanDeleteClient = False Then
                frmNavigator.MenuItemDeleteAccount.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemDeleteAccount.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' One right governs both transfer items, the client one and the dealer one.
            If loggedDealerGenericPolicy.CanTransferClients = False Then
                frmNavigator.MenuItemTransferClient.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemTransferDealer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemTransferClient.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemTransferDealer.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.CanCreateDealer = False Then
                frmNavigator.MenuItemNewDealer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemNewDealer.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Edit, delete and multi edit of dealers share a single right, unlike client accounts,
            ' where delete is separate.
            If loggedDealerGenericPolicy.CanUpdateDeleteDealer = False Then
                frmNavigator.MenuItemEditDealer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemDeleteDealer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemMultiEditDealer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemEditDealer.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemDeleteDealer.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemMultiEditDealer.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' CanManagePosition is read again further down, for the cancel-selected label on
            ' frmOrders.
            If loggedDealerGenericPolicy.CanManagePosition = False Then
                frmTrade.RadMenuItemPlaceExitOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

            Else
                frmTrade.RadMenuItemPlaceExitOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Denying manual positions removes the MDI button and both context items. It also
            ' closes the manual close and manual new position forms if they are showing, so an
            ' open form does not outlive the right.
            If loggedDealerGenericPolicy.CanOpenCloseMannualPosition = False Then
                frmMDI.btnElementManualNewPos.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemManualClose.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMarketWatch.RadMenuItemManualNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

                ' The Visible check means only a form that is currently displayed gets closed.
                If frmManualClosePosition.Visible = True Then
                    Call frmManualClosePosition.Close()
                End If

                If frmManualNewPosition.Visible = True Then
                    Call frmManualNewPosition.Close()
                End If
            Else
                frmMDI.btnElementManualNewPos.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.RadMenuItemManualClose.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMarketWatch.RadMenuItemManualNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Denying market positions collapses every broker-driven trade item, whatever the
            ' broker flags say. For dealers, these items therefore need both this right and the
            ' matching broker flag. The PriroVel buy and sell buttons are collapsed here
            ' unconditionally.
            If loggedDealerGenericPolicy.CanOpenCloseMarketPosition = False Then
                frmMDI.btnElementNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.btnElementPriroVelBuyOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.btnElementPriroVelSellOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMarketWatch.RadMenuItemNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNetTrade.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Visible
                ' The PriroVel buy and sell buttons are only ever made visible here, and only for
                ' the PriroVel view type. With another view type, or with no system settings, they
                ' keep whatever visibility they already had.
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = General.PriroVelEnum.PriroVel Then
                    frmMDI.btnElementPriroVelBuyOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmMDI.btnElementPriroVelSellOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
                End If
                frmMarketWatch.RadMenuItemNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Visible

                ' From here the Else applies the same broker-flag rules as the client branch, so
                ' once market positions are allowed the broker flags alone decide each group.
                ' Example: with the right granted and ShowHedgeItems False, the hedge item and
                ' label on frmTrade are still collapsed.
                If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowCloseItems = True Then
                    frmTrade.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmTrade.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmTrade.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                Else
                    frmTrade.CloseCheckedSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmTrade.lblCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmTrade.RadMenuItemCloseChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                End If

                ' Close-all and hedge-selected on frmNetTrade are collapsed in the denied path
                ' above as well. They can reappear only through these broker checks.
                If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowNetDealsCloseItems = True Then
                    frmNetTrade.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmNetTrade.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Visible
                Else
                    frmNetTrade.RadMenuItemCloseAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmNetTrade.RadMenuCloseSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                End If

                If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowDuplicateItems = True Then
                    frmTrade.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmTrade.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmTrade.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                Else
                    frmTrade.DuplicateSeperator.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmTrade.RadMenuItemDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmTrade.lblDuplicateChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                End If

                If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowHedgeItems = True Then
                    frmTrade.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmTrade.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
                Else
                    frmTrade.RadMenuItemHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmTrade.lblHedgeChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                End If

                If SelectedBroker IsNot Nothing AndAlso SelectedBroker.ShowNetDealsHedgeItems = True Then
                    frmNetTrade.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Visible
                    frmNetTrade.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Visible
                Else
                    frmNetTrade.RadMenuItemHedgeSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                    frmNetTrade.RadMenuHedgeSeparatorItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                End If

            End If

            ' The entry-order right controls both the MDI new entry order button and the market
            ' watch pending order item.
            If loggedDealerGenericPolicy.CanOpenEntryOrder = False Then
                frmMDI.btnElementNewEntryOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMarketWatch.RadMenuItemNewPendingOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.btnElementNewEntryOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMarketWatch.RadMenuItemNewPendingOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If
            ' The trade group is derived from the visibility just assigned to the manual, market
            ' and entry-order buttons, so this check must stay after those three blocks. The
            ' PriroVel buy and sell buttons are not counted, so the group hides when those three
            ' are collapsed even if the PriroVel buttons are visible.
            If frmMDI.btnElementManualNewPos.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And _
            frmMDI.btnElementNewPosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And _
            frmMDI.btnElementNewEntryOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed Then
                frmMDI.GroupTrade.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.GroupTrade.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If


            ' The cancel-selected label on frmOrders stays visible while either right is granted.
            ' The And hides it only when both CanManagePosition and CanUpdateDeleteEntryOrder are
            ' False.
            If loggedDealerGenericPolicy.CanManagePosition = False And loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder = False Then
                frmOrders.lblCancelSelected.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmOrders.lblCancelSelected.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' One right controls both updating a position and deleting the checked positions on
            ' frmTrade.
            If loggedDealerGenericPolicy.CanUpdateDeletePosition = False Then
                frmTrade.RadMenuItemUpdatePosition.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmTrade.RadMenuItemDeleteChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmTrade.RadMenuItemUpdatePosition.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmTrade.RadMenuItemDeleteChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' If any of the ten client-side policy rights is granted, the clients policies button
            ' and the policies group are shown. If all ten are denied, only the button is
            ' collapsed, and the group is left for the combined check below.
            If loggedDealerGenericPolicy.CanCreateClientGenericPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy = False And
            loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy = False And
            loggedDealerGenericPolicy.CanCreateRoboDealerPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy = False And
            loggedDealerGenericPolicy.CanCreateAccountCopierPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy = False And
            loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy = False Then
                frmMDI.btnElementClientsPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.GroupPolicies.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.btnElementClientsPolicies.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Same pattern for the four dealer policy rights. Either block may show GroupPolicies,
            ' but neither one collapses it.
            If loggedDealerGenericPolicy.CanCreateDealerGenericPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy = False And
            loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy = False And loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy = False Then
                frmMDI.btnElementDealersPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.GroupPolicies.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.btnElementDealersPolicies.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' GroupPolicies is collapsed only here, after both buttons are set, so it hides
            ' exactly when both policy buttons are collapsed. Without this check, a group shown by
            ' an earlier run would stay visible with no buttons. Example: all dealer rights False
            ' and one client right True leaves the group Visible from the client block.
            If frmMDI.btnElementDealersPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And frmMDI.btnElementClientsPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed Then
                frmMDI.GroupPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            End If

            ' Revoking server settings also closes the settings form if it is showing, so an
            ' already open window does not outlive the right.
            If loggedDealerGenericPolicy.canControlServerSettings = False Then
                frmMDI.btnElementSpacestationSettings.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                If frmSpacestationSettings.Visible = True Then Call frmSpacestationSettings.Close()
            Else
                frmMDI.btnElementSpacestationSettings.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' One right covers both the symbols manager and amount units, and each of their forms
            ' is closed separately if it is open.
            If loggedDealerGenericPolicy.CanManageCurrencySetting = False Then
                frmMDI.btnElementSymbolsManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmMDI.btnElementAmountUnits.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                If frmSymbolsManager.Visible = True Then Call frmSymbolsManager.Close()
                If frmAmountUnits.Visible = True Then Call frmAmountUnits.Close()
            Else
                frmMDI.btnElementSymbolsManager.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmMDI.btnElementAmountUnits.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Settlement follows the same close-if-showing rule as the other admin tools.
            If loggedDealerGenericPolicy.CanDoSettlement = False Then
                frmMDI.btnElementSettlement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                If frmSettlement.Visible = True Then Call frmSettlement.Close()
            Else
                frmMDI.btnElementSettlement.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The galdaRix manager shows when either the Souk items right or the branches right is
            ' granted. Its form is closed only when both are denied.
            If loggedDealerGenericPolicy.CanControlSoukItems = True Or loggedDealerGenericPolicy.CanControlBranches = True Then
                ' Example: CanControlSoukItems False and CanControlBranches True still shows the
                ' manager button and leaves its form alone.
                frmMDI.btnElementeSouqManager.Visibility = Telerik.WinControls.ElementVisibility.Visible
            Else
                frmMDI.btnElementeSouqManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                If FrmGaldaRixManager.Visible = True Then Call FrmGaldaRixManager.Close()
            End If

            ' The admin group is derived from the five admin buttons just set, including the
            ' galdaRix manager button, so it must follow those blocks. Example: with only
            ' CanDoSettlement True, the settlement button is visible and the group therefore stays
            ' Visible.
            If frmMDI.btnElementSymbolsManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
            frmMDI.btnElementAmountUnits.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
            frmMDI.btnElementSpacestationSettings.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
            frmMDI.btnElementeSouqManager.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
            frmMDI.btnElementSettlement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed Then
                frmMDI.GroupAdmin.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.GroupAdmin.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' The administration tab depends on the policies, admin and reports groups, so this
            ' check must come after all three are settled. It hides only when all three are
            ' collapsed.
            If frmMDI.GroupPolicies.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
             frmMDI.GroupAdmin.Visibility = Telerik.WinControls.ElementVisibility.Collapsed And
             frmMDI.GroupReports.Visibility = Telerik.WinControls.ElementVisibility.Collapsed Then
                frmMDI.TabAdministrationAndManagement.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmMDI.TabAdministrationAndManagement.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Disconnect rights each control two items, a single-session one and a disconnect-all
            ' one. Clients and dealers have separate rights, handled here and below.
            If loggedDealerGenericPolicy.CanDisconnectClient = False Then
                frmNavigator.MenuItemClientsDisconnectSession.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemClientsDisconnectAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemClientsDisconnectSession.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemClientsDisconnectAll.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            ' Showing or hiding history transactions has a single navigator item that follows this
            ' right.
            If loggedDealerGenericPolicy.CanShowHideHistoryTransactions = False Then
                frmNavigator.RadMenuItemHideHistory.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.RadMenuItemHideHistory.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If

            If loggedDealerGenericPolicy.CanDisconnectDealer = False Then
                frmNavigator.MenuItemDealersDisconnectSession.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                frmNavigator.MenuItemDealersDisconnectAll.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            Else
                frmNavigator.MenuItemDealersDisconnectSession.Visibility = Telerik.WinControls.ElementVisibility.Visible
                frmNavigator.MenuItemDealersDisconnectAll.Visibility = Telerik.WinControls.ElementVisibility.Visible
            End If


            ' EnablePercentageFeature is read only in the dealer branch. When True, the BR and SB
            ' columns are merely offered in the column chooser. IsVisible is not set, so columns
            ' hidden by an earlier False run stay hidden until the user picks them. The closed
            ' summary grid has four such columns and the opened summary grid five, the fifth being
            ' NetValueBR.
            If EnablePercentageFeature = True Then
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountBR)).VisibleInColumnChooser = True
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountSB)).VisibleInColumnChooser = True
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLBR)).VisibleInColumnChooser = True
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLSB)).VisibleInColumnChooser = True

                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountBR)).VisibleInColumnChooser = True
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountSB)).VisibleInColumnChooser = True
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLBR)).VisibleInColumnChooser = True
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLSB)).VisibleInColumnChooser = True
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetValueBR)).VisibleInColumnChooser = True
            Else
                ' When False, the columns are hidden and also removed from the column chooser, so
                ' the user cannot bring them back from the grid. Each grid's columns are indexed
                ' by that form's own column enum, so the two enums must match their grids' column
                ' order.
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountBR)).IsVisible = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountSB)).IsVisible = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLBR)).IsVisible = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLSB)).IsVisible = False

                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountBR)).IsVisible = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountSB)).IsVisible = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLBR)).IsVisible = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLSB)).IsVisible = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetValueBR)).IsVisible = False


                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountBR)).VisibleInColumnChooser = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetAmountSB)).VisibleInColumnChooser = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLBR)).VisibleInColumnChooser = False
                frmClosedSummary.dgrdClosedSummary.Columns((frmClosedSummaryColumns.NetPLSB)).VisibleInColumnChooser = False

                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountBR)).VisibleInColumnChooser = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetAmountSB)).VisibleInColumnChooser = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLBR)).VisibleInColumnChooser = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetPLSB)).VisibleInColumnChooser = False
                frmOpenedSummary.dgrdOpenedSummary.Columns((frmOpenedSummaryColumns.NetValueBR)).VisibleInColumnChooser = False
            End If

        End If
    End Sub

End Module
