' Handles the generic-settings, currencies and robo-dealer tabs of a client-policy form. The
' generic tab binds its enum drop-downs from dictionaries and re-checks every input on each edit
' to turn the add and update buttons on or off. Its update handler compares the form against the
' stored copy of the displayed policy and sends only the edited fields, for every checked policy.
' The currencies and robo create handlers each build a create model plus a detail list copied from
' an in-memory dictionary, and pass both to a request helper. All four request handlers dispose
' their models after the call, then re-freeze the tab's controls.
Imports Telerik.WinControls.UI
Imports System.Net.Http
Imports StackExchange.Redis

Imports mTaskbar = NewsTicker.mTaskBar
Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Generic Operations"

    ''' <summary>
    ''' Update currently selected client generic policy
    ''' </summary>
    Private Sub btnGenericUpdate_Click(sender As Object, e As EventArgs) Handles btnGenericUpdate.Click
        '   populate the update model
        Dim pPolicyIds As List(Of Long) = GetSelectedGenericPolicyIds()
        If pPolicyIds.Count = 0 Then
            If GroupGenericSelectedPolicies.Tag Is Nothing Then
                SetGenericNote(My.Resources.GeneralStrings.SelectPolicy, False)
                Exit Sub
            Else
                pPolicyIds.Add(GroupGenericSelectedPolicies.Tag)
            End If
        End If
        ' The confirmation lists the target policies as text built from the ids and the dealer's
        ' permissioned policy dictionary; any answer other than Yes ends the update before
        ' anything is read or sent.
        If Message(My.Resources.GeneralStrings.DoYouWantToUpdate & " [" & GetPoliciesCheckedNodesConfirmationText(pPolicyIds, permessionedClientGenericPoliciesDicc) & "] ?", My.Resources.GeneralStrings.ClientGenericPolicies, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        ' The baseline for the comparisons below is always the displayed policy, even when several
        ' rows are checked, so "unchanged" means equal to that one policy's stored values, not to
        ' each target's.
        Dim pClientGenericPolicy As ClientGenericPolicy = Nothing
        If clientGenericPoliciesDicc.ContainsKey(GroupGenericSelectedPolicies.Tag) Then
            pClientGenericPolicy = clientGenericPoliciesDicc(GroupGenericSelectedPolicies.Tag)
        End If
        ' If the displayed id is not in the cached dictionary, no request is sent, even though the
        ' user already confirmed.
        If pClientGenericPolicy Is Nothing Then Exit Sub

        ' Each flag comes from the privileges grid by its row id.
        Dim pAutoLiquidation As Boolean = GetGenericPrivilegeValueByID("autoLiquidation")
        Dim pEnableGaldaRix As Boolean = GetGenericPrivilegeValueByID("enableGaldaRix")
        Dim pSendMarginCallEmail As Boolean = GetGenericPrivilegeValueByID("sendMarginCallEmail")
        Dim pHedgeOnMarginCall As Boolean = GetGenericPrivilegeValueByID("hedgeOnMarginCall")
        Dim pPartialLiquidation As Boolean = GetGenericPrivilegeValueByID("partialLiquidation")
        Dim pDailyStatement As Boolean = GetGenericPrivilegeValueByID("dailyStatement")
        Dim pEnableHedging As Boolean = GetGenericPrivilegeValueByID("enableHedging")
        Dim pMonthlyStatement As Boolean = GetGenericPrivilegeValueByID("monthlyStatement")
        Dim pWeeklyStatement As Boolean = GetGenericPrivilegeValueByID("weeklyStatement")

        ' Each drop-down's SelectedValue is the Key of the bound dictionary entry (see the Fill
        ' methods), so the enum values arrive directly without mapping the display text.
        Dim pGMTOffsetID As String = DropDownGMTOffset.SelectedValue
        Dim pPolicyName As String = txtGenericPolicyName.Text
        Dim pSlideNewsText As String = txtSlideNews.Text
        Dim pHedgingCalculationType_Enum As General.HedgeCalculationType_Enum = DropDownHedgeCalcType.SelectedValue
        Dim pOpenCommissionHedge_Enum As General.HedgeCalculationType_Enum = DropDownOpenCommissionHedge.SelectedValue
        Dim pCloseCommissionHedge_Enum As General.HedgeCalculationType_Enum = DropDownCloseCommissionHedge.SelectedValue

        Dim OpenCommissionSameDay_Enum As General.SameDayCloseCalculationType_Enum = DropDownOpenCommissionSameDay.SelectedValue
        Dim CloseCommissionSameDay_Enum As General.SameDayCloseCalculationType_Enum = DropDownCloseCommissionSameDay.SelectedValue

        ' Decimal.Parse with NumberStyles.Any accepts signs, thousands separators, currency
        ' symbols and exponents in the current culture, e.g. "1,250.5" gives 1250.5 under an en-US
        ' culture; text that is not a number throws, and ValidateGenericData keeps the button
        ' disabled in that case.
        Dim pLiquidationPoint As Decimal = Decimal.Parse(txtLiquidationPoint.Text, System.Globalization.NumberStyles.Any)
        Dim pLiquidationType_Enum As General.LiquidationType_Enum = DropDownLiquidationType.SelectedValue
        Dim pMarginCallType_Enum As General.MarginCallType_Enum = DropDownMarginCallType.SelectedValue
        Dim pMarginCallValue As Decimal = Decimal.Parse(txtMarginCallValue.Text, System.Globalization.NumberStyles.Any)
        ' Max quantity may be left empty, so it goes through a helper rather than Decimal.Parse.
        Dim pMaxQuantityValue As Decimal = GetMaxQuantityTextValue(txtMaxQuantity.Text)

        Dim pStatementFooter As String = txtStatementFooter.Text
        Dim pStatementheader As String = txtStatementHeader.Text

        ' Every field below follows one rule: Nothing when the edited value equals the stored one,
        ' otherwise the edited value. For example, with LiquidationPoint stored as 50 and "50" in
        ' the box the field is Nothing; typing "60" sends 60.
        Dim pModel As ClientGenericPolicyModel = New ClientGenericPolicyModel
        ' The model carries the target ids from the first step, which may be the single displayed
        ' id added as a fallback.
        pModel.policyIds = pPolicyIds

        ' IIf evaluates both branches and returns Object, so the result is converted to each
        ' property's type on assignment.
        pModel.AutoLiquidation = IIf(pClientGenericPolicy.AutoLiquidation = pAutoLiquidation, Nothing, pAutoLiquidation)
        pModel.EnableGaldaRix = IIf(pClientGenericPolicy.EnableGaldaRix = pEnableGaldaRix, Nothing, pEnableGaldaRix)
        pModel.SendMarginCallEmail = IIf(pClientGenericPolicy.SendMarginCallEmail = pSendMarginCallEmail, Nothing, pSendMarginCallEmail)
        pModel.HedgeOnMarginCall = IIf(pClientGenericPolicy.HedgeOnMarginCall = pHedgeOnMarginCall, Nothing, pHedgeOnMarginCall)
        pModel.PartialLiquidation = IIf(pClientGenericPolicy.PartialLiquidation = pPartialLiquidation, Nothing, pPartialLiquidation)
        pModel.DailyStatement = IIf(pClientGenericPolicy.DailyStatement = pDailyStatement, Nothing, pDailyStatement)
        pModel.EnableHedging = IIf(pClientGenericPolicy.EnableHedging = pEnableHedging, Nothing, pEnableHedging)

        pModel.GmtOffset = IIf(pClientGenericPolicy.GmtOffset = pGMTOffsetID, Nothing, pGMTOffsetID)
        pModel.HedgeCalculationType = IIf(pClientGenericPolicy.HedgeCalculationType = pHedgingCalculationType_Enum, Nothing, pHedgingCalculationType_Enum)
        pModel.LiquidationPoint = IIf(pClientGenericPolicy.LiquidationPoint = pLiquidationPoint, Nothing, pLiquidationPoint)
        pModel.LiquidationType = IIf(pClientGenericPolicy.LiquidationType = pLiquidationType_Enum, Nothing, pLiquidationType_Enum)
        pModel.MarginCallType = IIf(pClientGenericPolicy.MarginCallType = pMarginCallType_Enum, Nothing, pMarginCallType_Enum)
        pModel.MarginCallValue = IIf(pClientGenericPolicy.MarginCallValue = pMarginCallValue, Nothing, pMarginCallValue)
        pModel.MaxQuantityAllCurrencies = IIf(pClientGenericPolicy.MaxQuantityAllCurrencies = pMaxQuantityValue, Nothing, pMaxQuantityValue)
        pModel.MonthlyStatement = IIf(pClientGenericPolicy.MonthlyStatement = pMonthlyStatement, Nothing, pMonthlyStatement)
        pModel.SlideNews = IIf(pClientGenericPolicy.SlideNews = pSlideNewsText, Nothing, pSlideNewsText)
        pModel.StatementFooter = IIf(pClientGenericPolicy.StatementFooter = pStatementFooter, Nothing, pStatementFooter)
        pModel.StatementHeader = IIf(pClientGenericPolicy.StatementHeader = pStatementheader, Nothing, pStatementheader)
        pModel.WeeklyStatement = IIf(pClientGenericPolicy.WeeklyStatement = pWeeklyStatement, Nothing, pWeeklyStatement)

        pModel.CalculateOpenCommissionType = IIf(pClientGenericPolicy.OpenCalculationType = pOpenCommissionHedge_Enum, Nothing, pOpenCommissionHedge_Enum)
        pModel.CalculateCloseCommissionType = IIf(pClientGenericPolicy.CloseCalculationType = pCloseCommissionHedge_Enum, Nothing, pCloseCommissionHedge_Enum)
        pModel.OpenCommissionOnSameDayCloseId = IIf(pClientGenericPolicy.OpenCommissionOnSameDayCloseId = OpenCommissionSameDay_Enum, Nothing, OpenCommissionSameDay_Enum)
        pModel.CloseCommissionOnSameDayCloseId = IIf(pClientGenericPolicy.CloseCommissionOnSameDayCloseId = CloseCommissionSameDay_Enum, Nothing, CloseCommissionSameDay_Enum)
        ' With several targets the name is never sent, so one name cannot be copied onto many
        ' policies; with one target it follows the same changed-only rule.
        If pPolicyIds.Count > 1 Then
            pModel.PolicyName = Nothing
        Else
            pModel.PolicyName = IIf(pClientGenericPolicy.PolicyName = pPolicyName, Nothing, pPolicyName)
        End If

        ' The model is disposed right after the request helper returns, and the controls are
        ' re-frozen and the privilege checks cleared only after that.
        Call RequestUpdateClientGenericPolicy(pModel, Me)
        pModel.Dispose()
        FreezeUnFreezeGenericControls(True)
        ResetGenericMenus()
    End Sub

    ''' <summary>
    ''' Fill the drop down list box with all available hedging types.
    ''' </summary>
    Public Sub FillHedgingCalculationTypes()
        ' The data source is cleared before DisplayMember and ValueMember are set, so the old
        ' binding never tries to resolve them.
        DropDownHedgeCalcType.DataSource = Nothing
        Dim keysValues As New Dictionary(Of General.HedgeCalculationType_Enum, String)
        keysValues.Add(General.HedgeCalculationType_Enum.Dont_Compute_Hedge_Positions, My.Resources.GeneralStrings.DontComputeHedgePositions)
        keysValues.Add(General.HedgeCalculationType_Enum.Compute_One_of_Two_Hedge_Positions, My.Resources.GeneralStrings.ComputeOneofTwoHedgePositions)
        keysValues.Add(General.HedgeCalculationType_Enum.Compute_Both_Hedge_Positions, My.Resources.GeneralStrings.ComputeBothHedgePositions)

        DropDownHedgeCalcType.DisplayMember = "Value"
        DropDownHedgeCalcType.ValueMember = "Key"
        ' A BindingSource over a Dictionary exposes KeyValuePair items, which is why "Key" and
        ' "Value" work as the member names.
        DropDownHedgeCalcType.DataSource = New BindingSource(keysValues, Nothing)
        ' Only the local reference is released; the BindingSource still refers to the dictionary.
        keysValues = Nothing
    End Sub

    ''' <summary>
    ''' Fill the drop down list box with all available liquidation types.
    ''' </summary>
    Public Sub FillLiquidationTypes()
        DropDownLiquidationType.DataSource = Nothing
        Dim keysValues As New Dictionary(Of General.LiquidationType_Enum, String)
        ' When CommissionAsPremium is set only the captions change (Value and ValueLevel instead
        ' of Equity and MarginLevel); the enum keys bound as values stay the same, so updates read
        ' identical values either way.
        keysValues.Add(General.LiquidationType_Enum.Equity, CStr(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Value, My.Resources.GeneralStrings.Equity)))
        keysValues.Add(General.LiquidationType_Enum.MarginLevel, CStr(IIf(CommissionAsPremium, My.Resources.GeneralStrings.ValueLevel, My.Resources.GeneralStrings.MarginLevel)))

        DropDownLiquidationType.DisplayMember = "Value"
        DropDownLiquidationType.ValueMember = "Key"
        DropDownLiquidationType.DataSource = New BindingSource(keysValues, Nothing)
        keysValues = Nothing
    End Sub

    ''' <summary>
    ''' Fill the drop down list box with all available margin call types.
    ''' </summary>
    Public Sub FillMarginCallTypes()
        ' Same binding pattern and premium-dependent captions as FillLiquidationTypes, with
        ' margin-call enum keys.
        DropDownMarginCallType.DataSource = Nothing
        Dim keysValues As New Dictionary(Of General.MarginCallType_Enum, String)
        keysValues.Add(General.MarginCallType_Enum.Equity, CStr(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Value, My.Resources.GeneralStrings.Equity)))
        keysValues.Add(General.MarginCallType_Enum.MarginLevel, CStr(IIf(CommissionAsPremium, My.Resources.GeneralStrings.ValueLevel, My.Resources.GeneralStrings.MarginLevel)))

        DropDownMarginCallType.DisplayMember = "Value"
        DropDownMarginCallType.ValueMember = "Key"
        DropDownMarginCallType.DataSource = New BindingSource(keysValues, Nothing)
        keysValues = Nothing
    End Sub

    ''' <summary>
    ''' Collects the PolicyId of every grid row whose Selected cell is checked; returns an empty
    ''' list, never Nothing, when none are, which btnGenericUpdate_Click relies on for its fallback.
    ''' </summary>
    Public Function GetSelectedGenericPolicyIds() As List(Of Long)
        Dim pSelectedIds As New List(Of Long)
        For Each row As GridViewRowInfo In dgrdGenericPolicies.Rows
            ' The DBNull test runs first, and AndAlso short-circuits, so CBool never sees a DBNull
            ' cell.
            If Not IsDBNull(row.Cells(SharedColumns.Selected).Value) AndAlso CBool(row.Cells(SharedColumns.Selected).Value) Then
                pSelectedIds.Add(CLng(row.Cells(PoliciesColumns.PolicyId).Value))
            End If
        Next
        Return pSelectedIds
    End Function

    ''' <summary>
    ''' Inputs are valid when every drop-down shows text, the policy name is non-empty, the
    ''' liquidation point and margin-call value are non-negative numbers, and max quantity is either
    ''' empty or a non-negative number. Val reads the leading number, so "12" gives 12 and "-3"
    ''' fails the check.
    ''' </summary>
    Private Sub ValidateGenericData()
        'Validate generic data inputs and enable Generic buttons
        If DropDownGMTOffset.Text <> "" AndAlso
            DropDownHedgeCalcType.Text <> "" AndAlso
            DropDownOpenCommissionHedge.Text <> "" AndAlso
            DropDownOpenCommissionSameDay.Text <> "" AndAlso
            DropDownCloseCommissionSameDay.Text <> "" AndAlso
            DropDownCloseCommissionHedge.Text <> "" AndAlso
            DropDownLiquidationType.Text <> "" AndAlso
            DropDownMarginCallType.Text <> "" AndAlso
            IsNumeric(txtLiquidationPoint.Text) AndAlso Val(txtLiquidationPoint.Text) >= 0 AndAlso
            IsNumeric(txtMarginCallValue.Text) AndAlso Val(txtMarginCallValue.Text) >= 0 AndAlso
            ((IsNumeric(txtMaxQuantity.Text) AndAlso Val(txtMaxQuantity.Text) >= 0) OrElse txtMaxQuantity.Text = String.Empty) AndAlso
            txtGenericPolicyName.Text <> "" Then

            ' Valid input enables a button only if the logged dealer's generic policy grants the
            ' matching right; without that right the button is left in whatever state it already
            ' had, not forced off.
            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanCreateClientGenericPolicy Then
                btnGenericAdd.Enabled = True
            End If

            If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then
                btnGenericUpdate.Enabled = True
            End If
        Else
            ' Invalid input always disables both buttons, whatever the dealer's rights.
            btnGenericAdd.Enabled = False
            btnGenericUpdate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This handler and each TextChanged handler below re-run the full validation, so the button
    ''' states track every edit to any input that ValidateGenericData checks.
    ''' </summary>
    Private Sub txtGenericPolicyName_TextChanged(sender As Object, e As EventArgs) Handles txtGenericPolicyName.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub txtLiquidationPoint_TextChanged(sender As Object, e As EventArgs) Handles txtLiquidationPoint.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownLiquidationType_TextChanged(sender As Object, e As EventArgs) Handles DropDownLiquidationType.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownMarginCallType_TextChanged(sender As Object, e As EventArgs) Handles DropDownMarginCallType.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub txtMarginCallValue_TextChanged(sender As Object, e As EventArgs) Handles txtMarginCallValue.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub txtMaxQuantity_TextChanged(sender As Object, e As EventArgs) Handles txtMaxQuantity.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownHedgeCalcType_TextChanged(sender As Object, e As EventArgs) Handles DropDownHedgeCalcType.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownOpenCommissionHedge_TextChanged(sender As Object, e As EventArgs) Handles DropDownOpenCommissionHedge.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownOpenCommissionSameDay_TextChanged(sender As Object, e As EventArgs) Handles DropDownOpenCommissionSameDay.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownCloseCommissionSameDay_TextChanged(sender As Object, e As EventArgs) Handles DropDownCloseCommissionSameDay.TextChanged
        ValidateGenericData()
    End Sub


    Private Sub DropDownCloseCommissionHedge_TextChanged(sender As Object, e As EventArgs) Handles DropDownCloseCommissionHedge.TextChanged
        ValidateGenericData()
    End Sub

    Private Sub DropDownGMTOffset_TextChanged(sender As Object, e As EventArgs) Handles DropDownGMTOffset.TextChanged
        ValidateGenericData()
    End Sub

    'Select - Unselect all generic privilages checkboxes in ViewGenericPolicyGridView
    Private Sub SelectUnSelectAllGenericPrivRows(IsSelect As Boolean)
        For Each row As DataRow In vClientGenericSelectedPolicyTable.Rows
            row("Enabled?") = IsSelect
        Next
    End Sub

    ''' <summary>
    ''' The menu item's caption also serves as its state: showing "Select all" means the next click
    ''' checks every row and flips the caption, and the other caption does the reverse.
    ''' </summary>
    Private Sub RadMenuItemSelectPermessions_Click(sender As Object, e As EventArgs) Handles MenuItemSelectAllClientGenericPolicies2.Click
        If MenuItemSelectAllClientGenericPolicies2.Text = My.Resources.GeneralStrings.SelectAll Then
            MenuItemSelectAllClientGenericPolicies2.Text = My.Resources.GeneralStrings.UnselectAll
            SelectUnSelectAllGenericPrivRows(True)
        Else
            MenuItemSelectAllClientGenericPolicies2.Text = My.Resources.GeneralStrings.SelectAll
            SelectUnSelectAllGenericPrivRows(False)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid's default context menu with the form's select/unselect menu.
    ''' </summary>
    Private Sub dgrdGenericSelectedPolicy_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdGenericSelectedPolicy.ContextMenuOpening
        e.ContextMenu = RadContextMenuClientGenPolicies2.DropDown
    End Sub

    ''' <summary>
    ''' A right click also opens the same menu at the pointer, relative to the grid.
    ''' </summary>
    Private Sub dgrdGenericSelectedPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdGenericSelectedPolicy.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RadContextMenuClientGenPolicies2.Show(dgrdGenericSelectedPolicy, e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Called after an update so the caption and the row checks agree again, both back to the
    ''' unselected state.
    ''' </summary>
    Private Sub ResetGenericMenus()
        MenuItemSelectAllClientGenericPolicies2.Text = My.Resources.GeneralStrings.SelectAll
        SelectUnSelectAllGenericPrivRows(False)
    End Sub

#End Region
#Region "Currencies Operations"

    ''' <summary>
    ''' This close button and those on the robo, account-copier and agent-commission tabs all just
    ''' close the whole form.
    ''' </summary>
    Private Sub btnCurrenciesCancel_Click(sender As Object, e As EventArgs) Handles btnCurrenciesCancel.Click
        Me.Close()
    End Sub

#End Region
#Region "Robo Operations"

    Private Sub btnRoboClose_Click(sender As Object, e As EventArgs) Handles btnRoboClose.Click
        Me.Close()
    End Sub

#End Region
#Region "Account Copier Operations"

    Private Sub btnAccountCopierClose_Click(sender As Object, e As EventArgs) Handles btnAccountCopierClose.Click
        Me.Close()
    End Sub

#End Region
#Region "Agent Commission Operations"

    Private Sub btnAgentCommissionClose_Click(sender As Object, e As EventArgs) Handles btnAgentCommissionClose.Click
        Me.Close()
    End Sub

#End Region
#Region "Create and Update Operations"

''' <summary>
''' Creates a currency policy in one request: the create model holds the name, parent, default
''' policy and type, and the update model holds the per-currency details.
''' </summary>
Private Sub BtnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnCurrenciesAdd.Click
            ' Parent stays 0 when the parent drop-down has no selection.
            Dim pParentId As Long = 0
            If DropDownParent.SelectedValue IsNot Nothing Then
                pParentId = DropDownParent.SelectedValue
            End If
            ' DefaultPolicyId is the policy currently shown in the currencies group box; CType is
            ' needed because IIf returns Object.
            Dim pModel As CreateClientCurrencyPolicyModel = New CreateClientCurrencyPolicyModel With {
                .PolicyName = txtCurrenciesPolicyName.Text,
                .ParentId = pParentId,
                .DefaultPolicyId = GroupCurrenciesSelectedPolicies.Tag,
                .PolicyTypeId = CType(IIf(chkIsGroup.Checked, General.PolicyTypeEnum.Group, General.PolicyTypeEnum.Policy), General.PolicyTypeEnum)
                }
        ' PolicyIds is an empty list because the new policy has no id yet.
        Dim pUpdateModel As UpdateClientCurrenciesPolicyModel = New UpdateClientCurrenciesPolicyModel With {
                    .PolicyIds = New List(Of Long)
                }
        With pUpdateModel
            ' One detail form is built per entry in CurrentDic, copying each currency's fields one
            ' to one, so the new policy starts with whatever is in that dictionary at click time.
            .UpdateClientCurrencyPolicyDetailForm = New DisposableList(Of UpdateClientCurrencyPolicyDetailForm)(
                        (From element In CurrentDic.Values
                        Select New UpdateClientCurrencyPolicyDetailForm With {
                        .CloseCommissionType = element.CloseCommissionType,
                        .ClosedCommissionValue = element.ClosedCommissionValue,
                        .CurrencyId = element.CurrencyId,
                        .EntryAutoBroker = element.EntryAutoBroker,
                        .LimitOffset = element.LimitOffset,
                        .MarketAutoBroker = element.MarketAutoBroker,
                        .MaximumAmountPerDeal = element.MaximumAmountPerDeal,
                        .MaximumQuantity = element.MaximumQuantity,
                        .MaximumValue = element.MaximumValue,
                        .Percentage = element.Percentage,
                        .MinimumAmountPerDeal = element.MinimumAmountPerDeal,
                        .OpenCommissionType = element.OpenCommissionType,
                        .OpenCommissionValue = element.OpenCommissionValue,
                        .IntraDayCommissionType = element.IntraDayCommissionType,
                        .IntraDayCommissionValue = element.IntraDayCommissionValue,
                        .RequiredMargin = element.RequiredMargin,
                        .RequiredMarginType = element.RequiredMarginType,
                        .Spread = element.Spread,
                        .SpreadBalance = element.SpreadBalance,
                        .SpreadType = element.SpreadType,
                        .StopOffset = element.StopOffset,
                        .Visible = element.Visible,
                        .BuyOnly = element.BuyOnly,
                        .SellOnly = element.SellOnly,
                        .LimitOffsetType = element.LimitOffsetType,
                        .StopOffsetType = element.StopOffsetType
                        }).ToList()
            )
        End With


        ' Both models are disposed as soon as the request helper returns, then the currency
        ' controls are frozen.
        Call RequestCreateClientCurrenciesPolicy(pModel, pUpdateModel, Me)
        pModel.Dispose()
        pUpdateModel.Dispose()
            FreezeUnFreezeCurrenciesControls(True)
        End Sub

        ''' <summary>
        ''' Same create flow as the currency add: parent 0 when none is selected, group or single
        ''' policy from the checkbox, and no default policy id.
        ''' </summary>
        Private Sub btnRoboAdd_Click(sender As Object, e As EventArgs) Handles btnRoboAdd.Click
            Dim pParentId As Long = 0
            If DropDownRoboParent.SelectedValue IsNot Nothing Then
                pParentId = DropDownRoboParent.SelectedValue
            End If
            Dim pModel As CreateRoboDealerPolicyModel = New CreateRoboDealerPolicyModel With {
                .PolicyName = txtRoboPolicyName.Text,
                .ParentId = pParentId,
                .PolicyTypeId = CType(IIf(chkRoboIsGroup.Checked, General.PolicyTypeEnum.Group, General.PolicyTypeEnum.Policy), General.PolicyTypeEnum)
                }
            Dim pUpdateModel As UpdateRoboDealerPolicyModel = New UpdateRoboDealerPolicyModel With {
                        .PolicyIds = New List(Of Long)
                    }
            With pUpdateModel
                ' One robo detail form per entry in CurrentRoboDic, copying the limit, market and
                ' stop handling mode, value and markup for each currency.
                .UpdateRoboDealerPolicyDetailFormList = New DisposableList(Of UpdateRoboDealerPolicyDetailForm)(
                        (From element In CurrentRoboDic.Values
                        Select New UpdateRoboDealerPolicyDetailForm With {
                                .CurrencyId = element.CurrencyId,
                                .LimitHandlingMarkup = element.LimitHandlingMarkup,
                                .LimitHandlingMode = element.LimitHandlingMode,
                                .LimitHandlingValue = element.LimitHandlingValue,
                                .MarketHandlingMarkup = element.MarketHandlingMarkup,
                                .MarketHandlingMode = element.MarketHandlingMode,
                                .MarketHandlingValue = element.MarketHandlingValue,
                                .StopHandlingMarkup = element.StopHandlingMarkup,
                                .StopHandlingMode = element.StopHandlingMode,
                                .StopHandlingValue = element.StopHandlingValue
                                }).ToList()
                    )
            End With

            ' As with currencies, the models are disposed right after the request helper returns,
            ' and the robo controls are re-frozen afterwards.
            Call RequestCreateRoboDealerPolicy(pModel, pUpdateModel, Me)
            pModel.Dispose()
            pUpdateModel.Dispose()
            FreezeUnFreezeRoboControls(True)
        End Sub

#End Region

End Class
