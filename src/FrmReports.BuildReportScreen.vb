Imports CyteTro.General
Imports log4net
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export

Partial Public Class FrmReports
    Inherits RadForm

#Region "Grid related functions -----------------------------------------------------------------"

    ''' <summary>
    ''' Rebuilds the report grid for one report type. It hides every report-specific menu item,
    ''' drops all columns and adds the column set for reportType. It then re-shows the menu items
    ''' the dealer's policy allows and restores the saved layout and grouping. Calling it again for
    ''' the same type rebuilds from scratch, so checkbox ticks and any column changes made since the
    ''' last saved layout are lost.
    ''' </summary>
    Public Sub BuildReportScreen(reportType As ReportType_Enum)


        ' This is set before the grid is touched. LastRequestedReport therefore already names the
        ' new report while columns are being built, and stays set even if a later step throws.
        mGeneral.LastRequestedReport = reportType

        '========== Initialize certain features ===============================
        RadMenuItemDeleteSelected.Visibility = ElementVisibility.Collapsed
        ' Every report-specific menu item starts collapsed on each call, so an item shown for the
        ' previous report can't carry over. Each Case below re-shows only its own items. Cancel
        ' All Orders comes back only for OrdersReport. Delete Selected (the line above) comes back
        ' only for LiveTransactionsReport.
        RadMenuItemCancelAllOrders.Visibility = ElementVisibility.Collapsed
        ' Close-all-by-hedge comes back only for OpenPositionsReport, and only when the policy
        ' grants CanOpenCloseMarketPosition.
        RadMenuItemCloseAllByHedge.Visibility = ElementVisibility.Collapsed
        ' The settlement and expiry close-all items always change together. They come back only
        ' for OpenPositionsReport when the policy grants CanOpenCloseMannualPosition.
        RadMenuItemCloseAllAsSettlement.Visibility = ElementVisibility.Collapsed
        ' Every reset in this block uses Collapsed, not Hidden. In Telerik's ElementVisibility,
        ' Collapsed takes the item out of the menu layout, while Hidden would leave an empty gap.
        ' A report that re-shows none of these items therefore gets a menu with no holes.
        RadMenuItemCloseAllAsExpiry.Visibility = ElementVisibility.Collapsed
        ' The two settled-position items come back for OpenPositionsReport and Settlement only
        ' when SettlementsHasFiles returns True. No policy flag is checked for them.
        RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Collapsed
        ' Reset here together with RadMenuItemOpenSettledPositions. Both Case branches that
        ' re-show the pair set both items from one SettlementsHasFiles result, so the two items
        ' can't end up with different visibility.
        RadMenuItemSettledReport.Visibility = ElementVisibility.Collapsed
        ' Money settlement comes back only in the two standings reports that list liquidation
        ' columns. It also needs a loaded policy that grants both deposit and withdraw.
        ' NetFinancialStandingsReport never re-shows it.
        RadMenuItemMoneySettlement.Visibility = ElementVisibility.Collapsed

        '========== Show / hide columns relate to this specific report ========
        RadStatusStripTotals.Visible = (reportType = ReportType_Enum.MoneyTransactionReport)
        ' Columns from the previous report are dropped before any branch runs, so every branch
        ' starts from an empty set. Without this, names reused across reports, such as "UserId" or
        ' "Account", would be added again beside the old columns. Anything that must survive a
        ' rebuild has to come back through the layout load near the end, not from the old columns.
        dgrdReport.Columns.Clear()
        ' There is no Case Else. A report type missing from this list leaves the grid with no
        ' columns, yet the host selection, layout load and grouping settings below still run. Each
        ' branch adds its visible columns in their initial order and puts its hidden key columns
        ' last.
        Select Case reportType
            ' FinancialStandingsHistoryReport matches FinancialStandingsReport except that a time
            ' column leads. It also has no commission or closed-profit totals, and its P&L header
            ' uses the Pnl string instead of CurrentPnl.
            Case ReportType_Enum.FinancialStandingsHistoryReport
                ' Name is the column's key in the grid's Columns collection. FieldName is the
                ' property read from each bound item, and it must match that property's spelling
                ' exactly. The two differ on many columns below, for example Name "Balance" with
                ' FieldName "BalanceString". Changing a Name breaks lookups by that key, while
                ' changing a FieldName changes which value is shown.
                Dim FormattedDateTimeColumn = New GridViewTextBoxColumn()
                ' Name and FieldName match here. Other reports read the same FormattedDateTime
                ' property under different keys: "OpenDate" in UsersDetailsReport and "posDate" in
                ' the position reports. Code that finds the time column by name must use the key
                ' of the report on screen.
                FormattedDateTimeColumn.Name = "FormattedDateTime"
                ' Headers are read from the GeneralStrings resources when this method runs and
                ' stored as plain strings. A header therefore keeps the text of the culture active
                ' at build time until the next rebuild.
                FormattedDateTimeColumn.HeaderText = My.Resources.GeneralStrings.Time
                ' FieldName is the only link between this column and the bound items. If the
                ' item's property is renamed, this string has to change with it, or the column
                ' stays in the grid with nothing bound to it.
                FormattedDateTimeColumn.FieldName = "FormattedDateTime"
                ' dgrdReport.Columns, cleared at the top, is the master template's column
                ' collection, so this Add lands in the list that was just emptied. Add appends, so
                ' the time column gets initial index 0. Later Adds take 1, 2 and so on in call
                ' order.
                dgrdReport.MasterTemplate.Columns.Add(FormattedDateTimeColumn)
                ' Only the lead column of each report gets an explicit width, here 60 pixels.
                ' Every other column keeps whatever width the grid and the restored layout give
                ' it.
                FormattedDateTimeColumn.Width = 60
                ' Text columns are left aligned and amount, price and ratio columns right aligned,
                ' for both header and cells. The header text then lines up with the values beneath
                ' it. The same pairing repeats for every column below.
                FormattedDateTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ' Cell alignment is set after Add. The column object is already in the grid, so
                ' the value takes effect on the live column.
                FormattedDateTimeColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' AccountId comes second here because the time column leads. In
                ' FinancialStandingsReport the same column is first and is the one set to width
                ' 60.
                Dim AccountIdColumn = New GridViewTextBoxColumn()
                ' Initial index 1 here. FinancialStandingsReport puts AccountId at 0, and
                ' NetFinancialStandingsReport puts it at 1, behind Username.
                AccountIdColumn.Name = "AccountId"
                AccountIdColumn.HeaderText = My.Resources.GeneralStrings.AccountId
                AccountIdColumn.FieldName = "AccountId"
                dgrdReport.MasterTemplate.Columns.Add(AccountIdColumn)
                AccountIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 2 in this report. Name and FieldName are both "Username", the same
                ' key every report in this method uses for this column.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim NameColumn = New GridViewTextBoxColumn()
                ' The column's key is the literal word "Name". A lookup such as Columns("Name")
                ' finds this column, not a property of some column.
                NameColumn.Name = "Name"
                NameColumn.HeaderText = My.Resources.GeneralStrings.Name
                NameColumn.FieldName = "Name"
                dgrdReport.MasterTemplate.Columns.Add(NameColumn)
                NameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                NameColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Liquidation type is shown as stored text. The point beside it is right aligned
                ' with the other numeric columns.
                Dim LiquidationTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 4. LiquidationType has no ...String variant, so the value is read
                ' as the item exposes it.
                LiquidationTypeColumn.Name = "LiquidationType"
                LiquidationTypeColumn.HeaderText = My.Resources.GeneralStrings.LiquidationType
                LiquidationTypeColumn.FieldName = "LiquidationType"
                dgrdReport.MasterTemplate.Columns.Add(LiquidationTypeColumn)
                LiquidationTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LiquidationTypeColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim LiquidationPointColumn = New GridViewTextBoxColumn()
                ' LiquidationPoint reads the raw property, so the grid's default conversion of
                ' that value is what appears. Balance through AssetsValueSB instead show text the
                ' item has already formatted.
                LiquidationPointColumn.Name = "LiquidationPoint"
                LiquidationPointColumn.HeaderText = My.Resources.GeneralStrings.LiquidationPoint
                LiquidationPointColumn.FieldName = "LiquidationPoint"
                dgrdReport.MasterTemplate.Columns.Add(LiquidationPointColumn)
                LiquidationPointColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                LiquidationPointColumn.TextAlignment = ContentAlignment.MiddleRight


                ' Name "IgnoreLiquidation" reads the text property StringIgnoreLiquidation.
                ' UsersDetailsReport shows the same property under the Name
                ' "StringIgnoreLiquidation", so a lookup by name must use the spelling of the
                ' report at hand.
                Dim IgnoreLiquidationColumn = New GridViewTextBoxColumn()
                IgnoreLiquidationColumn.Name = "IgnoreLiquidation"
                IgnoreLiquidationColumn.HeaderText = My.Resources.GeneralStrings.IgnoreLiquidation
                IgnoreLiquidationColumn.FieldName = "StringIgnoreLiquidation"
                dgrdReport.MasterTemplate.Columns.Add(IgnoreLiquidationColumn)
                IgnoreLiquidationColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IgnoreLiquidationColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Balance through AssetsValueSB all read ...String properties while keeping the
                ' plain figure as Name. The grid shows whatever text those properties produce.
                Dim BalanceColumn = New GridViewTextBoxColumn()
                BalanceColumn.Name = "Balance"
                BalanceColumn.HeaderText = My.Resources.GeneralStrings.Balance
                ' If BalanceString returns text, a sort on this column compares strings, not
                ' amounts. Ascending, "9.00" would then come after "10.00", because '9' follows
                ' '1'. The same holds for every column bound to a ...String property.
                BalanceColumn.FieldName = "BalanceString"
                ' Initial index 7 in the history report. The six columns before it are time,
                ' account id, username, name and the two liquidation fields.
                dgrdReport.MasterTemplate.Columns.Add(BalanceColumn)
                BalanceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                BalanceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same Name and FieldName as the CurrentPL column in the other standings reports.
                ' Only the header differs: Pnl here, CurrentPnl there.
                Dim CurrentPLColumn = New GridViewTextBoxColumn()
                CurrentPLColumn.Name = "CurrentPL"
                CurrentPLColumn.HeaderText = My.Resources.GeneralStrings.Pnl
                CurrentPLColumn.FieldName = "CurrentPLString"
                dgrdReport.MasterTemplate.Columns.Add(CurrentPLColumn)
                CurrentPLColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CurrentPLColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim CreditColumn = New GridViewTextBoxColumn()
                CreditColumn.Name = "Credit"
                CreditColumn.HeaderText = My.Resources.GeneralStrings.Credit
                ' CreditString gives the displayed text. The Name stays "Credit", so lookups by
                ' name don't need to know about the String suffix.
                CreditColumn.FieldName = "CreditString"
                dgrdReport.MasterTemplate.Columns.Add(CreditColumn)
                CreditColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CreditColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim EquityColumn = New GridViewTextBoxColumn()
                EquityColumn.Name = "Equity"
                EquityColumn.HeaderText = My.Resources.GeneralStrings.Equity
                ' Equity follows Credit in all three standings reports, at initial indexes 10, 9
                ' and 6 in history, standings and net order.
                EquityColumn.FieldName = "EquityString"
                dgrdReport.MasterTemplate.Columns.Add(EquityColumn)
                EquityColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                EquityColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim UsedMarginColumn = New GridViewTextBoxColumn()
                UsedMarginColumn.Name = "UsedMargin"
                UsedMarginColumn.HeaderText = My.Resources.GeneralStrings.UsedMargin
                ' Name "UsedMargin" reads UsedMarginString. The same pair appears in the other two
                ' standings reports.
                UsedMarginColumn.FieldName = "UsedMarginString"
                dgrdReport.MasterTemplate.Columns.Add(UsedMarginColumn)
                UsedMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                UsedMarginColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim FreeMarginColumn = New GridViewTextBoxColumn()
                FreeMarginColumn.Name = "FreeMargin"
                FreeMarginColumn.HeaderText = My.Resources.GeneralStrings.FreeMargin
                ' FreeMargin sits right after UsedMargin in each standings report. Moving one
                ' without the other changes the side-by-side order dealers see after a rebuild.
                FreeMarginColumn.FieldName = "FreeMarginString"
                dgrdReport.MasterTemplate.Columns.Add(FreeMarginColumn)
                FreeMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                FreeMarginColumn.TextAlignment = ContentAlignment.MiddleRight


                ' Margin level is read through MarginLevelString, so its number format comes from
                ' the bound item, not from the grid.
                Dim MarginLevelColumn = New GridViewTextBoxColumn()
                MarginLevelColumn.Name = "MarginLevel"
                MarginLevelColumn.HeaderText = My.Resources.GeneralStrings.MarginLevel
                MarginLevelColumn.FieldName = "MarginLevelString"
                dgrdReport.MasterTemplate.Columns.Add(MarginLevelColumn)
                MarginLevelColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                MarginLevelColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim AssetsValueColumn = New GridViewTextBoxColumn()
                ' AssetsValue has no percentage gate, unlike the BR and SB columns that follow. It
                ' is visible and selectable even when EnablePercentageFeature is False.
                AssetsValueColumn.Name = "AssetsValue"
                AssetsValueColumn.HeaderText = My.Resources.GeneralStrings.AssetsValue
                AssetsValueColumn.FieldName = "AssetsValueString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueColumn)
                AssetsValueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The BR and SB asset columns, like the percentage column, exist only as part of
                ' the percentage feature. They are always added so the column set stays the same,
                ' and only their visibility depends on the flag.
                Dim AssetsValueBRColumn = New GridViewTextBoxColumn()
                ' Initial index 15. It is added even when the feature is off, so the indexes of
                ' SB, Percentage, Parent and the others after it don't move with the flag.
                AssetsValueBRColumn.Name = "AssetsValueBR"
                AssetsValueBRColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueBR
                AssetsValueBRColumn.FieldName = "AssetsValueBRString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueBRColumn)
                AssetsValueBRColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueBRColumn.TextAlignment = ContentAlignment.MiddleRight

                ' EnablePercentageFeature decides both whether the column shows and whether a
                ' dealer can bring it back. When off, IsVisible and VisibleInColumnChooser are
                ' both False, so the chooser can't switch it on. When on, only chooser access is
                ' set and IsVisible keeps its default.
                If EnablePercentageFeature Then
                    ' Worked case for the history report. With the flag True, all 20 displayable
                    ' columns are available. With the flag False, this block, the SB block and the
                    ' Percentage block each hide one column, which leaves 17 shown, plus the
                    ' hidden UserId.
                    AssetsValueBRColumn.VisibleInColumnChooser = True
                Else
                    ' IsVisible False hides the column at build time. LoadLayout runs later in
                    ' this method, after this assignment.
                    AssetsValueBRColumn.IsVisible = False
                    ' With the column also kept out of the chooser, the grid offers a dealer no
                    ' built-in way to show it while the flag is False.
                    AssetsValueBRColumn.VisibleInColumnChooser = False
                End If

                Dim AssetsValueSBColumn = New GridViewTextBoxColumn()
                ' Initial index 16, directly after AssetsValueBR. Both are bound to ...String
                ' properties.
                AssetsValueSBColumn.Name = "AssetsValueSB"
                AssetsValueSBColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueSB
                AssetsValueSBColumn.FieldName = "AssetsValueSBString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueSBColumn)
                AssetsValueSBColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueSBColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same percentage-feature gate as AssetsValueBR above, applied to the SB asset
                ' value.
                If EnablePercentageFeature Then
                    ' Flag True leaves IsVisible untouched, so the SB column starts in whatever
                    ' state a new GridViewTextBoxColumn has.
                    AssetsValueSBColumn.VisibleInColumnChooser = True
                Else
                    ' Hiding SB here is independent of BR. Both are driven by the same flag in the
                    ' same call, so in practice they end up in the same state.
                    AssetsValueSBColumn.IsVisible = False
                    AssetsValueSBColumn.VisibleInColumnChooser = False
                End If

                ' Percentage reads the raw "Percentage" property, not a ...String form, and is
                ' right aligned in the standings reports. The position-history reports further
                ' down align the same column left.
                Dim PercentageColumn = New GridViewTextBoxColumn()
                ' Initial index 17 here, but 19 in FinancialStandingsReport and 16 in
                ' NetFinancialStandingsReport, because the three total columns come before it in
                ' those two.
                PercentageColumn.Name = "Percentage"
                PercentageColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentageColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentageColumn)
                PercentageColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PercentageColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same gate again. With the feature off, all three percentage-related columns are
                ' hidden and can't be chosen.
                If EnablePercentageFeature Then
                    ' Same worked logic as the BR block. True makes the column choosable, and
                    ' False hides it and removes it from the chooser.
                    PercentageColumn.VisibleInColumnChooser = True
                Else
                    PercentageColumn.IsVisible = False
                    PercentageColumn.VisibleInColumnChooser = False
                End If

                ' Name and FieldName are both "Parent" here. LiveTransactionsReport shows a parent
                ' under a different Name, "StringAccountParentName".
                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 18. Parent follows the gated columns, so its index is the same
                ' whether the feature is on or off.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' The telephone password column appears in the standings, open positions and
                ' closed positions reports. Its Name is "ClientTelePass" there, but
                ' "TelephonePass" in UsersDetailsReport.
                Dim ClientTelePassColumn = New GridViewTextBoxColumn()
                ' No IsVisible or chooser setting is applied, so the telephone password column
                ' starts visible and can be turned off and on from the chooser like any plain
                ' column.
                ClientTelePassColumn.Name = "ClientTelePass"
                ClientTelePassColumn.HeaderText = My.Resources.GeneralStrings.TelephonePass
                ClientTelePassColumn.FieldName = "ClientTelePass"
                dgrdReport.MasterTemplate.Columns.Add(ClientTelePassColumn)
                ClientTelePassColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ClientTelePassColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' This key column stays in the grid but is hidden and kept out of the column
                ' chooser, so a dealer can't show it from the chooser. Its literal header is not
                ' localised because it is not meant to be displayed. Name and FieldName are both
                ' "UserId" here.
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 20, the last of 21. It is added last, so none of the visible
                ' columns' indexes depend on it.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                ' The column is configured fully before Add, unlike the visible columns, whose
                ' widths and alignments are set after Add.
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)


                ' With no policy loaded, the money settlement item keeps the collapsed state set
                ' at the top. Otherwise CanWithdraw and CanDeposit must both be True, and lacking
                ' either one hides the item.
                If Not (loggedDealerGenericPolicy Is Nothing) Then
                    ' Or is VB's non-short-circuit operator, so both flags are read every time.
                    ' Worked case: CanWithdraw True and CanDeposit False gives False Or True =
                    ' True, so the item stays collapsed.
                    If (Not loggedDealerGenericPolicy.CanWithdraw) Or (Not loggedDealerGenericPolicy.CanDeposit) Then
                        RadMenuItemMoneySettlement.Visibility = ElementVisibility.Collapsed
                    Else
                        ' Reached only when both flags are True. CanWithdraw True and CanDeposit
                        ' True gives False Or False = False, so the Else shows the item.
                        RadMenuItemMoneySettlement.Visibility = ElementVisibility.Visible
                    End If

                End If


            ' FinancialStandingsReport has no time column, so AccountId leads at width 60. It adds
            ' open-commission, close-commission and closed-profit totals that the history report
            ' lacks.
            Case ReportType_Enum.FinancialStandingsReport
                Dim AccountIdColumn = New GridViewTextBoxColumn()
                ' Initial index 0 in this report, so AccountId is the column that gets the fixed
                ' 60-pixel width below.
                AccountIdColumn.Name = "AccountId"
                AccountIdColumn.HeaderText = My.Resources.GeneralStrings.AccountId
                AccountIdColumn.FieldName = "AccountId"

                ' This first Add after the Clear puts AccountId at the front. The Adds that follow
                ' build the rest of the 23 columns in order.
                dgrdReport.MasterTemplate.Columns.Add(AccountIdColumn)

                AccountIdColumn.Width = 60
                AccountIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountIdColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' From Username on, the order matches the history report up to AssetsValueSB. The
                ' three total columns then sit between AssetsValueSB and Percentage.
                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1, one place earlier than in the history report, because this
                ' report has no leading time column.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim NameColumn = New GridViewTextBoxColumn()
                NameColumn.Name = "Name"
                NameColumn.HeaderText = My.Resources.GeneralStrings.Name
                NameColumn.FieldName = "Name"
                dgrdReport.MasterTemplate.Columns.Add(NameColumn)
                NameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                NameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim LiquidationTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 3. The liquidation pair sits at 3 and 4 here, against 4 and 5 in
                ' the history report.
                LiquidationTypeColumn.Name = "LiquidationType"
                LiquidationTypeColumn.HeaderText = My.Resources.GeneralStrings.LiquidationType
                LiquidationTypeColumn.FieldName = "LiquidationType"
                dgrdReport.MasterTemplate.Columns.Add(LiquidationTypeColumn)
                LiquidationTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LiquidationTypeColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim LiquidationPointColumn = New GridViewTextBoxColumn()
                LiquidationPointColumn.Name = "LiquidationPoint"
                LiquidationPointColumn.HeaderText = My.Resources.GeneralStrings.LiquidationPoint
                LiquidationPointColumn.FieldName = "LiquidationPoint"
                dgrdReport.MasterTemplate.Columns.Add(LiquidationPointColumn)
                LiquidationPointColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                LiquidationPointColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same Name/FieldName split as in the history report. Name "IgnoreLiquidation"
                ' shows the StringIgnoreLiquidation text.
                Dim IgnoreLiquidationColumn = New GridViewTextBoxColumn()
                ' Initial index 5. A lookup by "IgnoreLiquidation" works in both standings reports
                ' that include it.
                IgnoreLiquidationColumn.Name = "IgnoreLiquidation"
                IgnoreLiquidationColumn.HeaderText = My.Resources.GeneralStrings.IgnoreLiquidation
                IgnoreLiquidationColumn.FieldName = "StringIgnoreLiquidation"
                dgrdReport.MasterTemplate.Columns.Add(IgnoreLiquidationColumn)
                IgnoreLiquidationColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IgnoreLiquidationColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim BalanceColumn = New GridViewTextBoxColumn()
                ' Initial index 6. The money and margin run from Balance to AssetsValueSB covers
                ' indexes 6 to 15.
                BalanceColumn.Name = "Balance"
                BalanceColumn.HeaderText = My.Resources.GeneralStrings.Balance
                BalanceColumn.FieldName = "BalanceString"
                dgrdReport.MasterTemplate.Columns.Add(BalanceColumn)
                BalanceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                BalanceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same Name "CurrentPL" and field as in the history report, but with the
                ' CurrentPnl header.
                Dim CurrentPLColumn = New GridViewTextBoxColumn()
                ' Same key as in the history report, so code reading the "CurrentPL" cell gets the
                ' same CurrentPLString text in both.
                CurrentPLColumn.Name = "CurrentPL"
                CurrentPLColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                CurrentPLColumn.FieldName = "CurrentPLString"
                dgrdReport.MasterTemplate.Columns.Add(CurrentPLColumn)
                CurrentPLColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CurrentPLColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CreditColumn = New GridViewTextBoxColumn()
                ' Credit follows CurrentPL here as in the other standings reports.
                CreditColumn.Name = "Credit"
                CreditColumn.HeaderText = My.Resources.GeneralStrings.Credit
                CreditColumn.FieldName = "CreditString"
                dgrdReport.MasterTemplate.Columns.Add(CreditColumn)
                CreditColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CreditColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim EquityColumn = New GridViewTextBoxColumn()
                EquityColumn.Name = "Equity"
                EquityColumn.HeaderText = My.Resources.GeneralStrings.Equity
                EquityColumn.FieldName = "EquityString"
                dgrdReport.MasterTemplate.Columns.Add(EquityColumn)
                EquityColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                EquityColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim UsedMarginColumn = New GridViewTextBoxColumn()
                UsedMarginColumn.Name = "UsedMargin"
                UsedMarginColumn.HeaderText = My.Resources.GeneralStrings.UsedMargin
                UsedMarginColumn.FieldName = "UsedMarginString"
                dgrdReport.MasterTemplate.Columns.Add(UsedMarginColumn)
                UsedMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                UsedMarginColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim FreeMarginColumn = New GridViewTextBoxColumn()
                FreeMarginColumn.Name = "FreeMargin"
                FreeMarginColumn.HeaderText = My.Resources.GeneralStrings.FreeMargin
                FreeMarginColumn.FieldName = "FreeMarginString"
                dgrdReport.MasterTemplate.Columns.Add(FreeMarginColumn)
                FreeMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                FreeMarginColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim MarginLevelColumn = New GridViewTextBoxColumn()
                ' MarginLevel is initial index 12 here, against 13 in the history report.
                MarginLevelColumn.Name = "MarginLevel"
                MarginLevelColumn.HeaderText = My.Resources.GeneralStrings.MarginLevel
                MarginLevelColumn.FieldName = "MarginLevelString"
                dgrdReport.MasterTemplate.Columns.Add(MarginLevelColumn)
                MarginLevelColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                MarginLevelColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim AssetsValueColumn = New GridViewTextBoxColumn()
                ' Initial index 13. The ungated AssetsValue always stays choosable.
                AssetsValueColumn.Name = "AssetsValue"
                AssetsValueColumn.HeaderText = My.Resources.GeneralStrings.AssetsValue
                AssetsValueColumn.FieldName = "AssetsValueString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueColumn)
                AssetsValueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim AssetsValueBRColumn = New GridViewTextBoxColumn()
                AssetsValueBRColumn.Name = "AssetsValueBR"
                AssetsValueBRColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueBR
                AssetsValueBRColumn.FieldName = "AssetsValueBRString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueBRColumn)
                AssetsValueBRColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueBRColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same percentage-feature gate as in the history report: off means hidden and
                ' unavailable in the chooser.
                If EnablePercentageFeature Then
                    ' Worked case for this report. With the flag False, BR, SB and Percentage are
                    ' hidden, so 19 of the 22 displayable columns show, plus the hidden UserId.
                    ' With the flag True, all 22 are available.
                    AssetsValueBRColumn.VisibleInColumnChooser = True
                Else
                    AssetsValueBRColumn.IsVisible = False
                    AssetsValueBRColumn.VisibleInColumnChooser = False
                End If

                Dim AssetsValueSBColumn = New GridViewTextBoxColumn()
                AssetsValueSBColumn.Name = "AssetsValueSB"
                AssetsValueSBColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueSB
                AssetsValueSBColumn.FieldName = "AssetsValueSBString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueSBColumn)
                AssetsValueSBColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueSBColumn.TextAlignment = ContentAlignment.MiddleRight

                If EnablePercentageFeature Then
                    ' SB follows the same flag read as BR a few steps earlier in this branch.
                    AssetsValueSBColumn.VisibleInColumnChooser = True
                Else
                    AssetsValueSBColumn.IsVisible = False
                    AssetsValueSBColumn.VisibleInColumnChooser = False
                End If

                ' The three totals read ...String properties. Their Names drop the suffix,
                ' matching the other money columns of this report.
                Dim TotalOpenCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 16. The three totals occupy 16 to 18, directly after the gated SB
                ' column.
                TotalOpenCommissionColumn.Name = "TotalOpenCommission"
                TotalOpenCommissionColumn.HeaderText = My.Resources.GeneralStrings.TotalOpenCommission
                TotalOpenCommissionColumn.FieldName = "TotalOpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(TotalOpenCommissionColumn)
                TotalOpenCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalOpenCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TotalCloseCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 17. Name "TotalCloseCommission" with the String suffix dropped.
                TotalCloseCommissionColumn.Name = "TotalCloseCommission"
                TotalCloseCommissionColumn.HeaderText = My.Resources.GeneralStrings.TotalCloseCommission
                TotalCloseCommissionColumn.FieldName = "TotalCloseCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(TotalCloseCommissionColumn)
                TotalCloseCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalCloseCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TotalCloseProfitColumn = New GridViewTextBoxColumn()
                ' Initial index 18, the last of the three totals.
                TotalCloseProfitColumn.Name = "TotalCloseProfit"
                TotalCloseProfitColumn.HeaderText = My.Resources.GeneralStrings.TotalCloseProfit
                TotalCloseProfitColumn.FieldName = "TotalCloseProfitString"
                dgrdReport.MasterTemplate.Columns.Add(TotalCloseProfitColumn)
                TotalCloseProfitColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalCloseProfitColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim PercentageColumn = New GridViewTextBoxColumn()
                ' Initial index 19 in this report.
                PercentageColumn.Name = "Percentage"
                PercentageColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentageColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentageColumn)
                PercentageColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PercentageColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Percentage sits after the totals here, so its position differs from the history
                ' report even though the gate is the same.
                If EnablePercentageFeature Then
                    ' Same gate as above. Only chooser access is set when True.
                    PercentageColumn.VisibleInColumnChooser = True
                Else
                    PercentageColumn.IsVisible = False
                    PercentageColumn.VisibleInColumnChooser = False
                End If


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 20.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The telephone password column sits after Parent, as in the history report.
                Dim ClientTelePassColumn = New GridViewTextBoxColumn()
                ' Initial index 21.
                ClientTelePassColumn.Name = "ClientTelePass"
                ClientTelePassColumn.HeaderText = My.Resources.GeneralStrings.TelephonePass
                ClientTelePassColumn.FieldName = "ClientTelePass"
                dgrdReport.MasterTemplate.Columns.Add(ClientTelePassColumn)
                ClientTelePassColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ClientTelePassColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Hidden key column with the same Name and FieldName, "UserId", as in the other
                ' standings reports.
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 22, the last of 23 columns.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Same permission rule as the history report: a loaded policy must grant both
                ' withdraw and deposit, or the item stays hidden.
                If Not (loggedDealerGenericPolicy Is Nothing) Then
                    ' Worked case with the other flag missing: CanWithdraw False and CanDeposit
                    ' True gives True Or False = True, so the item stays collapsed.
                    If (Not loggedDealerGenericPolicy.CanWithdraw) Or (Not loggedDealerGenericPolicy.CanDeposit) Then
                        RadMenuItemMoneySettlement.Visibility = ElementVisibility.Collapsed
                    Else
                        ' Shown only in this report and the history report, and only when both
                        ' deposit and withdraw are granted.
                        RadMenuItemMoneySettlement.Visibility = ElementVisibility.Visible
                    End If

                End If

            ' NetFinancialStandingsReport leads with Username instead of AccountId and drops the
            ' liquidation and telephone-password columns. Nothing in this branch touches the money
            ' settlement item, so it stays collapsed from the top of the method.
            Case ReportType_Enum.NetFinancialStandingsReport
                ' Username leads here, so it is the column given width 60.
                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 0 here, so the fixed 60-pixel width goes to Username, not
                ' AccountId.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"

                ' First Add after the Clear. This report ends up with 19 columns.
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)

                usernameColumn.Width = 60
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim AccountIdColumn = New GridViewTextBoxColumn()
                ' Initial index 1, behind Username.
                AccountIdColumn.Name = "AccountId"
                AccountIdColumn.HeaderText = My.Resources.GeneralStrings.AccountId
                AccountIdColumn.FieldName = "AccountId"
                dgrdReport.MasterTemplate.Columns.Add(AccountIdColumn)
                AccountIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountIdColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim NameColumn = New GridViewTextBoxColumn()
                ' Initial index 2. Balance follows directly, with no liquidation columns between.
                NameColumn.Name = "Name"
                NameColumn.HeaderText = My.Resources.GeneralStrings.Name
                NameColumn.FieldName = "Name"
                dgrdReport.MasterTemplate.Columns.Add(NameColumn)
                NameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                NameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' From Balance onward, the money and margin columns match FinancialStandingsReport
                ' in Name, field and alignment.
                Dim BalanceColumn = New GridViewTextBoxColumn()
                ' Initial index 3 here, against 7 and 6 in the other two standings reports,
                ' because the liquidation columns are absent.
                BalanceColumn.Name = "Balance"
                BalanceColumn.HeaderText = My.Resources.GeneralStrings.Balance
                BalanceColumn.FieldName = "BalanceString"
                dgrdReport.MasterTemplate.Columns.Add(BalanceColumn)
                BalanceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                BalanceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Uses the CurrentPnl header, like FinancialStandingsReport and unlike the history
                ' report.
                Dim CurrentPLColumn = New GridViewTextBoxColumn()
                CurrentPLColumn.Name = "CurrentPL"
                CurrentPLColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                CurrentPLColumn.FieldName = "CurrentPLString"
                dgrdReport.MasterTemplate.Columns.Add(CurrentPLColumn)
                CurrentPLColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CurrentPLColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CreditColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                CreditColumn.Name = "Credit"
                CreditColumn.HeaderText = My.Resources.GeneralStrings.Credit
                CreditColumn.FieldName = "CreditString"
                dgrdReport.MasterTemplate.Columns.Add(CreditColumn)
                CreditColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CreditColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim EquityColumn = New GridViewTextBoxColumn()
                EquityColumn.Name = "Equity"
                EquityColumn.HeaderText = My.Resources.GeneralStrings.Equity
                EquityColumn.FieldName = "EquityString"
                dgrdReport.MasterTemplate.Columns.Add(EquityColumn)
                EquityColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                EquityColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim UsedMarginColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                UsedMarginColumn.Name = "UsedMargin"
                UsedMarginColumn.HeaderText = My.Resources.GeneralStrings.UsedMargin
                UsedMarginColumn.FieldName = "UsedMarginString"
                dgrdReport.MasterTemplate.Columns.Add(UsedMarginColumn)
                UsedMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                UsedMarginColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim FreeMarginColumn = New GridViewTextBoxColumn()
                FreeMarginColumn.Name = "FreeMargin"
                FreeMarginColumn.HeaderText = My.Resources.GeneralStrings.FreeMargin
                FreeMarginColumn.FieldName = "FreeMarginString"
                dgrdReport.MasterTemplate.Columns.Add(FreeMarginColumn)
                FreeMarginColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                FreeMarginColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim MarginLevelColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                MarginLevelColumn.Name = "MarginLevel"
                MarginLevelColumn.HeaderText = My.Resources.GeneralStrings.MarginLevel
                MarginLevelColumn.FieldName = "MarginLevelString"
                dgrdReport.MasterTemplate.Columns.Add(MarginLevelColumn)
                MarginLevelColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                MarginLevelColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim AssetsValueColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                AssetsValueColumn.Name = "AssetsValue"
                AssetsValueColumn.HeaderText = My.Resources.GeneralStrings.AssetsValue
                AssetsValueColumn.FieldName = "AssetsValueString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueColumn)
                AssetsValueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim AssetsValueBRColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                AssetsValueBRColumn.Name = "AssetsValueBR"
                AssetsValueBRColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueBR
                AssetsValueBRColumn.FieldName = "AssetsValueBRString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueBRColumn)
                AssetsValueBRColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueBRColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Percentage-feature gate for the BR asset value, as in the other standings
                ' reports.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, this report shows 15 of its 18 displayable
                    ' columns, plus the hidden UserId.
                    AssetsValueBRColumn.VisibleInColumnChooser = True
                Else
                    AssetsValueBRColumn.IsVisible = False
                    AssetsValueBRColumn.VisibleInColumnChooser = False
                End If

                Dim AssetsValueSBColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                AssetsValueSBColumn.Name = "AssetsValueSB"
                AssetsValueSBColumn.HeaderText = My.Resources.GeneralStrings.AssetsValueSB
                AssetsValueSBColumn.FieldName = "AssetsValueSBString"
                dgrdReport.MasterTemplate.Columns.Add(AssetsValueSBColumn)
                AssetsValueSBColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AssetsValueSBColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Percentage-feature gate for the SB asset value.
                If EnablePercentageFeature Then
                    AssetsValueSBColumn.VisibleInColumnChooser = True
                Else
                    AssetsValueSBColumn.IsVisible = False
                    AssetsValueSBColumn.VisibleInColumnChooser = False
                End If

                ' The three totals appear here too, in the same order as in
                ' FinancialStandingsReport.
                Dim TotalOpenCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 13. The three totals run from 13 to 15 here.
                TotalOpenCommissionColumn.Name = "TotalOpenCommission"
                TotalOpenCommissionColumn.HeaderText = My.Resources.GeneralStrings.TotalOpenCommission
                TotalOpenCommissionColumn.FieldName = "TotalOpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(TotalOpenCommissionColumn)
                TotalOpenCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalOpenCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TotalCloseCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                TotalCloseCommissionColumn.Name = "TotalCloseCommission"
                TotalCloseCommissionColumn.HeaderText = My.Resources.GeneralStrings.TotalCloseCommission
                TotalCloseCommissionColumn.FieldName = "TotalCloseCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(TotalCloseCommissionColumn)
                TotalCloseCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalCloseCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TotalCloseProfitColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                TotalCloseProfitColumn.Name = "TotalCloseProfit"
                TotalCloseProfitColumn.HeaderText = My.Resources.GeneralStrings.TotalCloseProfit
                TotalCloseProfitColumn.FieldName = "TotalCloseProfitString"
                dgrdReport.MasterTemplate.Columns.Add(TotalCloseProfitColumn)
                TotalCloseProfitColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TotalCloseProfitColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim PercentageColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                PercentageColumn.Name = "Percentage"
                PercentageColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentageColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentageColumn)
                PercentageColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PercentageColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Percentage-feature gate for the percentage column.
                If EnablePercentageFeature Then
                    ' Same gate. It is the third of the three gated columns in this branch.
                    PercentageColumn.VisibleInColumnChooser = True
                Else
                    PercentageColumn.IsVisible = False
                    PercentageColumn.VisibleInColumnChooser = False
                End If

                ' No telephone-password column follows Parent in this report. The hidden key
                ' column comes straight after.
                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden key column with Name and FieldName "UserId". It can't be shown from the
                ' chooser.
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 18, the last of 19.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)


            ' MoneyTransactionReport is the only report for which RadStatusStripTotals is visible.
            ' The check at the top hides the strip for every other type on each call. No menu item
            ' is re-shown for this report.
            Case ReportType_Enum.MoneyTransactionReport
                ' Name "ticketId" reads the TrxId property. The transaction id is shown under the
                ' TicketId header and is found under the name "ticketId".
                Dim ticketIdColumn = New GridViewTextBoxColumn()
                ' Initial index 0, so this is the column fixed at 60 pixels.
                ticketIdColumn.Name = "ticketId"
                ticketIdColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ticketIdColumn.FieldName = "TrxId"

                ' First Add after the Clear. This report builds 11 columns, two of them hidden.
                dgrdReport.MasterTemplate.Columns.Add(ticketIdColumn)

                ticketIdColumn.Width = 60
                ticketIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "createdDate" reads FormattedTime here. LiveTransactionsReport uses the
                ' same Name bound to FormattedDateTime instead.
                Dim createdDateColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                createdDateColumn.Name = "createdDate"
                createdDateColumn.HeaderText = My.Resources.GeneralStrings.Time
                createdDateColumn.FieldName = "FormattedTime"
                dgrdReport.MasterTemplate.Columns.Add(createdDateColumn)
                createdDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                createdDateColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Account and Username come after the time column in this report, not first.
                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 2. LiveTransactionsReport keys its account column as
                ' "StringAccount", so the "Account" key doesn't find it there.
                accountColumn.Name = "Account"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "Account"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Amount reads AmountString. The BR and SB splits that follow are gated by the
                ' percentage feature.
                Dim amountColumn = New GridViewTextBoxColumn()
                ' Initial index 4. The amount and its two splits sit at 4 to 6.
                amountColumn.Name = "Amount"
                amountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                amountColumn.FieldName = "AmountString"
                dgrdReport.MasterTemplate.Columns.Add(amountColumn)
                amountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                amountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim amountBRColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                amountBRColumn.Name = "AmountBR"
                amountBRColumn.HeaderText = My.Resources.GeneralStrings.AmountBR
                amountBRColumn.FieldName = "AmountBRString"
                dgrdReport.MasterTemplate.Columns.Add(amountBRColumn)
                amountBRColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                amountBRColumn.TextAlignment = ContentAlignment.MiddleRight

                ' With the percentage feature off, AmountBR is hidden and can't be re-enabled from
                ' the chooser.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 7 of the 9 displayable columns show. With
                    ' it True, all 9 are available, plus the two hidden key columns.
                    amountBRColumn.VisibleInColumnChooser = True
                Else
                    amountBRColumn.IsVisible = False
                    amountBRColumn.VisibleInColumnChooser = False
                End If

                Dim amountSBColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                amountSBColumn.Name = "AmountSB"
                amountSBColumn.HeaderText = My.Resources.GeneralStrings.AmountSB
                amountSBColumn.FieldName = "AmountSBString"
                dgrdReport.MasterTemplate.Columns.Add(amountSBColumn)
                amountSBColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                amountSBColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same gate for AmountSB.
                If EnablePercentageFeature Then
                    ' Same flag as AmountBR, read again in the same call.
                    amountSBColumn.VisibleInColumnChooser = True
                Else
                    amountSBColumn.IsVisible = False
                    amountSBColumn.VisibleInColumnChooser = False
                End If

                ' The displayed type is the text StringTransactionType. The numeric
                ' TransactionTypeId is kept apart in a hidden column at the end.
                Dim transactionTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 7. Name and FieldName are both the text property.
                transactionTypeColumn.Name = "StringTransactionType"
                transactionTypeColumn.HeaderText = My.Resources.GeneralStrings.TransactionType
                transactionTypeColumn.FieldName = "StringTransactionType"
                dgrdReport.MasterTemplate.Columns.Add(transactionTypeColumn)
                transactionTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                transactionTypeColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim commentColumn = New GridViewTextBoxColumn()
                ' Initial index 8. Name "Comment" with a capital C. LiveTransactionsReport and
                ' Settlement key their comment column as lower-case "comment".
                commentColumn.Name = "Comment"
                commentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                commentColumn.FieldName = "Comment"
                dgrdReport.MasterTemplate.Columns.Add(commentColumn)
                commentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                commentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden key column, Name and FieldName "UserId".
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Holds the raw transaction type id next to its displayed text. It is hidden and
                ' not offered in the chooser.
                Dim transactionTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 10, the last of 11.
                transactionTypeIdColumn.Name = "TransactionTypeId"
                ' The header literal is not localised. The column is hidden and kept out of the
                ' chooser.
                transactionTypeIdColumn.HeaderText = "TransactionTypeId"
                transactionTypeIdColumn.FieldName = "TransactionTypeId"
                transactionTypeIdColumn.IsVisible = False
                transactionTypeIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(transactionTypeIdColumn)

            ' CashRequestsReport has the same columns, order and hidden key column as
            ' CreditLoansReport. Keeping the two alike needs the same edit in both branches.
            Case ReportType_Enum.CashRequestsReport
                ' RequestID leads at width 60. Here the width is set right after Add, as
                ' elsewhere.
                Dim requestIDColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 9.
                requestIDColumn.Name = "RequestID"
                requestIDColumn.HeaderText = My.Resources.GeneralStrings.RequestID
                requestIDColumn.FieldName = "RequestID"
                dgrdReport.MasterTemplate.Columns.Add(requestIDColumn)
                requestIDColumn.Width = 60
                requestIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                requestIDColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim formattedTimeColumn = New GridViewTextBoxColumn()
                ' Name and FieldName are both "FormattedTime". MoneyTransactionReport reads the
                ' same property under the key "createdDate".
                formattedTimeColumn.Name = "FormattedTime"
                formattedTimeColumn.HeaderText = My.Resources.GeneralStrings.Time
                formattedTimeColumn.FieldName = "FormattedTime"
                dgrdReport.MasterTemplate.Columns.Add(formattedTimeColumn)
                formattedTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                formattedTimeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                accountColumn.Name = "Account"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "Account"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Amount reads AmountString. These request reports have no BR/SB split and no
                ' percentage gate.
                Dim AmountColumn = New GridViewTextBoxColumn()
                ' Initial index 3. Name "Amount" matches MoneyTransactionReport and
                ' TradeBookReport, which also read AmountString.
                AmountColumn.Name = "Amount"
                AmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                AmountColumn.FieldName = "AmountString"
                dgrdReport.MasterTemplate.Columns.Add(AmountColumn)
                AmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AmountColumn.TextAlignment = ContentAlignment.MiddleRight


                ' Status reads the "Status" property as stored, with no ...String variant.
                Dim statusColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                statusColumn.Name = "Status"
                statusColumn.HeaderText = My.Resources.GeneralStrings.Status
                statusColumn.FieldName = "Status"
                dgrdReport.MasterTemplate.Columns.Add(statusColumn)
                statusColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                statusColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim CommentColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                CommentColumn.Name = "Comment"
                CommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                CommentColumn.FieldName = "Comment"
                dgrdReport.MasterTemplate.Columns.Add(CommentColumn)
                CommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "AdminComment", next to the regular Comment column.
                Dim AdminCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                AdminCommentColumn.Name = "AdminComment"
                AdminCommentColumn.HeaderText = My.Resources.GeneralStrings.AdminComment
                AdminCommentColumn.FieldName = "AdminComment"
                dgrdReport.MasterTemplate.Columns.Add(AdminCommentColumn)
                AdminCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AdminCommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "BranchName" uses the Branch header.
                Dim branchNameColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                branchNameColumn.Name = "BranchName"
                branchNameColumn.HeaderText = My.Resources.GeneralStrings.Branch
                branchNameColumn.FieldName = "BranchName"
                dgrdReport.MasterTemplate.Columns.Add(branchNameColumn)
                branchNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                branchNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden key column with Name and FieldName "UserId".
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 8, the last of 9.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

            ' CreditLoansReport mirrors CashRequestsReport column for column.
            Case ReportType_Enum.CreditLoansReport
                Dim requestIDColumn = New GridViewTextBoxColumn()
                ' Same key as in CashRequestsReport, so code reading the "RequestID" cell works
                ' the same in both reports.
                requestIDColumn.Name = "RequestID"
                requestIDColumn.HeaderText = My.Resources.GeneralStrings.RequestID
                requestIDColumn.FieldName = "RequestID"
                dgrdReport.MasterTemplate.Columns.Add(requestIDColumn)
                ' Fixed width for the lead column, set right after Add as in CashRequestsReport.
                requestIDColumn.Width = 60
                requestIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                requestIDColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim formattedTimeColumn = New GridViewTextBoxColumn()
                formattedTimeColumn.Name = "FormattedTime"
                formattedTimeColumn.HeaderText = My.Resources.GeneralStrings.Time
                formattedTimeColumn.FieldName = "FormattedTime"
                dgrdReport.MasterTemplate.Columns.Add(formattedTimeColumn)
                formattedTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                formattedTimeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 2, as in CashRequestsReport.
                accountColumn.Name = "Account"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "Account"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim AmountColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                AmountColumn.Name = "Amount"
                AmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                AmountColumn.FieldName = "AmountString"
                dgrdReport.MasterTemplate.Columns.Add(AmountColumn)
                AmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AmountColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim statusColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                statusColumn.Name = "Status"
                statusColumn.HeaderText = My.Resources.GeneralStrings.Status
                statusColumn.FieldName = "Status"
                dgrdReport.MasterTemplate.Columns.Add(statusColumn)
                statusColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                statusColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim CommentColumn = New GridViewTextBoxColumn()
                CommentColumn.Name = "Comment"
                CommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                CommentColumn.FieldName = "Comment"
                dgrdReport.MasterTemplate.Columns.Add(CommentColumn)
                CommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim AdminCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                AdminCommentColumn.Name = "AdminComment"
                AdminCommentColumn.HeaderText = My.Resources.GeneralStrings.AdminComment
                AdminCommentColumn.FieldName = "AdminComment"
                dgrdReport.MasterTemplate.Columns.Add(AdminCommentColumn)
                AdminCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AdminCommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim branchNameColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                branchNameColumn.Name = "BranchName"
                branchNameColumn.HeaderText = My.Resources.GeneralStrings.Branch
                branchNameColumn.FieldName = "BranchName"
                dgrdReport.MasterTemplate.Columns.Add(branchNameColumn)
                branchNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                branchNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden key column with Name and FieldName "UserId", as in CashRequestsReport.
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 8, the last of 9. Matches the sister report column for column.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)
            ' JournalReport is the only branch in which no column gets an explicit width.
            ' FormattedTime leads at the grid's own width.
            Case ReportType_Enum.JournalReport
                Dim formattedTimeColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 8. No Width is assigned here.
                formattedTimeColumn.Name = "FormattedTime"
                formattedTimeColumn.HeaderText = My.Resources.GeneralStrings.Time
                formattedTimeColumn.FieldName = "FormattedTime"
                dgrdReport.MasterTemplate.Columns.Add(formattedTimeColumn)
                formattedTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                formattedTimeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                accountColumn.Name = "Account"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "Account"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The IP column here reads "IpAddress". LiveTransactionsReport reads
                ' "ipAddressString" and LoginHistoryReport reads "userIP".
                Dim IpAddressColumn = New GridViewTextBoxColumn()
                ' Initial index 2. OpenMarketHistoryReport and CloseMarketHistoryReport use the
                ' same key, "IpAddress", bound to the same property name.
                IpAddressColumn.Name = "IpAddress"
                IpAddressColumn.HeaderText = My.Resources.GeneralStrings.IP
                IpAddressColumn.FieldName = "IpAddress"
                dgrdReport.MasterTemplate.Columns.Add(IpAddressColumn)
                IpAddressColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IpAddressColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Action, action type and affected field are all read through ...Name text
                ' properties, not ids.
                Dim ActionColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ActionColumn.Name = "ActionName"
                ActionColumn.HeaderText = My.Resources.GeneralStrings.Action
                ActionColumn.FieldName = "ActionName"
                dgrdReport.MasterTemplate.Columns.Add(ActionColumn)
                ActionColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ActionColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ActionTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ActionTypeColumn.Name = "ActionTypeName"
                ActionTypeColumn.HeaderText = My.Resources.GeneralStrings.ActionType
                ActionTypeColumn.FieldName = "ActionTypeName"
                dgrdReport.MasterTemplate.Columns.Add(ActionTypeColumn)
                ActionTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ActionTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim AffectedFieldColumn = New GridViewTextBoxColumn()
                ' The variable is AffectedFieldColumn, but the key is "AffectedName", so a lookup
                ' must use "AffectedName".
                AffectedFieldColumn.Name = "AffectedName"
                AffectedFieldColumn.HeaderText = My.Resources.GeneralStrings.AffectedField
                AffectedFieldColumn.FieldName = "AffectedName"
                dgrdReport.MasterTemplate.Columns.Add(AffectedFieldColumn)
                AffectedFieldColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AffectedFieldColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden "Id" column, capitalised as in the market history reports.
                ' LiveTransactionsReport uses lower-case "id".
                Dim IdColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                IdColumn.Name = "Id"
                IdColumn.HeaderText = "Id"
                IdColumn.FieldName = "Id"
                IdColumn.IsVisible = False
                IdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(IdColumn)

                ' Name "UserId" but FieldName "CreatedById". In journals, the hidden user key
                ' holds each item's CreatedById value, so code reading the "UserId" cell gets that
                ' value here.
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 7, the last of 8.
                userIdColumn.Name = "UserId"
                ' The header is "UserId" here, against "User ID" in the standings and request
                ' reports. Only the hidden header text differs.
                userIdColumn.HeaderText = "UserId"
                userIdColumn.FieldName = "CreatedById"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

            ' UsersDetailsReport leads with FirstName at width 60. Most of its Names equal the
            ' String-prefixed FieldNames, such as "StringLocked", unlike the standings reports.
            Case ReportType_Enum.UsersDetailsReport
                Dim FirstNameColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 33.
                FirstNameColumn.Name = "FirstName"
                FirstNameColumn.HeaderText = My.Resources.GeneralStrings.FirstName
                FirstNameColumn.FieldName = "FirstName"
                ' First Add after the Clear. This report builds the most columns of any branch: 28
                ' displayable and 5 hidden.
                dgrdReport.MasterTemplate.Columns.Add(FirstNameColumn)

                FirstNameColumn.Width = 60
                FirstNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                FirstNameColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim LastNameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                LastNameColumn.Name = "LastName"
                LastNameColumn.HeaderText = My.Resources.GeneralStrings.LastName
                LastNameColumn.FieldName = "LastName"
                dgrdReport.MasterTemplate.Columns.Add(LastNameColumn)
                LastNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LastNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Username and AccountId follow the two name columns, so account id is not the
                ' lead column in this report.
                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim accountIdColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                accountIdColumn.Name = "AccountId"
                accountIdColumn.HeaderText = My.Resources.GeneralStrings.AccountId
                accountIdColumn.FieldName = "AccountId"
                dgrdReport.MasterTemplate.Columns.Add(accountIdColumn)
                accountIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UserTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 4. UserType is read as the item exposes it, with no String prefix.
                UserTypeColumn.Name = "UserType"
                UserTypeColumn.HeaderText = My.Resources.GeneralStrings.UserType
                UserTypeColumn.FieldName = "UserType"
                dgrdReport.MasterTemplate.Columns.Add(UserTypeColumn)
                UserTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UserTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The CreatedBy column, with Name "StringCreatedByName".
                Dim createdByColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                createdByColumn.Name = "StringCreatedByName"
                createdByColumn.HeaderText = My.Resources.GeneralStrings.CreatedBy
                createdByColumn.FieldName = "StringCreatedByName"
                dgrdReport.MasterTemplate.Columns.Add(createdByColumn)
                createdByColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                createdByColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "TermsAcceptedDate" reads FormattedTermsAcceptedDate. A separate text flag,
                ' StringTermsAccepted, is added further down.
                Dim termsAcceptedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                termsAcceptedDateColumn.Name = "TermsAcceptedDate"
                termsAcceptedDateColumn.HeaderText = My.Resources.GeneralStrings.TermsAcceptedDate
                termsAcceptedDateColumn.FieldName = "FormattedTermsAcceptedDate"
                dgrdReport.MasterTemplate.Columns.Add(termsAcceptedDateColumn)
                termsAcceptedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                termsAcceptedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "OpenDate" reads FormattedDateTime, the same property the standings history
                ' report shows as time.
                Dim OpenDateColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                OpenDateColumn.Name = "OpenDate"
                OpenDateColumn.HeaderText = My.Resources.GeneralStrings.OpenDate
                OpenDateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(OpenDateColumn)
                OpenDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                OpenDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim countryColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                countryColumn.Name = "Country"
                countryColumn.HeaderText = My.Resources.GeneralStrings.Country
                countryColumn.FieldName = "Country"
                dgrdReport.MasterTemplate.Columns.Add(countryColumn)
                countryColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                countryColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim emailColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                emailColumn.Name = "Email"
                emailColumn.HeaderText = My.Resources.GeneralStrings.Email
                emailColumn.FieldName = "Email"
                dgrdReport.MasterTemplate.Columns.Add(emailColumn)
                emailColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                emailColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim mobileColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                mobileColumn.Name = "Mobile"
                mobileColumn.HeaderText = My.Resources.GeneralStrings.Mobile
                mobileColumn.FieldName = "Mobile"
                dgrdReport.MasterTemplate.Columns.Add(mobileColumn)
                mobileColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                mobileColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Named "TelephonePass" here. The standings and position reports call the
                ' equivalent column "ClientTelePass".
                Dim TelephonePassColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                TelephonePassColumn.Name = "TelephonePass"
                TelephonePassColumn.HeaderText = My.Resources.GeneralStrings.TelephonePass
                TelephonePassColumn.FieldName = "TelephonePass"
                dgrdReport.MasterTemplate.Columns.Add(TelephonePassColumn)
                TelephonePassColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                TelephonePassColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim tradingTypeName = New GridViewTextBoxColumn()
                ' The variable tradingTypeName holds a column, not a string. The key is
                ' "StringTradingType", at initial index 12.
                tradingTypeName.Name = "StringTradingType"
                tradingTypeName.HeaderText = My.Resources.GeneralStrings.TradingType
                tradingTypeName.FieldName = "StringTradingType"
                dgrdReport.MasterTemplate.Columns.Add(tradingTypeName)
                tradingTypeName.HeaderTextAlignment = ContentAlignment.MiddleLeft
                tradingTypeName.TextAlignment = ContentAlignment.MiddleLeft

                ' The variable says Scripts, but the Name, FieldName and header all use
                ' CurrenciesPolicy.
                Dim ScriptsPoliciesColumn = New GridViewTextBoxColumn()
                ' Initial index 13. The five policy name columns take 13 to 17.
                ScriptsPoliciesColumn.Name = "StringCurrenciesPolicyName"
                ScriptsPoliciesColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                ScriptsPoliciesColumn.FieldName = "StringCurrenciesPolicyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptsPoliciesColumn)
                ScriptsPoliciesColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptsPoliciesColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' FieldName must match the bound property's spelling exactly, so
                ' "StringGenerecPolicyName" stays as written unless the property changes with it.
                ' The Name uses the same spelling.
                Dim GenericPoliciesColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                GenericPoliciesColumn.Name = "StringGenerecPolicyName"
                GenericPoliciesColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenericPoliciesColumn.FieldName = "StringGenerecPolicyName"
                dgrdReport.MasterTemplate.Columns.Add(GenericPoliciesColumn)
                GenericPoliciesColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenericPoliciesColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The policy name columns show text only. The policy ids behind them sit in hidden
                ' columns at the end of this branch.
                Dim RoboDealerPoliciesColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                RoboDealerPoliciesColumn.Name = "StringRoboDealerPolicyName"
                RoboDealerPoliciesColumn.HeaderText = My.Resources.GeneralStrings.RoboDealerPolicy
                RoboDealerPoliciesColumn.FieldName = "StringRoboDealerPolicyName"
                dgrdReport.MasterTemplate.Columns.Add(RoboDealerPoliciesColumn)
                RoboDealerPoliciesColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                RoboDealerPoliciesColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim AccountCopierPoliciesColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                AccountCopierPoliciesColumn.Name = "StringAccountCopierPolicyName"
                AccountCopierPoliciesColumn.HeaderText = My.Resources.GeneralStrings.AccountCopierPolicy
                AccountCopierPoliciesColumn.FieldName = "StringAccountCopierPolicyName"
                dgrdReport.MasterTemplate.Columns.Add(AccountCopierPoliciesColumn)
                AccountCopierPoliciesColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountCopierPoliciesColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim AgentCommissionPoliciesColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                AgentCommissionPoliciesColumn.Name = "StringAgentCommissionPolicyName"
                AgentCommissionPoliciesColumn.HeaderText = My.Resources.GeneralStrings.AgentCommissionPolicy
                AgentCommissionPoliciesColumn.FieldName = "StringAgentCommissionPolicyName"
                dgrdReport.MasterTemplate.Columns.Add(AgentCommissionPoliciesColumn)
                AgentCommissionPoliciesColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AgentCommissionPoliciesColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' BlockTradeSeconds reads the raw value and is left aligned, unlike the other
                ' numeric columns.
                Dim BlockTradeSecondsColumn = New GridViewTextBoxColumn()
                ' Initial index 18.
                BlockTradeSecondsColumn.Name = "BlockTradeSeconds"
                BlockTradeSecondsColumn.HeaderText = My.Resources.GeneralStrings.BlockTradeSeconds
                BlockTradeSecondsColumn.FieldName = "BlockTradeSeconds"
                dgrdReport.MasterTemplate.Columns.Add(BlockTradeSecondsColumn)
                BlockTradeSecondsColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                BlockTradeSecondsColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "StringIgnoreLiquidation" here, while the standings reports name the same
                ' field "IgnoreLiquidation".
                Dim StringIgnoreLiquidationColumn = New GridViewTextBoxColumn()
                ' Initial index 19.
                StringIgnoreLiquidationColumn.Name = "StringIgnoreLiquidation"
                StringIgnoreLiquidationColumn.HeaderText = My.Resources.GeneralStrings.IgnoreLiquidation
                StringIgnoreLiquidationColumn.FieldName = "StringIgnoreLiquidation"
                dgrdReport.MasterTemplate.Columns.Add(StringIgnoreLiquidationColumn)
                StringIgnoreLiquidationColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                StringIgnoreLiquidationColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The yes/no flags from here to Locked are all shown as text through String...
                ' properties, not as checkboxes.
                Dim IsDemoColumn = New GridViewTextBoxColumn()
                ' Initial index 20. Name "StringIsDemo" sits under the Demo header.
                IsDemoColumn.Name = "StringIsDemo"
                IsDemoColumn.HeaderText = My.Resources.GeneralStrings.Demo
                IsDemoColumn.FieldName = "StringIsDemo"
                dgrdReport.MasterTemplate.Columns.Add(IsDemoColumn)
                IsDemoColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IsDemoColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim IsMultiSessionColumn = New GridViewTextBoxColumn()
                ' Initial index 21.
                IsMultiSessionColumn.Name = "StringIsMultiSession"
                IsMultiSessionColumn.HeaderText = My.Resources.GeneralStrings.MultiSession
                IsMultiSessionColumn.FieldName = "StringIsMultiSession"
                dgrdReport.MasterTemplate.Columns.Add(IsMultiSessionColumn)
                IsMultiSessionColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IsMultiSessionColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ValidateMoneyBeforeEntryColumn = New GridViewTextBoxColumn()
                ' Initial index 22.
                ValidateMoneyBeforeEntryColumn.Name = "StringValidateMoneyBeforeEntry"
                ValidateMoneyBeforeEntryColumn.HeaderText = My.Resources.GeneralStrings.ValidateMoneyBeforeEntry
                ValidateMoneyBeforeEntryColumn.FieldName = "StringValidateMoneyBeforeEntry"
                dgrdReport.MasterTemplate.Columns.Add(ValidateMoneyBeforeEntryColumn)
                ValidateMoneyBeforeEntryColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ValidateMoneyBeforeEntryColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim StringValidateMoneyBeforeCloseColumn = New GridViewTextBoxColumn()
                ' Initial index 23.
                StringValidateMoneyBeforeCloseColumn.Name = "StringValidateMoneyBeforeClose"
                StringValidateMoneyBeforeCloseColumn.HeaderText = My.Resources.GeneralStrings.ValidateMoneyBeforeClose
                StringValidateMoneyBeforeCloseColumn.FieldName = "StringValidateMoneyBeforeClose"
                dgrdReport.MasterTemplate.Columns.Add(StringValidateMoneyBeforeCloseColumn)
                StringValidateMoneyBeforeCloseColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                StringValidateMoneyBeforeCloseColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim TermsAcceptedColumn = New GridViewTextBoxColumn()
                ' Initial index 24. The accepted date at index 6 and this flag are separate
                ' columns from separate properties.
                TermsAcceptedColumn.Name = "StringTermsAccepted"
                TermsAcceptedColumn.HeaderText = My.Resources.GeneralStrings.TermsAccepted
                TermsAcceptedColumn.FieldName = "StringTermsAccepted"
                dgrdReport.MasterTemplate.Columns.Add(TermsAcceptedColumn)
                TermsAcceptedColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                TermsAcceptedColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim LockedColumn = New GridViewTextBoxColumn()
                ' Initial index 25, the last of the text flags.
                LockedColumn.Name = "StringLocked"
                LockedColumn.HeaderText = My.Resources.GeneralStrings.Locked
                LockedColumn.FieldName = "StringLocked"
                dgrdReport.MasterTemplate.Columns.Add(LockedColumn)
                LockedColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LockedColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The percentage column is right aligned, with the same feature gate as the
                ' standings reports.
                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 26.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PercentColumn.TextAlignment = ContentAlignment.MiddleRight

                ' When the percentage feature is off, this column is hidden and removed from the
                ' chooser.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 27 of the 28 displayable columns show. The
                    ' five hidden id columns are unaffected either way.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If

                ' Initial index 27.
                Dim ParentColumn = New GridViewTextBoxColumn()
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Hidden key column with Name and FieldName "UserId".
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 28. The hidden columns take 28 to 32.
                userIdColumn.Name = "UserId"
                userIdColumn.HeaderText = "User ID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Hidden CreatedById column. In this report the creator id has its own column and
                ' does not replace UserId, unlike JournalReport.
                Dim createdByIdColumn = New GridViewTextBoxColumn()
                ' Initial index 29.
                createdByIdColumn.Name = "CreatedById"
                createdByIdColumn.HeaderText = "Created By ID"
                createdByIdColumn.FieldName = "CreatedById"
                createdByIdColumn.IsVisible = False
                createdByIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(createdByIdColumn)

                ' The variable says Scripts and the header says "Scripts Policies ID", but the
                ' Name and FieldName are "CurrenciesPoliciesID".
                Dim ScriptsPoliciesIDColumn = New GridViewTextBoxColumn()
                ' Initial index 30.
                ScriptsPoliciesIDColumn.Name = "CurrenciesPoliciesID"
                ScriptsPoliciesIDColumn.HeaderText = "Scripts Policies ID"
                ScriptsPoliciesIDColumn.FieldName = "CurrenciesPoliciesID"
                ScriptsPoliciesIDColumn.IsVisible = False
                ScriptsPoliciesIDColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(ScriptsPoliciesIDColumn)

                ' The hidden generic policy id sits behind the displayed StringGenerecPolicyName.
                Dim GenericPoliciesIDColumn = New GridViewTextBoxColumn()
                ' Initial index 31.
                GenericPoliciesIDColumn.Name = "GenericPoliciesID"
                GenericPoliciesIDColumn.HeaderText = "Generic Policies ID"
                GenericPoliciesIDColumn.FieldName = "GenericPoliciesID"
                GenericPoliciesIDColumn.IsVisible = False
                GenericPoliciesIDColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(GenericPoliciesIDColumn)

                ' The hidden robo-dealer policy id sits behind StringRoboDealerPolicyName. The
                ' account copier and agent commission policies have no hidden id column here.
                Dim RoboDealerPoliciesIDColumn = New GridViewTextBoxColumn()
                ' Initial index 32, the last of 33.
                RoboDealerPoliciesIDColumn.Name = "RoboDealerPoliciesID"
                RoboDealerPoliciesIDColumn.HeaderText = "Robo Dealer Policies ID"
                RoboDealerPoliciesIDColumn.FieldName = "RoboDealerPoliciesID"
                RoboDealerPoliciesIDColumn.IsVisible = False
                RoboDealerPoliciesIDColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(RoboDealerPoliciesIDColumn)

            ' LiveTransactionsReport is the only report that re-shows Delete Selected and the only
            ' one with a selection checkbox column.
            Case ReportType_Enum.LiveTransactionsReport
                ' Shown without checking any policy flag, unlike the close-all, cancel and money
                ' settlement items.
                RadMenuItemDeleteSelected.Visibility = ElementVisibility.Visible

                ' The checkbox column has no FieldName, so its ticks are not bound to item
                ' properties and exist only in the grid rows. They are lost whenever the grid is
                ' rebuilt. Its Name comes from SelectioncheckBoxColumnName, the constant to use
                ' when finding it.
                Dim selectionCheckBoxColumn As New Telerik.WinControls.UI.GridViewCheckBoxColumn
                selectionCheckBoxColumn.Name = SelectioncheckBoxColumnName
                ' Added first, so the checkbox column is initial index 0. Every text column in
                ' this report then sits one place to the right, with ticketOrderId at 1.
                dgrdReport.MasterTemplate.Columns.Add(selectionCheckBoxColumn)
                ' Fixed at 20 pixels with resizing off, so it stays a narrow tick column.
                selectionCheckBoxColumn.Width = 20
                selectionCheckBoxColumn.AllowResize = False
                ' The header checkbox ticks or clears every row at once.
                selectionCheckBoxColumn.EnableHeaderCheckBox = True
                ' OnValueChange commits a tick as soon as it is clicked instead of when the cell
                ' is left. Reading the cell right after a click then sees the new value.
                selectionCheckBoxColumn.EditMode = EditMode.OnValueChange

                ' Name and FieldName "ticketOrderId". This is the lead column at width 60, coming
                ' after the checkbox.
                Dim ticketIdColumn = New GridViewTextBoxColumn()
                ' Initial index 1. It is the lead text column and gets the 60-pixel width below.
                ticketIdColumn.Name = "ticketOrderId"
                ticketIdColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ' FieldName matches the Name exactly, so the ticket key and the bound property
                ' share the spelling "ticketOrderId".
                ticketIdColumn.FieldName = "ticketOrderId"

                dgrdReport.MasterTemplate.Columns.Add(ticketIdColumn)

                ticketIdColumn.Width = 60
                ticketIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "createdDate" reads FormattedDateTime here, while MoneyTransactionReport
                ' binds the same Name to FormattedTime.
                Dim createdDateColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                createdDateColumn.Name = "createdDate"
                createdDateColumn.HeaderText = My.Resources.GeneralStrings.Time
                createdDateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(createdDateColumn)
                createdDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                createdDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Although named trxLogActionTypeId, the column shows the text
                ' StringTrxLogActionType, not the id.
                Dim trxLogActionTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                trxLogActionTypeIdColumn.Name = "trxLogActionTypeId"
                trxLogActionTypeIdColumn.HeaderText = My.Resources.GeneralStrings.Action
                trxLogActionTypeIdColumn.FieldName = "StringTrxLogActionType"
                dgrdReport.MasterTemplate.Columns.Add(trxLogActionTypeIdColumn)
                trxLogActionTypeIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                trxLogActionTypeIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Named trxLogTransTypeId, but it shows StringTrxLogTransTypeId under the Type
                ' header.
                Dim trxLogTransTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                trxLogTransTypeIdColumn.Name = "trxLogTransTypeId"
                trxLogTransTypeIdColumn.HeaderText = My.Resources.GeneralStrings.Type
                trxLogTransTypeIdColumn.FieldName = "StringTrxLogTransTypeId"
                dgrdReport.MasterTemplate.Columns.Add(trxLogTransTypeIdColumn)
                trxLogTransTypeIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                trxLogTransTypeIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Named trxSubTypeId, but it shows the StringTypeDetail text.
                Dim trxSubTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                trxSubTypeIdColumn.Name = "trxSubTypeId"
                trxSubTypeIdColumn.HeaderText = My.Resources.GeneralStrings.TypeDetail
                trxSubTypeIdColumn.FieldName = "StringTypeDetail"
                dgrdReport.MasterTemplate.Columns.Add(trxSubTypeIdColumn)
                trxSubTypeIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                trxSubTypeIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "StringAccount" here, while most other reports use "Account".
                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                accountColumn.Name = "StringAccount"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "StringAccount"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The parent is named "StringAccountParentName" in this report, not "Parent".
                Dim parentColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                parentColumn.Name = "StringAccountParentName"
                parentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                parentColumn.FieldName = "StringAccountParentName"
                dgrdReport.MasterTemplate.Columns.Add(parentColumn)
                parentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                parentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Lower-case Name "amount", reading "amountString". The Settlement report uses the
                ' same Name bound to the raw "amount".
                Dim amountColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                amountColumn.Name = "amount"
                amountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                amountColumn.FieldName = "amountString"
                dgrdReport.MasterTemplate.Columns.Add(amountColumn)
                amountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                amountColumn.TextAlignment = ContentAlignment.MiddleRight


                ' Name and FieldName "currencyName" under the Script header. The hidden currencyId
                ' column at the end keeps the id.
                Dim CurrencyNameColumn = New GridViewTextBoxColumn()
                ' Initial index 9. The key "currencyName" is lower-case, while the position
                ' reports use "CurrencyName".
                CurrencyNameColumn.Name = "currencyName"
                CurrencyNameColumn.HeaderText = My.Resources.GeneralStrings.Script
                CurrencyNameColumn.FieldName = "currencyName"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyNameColumn)
                CurrencyNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurrencyNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Prices in this report are read through ...String properties, unlike the closed
                ' positions report.
                Dim PriceColumn = New GridViewTextBoxColumn()
                ' Initial index 10. Name "price" is lower-case, and TradeBookReport keys its price
                ' as "Price".
                PriceColumn.Name = "price"
                PriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                PriceColumn.FieldName = "priceString"
                dgrdReport.MasterTemplate.Columns.Add(PriceColumn)
                PriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PriceColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim ClosePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 11. ClosedPositionsReport uses the same key "closePrice" bound to
                ' raw ClosePrice, and Settlement binds it to raw closePrice.
                ClosePriceColumn.Name = "closePrice"
                ClosePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                ClosePriceColumn.FieldName = "closePriceString"
                dgrdReport.MasterTemplate.Columns.Add(ClosePriceColumn)
                ClosePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                ClosePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The reference close price is read through closeRefCurrencyPriceString.
                Dim RefClosePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 12. ClosedPositionsReport uses the same key bound to the raw
                ' CloseRefCurrencyPrice.
                RefClosePriceColumn.Name = "closeRefCurrencyPrice"
                RefClosePriceColumn.HeaderText = My.Resources.GeneralStrings.RefClosePrice
                RefClosePriceColumn.FieldName = "closeRefCurrencyPriceString"
                dgrdReport.MasterTemplate.Columns.Add(RefClosePriceColumn)
                RefClosePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RefClosePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Open commission, close commission and closed profit sit together. Closed profit
                ' appears under the TotalPnl header.
                Dim OpenCommColumn = New GridViewTextBoxColumn()
                ' Initial index 13. The key "openCommission" matches the position reports, but the
                ' FieldName here starts lower-case, "openCommissionString".
                OpenCommColumn.Name = "openCommission"
                OpenCommColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                OpenCommColumn.FieldName = "openCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(OpenCommColumn)
                OpenCommColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenCommColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CloseCommColumn = New GridViewTextBoxColumn()
                ' Initial index 14. Same key as ClosedPositionsReport, with a lower-case
                ' FieldName.
                CloseCommColumn.Name = "closeCommission"
                CloseCommColumn.HeaderText = My.Resources.GeneralStrings.CloseCommission
                CloseCommColumn.FieldName = "closeCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(CloseCommColumn)
                CloseCommColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseCommColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CloseProfitColumn = New GridViewTextBoxColumn()
                ' Initial index 15. Same key, "closeProfit", as ClosedPositionsReport.
                CloseProfitColumn.Name = "closeProfit"
                CloseProfitColumn.HeaderText = My.Resources.GeneralStrings.TotalPnl
                CloseProfitColumn.FieldName = "closeProfitString"
                dgrdReport.MasterTemplate.Columns.Add(CloseProfitColumn)
                CloseProfitColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseProfitColumn.TextAlignment = ContentAlignment.MiddleRight

                ' SL and TP read slPriceString and tpPriceString.
                Dim SLColumn = New GridViewTextBoxColumn()
                ' Initial index 16. OrdersReport keys its stop-loss column as "orderSLPrice", so
                ' this key doesn't find it there.
                SLColumn.Name = "slPrice"
                SLColumn.HeaderText = My.Resources.GeneralStrings.SL
                SLColumn.FieldName = "slPriceString"
                dgrdReport.MasterTemplate.Columns.Add(SLColumn)
                SLColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                SLColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TPColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                TPColumn.Name = "tpPrice"
                TPColumn.HeaderText = My.Resources.GeneralStrings.TP
                TPColumn.FieldName = "tpPriceString"
                dgrdReport.MasterTemplate.Columns.Add(TPColumn)
                TPColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TPColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The linked open position id is shown through openPositionIdString.
                Dim OpenPosColumn = New GridViewTextBoxColumn()
                ' Initial index 18. CloseMarketHistoryReport uses the capitalised key
                ' "OpenPositionId".
                OpenPosColumn.Name = "openPositionId"
                OpenPosColumn.HeaderText = My.Resources.GeneralStrings.OpenPosition
                OpenPosColumn.FieldName = "openPositionIdString"
                dgrdReport.MasterTemplate.Columns.Add(OpenPosColumn)
                OpenPosColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                OpenPosColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' The open position's date comes from OpenFormattedDateTime, separate from this
                ' row's own time column.
                Dim openPositionCreatedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 19.
                openPositionCreatedDateColumn.Name = "openPositionCreatedDate"
                openPositionCreatedDateColumn.HeaderText = My.Resources.GeneralStrings.OpenDate
                openPositionCreatedDateColumn.FieldName = "OpenFormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(openPositionCreatedDateColumn)
                openPositionCreatedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                openPositionCreatedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The CreatedBy text, "StringCreatedBy". The raw createdById is hidden at the end.
                Dim CreatedByColumn = New GridViewTextBoxColumn()
                ' Initial index 20.
                CreatedByColumn.Name = "StringCreatedBy"
                CreatedByColumn.HeaderText = My.Resources.GeneralStrings.CreatedBy
                CreatedByColumn.FieldName = "StringCreatedBy"
                dgrdReport.MasterTemplate.Columns.Add(CreatedByColumn)
                CreatedByColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CreatedByColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim methodColumn = New GridViewTextBoxColumn()
                ' Initial index 21.
                methodColumn.Name = "method"
                methodColumn.HeaderText = My.Resources.GeneralStrings.Method
                methodColumn.FieldName = "method"
                dgrdReport.MasterTemplate.Columns.Add(methodColumn)
                methodColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                methodColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The IP here reads ipAddressString.
                Dim IpColumn = New GridViewTextBoxColumn()
                ' Initial index 22. Name "ipAddress" is lower-case here, against "IpAddress" in
                ' the journal and market reports.
                IpColumn.Name = "ipAddress"
                IpColumn.HeaderText = My.Resources.GeneralStrings.IP
                IpColumn.FieldName = "ipAddressString"
                dgrdReport.MasterTemplate.Columns.Add(IpColumn)
                IpColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IpColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim CommentColumn = New GridViewTextBoxColumn()
                ' Initial index 23.
                CommentColumn.Name = "comment"
                CommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                CommentColumn.FieldName = "comment"
                dgrdReport.MasterTemplate.Columns.Add(CommentColumn)
                CommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CommentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' FieldName must match the property spelling, so "ScriptDescrition" stays as
                ' written. The Name carries the same spelling.
                Dim CurrencyDescriptionColumn = New GridViewTextBoxColumn()
                ' Initial index 24.
                CurrencyDescriptionColumn.Name = "ScriptDescrition"
                CurrencyDescriptionColumn.HeaderText = My.Resources.GeneralStrings.ScriptDescription
                CurrencyDescriptionColumn.FieldName = "ScriptDescrition"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyDescriptionColumn)
                CurrencyDescriptionColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurrencyDescriptionColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Contract size is right aligned as a number and read raw, with no ...String
                ' variant.
                Dim CurrencyContractSizeColumn = New GridViewTextBoxColumn()
                ' Initial index 25, the last displayable column of this report.
                CurrencyContractSizeColumn.Name = "ScriptContractSize"
                CurrencyContractSizeColumn.HeaderText = My.Resources.GeneralStrings.ContractSize
                CurrencyContractSizeColumn.FieldName = "ScriptContractSize"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyContractSizeColumn)
                CurrencyContractSizeColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CurrencyContractSizeColumn.TextAlignment = ContentAlignment.MiddleRight

                '---------HIDDEN COLUMNS---------------
                Dim id = New GridViewTextBoxColumn()
                ' Lower-case "id" here. JournalReport and the market history reports name their
                ' hidden id "Id".
                id.Name = "id"
                ' Initial index 26. The four hidden key columns take 26 to 29.
                id.HeaderText = "id"
                id.FieldName = "id"
                id.IsVisible = False
                id.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(id)

                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Name "UserID" with FieldName "userId". The standings and request reports use the
                ' Name "UserId".
                userIdColumn.Name = "UserID"
                ' Initial index 27.
                userIdColumn.HeaderText = "UserID"
                userIdColumn.FieldName = "userId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Hidden currencyId kept beside the displayed currencyName.
                Dim currencyIdColumn = New GridViewTextBoxColumn()
                ' Initial index 28.
                currencyIdColumn.Name = "currencyId"
                currencyIdColumn.HeaderText = "currencyId"
                currencyIdColumn.FieldName = "currencyId"
                currencyIdColumn.IsVisible = False
                currencyIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(currencyIdColumn)

                ' Hidden createdById kept beside the displayed StringCreatedBy.
                Dim createdByIdColumn = New GridViewTextBoxColumn()
                ' Initial index 29, the last of 30. UsersDetailsReport keys its creator id as
                ' "CreatedById" with a capital C.
                createdByIdColumn.Name = "createdById"
                createdByIdColumn.HeaderText = "createdById"
                createdByIdColumn.FieldName = "createdById"
                createdByIdColumn.IsVisible = False
                createdByIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(createdByIdColumn)


            ' OpenPositionsReport is the report with the most menu items. Hedge, settlement and
            ' expiry close-all follow the policy, and the settled-position items follow
            ' SettlementsHasFiles.
            Case ReportType_Enum.OpenPositionsReport

                ' Account leads at width 60 in all the position, order-history and market reports
                ' from here down.
                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 18.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 2. Parent sits near the front in the two open-position reports.
                ' The history and closed reports place it after the policy columns.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Name and FieldName "CurrencyName", with its parent script in the next column.
                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Name and FieldName "ticketID" here. ClosedPositionsReport reads "TicketID" under
                ' the same Name.
                Dim ticketIdColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                ticketIdColumn.Name = "ticketID"
                ticketIdColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ticketIdColumn.FieldName = "ticketID"
                dgrdReport.MasterTemplate.Columns.Add(ticketIdColumn)
                ticketIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "posDate" reads FormattedDateTime.
                Dim dateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                dateColumn.Name = "posDate"
                dateColumn.HeaderText = My.Resources.GeneralStrings.Time
                dateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(dateColumn)
                dateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                dateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "openAmount" reads OpenAmountString. ClosedPositionsReport binds the same
                ' Name to OpenPosAmountString.
                Dim OpenAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                OpenAmountColumn.Name = "openAmount"
                OpenAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                OpenAmountColumn.FieldName = "OpenAmountString"
                dgrdReport.MasterTemplate.Columns.Add(OpenAmountColumn)
                OpenAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The open price reads the raw posPrice property, while the current price beside
                ' it reads a ...String property.
                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                OpenPriceColumn.Name = "posPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                OpenPriceColumn.FieldName = "posPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)

                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Name "posCurrentPriceString" under the ClosePrice header, showing the current
                ' price of an open position.
                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                closePriceColumn.Name = "posCurrentPriceString"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "posCurrentPriceString"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' P&L and value read posPnlString and posValueString.
                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 10. This key keeps the String suffix, and TradeBookReport reuses
                ' the same key and property.
                pnlColumn.Name = "posPnlString"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                pnlColumn.FieldName = "posPnlString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim valueColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                valueColumn.Name = "posValueString"
                valueColumn.HeaderText = My.Resources.GeneralStrings.Value
                valueColumn.FieldName = "posValueString"
                dgrdReport.MasterTemplate.Columns.Add(valueColumn)
                valueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                valueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim typeColumn = New GridViewTextBoxColumn()
                ' Initial index 12. The key "posType" is lower-case here, while
                ' ClosedPositionsReport and TradeBookReport use "PosType".
                typeColumn.Name = "posType"
                typeColumn.HeaderText = My.Resources.GeneralStrings.Type
                typeColumn.FieldName = "posType"
                dgrdReport.MasterTemplate.Columns.Add(typeColumn)
                typeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                typeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "openCommission" reads OpenCommissionString. The same Name and field recur
                ' in the other position reports.
                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim commentColumn = New GridViewTextBoxColumn()
                ' Initial index 14. TradeBookReport uses the capitalised key "PosComment".
                commentColumn.Name = "posComment"
                commentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                commentColumn.FieldName = "posComment"
                dgrdReport.MasterTemplate.Columns.Add(commentColumn)
                commentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                commentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' This report shows the telephone password. NetOpenPositionsReport does not.
                Dim ClientTelePassColumn = New GridViewTextBoxColumn()
                ' Initial index 15, the last displayable column.
                ClientTelePassColumn.Name = "ClientTelePass"
                ClientTelePassColumn.HeaderText = My.Resources.GeneralStrings.TelephonePass
                ClientTelePassColumn.FieldName = "ClientTelePass"
                dgrdReport.MasterTemplate.Columns.Add(ClientTelePassColumn)
                ClientTelePassColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ClientTelePassColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "userID".
                Userid.Name = "UserID"
                ' Initial index 16.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "userID"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)


                'HIDDEN COLUMNS
                Dim posCurId = New GridViewTextBoxColumn()
                ' Hidden posCurrencyID kept beside the displayed CurrencyName.
                posCurId.Name = "posCurrencyID"
                ' Initial index 17, the last of 18.
                posCurId.HeaderText = "posCurrencyID"
                posCurId.FieldName = "posCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)


                ' With no policy loaded, close-all-by-hedge stays collapsed from the top.
                ' Otherwise it follows CanOpenCloseMarketPosition alone.
                If Not (loggedDealerGenericPolicy Is Nothing) Then
                    ' Worked case: a policy with CanOpenCloseMarketPosition False takes this
                    ' branch and keeps the item collapsed. True reaches the Else and shows it.
                    If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then
                        RadMenuItemCloseAllByHedge.Visibility = ElementVisibility.Collapsed
                    Else
                        RadMenuItemCloseAllByHedge.Visibility = ElementVisibility.Visible
                    End If
                End If

                ' CanOpenCloseMannualPosition controls the settlement and expiry close-all items
                ' together. With no policy loaded, both stay collapsed.
                If Not (loggedDealerGenericPolicy Is Nothing) Then
                    ' Worked case: CanOpenCloseMannualPosition False keeps both items collapsed,
                    ' and True shows both. No other flag affects this pair.
                    If Not loggedDealerGenericPolicy.CanOpenCloseMannualPosition Then
                        RadMenuItemCloseAllAsSettlement.Visibility = ElementVisibility.Collapsed
                        RadMenuItemCloseAllAsExpiry.Visibility = ElementVisibility.Collapsed
                    Else
                        RadMenuItemCloseAllAsSettlement.Visibility = ElementVisibility.Visible
                        RadMenuItemCloseAllAsExpiry.Visibility = ElementVisibility.Visible
                    End If
                End If

                ' SettlementsHasFiles is called on every build of this report. The two
                ' settled-position items follow its result without any policy check.
                If SettlementsHasFiles() Then
                    ' Both settled-position items are set from the same single call, so they
                    ' always agree after this branch.
                    RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Visible
                    RadMenuItemSettledReport.Visibility = ElementVisibility.Visible
                Else
                    RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Collapsed
                    RadMenuItemSettledReport.Visibility = ElementVisibility.Collapsed
                End If

            ' OpenHistoryReport starts from the open-position columns and adds a closed amount,
            ' the commission policy, the currencies and generic policies, and a percentage column.
            ' It has no telephone password and re-shows no menu item.
            Case ReportType_Enum.OpenHistoryReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 22.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1. Parent is not at index 2 here as in OpenPositionsReport. It
                ' follows the policy columns at 17.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ticketIdColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ticketIdColumn.Name = "ticketID"
                ticketIdColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ticketIdColumn.FieldName = "ticketID"
                dgrdReport.MasterTemplate.Columns.Add(ticketIdColumn)
                ticketIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Type comes before the time column here, the reverse of OpenPositionsReport.
                Dim PosTypeColumn = New GridViewTextBoxColumn()
                PosTypeColumn.Name = "posType"
                PosTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                PosTypeColumn.FieldName = "posType"
                dgrdReport.MasterTemplate.Columns.Add(PosTypeColumn)
                PosTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim dateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                dateColumn.Name = "posDate"
                dateColumn.HeaderText = My.Resources.GeneralStrings.Time
                dateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(dateColumn)
                dateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                dateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim OpenAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                OpenAmountColumn.Name = "openAmount"
                OpenAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                OpenAmountColumn.FieldName = "OpenAmountString"
                dgrdReport.MasterTemplate.Columns.Add(OpenAmountColumn)
                OpenAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Name "closeAmount" reads CloseAmountString under the ClosedAmount header.
                Dim CloseAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                CloseAmountColumn.Name = "closeAmount"
                CloseAmountColumn.HeaderText = My.Resources.GeneralStrings.ClosedAmount
                CloseAmountColumn.FieldName = "CloseAmountString"
                dgrdReport.MasterTemplate.Columns.Add(CloseAmountColumn)
                CloseAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                OpenPriceColumn.Name = "posPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                OpenPriceColumn.FieldName = "posPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)

                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                closePriceColumn.Name = "posCurrentPriceString"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "posCurrentPriceString"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                pnlColumn.Name = "posPnlString"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                pnlColumn.FieldName = "posPnlString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim valueColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                valueColumn.Name = "posValueString"
                valueColumn.HeaderText = My.Resources.GeneralStrings.Value
                valueColumn.FieldName = "posValueString"
                dgrdReport.MasterTemplate.Columns.Add(valueColumn)
                valueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                valueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The commission policy is read through OpenCommissionPolicyString under the
                ' Policy header.
                Dim OpenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 14. NetOpenHistoryReport has no column under this key.
                OpenPolicyColumn.Name = "openCommissionPolicy"
                OpenPolicyColumn.HeaderText = My.Resources.GeneralStrings.Policy
                OpenPolicyColumn.FieldName = "OpenCommissionPolicyString"
                dgrdReport.MasterTemplate.Columns.Add(OpenPolicyColumn)
                OpenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                OpenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' CurPolicy and GenPolicy are shown as read, under the currencies and generic
                ' policy headers.
                Dim CurPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                CurPolicyColumn.Name = "CurPolicy"
                CurPolicyColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                CurPolicyColumn.FieldName = "CurPolicy"
                dgrdReport.MasterTemplate.Columns.Add(CurPolicyColumn)
                CurPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim GenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                GenPolicyColumn.Name = "GenPolicy"
                GenPolicyColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenPolicyColumn.FieldName = "GenPolicy"
                dgrdReport.MasterTemplate.Columns.Add(GenPolicyColumn)
                GenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The percentage is left aligned in the history reports, though the gate matches
                ' the standings reports.
                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 18.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PercentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' With the percentage feature off, the column is hidden and unavailable in the
                ' chooser.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 19 of the 20 displayable columns show,
                    ' plus the two hidden key columns.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If


                Dim posCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 19, the last displayable column.
                posCommentColumn.Name = "posComment"
                posCommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                posCommentColumn.FieldName = "posComment"
                dgrdReport.MasterTemplate.Columns.Add(posCommentColumn)
                posCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                posCommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "userID".
                Userid.Name = "UserID"
                ' Initial index 20.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "userID"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)


                'HIDDEN COLUMNS
                Dim posCurId = New GridViewTextBoxColumn()
                ' Hidden posCurrencyID, same spelling as in OpenPositionsReport.
                posCurId.Name = "posCurrencyID"
                ' Initial index 21, the last of 22.
                posCurId.HeaderText = "posCurrencyID"
                posCurId.FieldName = "posCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)

            ' NetOpenHistoryReport is OpenHistoryReport without the ticket id, time, commission
            ' policy and comment columns.
            Case ReportType_Enum.NetOpenHistoryReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 18.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Initial index 4. With no ticket id or time column, posType moves up from 5 to 4.
                Dim PosTypeColumn = New GridViewTextBoxColumn()
                PosTypeColumn.Name = "posType"
                PosTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                PosTypeColumn.FieldName = "posType"
                dgrdReport.MasterTemplate.Columns.Add(PosTypeColumn)
                PosTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Open and closed amounts sit together, as in OpenHistoryReport.
                Dim OpenAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                OpenAmountColumn.Name = "openAmount"
                OpenAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                OpenAmountColumn.FieldName = "OpenAmountString"
                dgrdReport.MasterTemplate.Columns.Add(OpenAmountColumn)
                OpenAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CloseAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                CloseAmountColumn.Name = "closeAmount"
                CloseAmountColumn.HeaderText = My.Resources.GeneralStrings.ClosedAmount
                CloseAmountColumn.FieldName = "CloseAmountString"
                dgrdReport.MasterTemplate.Columns.Add(CloseAmountColumn)
                CloseAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                OpenPriceColumn.Name = "posPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                OpenPriceColumn.FieldName = "posPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)

                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                closePriceColumn.Name = "posCurrentPriceString"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "posCurrentPriceString"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                pnlColumn.Name = "posPnlString"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                pnlColumn.FieldName = "posPnlString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim valueColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                valueColumn.Name = "posValueString"
                valueColumn.HeaderText = My.Resources.GeneralStrings.Value
                valueColumn.FieldName = "posValueString"
                dgrdReport.MasterTemplate.Columns.Add(valueColumn)
                valueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                valueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim CurPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 12. The commission policy column that precedes CurPolicy in
                ' OpenHistoryReport is absent.
                CurPolicyColumn.Name = "CurPolicy"
                CurPolicyColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                CurPolicyColumn.FieldName = "CurPolicy"
                dgrdReport.MasterTemplate.Columns.Add(CurPolicyColumn)
                CurPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim GenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                GenPolicyColumn.Name = "GenPolicy"
                GenPolicyColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenPolicyColumn.FieldName = "GenPolicy"
                dgrdReport.MasterTemplate.Columns.Add(GenPolicyColumn)
                GenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 15, the last displayable column.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PercentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Same percentage-feature gate as the other history reports.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 15 of 16 displayable columns show.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If

                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "userID".
                Userid.Name = "UserID"
                ' Initial index 16.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "userID"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)


                'HIDDEN COLUMNS
                Dim posCurId = New GridViewTextBoxColumn()
                ' Hidden posCurrencyID kept beside CurrencyName.
                posCurId.Name = "posCurrencyID"
                ' Initial index 17, the last of 18.
                posCurId.HeaderText = "posCurrencyID"
                posCurId.FieldName = "posCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)

            ' ClosedPositionsReport reads upper-case properties ("TicketID", "PosType",
            ' "PosCurrencyID"), while most Names keep the spelling used by the open reports.
            ' FieldName must match the bound property's case here.
            Case ReportType_Enum.ClosedPositionsReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 25.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "ticketID" reads "TicketID".
                Dim ticketIDColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ticketIDColumn.Name = "ticketID"
                ticketIDColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ticketIDColumn.FieldName = "TicketID"
                dgrdReport.MasterTemplate.Columns.Add(ticketIDColumn)
                ticketIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIDColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim PosTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 5. The key "PosType" is capitalised here, while
                ' OpenPositionsReport uses "posType".
                PosTypeColumn.Name = "PosType"
                PosTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                PosTypeColumn.FieldName = "PosType"
                dgrdReport.MasterTemplate.Columns.Add(PosTypeColumn)
                PosTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosTypeColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' In this report FormattedDateTime is shown as the close time. The open time comes
                ' from FormattedOpenDateTime in the next column.
                Dim closeDateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                closeDateColumn.Name = "closeDate"
                closeDateColumn.HeaderText = My.Resources.GeneralStrings.CloseTime
                closeDateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(closeDateColumn)
                closeDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                closeDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim openDateColumn = New GridViewTextBoxColumn()
                ' Initial index 7. Name "openDate" is lower-case, while UsersDetailsReport uses
                ' "OpenDate".
                openDateColumn.Name = "openDate"
                openDateColumn.HeaderText = My.Resources.GeneralStrings.OpenTime
                openDateColumn.FieldName = "FormattedOpenDateTime"
                dgrdReport.MasterTemplate.Columns.Add(openDateColumn)
                openDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                openDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The closed amount takes the plain Amount header. The open amount follows under
                ' OpenAmount.
                Dim closeAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                closeAmountColumn.Name = "closeAmount"
                closeAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                closeAmountColumn.FieldName = "CloseAmountString"
                dgrdReport.MasterTemplate.Columns.Add(closeAmountColumn)
                closeAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closeAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Name "openAmount" here reads OpenPosAmountString, not OpenAmountString as in the
                ' open reports.
                Dim openAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                openAmountColumn.Name = "openAmount"
                openAmountColumn.HeaderText = My.Resources.GeneralStrings.OpenAmount
                openAmountColumn.FieldName = "OpenPosAmountString"
                dgrdReport.MasterTemplate.Columns.Add(openAmountColumn)
                openAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                ' OpenTicketID links each closed row to the ticket it closed.
                Dim openTicketIDColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                openTicketIDColumn.Name = "openTicketID"
                openTicketIDColumn.HeaderText = My.Resources.GeneralStrings.OpenTicketId
                openTicketIDColumn.FieldName = "OpenTicketID"
                dgrdReport.MasterTemplate.Columns.Add(openTicketIDColumn)
                openTicketIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                openTicketIDColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Open and close prices read raw OpenPrice and ClosePrice, not ...String
                ' properties.
                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 11. Settlement uses the same key, "openPrice", bound to a
                ' lower-case raw property.
                OpenPriceColumn.Name = "openPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.OpenPrice
                OpenPriceColumn.FieldName = "OpenPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)
                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                closePriceColumn.Name = "closePrice"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "ClosePrice"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The reference close price reads CloseRefCurrencyPrice raw.
                Dim RefClosePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                RefClosePriceColumn.Name = "closeRefCurrencyPrice"
                RefClosePriceColumn.HeaderText = My.Resources.GeneralStrings.RefClosePrice
                RefClosePriceColumn.FieldName = "CloseRefCurrencyPrice"
                dgrdReport.MasterTemplate.Columns.Add(RefClosePriceColumn)
                RefClosePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RefClosePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The variable pnlColumn holds Name "closeProfit" under the TotalPnl header.
                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                pnlColumn.Name = "closeProfit"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.TotalPnl
                pnlColumn.FieldName = "CloseProfitString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The variable commissionColumn holds the close commission. The open commission is
                ' the column above it.
                Dim commissionColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                commissionColumn.Name = "closeCommission"
                commissionColumn.HeaderText = My.Resources.GeneralStrings.CloseCommission
                commissionColumn.FieldName = "CloseCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(commissionColumn)
                commissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                commissionColumn.TextAlignment = ContentAlignment.MiddleRight



                Dim CurPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                CurPolicyColumn.Name = "CurPolicy"
                CurPolicyColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                CurPolicyColumn.FieldName = "CurPolicy"
                dgrdReport.MasterTemplate.Columns.Add(CurPolicyColumn)
                CurPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim GenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 18.
                GenPolicyColumn.Name = "GenPolicy"
                GenPolicyColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenPolicyColumn.FieldName = "GenPolicy"
                dgrdReport.MasterTemplate.Columns.Add(GenPolicyColumn)
                GenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 19.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' The percentage is left aligned, with the same feature gate.
                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 20.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PercentColumn.TextAlignment = ContentAlignment.MiddleLeft

                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 22 of the 23 displayable columns show,
                    ' plus two hidden.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If

                ' Name "closeComment" reads CloseComment.
                Dim closeCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 21. CloseMarketHistoryReport uses the capitalised key
                ' "CloseComment".
                closeCommentColumn.Name = "closeComment"
                closeCommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                closeCommentColumn.FieldName = "CloseComment"
                dgrdReport.MasterTemplate.Columns.Add(closeCommentColumn)
                closeCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                closeCommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The telephone password appears here but not in NetClosedPositionsReport.
                Dim ClientTelePassColumn = New GridViewTextBoxColumn()
                ' Initial index 22, the last displayable column.
                ClientTelePassColumn.Name = "ClientTelePass"
                ClientTelePassColumn.HeaderText = My.Resources.GeneralStrings.TelephonePass
                ClientTelePassColumn.FieldName = "ClientTelePass"
                dgrdReport.MasterTemplate.Columns.Add(ClientTelePassColumn)
                ClientTelePassColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ClientTelePassColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "UserId".
                Userid.Name = "UserID"
                ' Initial index 23.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "UserId"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)

                'HIDDEN COLUMNS
                Dim posCurId = New GridViewTextBoxColumn()
                ' Hidden "posCurrencyID" reads "PosCurrencyID", the upper-case property of this
                ' report's items.
                posCurId.Name = "posCurrencyID"
                posCurId.HeaderText = "posCurrencyID"
                ' Initial index 24, the last of 25.
                posCurId.FieldName = "PosCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)

            ' NetClosedPositionsReport is ClosedPositionsReport without the ticket ids, dates,
            ' open amount, comment and telephone-password columns.
            Case ReportType_Enum.NetClosedPositionsReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 18.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim PosTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 4. Without the ticket id, PosType moves up from 5 to 4.
                PosTypeColumn.Name = "PosType"
                PosTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                PosTypeColumn.FieldName = "PosType"
                dgrdReport.MasterTemplate.Columns.Add(PosTypeColumn)
                PosTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosTypeColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Name "closeAmount" under the Amount header, as in ClosedPositionsReport.
                Dim closeAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 5. With no open amount beside it, the Amount header holds only the
                ' closed amount here.
                closeAmountColumn.Name = "closeAmount"
                closeAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                closeAmountColumn.FieldName = "CloseAmountString"
                dgrdReport.MasterTemplate.Columns.Add(closeAmountColumn)
                closeAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closeAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                OpenPriceColumn.Name = "openPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.OpenPrice
                OpenPriceColumn.FieldName = "OpenPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)
                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                closePriceColumn.Name = "closePrice"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "ClosePrice"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim RefClosePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                RefClosePriceColumn.Name = "closeRefCurrencyPrice"
                RefClosePriceColumn.HeaderText = My.Resources.GeneralStrings.RefClosePrice
                RefClosePriceColumn.FieldName = "CloseRefCurrencyPrice"
                dgrdReport.MasterTemplate.Columns.Add(RefClosePriceColumn)
                RefClosePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RefClosePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                pnlColumn.Name = "closeProfit"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.TotalPnl
                pnlColumn.FieldName = "CloseProfitString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim commissionColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                commissionColumn.Name = "closeCommission"
                commissionColumn.HeaderText = My.Resources.GeneralStrings.CloseCommission
                commissionColumn.FieldName = "CloseCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(commissionColumn)
                commissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                commissionColumn.TextAlignment = ContentAlignment.MiddleRight



                Dim CurPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                CurPolicyColumn.Name = "CurPolicy"
                CurPolicyColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                CurPolicyColumn.FieldName = "CurPolicy"
                dgrdReport.MasterTemplate.Columns.Add(CurPolicyColumn)
                CurPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim GenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                GenPolicyColumn.Name = "GenPolicy"
                GenPolicyColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenPolicyColumn.FieldName = "GenPolicy"
                dgrdReport.MasterTemplate.Columns.Add(GenPolicyColumn)
                GenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Left-aligned percentage with the same feature gate.
                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 15, the last displayable column.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PercentColumn.TextAlignment = ContentAlignment.MiddleLeft

                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 15 of 16 displayable columns show.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If


                ' Hidden key column with Name "UserID" and FieldName "UserId".
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                userIdColumn.Name = "UserID"
                userIdColumn.HeaderText = "UserID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Hidden posCurrencyID reading "PosCurrencyID".
                Dim posCurId = New GridViewTextBoxColumn()
                ' Initial index 17, the last of 18.
                posCurId.Name = "posCurrencyID"
                posCurId.HeaderText = "posCurrencyID"
                posCurId.FieldName = "PosCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)

            ' NetOpenPositionsReport re-shows none of the close-all or settlement items that
            ' OpenPositionsReport offers.
            Case ReportType_Enum.NetOpenPositionsReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 14.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim UsernameColumn = New GridViewTextBoxColumn()
                ' Initial index 1.
                UsernameColumn.Name = "Username"
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The Parent column is placed right after Username, as in OpenPositionsReport.
                Dim ParentColumn = New GridViewTextBoxColumn()
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim OpenAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 5. No ticket id or time column precedes it in this report.
                OpenAmountColumn.Name = "openAmount"
                OpenAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                OpenAmountColumn.FieldName = "OpenAmountString"
                dgrdReport.MasterTemplate.Columns.Add(OpenAmountColumn)
                OpenAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Same Name "posPrice" as in OpenPositionsReport, but under the AvgPrice header.
                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                OpenPriceColumn.Name = "posPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.AvgPrice
                OpenPriceColumn.FieldName = "posPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)
                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                closePriceColumn.Name = "posCurrentPriceString"
                ' Initial index 7.
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "posCurrentPriceString"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim pnlColumn = New GridViewTextBoxColumn()
                pnlColumn.Name = "posPnlString"
                ' Initial index 8.
                pnlColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                pnlColumn.FieldName = "posPnlString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim valueColumn = New GridViewTextBoxColumn()
                valueColumn.Name = "posValueString"
                ' Initial index 9.
                valueColumn.HeaderText = My.Resources.GeneralStrings.Value
                valueColumn.FieldName = "posValueString"
                dgrdReport.MasterTemplate.Columns.Add(valueColumn)
                valueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                valueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim typeColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                typeColumn.Name = "posType"
                typeColumn.HeaderText = My.Resources.GeneralStrings.Type
                typeColumn.FieldName = "posType"
                dgrdReport.MasterTemplate.Columns.Add(typeColumn)
                typeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                typeColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim openCommissionColumn = New GridViewTextBoxColumn()
                ' Initial index 11, the last displayable column. No comment or telephone-password
                ' column follows it.
                openCommissionColumn.Name = "openCommission"
                openCommissionColumn.HeaderText = My.Resources.GeneralStrings.OpenCommission
                openCommissionColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(openCommissionColumn)
                openCommissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                openCommissionColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Hidden key column with Name "UserID" and FieldName "userID".
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                userIdColumn.Name = "UserID"
                userIdColumn.HeaderText = "UserID"
                userIdColumn.FieldName = "userID"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                ' Hidden posCurrencyID kept beside CurrencyName.
                Dim posCurId = New GridViewTextBoxColumn()
                ' Initial index 13, the last of 14.
                posCurId.Name = "posCurrencyID"
                posCurId.HeaderText = "posCurrencyID"
                posCurId.FieldName = "posCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)


            ' OrdersReport offers Cancel All Orders when the policy allows either of two
            ' permissions.
            Case ReportType_Enum.OrdersReport

                ' The order id, with Name "orderID" under the OrderId header, leads at width 60.
                Dim orderIdColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 17.
                orderIdColumn.Name = "orderID"
                orderIdColumn.HeaderText = My.Resources.GeneralStrings.OrderId
                orderIdColumn.FieldName = "orderID"
                dgrdReport.MasterTemplate.Columns.Add(orderIdColumn)
                orderIdColumn.Width = 60
                orderIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                orderIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Script comes second here, before Account.
                Dim currencyNameColumn = New GridViewTextBoxColumn()
                ' Initial index 1. The key "CurrencyName" matches the position reports even though
                ' the header here is Script.
                currencyNameColumn.Name = "CurrencyName"
                currencyNameColumn.HeaderText = My.Resources.GeneralStrings.Script
                currencyNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(currencyNameColumn)
                currencyNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                currencyNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim accountColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                accountColumn.Name = "Account"
                accountColumn.HeaderText = My.Resources.GeneralStrings.Account
                accountColumn.FieldName = "Account"
                dgrdReport.MasterTemplate.Columns.Add(accountColumn)
                accountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                accountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim usernameColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                usernameColumn.Name = "Username"
                usernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                usernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(usernameColumn)
                usernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                usernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "formattedDateTime" start lower-case. The position reports
                ' read "FormattedDateTime".
                Dim DateColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                DateColumn.Name = "formattedDateTime"
                DateColumn.HeaderText = My.Resources.GeneralStrings.Time
                DateColumn.FieldName = "formattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(DateColumn)
                DateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                DateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Expiry is read through FormattedExpiryDateTime.
                Dim ExpiryDateColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                ExpiryDateColumn.Name = "FormattedExpiryDateTime"
                ExpiryDateColumn.HeaderText = My.Resources.GeneralStrings.ExpiryDate
                ExpiryDateColumn.FieldName = "FormattedExpiryDateTime"
                dgrdReport.MasterTemplate.Columns.Add(ExpiryDateColumn)
                ExpiryDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ExpiryDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The displayed type is StringOrderType. The raw OrderType is kept in a hidden
                ' column at the end.
                Dim OrderTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                OrderTypeColumn.Name = "StringOrderType"
                OrderTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                OrderTypeColumn.FieldName = "StringOrderType"
                dgrdReport.MasterTemplate.Columns.Add(OrderTypeColumn)
                OrderTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                OrderTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Order amount, price, SL and TP all read ...String properties.
                Dim OrderAmountColumn = New GridViewTextBoxColumn()
                ' Initial index 7. The key drops the String suffix that the FieldName carries.
                OrderAmountColumn.Name = "orderAmount"
                OrderAmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                OrderAmountColumn.FieldName = "OrderAmountString"
                dgrdReport.MasterTemplate.Columns.Add(OrderAmountColumn)
                OrderAmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OrderAmountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim PriceColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                PriceColumn.Name = "orderPrice"
                PriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                PriceColumn.FieldName = "OrderPriceString"
                dgrdReport.MasterTemplate.Columns.Add(PriceColumn)
                PriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim SLColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                SLColumn.Name = "orderSLPrice"
                SLColumn.HeaderText = My.Resources.GeneralStrings.SL
                SLColumn.FieldName = "OrderSLPriceString"
                dgrdReport.MasterTemplate.Columns.Add(SLColumn)
                SLColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                SLColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim TPColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                TPColumn.Name = "orderTPPrice"
                TPColumn.HeaderText = My.Resources.GeneralStrings.TP
                TPColumn.FieldName = "OrderTPPriceString"
                dgrdReport.MasterTemplate.Columns.Add(TPColumn)
                TPColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                TPColumn.TextAlignment = ContentAlignment.MiddleRight

                ' MakerUsername is shown under CreatedBy. The maker's id is kept in the hidden
                ' orderMakerUserID column.
                Dim CreatedByColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                CreatedByColumn.Name = "MakerUsername"
                CreatedByColumn.HeaderText = My.Resources.GeneralStrings.CreatedBy
                CreatedByColumn.FieldName = "MakerUsername"
                dgrdReport.MasterTemplate.Columns.Add(CreatedByColumn)
                CreatedByColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CreatedByColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "orderComment".
                Dim commentColumn = New GridViewTextBoxColumn()
                ' Initial index 12, the last displayable column.
                commentColumn.Name = "orderComment"
                commentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                commentColumn.FieldName = "orderComment"
                dgrdReport.MasterTemplate.Columns.Add(commentColumn)
                commentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                commentColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "userId".
                Userid.Name = "UserID"
                ' Initial index 13. The four hidden columns take 13 to 16.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "userId"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)

                'HIDDEN COLUMNS
                Dim orderMakerUserID = New GridViewTextBoxColumn()
                ' Hidden orderMakerUserID kept beside the displayed MakerUsername.
                orderMakerUserID.Name = "orderMakerUserID"
                ' Initial index 14.
                orderMakerUserID.HeaderText = "orderMakerUserID"
                orderMakerUserID.FieldName = "orderMakerUserID"
                orderMakerUserID.IsVisible = False
                orderMakerUserID.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(orderMakerUserID)

                'HIDDEN COLUMNS
                Dim OrderCurId = New GridViewTextBoxColumn()
                ' Hidden orderCurrencyID kept beside the displayed CurrencyName.
                OrderCurId.Name = "orderCurrencyID"
                ' Initial index 15.
                OrderCurId.HeaderText = "orderCurrencyID"
                OrderCurId.FieldName = "orderCurrencyID"
                OrderCurId.IsVisible = False
                OrderCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(OrderCurId)

                'HIDDEN COLUMNS
                Dim OrderType = New GridViewTextBoxColumn()
                ' Raw OrderType kept hidden beside the StringOrderType text.
                OrderType.Name = "OrderType"
                ' Initial index 16, the last of 17. The local variable OrderType shares the
                ' spelling of the key but is only a column reference.
                OrderType.HeaderText = "OrderType"
                OrderType.FieldName = "OrderType"
                OrderType.IsVisible = False
                OrderType.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(OrderType)

                ' With no policy loaded, the item stays collapsed. Otherwise it is hidden only
                ' when both CanManagePosition and CanUpdateDeleteEntryOrder are False, so either
                ' one alone shows it. Compare the money settlement rule, which needs both of its
                ' flags.
                If Not (loggedDealerGenericPolicy Is Nothing) Then
                    ' And is the non-short-circuit form, so both flags are read. Worked cases:
                    ' both False gives True And True = True, so the item stays collapsed.
                    ' CanManagePosition False and CanUpdateDeleteEntryOrder True gives True And
                    ' False = False, so the item is shown.
                    If (Not loggedDealerGenericPolicy.CanManagePosition) And (Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder) Then
                        RadMenuItemCancelAllOrders.Visibility = ElementVisibility.Collapsed
                    Else
                        ' Reached when at least one of the two permissions is granted.
                        RadMenuItemCancelAllOrders.Visibility = ElementVisibility.Visible
                    End If
                End If

            ' LoginHistoryReport re-shows no menu item and has no amounts.
            Case ReportType_Enum.LoginHistoryReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 8.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UsernameColumn = New GridViewTextBoxColumn()
                UsernameColumn.Name = "Username"
                ' Initial index 1.
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The IP here reads "userIP".
                Dim userIPColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                userIPColumn.Name = "userIP"
                userIPColumn.HeaderText = My.Resources.GeneralStrings.IP
                userIPColumn.FieldName = "userIP"
                dgrdReport.MasterTemplate.Columns.Add(userIPColumn)
                userIPColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                userIPColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim DeviceTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 3. DeviceType has no text variant and is shown as the item exposes
                ' it.
                DeviceTypeColumn.Name = "DeviceType"
                DeviceTypeColumn.HeaderText = My.Resources.GeneralStrings.DeviceType
                DeviceTypeColumn.FieldName = "DeviceType"
                dgrdReport.MasterTemplate.Columns.Add(DeviceTypeColumn)
                DeviceTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                DeviceTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The MAC address is shown as read.
                Dim MACAddressColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                MACAddressColumn.Name = "MACAddress"
                MACAddressColumn.HeaderText = My.Resources.GeneralStrings.MACAddress
                MACAddressColumn.FieldName = "MACAddress"
                dgrdReport.MasterTemplate.Columns.Add(MACAddressColumn)
                MACAddressColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                MACAddressColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Login and logout times read their Formatted... properties, with matching Names.
                Dim LoginTimeColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                LoginTimeColumn.Name = "FormattedLoginDateTime"
                LoginTimeColumn.HeaderText = My.Resources.GeneralStrings.LoginTime
                LoginTimeColumn.FieldName = "FormattedLoginDateTime"
                dgrdReport.MasterTemplate.Columns.Add(LoginTimeColumn)
                LoginTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LoginTimeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim LogoutTimeColumn = New GridViewTextBoxColumn()
                ' Initial index 6, the last displayable column.
                LogoutTimeColumn.Name = "FormattedLogoutDateTime"
                LogoutTimeColumn.HeaderText = My.Resources.GeneralStrings.LogoutTime
                LogoutTimeColumn.FieldName = "FormattedLogoutDateTime"
                dgrdReport.MasterTemplate.Columns.Add(LogoutTimeColumn)
                LogoutTimeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                LogoutTimeColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Hidden key column whose Name and FieldName are both "UserID".
                userIdColumn.Name = "UserID"
                ' Initial index 7, the last of 8. FieldName is "UserID" in upper case here, unlike
                ' "userID" or "UserId" in the other reports.
                userIdColumn.HeaderText = "UserID"
                userIdColumn.FieldName = "UserID"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

            ' The Settlement report reads raw, lower-case properties for amount, prices and
            ' commission, not ...String forms. Its settled-position items follow
            ' SettlementsHasFiles as in OpenPositionsReport.
            Case ReportType_Enum.Settlement

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 14.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UsernameColumn = New GridViewTextBoxColumn()
                UsernameColumn.Name = "Username"
                ' Initial index 1.
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "positionId" appears under the TicketId header.
                Dim positionIdColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                positionIdColumn.Name = "positionId"
                positionIdColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                positionIdColumn.FieldName = "positionId"
                dgrdReport.MasterTemplate.Columns.Add(positionIdColumn)
                positionIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                positionIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "type", lower-case.
                Dim typeColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                typeColumn.Name = "type"
                typeColumn.HeaderText = My.Resources.GeneralStrings.Type
                typeColumn.FieldName = "type"
                dgrdReport.MasterTemplate.Columns.Add(typeColumn)
                typeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                typeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim ScriptNameColumn = New GridViewTextBoxColumn()
                ' Initial index 4, after the type column.
                ScriptNameColumn.Name = "CurrencyName"
                ScriptNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                ScriptNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptNameColumn)
                ScriptNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "formattedDateTime", lower-case, as in OrdersReport.
                Dim DateColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                DateColumn.Name = "formattedDateTime"
                DateColumn.HeaderText = My.Resources.GeneralStrings.Time
                DateColumn.FieldName = "formattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(DateColumn)
                DateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                DateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "amount" reads the raw "amount". LiveTransactionsReport binds the same Name
                ' to "amountString".
                Dim amountColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                amountColumn.Name = "amount"
                amountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                amountColumn.FieldName = "amount"
                dgrdReport.MasterTemplate.Columns.Add(amountColumn)
                amountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                amountColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim OpenPriceColumn = New GridViewTextBoxColumn()
                ' Initial index 7. The lower-case raw "openPrice" is read, against "OpenPrice" in
                ' the closed reports.
                OpenPriceColumn.Name = "openPrice"
                OpenPriceColumn.HeaderText = My.Resources.GeneralStrings.OpenPrice
                OpenPriceColumn.FieldName = "openPrice"
                dgrdReport.MasterTemplate.Columns.Add(OpenPriceColumn)
                OpenPriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenPriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim closePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                closePriceColumn.Name = "closePrice"
                closePriceColumn.HeaderText = My.Resources.GeneralStrings.ClosePrice
                closePriceColumn.FieldName = "closePrice"
                dgrdReport.MasterTemplate.Columns.Add(closePriceColumn)
                closePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                closePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Name and FieldName "refCurPrice" under the RefClosePrice header.
                Dim RefClosePriceColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                RefClosePriceColumn.Name = "refCurPrice"
                RefClosePriceColumn.HeaderText = My.Resources.GeneralStrings.RefClosePrice
                RefClosePriceColumn.FieldName = "refCurPrice"
                dgrdReport.MasterTemplate.Columns.Add(RefClosePriceColumn)
                RefClosePriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RefClosePriceColumn.TextAlignment = ContentAlignment.MiddleRight

                ' A single commission column. Open and close commission are not split in this
                ' report.
                Dim commissionColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                commissionColumn.Name = "commission"
                commissionColumn.HeaderText = My.Resources.GeneralStrings.Commission
                commissionColumn.FieldName = "commission"
                dgrdReport.MasterTemplate.Columns.Add(commissionColumn)
                commissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                commissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim commentColumn = New GridViewTextBoxColumn()
                ' Initial index 11, the last displayable column.
                commentColumn.Name = "comment"
                commentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                commentColumn.FieldName = "comment"
                dgrdReport.MasterTemplate.Columns.Add(commentColumn)
                commentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                commentColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim userIdColumn = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "UserId".
                userIdColumn.Name = "UserID"
                ' Initial index 12.
                userIdColumn.HeaderText = "UserID"
                userIdColumn.FieldName = "UserId"
                userIdColumn.IsVisible = False
                userIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(userIdColumn)

                'HIDDEN COLUMNS
                Dim currencyIdColumn = New GridViewTextBoxColumn()
                ' Hidden currencyId kept beside CurrencyName.
                currencyIdColumn.Name = "currencyId"
                ' Initial index 13, the last of 14.
                currencyIdColumn.HeaderText = "currencyId"
                currencyIdColumn.FieldName = "currencyId"
                currencyIdColumn.IsVisible = False
                currencyIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(currencyIdColumn)

                ' SettlementsHasFiles is checked again on every build. The result alone decides
                ' the two settled-position items.
                If SettlementsHasFiles() Then
                    ' Set together with the next item from the same result, exactly as in
                    ' OpenPositionsReport.
                    RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Visible
                    RadMenuItemSettledReport.Visibility = ElementVisibility.Visible
                Else
                    RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Collapsed
                    RadMenuItemSettledReport.Visibility = ElementVisibility.Collapsed
                End If

            ' OpenMarketHistoryReport re-shows no menu item.
            Case ReportType_Enum.OpenMarketHistoryReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 20.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UsernameColumn = New GridViewTextBoxColumn()
                UsernameColumn.Name = "Username"
                ' Initial index 1.
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The accepted open position id is shown as read.
                Dim AcceptedOpenPositionIdColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                AcceptedOpenPositionIdColumn.Name = "AcceptedOpenPositionId"
                AcceptedOpenPositionIdColumn.HeaderText = My.Resources.GeneralStrings.AcceptedOpenPositionId
                AcceptedOpenPositionIdColumn.FieldName = "AcceptedOpenPositionId"
                dgrdReport.MasterTemplate.Columns.Add(AcceptedOpenPositionIdColumn)
                AcceptedOpenPositionIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AcceptedOpenPositionIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "AmountString", so the Name keeps the suffix here.
                Dim AmountStringColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                AmountStringColumn.Name = "AmountString"
                AmountStringColumn.HeaderText = My.Resources.GeneralStrings.Amount
                AmountStringColumn.FieldName = "AmountString"
                dgrdReport.MasterTemplate.Columns.Add(AmountStringColumn)
                AmountStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AmountStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CurrencyNameColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                CurrencyNameColumn.Name = "CurrencyName"
                CurrencyNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                CurrencyNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyNameColumn)
                CurrencyNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurrencyNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Requested and accepted times and prices sit side by side.
                Dim FormattedRequestedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                FormattedRequestedDateColumn.Name = "FormattedRequestedDate"
                FormattedRequestedDateColumn.HeaderText = My.Resources.GeneralStrings.RequestedTime
                FormattedRequestedDateColumn.FieldName = "FormattedRequestedDate"
                dgrdReport.MasterTemplate.Columns.Add(FormattedRequestedDateColumn)
                FormattedRequestedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                FormattedRequestedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim FormattedAcceptedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                FormattedAcceptedDateColumn.Name = "FormattedAcceptedDate"
                FormattedAcceptedDateColumn.HeaderText = My.Resources.GeneralStrings.AcceptedTime
                FormattedAcceptedDateColumn.FieldName = "FormattedAcceptedDate"
                dgrdReport.MasterTemplate.Columns.Add(FormattedAcceptedDateColumn)
                FormattedAcceptedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                FormattedAcceptedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim RequestedPriceStringColumn = New GridViewTextBoxColumn()
                ' Initial index 7. The key keeps the String suffix, as the other price keys in the
                ' market reports do.
                RequestedPriceStringColumn.Name = "RequestedPriceString"
                RequestedPriceStringColumn.HeaderText = My.Resources.GeneralStrings.RequestedPrice
                RequestedPriceStringColumn.FieldName = "RequestedPriceString"
                dgrdReport.MasterTemplate.Columns.Add(RequestedPriceStringColumn)
                RequestedPriceStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RequestedPriceStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim AcceptedPriceStringColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                AcceptedPriceStringColumn.Name = "AcceptedPriceString"
                AcceptedPriceStringColumn.HeaderText = My.Resources.GeneralStrings.AcceptedPrice
                AcceptedPriceStringColumn.FieldName = "AcceptedPriceString"
                dgrdReport.MasterTemplate.Columns.Add(AcceptedPriceStringColumn)
                AcceptedPriceStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AcceptedPriceStringColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Name "OpenCommissionString" under the generic Commission header.
                Dim OpenCommissionStringColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                OpenCommissionStringColumn.Name = "OpenCommissionString"
                OpenCommissionStringColumn.HeaderText = My.Resources.GeneralStrings.Commission
                OpenCommissionStringColumn.FieldName = "OpenCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(OpenCommissionStringColumn)
                OpenCommissionStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                OpenCommissionStringColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Handling mode, value and markup are read raw, with no ...String variants.
                Dim HandlingModeTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                HandlingModeTypeColumn.Name = "HandlingModeType"
                HandlingModeTypeColumn.HeaderText = My.Resources.GeneralStrings.HandlingModeType
                HandlingModeTypeColumn.FieldName = "HandlingModeType"
                dgrdReport.MasterTemplate.Columns.Add(HandlingModeTypeColumn)
                HandlingModeTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                HandlingModeTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim HandlingValueColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                HandlingValueColumn.Name = "HandlingValue"
                HandlingValueColumn.HeaderText = My.Resources.GeneralStrings.HandlingValue
                HandlingValueColumn.FieldName = "HandlingValue"
                dgrdReport.MasterTemplate.Columns.Add(HandlingValueColumn)
                HandlingValueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                HandlingValueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim HandlingMarkupColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                HandlingMarkupColumn.Name = "HandlingMarkup"
                HandlingMarkupColumn.HeaderText = My.Resources.GeneralStrings.HandlingMarkup
                HandlingMarkupColumn.FieldName = "HandlingMarkup"
                dgrdReport.MasterTemplate.Columns.Add(HandlingMarkupColumn)
                HandlingMarkupColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                HandlingMarkupColumn.TextAlignment = ContentAlignment.MiddleRight

                ' MarketOrderTypeId appears raw under the Type header. There is no text form of it
                ' in this report.
                Dim MarketOrderTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                MarketOrderTypeIdColumn.Name = "MarketOrderTypeId"
                MarketOrderTypeIdColumn.HeaderText = My.Resources.GeneralStrings.Type
                MarketOrderTypeIdColumn.FieldName = "MarketOrderTypeId"
                dgrdReport.MasterTemplate.Columns.Add(MarketOrderTypeIdColumn)
                MarketOrderTypeIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                MarketOrderTypeIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "MethodType" under the Method header. LiveTransactionsReport
                ' reads "method".
                Dim methodTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                methodTypeColumn.Name = "MethodType"
                methodTypeColumn.HeaderText = My.Resources.GeneralStrings.Method
                methodTypeColumn.FieldName = "MethodType"
                dgrdReport.MasterTemplate.Columns.Add(methodTypeColumn)
                methodTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                methodTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim IpAddressColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                IpAddressColumn.Name = "IpAddress"
                IpAddressColumn.HeaderText = My.Resources.GeneralStrings.IP
                IpAddressColumn.FieldName = "IpAddress"
                dgrdReport.MasterTemplate.Columns.Add(IpAddressColumn)
                IpAddressColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IpAddressColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim CommentColumn = New GridViewTextBoxColumn()
                ' Initial index 16, the last displayable column.
                CommentColumn.Name = "Comment"
                CommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                CommentColumn.FieldName = "Comment"
                dgrdReport.MasterTemplate.Columns.Add(CommentColumn)
                CommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim UserIdDealersDataColumn = New GridViewTextBoxColumn()
                ' The variable UserIdDealersDataColumn holds a hidden key column with Name
                ' "UserID" and FieldName "UserId".
                UserIdDealersDataColumn.Name = "UserID"
                ' Initial index 17.
                UserIdDealersDataColumn.HeaderText = "UserID"
                UserIdDealersDataColumn.FieldName = "UserId"
                UserIdDealersDataColumn.IsVisible = False
                UserIdDealersDataColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(UserIdDealersDataColumn)
                'HIDDEN COLUMNS
                Dim marketOrderOpenDataCurrencyIdColumn = New GridViewTextBoxColumn()
                ' Hidden "CurrencyId", capitalised. The Settlement and live transaction reports
                ' spell it "currencyId".
                marketOrderOpenDataCurrencyIdColumn.Name = "CurrencyId"
                ' Initial index 18.
                marketOrderOpenDataCurrencyIdColumn.HeaderText = "CurrencyId"
                marketOrderOpenDataCurrencyIdColumn.FieldName = "CurrencyId"
                marketOrderOpenDataCurrencyIdColumn.IsVisible = False
                marketOrderOpenDataCurrencyIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(marketOrderOpenDataCurrencyIdColumn)

                ' Hidden "Id" column, as in JournalReport.
                Dim IdColumn = New GridViewTextBoxColumn()
                ' Initial index 19, the last of 20.
                IdColumn.Name = "Id"
                IdColumn.HeaderText = "Id"
                IdColumn.FieldName = "Id"
                IdColumn.IsVisible = False
                IdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(IdColumn)

            ' CloseMarketHistoryReport follows OpenMarketHistoryReport but adds the linked open
            ' position, the reference close price and the closed profit.
            Case ReportType_Enum.CloseMarketHistoryReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 23.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UsernameColumn = New GridViewTextBoxColumn()
                UsernameColumn.Name = "Username"
                ' Initial index 1.
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The variable lacks the Column suffix. Name and FieldName are
                ' "AcceptedClosedPositionId".
                Dim AcceptedClosedPositionId = New GridViewTextBoxColumn()
                ' Initial index 2.
                AcceptedClosedPositionId.Name = "AcceptedClosedPositionId"
                AcceptedClosedPositionId.HeaderText = My.Resources.GeneralStrings.AcceptedClosePositionId
                AcceptedClosedPositionId.FieldName = "AcceptedClosedPositionId"
                dgrdReport.MasterTemplate.Columns.Add(AcceptedClosedPositionId)
                AcceptedClosedPositionId.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AcceptedClosedPositionId.TextAlignment = ContentAlignment.MiddleLeft

                ' OpenPositionId links the close request to its open position.
                Dim OpenPositionIdColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                OpenPositionIdColumn.Name = "OpenPositionId"
                OpenPositionIdColumn.HeaderText = My.Resources.GeneralStrings.OpenPosition
                OpenPositionIdColumn.FieldName = "OpenPositionId"
                dgrdReport.MasterTemplate.Columns.Add(OpenPositionIdColumn)
                OpenPositionIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                OpenPositionIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "ClosedAmountString" under the Amount header.
                Dim ClosedAmountStringColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ClosedAmountStringColumn.Name = "ClosedAmountString"
                ClosedAmountStringColumn.HeaderText = My.Resources.GeneralStrings.Amount
                ClosedAmountStringColumn.FieldName = "ClosedAmountString"
                dgrdReport.MasterTemplate.Columns.Add(ClosedAmountStringColumn)
                ClosedAmountStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                ClosedAmountStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CurrencyNameColumn = New GridViewTextBoxColumn()
                ' Initial index 5.
                CurrencyNameColumn.Name = "CurrencyName"
                CurrencyNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                CurrencyNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyNameColumn)
                CurrencyNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurrencyNameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim FormattedRequestedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                FormattedRequestedDateColumn.Name = "FormattedRequestedDate"
                FormattedRequestedDateColumn.HeaderText = My.Resources.GeneralStrings.RequestedTime
                FormattedRequestedDateColumn.FieldName = "FormattedRequestedDate"
                dgrdReport.MasterTemplate.Columns.Add(FormattedRequestedDateColumn)
                FormattedRequestedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                FormattedRequestedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim FormattedAcceptedDateColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                FormattedAcceptedDateColumn.Name = "FormattedAcceptedDate"
                FormattedAcceptedDateColumn.HeaderText = My.Resources.GeneralStrings.AcceptedTime
                FormattedAcceptedDateColumn.FieldName = "FormattedAcceptedDate"
                dgrdReport.MasterTemplate.Columns.Add(FormattedAcceptedDateColumn)
                FormattedAcceptedDateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                FormattedAcceptedDateColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim RequestedPriceStringColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                RequestedPriceStringColumn.Name = "RequestedPriceString"
                RequestedPriceStringColumn.HeaderText = My.Resources.GeneralStrings.RequestedPrice
                RequestedPriceStringColumn.FieldName = "RequestedPriceString"
                dgrdReport.MasterTemplate.Columns.Add(RequestedPriceStringColumn)
                RequestedPriceStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                RequestedPriceStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim AcceptedPriceStringColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                AcceptedPriceStringColumn.Name = "AcceptedPriceString"
                AcceptedPriceStringColumn.HeaderText = My.Resources.GeneralStrings.AcceptedPrice
                AcceptedPriceStringColumn.FieldName = "AcceptedPriceString"
                dgrdReport.MasterTemplate.Columns.Add(AcceptedPriceStringColumn)
                AcceptedPriceStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AcceptedPriceStringColumn.TextAlignment = ContentAlignment.MiddleRight

                ' The reference close price reads CloseRefCurrencyPriceString.
                Dim CloseRefCurrencyStringColumn = New GridViewTextBoxColumn()
                ' Initial index 10.
                CloseRefCurrencyStringColumn.Name = "CloseRefCurrencyPriceString"
                CloseRefCurrencyStringColumn.HeaderText = My.Resources.GeneralStrings.RefClosePrice
                CloseRefCurrencyStringColumn.FieldName = "CloseRefCurrencyPriceString"
                dgrdReport.MasterTemplate.Columns.Add(CloseRefCurrencyStringColumn)
                CloseRefCurrencyStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseRefCurrencyStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CloseCommissionStringColumn = New GridViewTextBoxColumn()
                ' Initial index 11. It sits under the same Commission header that the open market
                ' report uses for OpenCommissionString.
                CloseCommissionStringColumn.Name = "CloseCommissionString"
                CloseCommissionStringColumn.HeaderText = My.Resources.GeneralStrings.Commission
                CloseCommissionStringColumn.FieldName = "CloseCommissionString"
                dgrdReport.MasterTemplate.Columns.Add(CloseCommissionStringColumn)
                CloseCommissionStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseCommissionStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim HandlingModeTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                HandlingModeTypeColumn.Name = "HandlingModeType"
                HandlingModeTypeColumn.HeaderText = My.Resources.GeneralStrings.HandlingModeType
                HandlingModeTypeColumn.FieldName = "HandlingModeType"
                dgrdReport.MasterTemplate.Columns.Add(HandlingModeTypeColumn)
                HandlingModeTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                HandlingModeTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim HandlingValueColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                HandlingValueColumn.Name = "HandlingValue"
                HandlingValueColumn.HeaderText = My.Resources.GeneralStrings.HandlingValue
                HandlingValueColumn.FieldName = "HandlingValue"
                dgrdReport.MasterTemplate.Columns.Add(HandlingValueColumn)
                HandlingValueColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                HandlingValueColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim HandlingMarkupColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                HandlingMarkupColumn.Name = "HandlingMarkup"
                HandlingMarkupColumn.HeaderText = My.Resources.GeneralStrings.HandlingMarkup
                HandlingMarkupColumn.FieldName = "HandlingMarkup"
                dgrdReport.MasterTemplate.Columns.Add(HandlingMarkupColumn)
                HandlingMarkupColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                HandlingMarkupColumn.TextAlignment = ContentAlignment.MiddleRight

                ' MarketOrderTypeId appears raw under Type, as in the open market report.
                Dim MarketOrderTypeIdColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                MarketOrderTypeIdColumn.Name = "MarketOrderTypeId"
                MarketOrderTypeIdColumn.HeaderText = My.Resources.GeneralStrings.Type
                MarketOrderTypeIdColumn.FieldName = "MarketOrderTypeId"
                dgrdReport.MasterTemplate.Columns.Add(MarketOrderTypeIdColumn)
                MarketOrderTypeIdColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                MarketOrderTypeIdColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' The closed profit reads CloseProfitString under TotalPnl.
                Dim CloseProfitStringColumn = New GridViewTextBoxColumn()
                ' Initial index 16.
                CloseProfitStringColumn.Name = "CloseProfitString"
                CloseProfitStringColumn.HeaderText = My.Resources.GeneralStrings.TotalPnl
                CloseProfitStringColumn.FieldName = "CloseProfitString"
                dgrdReport.MasterTemplate.Columns.Add(CloseProfitStringColumn)
                CloseProfitStringColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                CloseProfitStringColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim methodTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 17.
                methodTypeColumn.Name = "MethodType"
                methodTypeColumn.HeaderText = My.Resources.GeneralStrings.Method
                methodTypeColumn.FieldName = "MethodType"
                dgrdReport.MasterTemplate.Columns.Add(methodTypeColumn)
                methodTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                methodTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim IpAddressColumn = New GridViewTextBoxColumn()
                ' Initial index 18.
                IpAddressColumn.Name = "IpAddress"
                IpAddressColumn.HeaderText = My.Resources.GeneralStrings.IP
                IpAddressColumn.FieldName = "IpAddress"
                dgrdReport.MasterTemplate.Columns.Add(IpAddressColumn)
                IpAddressColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                IpAddressColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name and FieldName "CloseComment".
                Dim CloseCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 19, the last displayable column.
                CloseCommentColumn.Name = "CloseComment"
                CloseCommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                CloseCommentColumn.FieldName = "CloseComment"
                dgrdReport.MasterTemplate.Columns.Add(CloseCommentColumn)
                CloseCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CloseCommentColumn.TextAlignment = ContentAlignment.MiddleLeft

                'HIDDEN COLUMNS
                Dim UserIdColumn = New GridViewTextBoxColumn()
                ' Hidden key column with Name "UserID" and FieldName "UserId".
                UserIdColumn.Name = "UserID"
                ' Initial index 20.
                UserIdColumn.HeaderText = "UserID"
                UserIdColumn.FieldName = "UserId"
                UserIdColumn.IsVisible = False
                UserIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(UserIdColumn)
                'HIDDEN COLUMNS
                Dim CurrencyIdColumn = New GridViewTextBoxColumn()
                ' Hidden "CurrencyId", capitalised.
                CurrencyIdColumn.Name = "CurrencyId"
                ' Initial index 21.
                CurrencyIdColumn.HeaderText = "CurrencyId"
                CurrencyIdColumn.FieldName = "CurrencyId"
                CurrencyIdColumn.IsVisible = False
                CurrencyIdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(CurrencyIdColumn)

                ' Hidden "Id".
                Dim IdColumn = New GridViewTextBoxColumn()
                ' Initial index 22, the last of 23.
                IdColumn.Name = "Id"
                IdColumn.HeaderText = "Id"
                IdColumn.FieldName = "Id"
                IdColumn.IsVisible = False
                IdColumn.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(IdColumn)

            ' TradeBookReport mixes open and closed fields, with a single Amount, Price and
            ' Commission per row and an OpenTicketID link. It re-shows no menu item.
            Case ReportType_Enum.TradeBookReport

                Dim AccountColumn = New GridViewTextBoxColumn()
                ' Initial index 0 of 19.
                AccountColumn.Name = "Account"
                AccountColumn.HeaderText = My.Resources.GeneralStrings.Account
                AccountColumn.FieldName = "Account"

                dgrdReport.MasterTemplate.Columns.Add(AccountColumn)

                AccountColumn.Width = 60
                AccountColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                AccountColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim UsernameColumn = New GridViewTextBoxColumn()
                UsernameColumn.Name = "Username"
                ' Initial index 1.
                UsernameColumn.HeaderText = My.Resources.GeneralStrings.Username
                UsernameColumn.FieldName = "Username"
                dgrdReport.MasterTemplate.Columns.Add(UsernameColumn)
                UsernameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                UsernameColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim CurrencyNameColumn = New GridViewTextBoxColumn()
                ' Initial index 2.
                CurrencyNameColumn.Name = "CurrencyName"
                CurrencyNameColumn.HeaderText = My.Resources.GeneralStrings.ScriptName
                CurrencyNameColumn.FieldName = "CurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(CurrencyNameColumn)
                CurrencyNameColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurrencyNameColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ScriptParentColumn = New GridViewTextBoxColumn()
                ' Initial index 3.
                ScriptParentColumn.Name = "ParentCurrencyName"
                ScriptParentColumn.HeaderText = My.Resources.GeneralStrings.ScriptParent
                ScriptParentColumn.FieldName = "ParentCurrencyName"
                dgrdReport.MasterTemplate.Columns.Add(ScriptParentColumn)
                ScriptParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ScriptParentColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Name "ticketID" reads "TicketID", the upper-case property, as in
                ' ClosedPositionsReport.
                Dim ticketIDColumn = New GridViewTextBoxColumn()
                ' Initial index 4.
                ticketIDColumn.Name = "ticketID"
                ticketIDColumn.HeaderText = My.Resources.GeneralStrings.TicketId
                ticketIDColumn.FieldName = "TicketID"
                dgrdReport.MasterTemplate.Columns.Add(ticketIDColumn)
                ticketIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ticketIDColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim PosTypeColumn = New GridViewTextBoxColumn()
                ' Initial index 5. The key "PosType" is capitalised, as in the closed reports.
                PosTypeColumn.Name = "PosType"
                PosTypeColumn.HeaderText = My.Resources.GeneralStrings.Type
                PosTypeColumn.FieldName = "PosType"
                dgrdReport.MasterTemplate.Columns.Add(PosTypeColumn)
                PosTypeColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosTypeColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "posDate" reads FormattedDateTime.
                Dim dateColumn = New GridViewTextBoxColumn()
                ' Initial index 6.
                dateColumn.Name = "posDate"
                dateColumn.HeaderText = My.Resources.GeneralStrings.Time
                dateColumn.FieldName = "FormattedDateTime"
                dgrdReport.MasterTemplate.Columns.Add(dateColumn)
                dateColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                dateColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Name "Amount" reads AmountString.
                Dim AmountColumn = New GridViewTextBoxColumn()
                ' Initial index 7.
                AmountColumn.Name = "Amount"
                AmountColumn.HeaderText = My.Resources.GeneralStrings.Amount
                AmountColumn.FieldName = "AmountString"
                dgrdReport.MasterTemplate.Columns.Add(AmountColumn)
                AmountColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                AmountColumn.TextAlignment = ContentAlignment.MiddleRight


                Dim openTicketIDColumn = New GridViewTextBoxColumn()
                ' Initial index 8.
                openTicketIDColumn.Name = "openTicketID"
                openTicketIDColumn.HeaderText = My.Resources.GeneralStrings.OpenTicketId
                openTicketIDColumn.FieldName = "OpenTicketID"
                dgrdReport.MasterTemplate.Columns.Add(openTicketIDColumn)
                openTicketIDColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                openTicketIDColumn.TextAlignment = ContentAlignment.MiddleLeft


                ' Price reads the raw "Price".
                Dim PriceColumn = New GridViewTextBoxColumn()
                ' Initial index 9.
                PriceColumn.Name = "Price"
                PriceColumn.HeaderText = My.Resources.GeneralStrings.Price
                PriceColumn.FieldName = "Price"
                dgrdReport.MasterTemplate.Columns.Add(PriceColumn)
                PriceColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                PriceColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim pnlColumn = New GridViewTextBoxColumn()
                ' Initial index 10. The lower-case key and property posPnlString are shared with
                ' the open-position reports, while most fields in this report are capitalised.
                pnlColumn.Name = "posPnlString"
                pnlColumn.HeaderText = My.Resources.GeneralStrings.CurrentPnl
                pnlColumn.FieldName = "posPnlString"
                dgrdReport.MasterTemplate.Columns.Add(pnlColumn)
                pnlColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                pnlColumn.TextAlignment = ContentAlignment.MiddleRight

                ' Commission reads CommissionString.
                Dim commissionColumn = New GridViewTextBoxColumn()
                ' Initial index 11.
                commissionColumn.Name = "Commission"
                commissionColumn.HeaderText = My.Resources.GeneralStrings.Commission
                commissionColumn.FieldName = "CommissionString"
                dgrdReport.MasterTemplate.Columns.Add(commissionColumn)
                commissionColumn.HeaderTextAlignment = ContentAlignment.MiddleRight
                commissionColumn.TextAlignment = ContentAlignment.MiddleRight

                Dim CurPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 12.
                CurPolicyColumn.Name = "CurPolicy"
                CurPolicyColumn.HeaderText = My.Resources.GeneralStrings.CurrenciesPolicy
                CurPolicyColumn.FieldName = "CurPolicy"
                dgrdReport.MasterTemplate.Columns.Add(CurPolicyColumn)
                CurPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                CurPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim GenPolicyColumn = New GridViewTextBoxColumn()
                ' Initial index 13.
                GenPolicyColumn.Name = "GenPolicy"
                GenPolicyColumn.HeaderText = My.Resources.GeneralStrings.GenericPolicy
                GenPolicyColumn.FieldName = "GenPolicy"
                dgrdReport.MasterTemplate.Columns.Add(GenPolicyColumn)
                GenPolicyColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                GenPolicyColumn.TextAlignment = ContentAlignment.MiddleLeft


                Dim ParentColumn = New GridViewTextBoxColumn()
                ' Initial index 14.
                ParentColumn.Name = "Parent"
                ParentColumn.HeaderText = My.Resources.GeneralStrings.Parent
                ParentColumn.FieldName = "Parent"
                dgrdReport.MasterTemplate.Columns.Add(ParentColumn)
                ParentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                ParentColumn.TextAlignment = ContentAlignment.MiddleLeft

                Dim PercentColumn = New GridViewTextBoxColumn()
                ' Initial index 15.
                PercentColumn.Name = "Percentage"
                PercentColumn.HeaderText = My.Resources.GeneralStrings.Percentage
                PercentColumn.FieldName = "Percentage"
                dgrdReport.MasterTemplate.Columns.Add(PercentColumn)
                PercentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PercentColumn.TextAlignment = ContentAlignment.MiddleLeft

                ' Left-aligned percentage with the same feature gate as the other history reports.
                If EnablePercentageFeature Then
                    ' Worked case: with the flag False, 16 of 17 displayable columns show.
                    PercentColumn.VisibleInColumnChooser = True
                Else
                    PercentColumn.IsVisible = False
                    PercentColumn.VisibleInColumnChooser = False
                End If


                Dim PosCommentColumn = New GridViewTextBoxColumn()
                ' Initial index 16, the last displayable column. The key "PosComment" is
                ' capitalised, unlike "posComment" in the open reports.
                PosCommentColumn.Name = "PosComment"
                PosCommentColumn.HeaderText = My.Resources.GeneralStrings.Comment
                PosCommentColumn.FieldName = "PosComment"
                dgrdReport.MasterTemplate.Columns.Add(PosCommentColumn)
                PosCommentColumn.HeaderTextAlignment = ContentAlignment.MiddleLeft
                PosCommentColumn.TextAlignment = ContentAlignment.MiddleLeft


                'HIDDEN COLUMNS
                Dim Userid = New GridViewTextBoxColumn()
                ' Hidden key column whose Name and FieldName are both "UserID".
                Userid.Name = "UserID"
                ' Initial index 17.
                Userid.HeaderText = "UserID"
                Userid.FieldName = "UserID"
                Userid.IsVisible = False
                Userid.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(Userid)


                'HIDDEN COLUMNS
                Dim posCurId = New GridViewTextBoxColumn()
                ' The Name is "PosCurrencyID" with a capital P here, while the other position
                ' reports use "posCurrencyID". A lookup by name must match the spelling of this
                ' report.
                posCurId.Name = "PosCurrencyID"
                ' Initial index 18, the last of 19.
                posCurId.HeaderText = "PosCurrencyID"
                posCurId.FieldName = "PosCurrencyID"
                posCurId.IsVisible = False
                posCurId.VisibleInColumnChooser = False
                dgrdReport.MasterTemplate.Columns.Add(posCurId)


        End Select

        ' Runs after every column exists. The layout load that follows must stay after the Select,
        ' or the Clear at the top of the next build ordering would discard what it restores.
        ' AndAlso keeps DockState from being read when reportsHost is Nothing, and a hidden host
        ' is not selected.
        If ((My.Forms.frmMDI.reportsHost IsNot Nothing) AndAlso
            (My.Forms.frmMDI.reportsHost.DockState <> Docking.DockState.Hidden)) Then
            ' Focus moves to the host window before LoadLayout runs. Nothing in this method
            ' catches exceptions, so if this call throws, LoadLayout and the grouping settings
            ' below are skipped.
            My.Forms.frmMDI.reportsHost.Select()
        End If

        '=== Load settings from previous sessions
        LoadLayout()


        ' systemSettings must not be Nothing here. If it is, ?. yields an empty Boolean? and
        ' .Value throws InvalidOperationException. This is assigned after the layout load, so any
        ' grouping flag a saved layout carried is replaced by the system setting.
        dgrdReport.EnableGrouping = (systemSettings?.GroupingEnabled).Value
        ' The group panel is shown for every report, even when EnableGrouping was just set to
        ' False.
        dgrdReport.ShowGroupPanel = True
    End Sub
#End Region
End Class
