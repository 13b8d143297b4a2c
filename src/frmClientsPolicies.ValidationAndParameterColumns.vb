' Decides which policy buttons are enabled and which parameter columns are visible on this tabbed
' form, based on the logged dealer's generic policy in mGeneral.loggedDealerGenericPolicy. When
' that policy is Nothing, no button is enabled and neither the drop downs nor the grid columns are
' touched. Typing in a policy name box runs the matching Validate method, which first requires a
' name and then enables Add and Update according to permission. FillParams and FillRoboParams
' rebuild the parameter drop downs and select their first entry. The selection handlers store that
' choice in CurrentParam or CurrentRoboParam and call ShowHideColumns or ShowHideRoboColumns,
' which read those fields to toggle columns in the selected-policy and multi-edit grids.
Imports Telerik.WinControls.UI

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' Sets Add and Update for the robo dealer policy tab. An empty name always disables both
    ''' buttons and returns before any permission is read. With a name, each button is set True only
    ''' when its own permission flag is set. Neither branch sets False, so a button without
    ''' permission keeps whatever state it had before the call. Example: with name "A",
    ''' CanCreateRoboDealerPolicy True and CanUpdateDeleteRoboDealerPolicy False, Add is enabled and
    ''' Update is left as it was.
    ''' </summary>
    Sub ValidateRoboData()
        ' turn off buttons if some textbox is missing
        If txtRoboPolicyName.Text = String.Empty Then
            ' Only an exact empty string counts as missing, so a name made of spaces passes on to
            ' the permission checks.
            btnRoboAdd.Enabled = False
            btnRoboUpdate.Enabled = False
            Exit Sub
        End If

        ' enable buttons based on  permission
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            ' Both the Nothing check and the create flag must hold before Add is enabled; with no
            ' logged policy neither button can be turned on here.
            If mGeneral.loggedDealerGenericPolicy.CanCreateRoboDealerPolicy Then
                Me.btnRoboAdd.Enabled = True
            End If
        End If

        ' The Nothing check is repeated for each button so that either permission can enable its
        ' own button independently of the other.
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            If mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then
                Me.btnRoboUpdate.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as ValidateRoboData for the account copier tab. Only
    ''' txtAccountCopierPolicyName is examined, so the text of no other box changes the outcome. As
    ''' there, a missing permission leaves the button unchanged rather than disabling it.
    ''' </summary>
    Sub ValidateAccountCopierData()
        ' turn off buttons if some textbox is missing
        If txtAccountCopierPolicyName.Text = String.Empty Then
            ' Disabling both buttons here is the only place this method turns a button off.
            btnAccountCopierAdd.Enabled = False
            btnAccountCopierUpdate.Enabled = False
            Exit Sub
        End If

        ' enable buttons based on permission
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            ' Add depends on the create flag alone; Update, below, depends on the separate
            ' update/delete flag.
            If mGeneral.loggedDealerGenericPolicy.CanCreateAccountCopierPolicy Then
                Me.btnAccountCopierAdd.Enabled = True
            End If
        End If

        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            If mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then
                Me.btnAccountCopierUpdate.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the agent commission tab, using its own create and
    ''' update/delete flags. An empty name disables both buttons and skips the permission checks
    ''' entirely.
    ''' </summary>
    Sub ValidateAgentCommissionData()
        ' turn off buttons if some textbox is missing
        If txtAgentCommissionPolicyName.Text = String.Empty Then
            btnAgentCommissionAdd.Enabled = False
            btnAgentCommissionUpdate.Enabled = False
            Exit Sub
        End If

        ' enable buttons based on permission
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            ' A dealer may hold the create flag without the update/delete flag, so Add and Update
            ' can end up in different states.
            If mGeneral.loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy Then
                Me.btnAgentCommissionAdd.Enabled = True
            End If
        End If

        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            If mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then
                Me.btnAgentCommissionUpdate.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards every change to txtCurrenciesPolicyName to ValidateCurrenciesData, so the
    ''' currencies buttons are recomputed on each keystroke and also when the box is set from code.
    ''' </summary>
    Private Sub txtPolicyName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCurrenciesPolicyName.TextChanged
        ValidateCurrenciesData()
    End Sub

    ''' <summary>
    ''' Re-evaluates the robo buttons on each change, so clearing the name disables both at once.
    ''' </summary>
    Private Sub txtRoboPolicyName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtRoboPolicyName.TextChanged
        ValidateRoboData()
    End Sub

    Private Sub txtAccountCopierPolicyName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAccountCopierPolicyName.TextChanged
        ValidateAccountCopierData()
    End Sub

    ''' <summary>
    ''' Calls the same account copier check as the name box. Because that check reads only the
    ''' policy name, an account id edit just re-applies the current name and permission result.
    ''' </summary>
    Private Sub txtAccountCopierAccountId_TextChanged(sender As System.Object, e As System.EventArgs)
        ValidateAccountCopierData()
    End Sub

    Private Sub txtAgentCommissionPolicyName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAgentCommissionPolicyName.TextChanged
        ValidateAgentCommissionData()
    End Sub

    ''' <summary>
    ''' Same idea as the account copier handler: the result depends only on the agent commission
    ''' policy name and the permission flags.
    ''' </summary>
    Private Sub txtAgentCommissionAccountId_TextChanged(sender As System.Object, e As System.EventArgs)
        ValidateAgentCommissionData()
    End Sub

    ''' <summary>
    ''' Rebuilds DropDownParams with one entry per parameter group the dealer may edit. A group is
    ''' added when any of its related canUpdate flags is set, and every operand of each Or is
    ''' evaluated. Entries come in a fixed order: commission, limit/stop offset, max/min, required
    ''' margin, spread, visibility, buy/sell. The first permitted group therefore becomes the
    ''' default. Example: with only canUpdateSpreadType and canUpdateVisible set, the list holds
    ''' Spread then Visibility, and Spread is selected. No entry is added for AutoOrder or
    ''' AutoMarket, so CurrentParam never takes those values from this list.
    ''' </summary>
    Sub FillParams()
        ' With no policy, the list is not cleared, so entries from an earlier fill remain in
        ' place.
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            ' Clearing first keeps repeated calls from adding the same groups again.
            DropDownParams.Items.Clear()
            Dim RDI As RadListDataItem

            ' add commission selection
            If mGeneral.loggedDealerGenericPolicy.canUpdateopenCommissionType Or
                mGeneral.loggedDealerGenericPolicy.canUpdateopenedCommissionValue Or
                mGeneral.loggedDealerGenericPolicy.canUpdateCloseCommissionType Or
                mGeneral.loggedDealerGenericPolicy.canUpdatecloseCommissionValue Or
                mGeneral.loggedDealerGenericPolicy.canUpdateIntradayCommissionType Or
                mGeneral.loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then
                ' A new item is created for each group. The same variable is reused, but each Add
                ' stores a separate object.
                RDI = New RadListDataItem
                ' Only the display text depends on CommissionAsPremium. The value stays Commission
                ' either way, so the column logic is the same under both labels.
                If CyteTro.mGeneral.CommissionAsPremium Then
                    RDI.Text = My.Resources.GeneralStrings.Premium
                Else
                    RDI.Text = My.Resources.GeneralStrings.Commission
                End If
                ' The enum value, not the text, is what DropDownParams_SelectedIndexChanged reads
                ' back into CurrentParam.
                RDI.Value = General.ParametersTypes_Enum.Commission
                DropDownParams.Items.Add(RDI)
            End If

            ' add LSO selection
            If mGeneral.loggedDealerGenericPolicy.canUpdateLimitOffset Or
                mGeneral.loggedDealerGenericPolicy.canUpdateStopOffset Or
                mGeneral.loggedDealerGenericPolicy.canUpdateLimitOffsetType Or
                mGeneral.loggedDealerGenericPolicy.canUpdateStopOffsetType Or
                mGeneral.loggedDealerGenericPolicy.canUpdatePercentage Then

                ' Any one of the five offset-related flags, including canUpdatePercentage, is
                ' enough to list this group. ShowHideColumns then shows only the columns whose own
                ' flag is set.
                RDI = New RadListDataItem
                RDI.Text = My.Resources.GeneralStrings.LimitStopOffset
                RDI.Value = General.ParametersTypes_Enum.LimitStopOffset
                DropDownParams.Items.Add(RDI)

            End If

            ' add max minimum selection
            If mGeneral.loggedDealerGenericPolicy.canUpdateMaxDeals Or
                mGeneral.loggedDealerGenericPolicy.canUpdateMinDeals Or
                mGeneral.loggedDealerGenericPolicy.canUpdateMaxQuantity Or
                mGeneral.loggedDealerGenericPolicy.canUpdateMaxValue Then

                ' Any one of the four max/min/quantity/value flags lists this group;
                ' ShowHideColumns shows only the columns that are individually permitted.
                RDI = New RadListDataItem
                RDI.Text = My.Resources.GeneralStrings.MaxMinMaxQ
                RDI.Value = General.ParametersTypes_Enum.MaxMinMaxQ
                DropDownParams.Items.Add(RDI)

            End If

            ' add Required Margin
            If mGeneral.loggedDealerGenericPolicy.canUpdateRequiredMarginType Or
                mGeneral.loggedDealerGenericPolicy.canUpdateRequiredMarginValue Then

                ' Either the type flag or the value flag lists the required margin group.
                RDI = New RadListDataItem
                RDI.Text = My.Resources.GeneralStrings.RequiredMargin
                RDI.Value = General.ParametersTypes_Enum.RequiredMargin
                DropDownParams.Items.Add(RDI)

            End If

            ' add spread
            If mGeneral.loggedDealerGenericPolicy.canUpdateSpreadType Or
                mGeneral.loggedDealerGenericPolicy.canUpdateSpreadValue Or
                mGeneral.loggedDealerGenericPolicy.canUpdateSpreadBalance Then

                ' Any of the spread type, value or balance flags lists the spread group.
                RDI = New RadListDataItem
                RDI.Text = My.Resources.GeneralStrings.Spread
                RDI.Value = General.ParametersTypes_Enum.Spread
                DropDownParams.Items.Add(RDI)

            End If

            ' add visibility
            If mGeneral.loggedDealerGenericPolicy.canUpdateVisible Then
                ' Visibility hangs on the single canUpdateVisible flag, the same flag that gates
                ' cVisible in ShowHideColumns.
                RDI = New RadListDataItem
                RDI.Text = My.Resources.GeneralStrings.Visibility
                RDI.Value = General.ParametersTypes_Enum.Visibility
                DropDownParams.Items.Add(RDI)

            End If

            ' add buy sell scheme
            If mGeneral.loggedDealerGenericPolicy.canUpdateBuyOnly Or
                mGeneral.loggedDealerGenericPolicy.canUpdateSellOnly Then

                RDI = New RadListDataItem
                ' Formatting with "{0}" yields the resource text unchanged.
                RDI.Text = String.Format("{0}", My.Resources.GeneralStrings.CanBuyCanSell)
                RDI.Value = General.ParametersTypes_Enum.CanBuySell
                DropDownParams.Items.Add(RDI)

            End If

            ' Selecting index 0 lets the SelectedIndexChanged handler set CurrentParam and call
            ' ShowHideColumns. When no group is permitted, the list stays empty with no selection,
            ' and CurrentParam keeps its earlier value.
            If DropDownParams.Items.Count > 0 Then
                DropDownParams.SelectedIndex = 0 ' set default selection
            Else
                ' no params permission
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DropDownRoboParams. Unlike FillParams, it checks no individual permission, only
    ''' that a policy exists, and it adds only the market handling entry. Limit and stop handling
    ''' therefore never become CurrentRoboParam through this list.
    ''' </summary>
    Sub FillRoboParams()
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            DropDownRoboParams.Items.Clear()
            Dim RDI As RadListDataItem
            ' Each fill adds exactly one item, so a non-null policy always leaves market handling
            ' as the only entry.
            RDI = New RadListDataItem
            RDI.Text = My.Resources.GeneralStrings.MarketHandling
            RDI.Value = General.RoboDealerParametersTypes_Enum.MarketHandling
            DropDownRoboParams.Items.Add(RDI)

            ' After a fill with a policy the list holds one entry, so market handling is always
            ' the one selected.
            If DropDownRoboParams.Items.Count > 0 Then
                DropDownRoboParams.SelectedIndex = 0 ' set default selection
            Else
                ' no params permission
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen group and refreshes the columns. The guard skips moments when the list is
    ''' empty or has nothing selected, so CurrentParam is set only from a real entry's value. And
    ''' does not short-circuit, so both conditions are evaluated; neither one reads members of the
    ''' selected item.
    ''' </summary>
    Private Sub DropDownParams_SelectedIndexChanged(sender As System.Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownParams.SelectedIndexChanged
        If DropDownParams.Items.Count > 0 And Not DropDownParams.SelectedValue Is Nothing Then
            ' The cast relies on each entry's Value being a ParametersTypes_Enum, which holds for
            ' every item FillParams adds.
            CurrentParam = CType(DropDownParams.SelectedValue, General.ParametersTypes_Enum)
            ShowHideColumns()
        End If
    End Sub

    ''' <summary>
    ''' The robo counterpart of the handler above, with the same guard against an empty list or no
    ''' selection.
    ''' </summary>
    Private Sub DropDownRoboParams_SelectedIndexChanged(sender As System.Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownRoboParams.SelectedIndexChanged
        If DropDownRoboParams.Items.Count > 0 And Not DropDownRoboParams.SelectedValue Is Nothing Then
            ' The cast relies on FillRoboParams storing a RoboDealerParametersTypes_Enum value in
            ' each entry.
            CurrentRoboParam = CType(DropDownRoboParams.SelectedValue, General.RoboDealerParametersTypes_Enum)
            ShowHideRoboColumns()
        End If
    End Sub

    ''' <summary>
    ''' Toggles each parameter column in the currencies selected-policy grid and the multi-edit
    ''' grid. If the dealer may edit a column, the selected-policy grid shows it when CurrentParam
    ''' matches its group or forceShow is True. The multi-edit grid ignores forceShow. Without
    ''' permission the column is hidden in both grids, even when forceShow is True. Example:
    ''' CurrentParam = Spread, forceShow True, spread flags set, canUpdateVisible False. The
    ''' selected grid shows the three spread columns and every other permitted column, but not
    ''' cVisible, while the multi-edit grid shows only the spread columns.
    ''' </summary>
    Sub ShowHideColumns(Optional ByVal forceShow As Boolean = False)
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            If mGeneral.loggedDealerGenericPolicy.canUpdateVisible Then
                ' forceShow lets the selected-policy grid display every permitted parameter at
                ' once, whatever group is current.
                dgrdCurrenciesSelectedPolicy.Columns.Item("cVisible").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Visibility) Or forceShow)
                ' The multi-edit grid shows only the current group's columns, so forceShow never
                ' widens it.
                dgrdMultiedit.Columns.Item("cVisible").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Visibility)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cVisible").IsVisible = False
                dgrdMultiedit.Columns.Item("cVisible").IsVisible = False
            End If
            ' BestFit runs whether the column ends up visible or hidden, and only on the
            ' selected-policy grid.
            dgrdCurrenciesSelectedPolicy.Columns.Item("cVisible").BestFit()

            ' The buy and sell columns each follow their own flag. With only canUpdateBuyOnly set,
            ' choosing the buy/sell group shows cCanBuy and hides cCanSell.
            If mGeneral.loggedDealerGenericPolicy.canUpdateBuyOnly Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCanBuy").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.CanBuySell) Or forceShow)
                dgrdMultiedit.Columns.Item("cCanBuy").IsVisible = (CurrentParam = General.ParametersTypes_Enum.CanBuySell)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCanBuy").IsVisible = False
                dgrdMultiedit.Columns.Item("cCanBuy").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cCanBuy").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateSellOnly Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCanSell").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.CanBuySell) Or forceShow)
                dgrdMultiedit.Columns.Item("cCanSell").IsVisible = (CurrentParam = General.ParametersTypes_Enum.CanBuySell)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCanSell").IsVisible = False
                dgrdMultiedit.Columns.Item("cCanSell").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cCanSell").BestFit()

            ' The limit/stop offset group spans six columns here (limit and stop offset, their
            ' types, and percentage), each gated separately.
            If mGeneral.loggedDealerGenericPolicy.canUpdateLimitOffsetType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffsetType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.LimitStopOffset) Or forceShow)
                dgrdMultiedit.Columns.Item("cLimitOffsetType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.LimitStopOffset)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffsetType").IsVisible = False
                dgrdMultiedit.Columns.Item("cLimitOffsetType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffsetType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateStopOffsetType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffsetType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.LimitStopOffset) Or forceShow)
                dgrdMultiedit.Columns.Item("cStopOffsetType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.LimitStopOffset)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffsetType").IsVisible = False
                dgrdMultiedit.Columns.Item("cStopOffsetType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffsetType").BestFit()

            ' The commission group spans six columns: open, close and intraday, each with a type
            ' and a value. FillParams lists the group if any one flag is set, but here each column
            ' follows its own flag.
            If mGeneral.loggedDealerGenericPolicy.canUpdateCloseCommissionType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCloseCommissionType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cCloseCommissionType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cCloseCommissionType").IsVisible = False
                dgrdMultiedit.Columns.Item("cCloseCommissionType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cCloseCommissionType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateIntradayCommissionType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cIntraDayCommissionType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionType").IsVisible = False
                dgrdMultiedit.Columns.Item("cIntraDayCommissionType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdatecloseCommissionValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cClosedCommissionValue").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cClosedCommissionValue").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cClosedCommissionValue").IsVisible = False
                dgrdMultiedit.Columns.Item("cClosedCommissionValue").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cClosedCommissionValue").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateIntradayCommissionValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionValue").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cIntraDayCommissionValue").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionValue").IsVisible = False
                dgrdMultiedit.Columns.Item("cIntraDayCommissionValue").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cIntraDayCommissionValue").BestFit()

            ' No FillParams entry maps to AutoOrder, so this column appears only through forceShow
            ' unless CurrentParam already holds AutoOrder.
            If mGeneral.loggedDealerGenericPolicy.canUpdateAutoOrder Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoOrders").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.AutoOrder) Or forceShow)
                dgrdMultiedit.Columns.Item("cAutoOrders").IsVisible = (CurrentParam = General.ParametersTypes_Enum.AutoOrder)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoOrders").IsVisible = False
                dgrdMultiedit.Columns.Item("cAutoOrders").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoOrders").BestFit()

            ' cLimitOffset belongs to the same group as cStopOffset, so choosing the offset group
            ' shows both when both flags are set.
            If mGeneral.loggedDealerGenericPolicy.canUpdateLimitOffset Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffset").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.LimitStopOffset) Or forceShow)
                dgrdMultiedit.Columns.Item("cLimitOffset").IsVisible = (CurrentParam = General.ParametersTypes_Enum.LimitStopOffset)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffset").IsVisible = False
                dgrdMultiedit.Columns.Item("cLimitOffset").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cLimitOffset").BestFit()

            ' As with AutoOrder, AutoMarket has no drop-down entry, so forceShow is the usual way
            ' this column becomes visible.
            If mGeneral.loggedDealerGenericPolicy.canUpdateAutoMarket Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoMarket").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.AutoMarket) Or forceShow)
                dgrdMultiedit.Columns.Item("cAutoMarket").IsVisible = (CurrentParam = General.ParametersTypes_Enum.AutoMarket)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoMarket").IsVisible = False
                dgrdMultiedit.Columns.Item("cAutoMarket").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cAutoMarket").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateMaxDeals Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumAmountPerDeal").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ) Or forceShow)
                dgrdMultiedit.Columns.Item("cMaximumAmountPerDeal").IsVisible = (CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumAmountPerDeal").IsVisible = False
                dgrdMultiedit.Columns.Item("cMaximumAmountPerDeal").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumAmountPerDeal").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateMaxQuantity Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumQuantity").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ) Or forceShow)
                dgrdMultiedit.Columns.Item("cMaximumQuantity").IsVisible = (CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumQuantity").IsVisible = False
                dgrdMultiedit.Columns.Item("cMaximumQuantity").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumQuantity").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateMaxValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumValue").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ) Or forceShow)
                dgrdMultiedit.Columns.Item("cMaximumValue").IsVisible = (CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumValue").IsVisible = False
                dgrdMultiedit.Columns.Item("cMaximumValue").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cMaximumValue").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateMinDeals Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMinimumAmountPerDeal").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ) Or forceShow)
                dgrdMultiedit.Columns.Item("cMinimumAmountPerDeal").IsVisible = (CurrentParam = General.ParametersTypes_Enum.MaxMinMaxQ)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cMinimumAmountPerDeal").IsVisible = False
                dgrdMultiedit.Columns.Item("cMinimumAmountPerDeal").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cMinimumAmountPerDeal").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateopenCommissionType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cOpenCommissionType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionType").IsVisible = False
                dgrdMultiedit.Columns.Item("cOpenCommissionType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateopenedCommissionValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionValue").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Commission) Or forceShow)
                dgrdMultiedit.Columns.Item("cOpenCommissionValue").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Commission)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionValue").IsVisible = False
                dgrdMultiedit.Columns.Item("cOpenCommissionValue").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cOpenCommissionValue").BestFit()

            ' cRequiredMargin follows canUpdateRequiredMarginValue, while cRequiredMarginType
            ' below follows the type flag, so the two can differ.
            If mGeneral.loggedDealerGenericPolicy.canUpdateRequiredMarginValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMargin").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.RequiredMargin) Or forceShow)
                dgrdMultiedit.Columns.Item("cRequiredMargin").IsVisible = (CurrentParam = General.ParametersTypes_Enum.RequiredMargin)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMargin").IsVisible = False
                dgrdMultiedit.Columns.Item("cRequiredMargin").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMargin").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateRequiredMarginType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMarginType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.RequiredMargin) Or forceShow)
                dgrdMultiedit.Columns.Item("cRequiredMarginType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.RequiredMargin)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMarginType").IsVisible = False
                dgrdMultiedit.Columns.Item("cRequiredMarginType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cRequiredMarginType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateSpreadValue Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpread").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Spread) Or forceShow)
                dgrdMultiedit.Columns.Item("cSpread").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Spread)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpread").IsVisible = False
                dgrdMultiedit.Columns.Item("cSpread").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cSpread").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateSpreadBalance Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadBalance").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Spread) Or forceShow)
                dgrdMultiedit.Columns.Item("cSpreadBalance").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Spread)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadBalance").IsVisible = False
                dgrdMultiedit.Columns.Item("cSpreadBalance").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadBalance").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateSpreadType Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadType").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.Spread) Or forceShow)
                dgrdMultiedit.Columns.Item("cSpreadType").IsVisible = (CurrentParam = General.ParametersTypes_Enum.Spread)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadType").IsVisible = False
                dgrdMultiedit.Columns.Item("cSpreadType").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cSpreadType").BestFit()

            If mGeneral.loggedDealerGenericPolicy.canUpdateStopOffset Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffset").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.LimitStopOffset) Or forceShow)
                dgrdMultiedit.Columns.Item("cStopOffset").IsVisible = (CurrentParam = General.ParametersTypes_Enum.LimitStopOffset)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffset").IsVisible = False
                dgrdMultiedit.Columns.Item("cStopOffset").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cStopOffset").BestFit()

            ' cPercentage belongs to the limit/stop offset group, matching the part
            ' canUpdatePercentage plays in FillParams.
            If mGeneral.loggedDealerGenericPolicy.canUpdatePercentage Then
                dgrdCurrenciesSelectedPolicy.Columns.Item("cPercentage").IsVisible = ((CurrentParam = General.ParametersTypes_Enum.LimitStopOffset) Or forceShow)
                dgrdMultiedit.Columns.Item("cPercentage").IsVisible = (CurrentParam = General.ParametersTypes_Enum.LimitStopOffset)
            Else
                dgrdCurrenciesSelectedPolicy.Columns.Item("cPercentage").IsVisible = False
                dgrdMultiedit.Columns.Item("cPercentage").IsVisible = False
            End If
            dgrdCurrenciesSelectedPolicy.Columns.Item("cPercentage").BestFit()

        End If
    End Sub

    ''' <summary>
    ''' Toggles the robo dealer columns in three groups of mode, value and markup, with the same
    ''' forceShow split as ShowHideColumns. There is no per-column permission check beyond the
    ''' policy existing. BestFit is applied to the multi-edit grid rather than the selected-policy
    ''' grid. Because FillRoboParams offers only market handling, a selection from the list leaves
    ''' the multi-edit grid's limit and stop columns hidden. In the selected-policy grid those
    ''' columns appear only when forceShow is True.
    ''' </summary>
    Sub ShowHideRoboColumns(Optional ByVal forceShow As Boolean = False)
        If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
            ' robo dealer market handling parameters
            dgrdRoboSelectedPolicy.Columns.Item("cMarketMode").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling) Or forceShow)
            ' All three market columns share one condition, so they are always shown or hidden
            ' together in each grid.
            dgrdRoboSelectedPolicy.Columns.Item("cMarketValue").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling) Or forceShow)
            dgrdRoboSelectedPolicy.Columns.Item("cMarketMarkup").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling) Or forceShow)
            dgrdRoboMultiedit.Columns.Item("cMarketMode").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling)
            dgrdRoboMultiedit.Columns.Item("cMarketValue").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling)
            dgrdRoboMultiedit.Columns.Item("cMarketMarkup").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.MarketHandling)
            ' BestFit runs after the visibility change so widths are measured for the new state;
            ' the selected-policy robo grid is not resized here.
            dgrdRoboMultiedit.Columns.Item("cMarketMode").BestFit()
            dgrdRoboMultiedit.Columns.Item("cMarketValue").BestFit()
            dgrdRoboMultiedit.Columns.Item("cMarketMarkup").BestFit()

            ' robo dealer limit handling parameters
            dgrdRoboSelectedPolicy.Columns.Item("cLimitMode").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling) Or forceShow)
            ' The limit handling columns follow CurrentRoboParam = LimitHandling, which the drop
            ' down never supplies, so forceShow is what shows them in the selected-policy grid.
            dgrdRoboSelectedPolicy.Columns.Item("cLimitValue").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling) Or forceShow)
            dgrdRoboSelectedPolicy.Columns.Item("cLimitMarkup").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling) Or forceShow)
            dgrdRoboMultiedit.Columns.Item("cLimitMode").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling)
            dgrdRoboMultiedit.Columns.Item("cLimitValue").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling)
            dgrdRoboMultiedit.Columns.Item("cLimitMarkup").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.LimitHandling)
            dgrdRoboMultiedit.Columns.Item("cLimitMode").BestFit()
            dgrdRoboMultiedit.Columns.Item("cLimitValue").BestFit()
            dgrdRoboMultiedit.Columns.Item("cLimitMarkup").BestFit()

            ' robo dealer stop handling parameters
            dgrdRoboSelectedPolicy.Columns.Item("cStopMode").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling) Or forceShow)
            ' The stop handling columns behave like the limit ones: hidden in the multi-edit grid
            ' unless CurrentRoboParam holds StopHandling, and shown in the selected-policy grid
            ' with forceShow.
            dgrdRoboSelectedPolicy.Columns.Item("cStopValue").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling) Or forceShow)
            dgrdRoboSelectedPolicy.Columns.Item("cStopMarkup").IsVisible = ((CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling) Or forceShow)
            dgrdRoboMultiedit.Columns.Item("cStopMode").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling)
            dgrdRoboMultiedit.Columns.Item("cStopValue").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling)
            dgrdRoboMultiedit.Columns.Item("cStopMarkup").IsVisible = (CurrentRoboParam = General.RoboDealerParametersTypes_Enum.StopHandling)
            dgrdRoboMultiedit.Columns.Item("cStopMode").BestFit()
            dgrdRoboMultiedit.Columns.Item("cStopValue").BestFit()
            dgrdRoboMultiedit.Columns.Item("cStopMarkup").BestFit()

        End If
    End Sub


    ''' <summary>
    ''' The label names the action a click would take. If the currencies grid has at least one
    ''' group, the button offers to disable grouping; otherwise it offers to enable it. Call it
    ''' after grouping changes so the text stays in step. Unlike the other methods here, it does no
    ''' policy check.
    ''' </summary>
    Sub ChangeEnableGroupingBtnText()
        If dgrdCurrenciesSelectedPolicy.Groups.Count > 0 Then
            btnEnabledDisableGroupng.Text = My.Resources.GeneralStrings.DisableGrouping
        Else
            btnEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping
        End If
    End Sub

End Class
