' Sets up the starting states of the client-policy form's tabs. It enables or disables the
' account-copier and agent-commission buttons as the logged dealer's rights allow. It turns a
' policy id into either a stored policy or a freshly built default, and fills the one-row
' multi-edit grids. Each default builder creates one details entry per currency in symbolsDic,
' resets that tab's header controls and passes the in-memory policy to the tab's Bind...GridView
' method. The Map... routines give the grid combo-box columns small DataTables whose ID column is
' typed to the matching enum, so the enum values that the fill routines write into cells appear as
' names. The default numbers are written twice, once in the default builders and once in the
' multi-edit fillers, so a change to one set should be made in the other too.
Imports CyteTro.General
Imports CyteTro.Dealer
Imports CyteTro.CultureManager
Imports System.Security.Permissions
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports CyteTro.My.Resources

Partial Public Class frmClientsPolicies
    Inherits RadTabbedForm


#Region "            X - Functions"
    ''' <summary>
    ''' Freeze True disables the account-copier buttons and False enables them, but only for buttons
    ''' the dealer's generic policy grants. A button whose right is missing is never touched, and
    ''' when loggedDealerGenericPolicy is Nothing no button changes at all. Unfreezing therefore
    ''' cannot enable a button the dealer has no right to.
    ''' </summary>
    Public Sub FreezeUnFreezeAccountCopierControls(Freeze As Boolean)
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanCreateAccountCopierPolicy Then
            btnAccountCopierAdd.Enabled = Not Freeze
        End If
        ' Update and Delete depend on the same right, which is checked again for each button. Add
        ' depends on the separate create right.
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then
            btnAccountCopierUpdate.Enabled = Not Freeze
        End If
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then
            btnAccountCopierDelete.Enabled = Not Freeze
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the account-copier version, applied to the agent-commission
    ''' buttons and their create and update/delete rights. A missing policy object or a missing
    ''' right leaves that button as it was.
    ''' </summary>
    Public Sub FreezeUnFreezeAgentCommissionControls(Freeze As Boolean)
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy Then
            btnAgentCommissionAdd.Enabled = Not Freeze
        End If
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then
            btnAgentCommissionUpdate.Enabled = Not Freeze
        End If
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then
            btnAgentCommissionDelete.Enabled = Not Freeze
        End If
    End Sub

    ''' <summary>
    ''' Shows either a stored currencies policy or the default one. The default argument 0, any
    ''' negative id and any id absent from permessionedClientCurrenciesPoliciesDicc all lead to
    ''' FillDefaultCurrenciesValues. For example, id 12 loads that policy when the dictionary holds
    ''' key 12 and loads defaults when it does not.
    ''' </summary>
    Public Sub FillDefaultSelectedCurrenciesPolicy(Optional selectedPolicyId As Long = 0)
        If selectedPolicyId > 0 Then
            If permessionedClientCurrenciesPoliciesDicc.ContainsKey(selectedPolicyId) Then
                Dim selectedPolicy As ClientCurrenciesPolicy = Nothing
                selectedPolicy = permessionedClientCurrenciesPoliciesDicc(selectedPolicyId)
                FillSelectedCurrenciesPolicy(selectedPolicy)
                ' Clearing the local reference leaves the policy object in the dictionary
                ' untouched.
                selectedPolicy = Nothing
            Else
                FillDefaultCurrenciesValues()
            End If
        Else
            FillDefaultCurrenciesValues()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the id the same way as the currencies version, against
    ''' permessionedRoboDealerPoliciesDicc. Any id that is not above 0, or is not found, leads to
    ''' FillDefaultRoboValues.
    ''' </summary>
    Public Sub FillDefaultSelectedRoboPolicy(Optional selectedPolicyId As Long = 0)
        If selectedPolicyId > 0 Then
            If permessionedRoboDealerPoliciesDicc.ContainsKey(selectedPolicyId) Then
                Dim selectedPolicy As RoboDealerPolicy = Nothing
                selectedPolicy = permessionedRoboDealerPoliciesDicc(selectedPolicyId)
                FillSelectedRoboPolicy(selectedPolicy)
                selectedPolicy = Nothing
            Else
                FillDefaultRoboValues()
            End If
        Else
            FillDefaultRoboValues()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the id the same way for account-copier policies. A found id goes to
    ''' FillSelectedAccountCopierPolicy, and anything else goes to FillDefaultAccountCopierValues.
    ''' </summary>
    Public Sub FillDefaultSelectedAccountCopierPolicy(Optional selectedPolicyId As Long = 0)
        If selectedPolicyId > 0 Then
            If permessionedAccountCopierPoliciesDicc.ContainsKey(selectedPolicyId) Then
                Dim selectedPolicy As AccountCopierPolicy = Nothing
                selectedPolicy = permessionedAccountCopierPoliciesDicc(selectedPolicyId)
                FillSelectedAccountCopierPolicy(selectedPolicy)
                selectedPolicy = Nothing
            Else
                FillDefaultAccountCopierValues()
            End If
        Else
            FillDefaultAccountCopierValues()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the id the same way for agent-commission policies. A found id goes to
    ''' FillSelectedAgentCommissionPolicy, and anything else goes to
    ''' FillDefaultAgentCommissionValues.
    ''' </summary>
    Public Sub FillDefaultSelectedAgentCommissionPolicy(Optional selectedPolicyId As Long = 0)
        If selectedPolicyId > 0 Then
            If permessionedAgentCommissionPoliciesDicc.ContainsKey(selectedPolicyId) Then
                Dim selectedPolicy As AgentCommissionPolicy = Nothing
                selectedPolicy = permessionedAgentCommissionPoliciesDicc(selectedPolicyId)
                FillSelectedAgentCommissionPolicy(selectedPolicy)
                selectedPolicy = Nothing
            Else
                FillDefaultAgentCommissionValues()
            End If
        Else
            FillDefaultAgentCommissionValues()
        End If
    End Sub

    ''' <summary>
    ''' Builds an unsaved currencies policy in which every currency gets identical details. Required
    ''' margin is 1000 of Fixed type, the per-deal amount runs from 0.1 to 100, the spread is 0 of
    ''' SourcePlus type, all commissions and offsets are 0 of Fixed type, Visible is False, and
    ''' BuyOnly and SellOnly are both True. It then resets the tab's header controls to a blank
    ''' new-policy state and binds the grid to this policy.
    ''' </summary>
    Private Sub FillDefaultCurrenciesValues()
        Dim defaultCurrenciesPolicy As New ClientCurrenciesPolicy
        Dim EnableDefault As Boolean = False
        Dim viewBuyDefault As Boolean = True
        Dim viewSellDefault As Boolean = True
        Dim SpreadDefault As Integer = 0
        Dim SpreadTypeDefault As SpreadType_Enum = SpreadType_Enum.SourcePlus
        Dim SpreadBalanceDefault As Integer = 0
        Dim RequiredMarginDefault As Decimal = 1000
        Dim RequiredMarginTypeDefault As RequiredMarginType_Enum = RequiredMarginType_Enum.Fixed
        Dim LimitOffsetDefault As Integer = 0
        Dim StopOffsetDefault As Integer = 0
        Dim OpenCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim OpenCommissionValueDefault As Decimal = 0
        Dim IntraDayCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim IntraDayCommissionValueDefault As Decimal = 0
        Dim CloseCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim LimitOffsetTypeDefault As OffsetType_Enum = OffsetType_Enum.Fixed
        Dim StopOffsetTypeDefault As OffsetType_Enum = OffsetType_Enum.Fixed
        Dim EntryAutoBrokerDefault As Decimal = 0
        Dim MaximumAmountPerDealDefault As Decimal = 100
        Dim MinimumAmountPerDealDefault As Decimal = 0.1D
        ' These String locals take numeric literals, which VB turns into text, so they hold
        ' "1000000" or "-1". MaximumQuantity, MaximumValueString, PercentageString,
        ' MarketAutoBroker and EntryAutoBroker receive those texts.
        Dim MaximumQuantityDefault As String = 1000000
        Dim MaximumValueDefault As String = -1
        Dim PercentageDefault As String = -1
        Dim MarketAutoBrokerDefault As String = 1000000
        Dim AutoOrdersDefault As String = 1000000

        ' Creates one details entry per currency, so an empty symbolsDic binds a policy with no
        ' rows. The ContainsKey check on this brand-new policy means that when two symbols share a
        ' CurrencyId, only the first one gets an entry.
        For Each Sym As Currency In symbolsDic.Values
            'Define if exsits and dgrd contains exsists
            If Not defaultCurrenciesPolicy.CurrenciesPropsDic.ContainsKey(Sym.CurrencyId) Then
                'add new default row values
                Dim newPolicy As New ClientCurrenciesPolicyDetails

                newPolicy.CloseCommissionType = CloseCommissionTypeDefault
                ' The closed-commission value comes from EntryAutoBrokerDefault, which is 0, and
                ' EntryAutoBroker below comes from AutoOrdersDefault. FillMultiEditRow pairs its
                ' cells the same way.
                newPolicy.ClosedCommissionValue = EntryAutoBrokerDefault
                newPolicy.CurrencyId = Sym.CurrencyId
                newPolicy.EntryAutoBroker = AutoOrdersDefault
                newPolicy.LimitOffset = LimitOffsetDefault
                newPolicy.MarketAutoBroker = MarketAutoBrokerDefault
                newPolicy.MaximumAmountPerDeal = MaximumAmountPerDealDefault
                newPolicy.MaximumQuantity = MaximumQuantityDefault
                newPolicy.MaximumValueString = MaximumValueDefault
                newPolicy.PercentageString = PercentageDefault
                newPolicy.MinimumAmountPerDeal = MinimumAmountPerDealDefault
                newPolicy.OpenCommissionType = OpenCommissionTypeDefault
                newPolicy.OpenCommissionValue = OpenCommissionValueDefault
                newPolicy.IntraDayCommissionType = IntraDayCommissionTypeDefault
                newPolicy.IntraDayCommissionValue = IntraDayCommissionValueDefault
                newPolicy.RequiredMargin = RequiredMarginDefault
                newPolicy.RequiredMarginType = RequiredMarginTypeDefault
                newPolicy.Spread = SpreadDefault
                newPolicy.SpreadBalance = SpreadBalanceDefault
                newPolicy.SpreadType = SpreadTypeDefault
                newPolicy.StopOffset = StopOffsetDefault
                newPolicy.Visible = EnableDefault
                newPolicy.BuyOnly = viewBuyDefault
                newPolicy.SellOnly = viewSellDefault
                newPolicy.LimitOffsetType = LimitOffsetTypeDefault
                newPolicy.StopOffsetType = StopOffsetTypeDefault

                ' The key is CurrencyId, the same key the ContainsKey check tests, which keeps one
                ' entry per currency.
                defaultCurrenciesPolicy.CurrenciesPropsDic.Add(newPolicy.CurrencyId, newPolicy)
                newPolicy = Nothing
            End If
        Next
        ' Puts the header in the no-policy state. The group caption shows an empty pair of
        ' brackets and its Tag is cleared, so no policy object stays attached to the group box
        ' while defaults are shown.
        GroupCurrenciesSelectedPolicies.Text = "[]"
        GroupCurrenciesSelectedPolicies.Tag = Nothing
        txtCurrenciesPolicyName.Text = ""
        ' The selection is reset to the first parent entry only when the list has items, so an
        ' empty list is left alone.
        If DropDownParent.Items.Count > 0 Then
            DropDownParent.SelectedIndex = 0
        End If
        chkIsGroup.Checked = False
        ' Hides the multi-edit group. That group's grid is filled separately by FillMultiEditRow.
        GrpMultieditDgrd.Visible = False
        ' Binding comes last, after the header controls are reset, and it receives the in-memory
        ' default policy rather than a stored one.
        BindSelectedCurrenciesGridView(defaultCurrenciesPolicy)
    End Sub

    ''' <summary>
    ''' Builds the robo counterpart of the currencies defaults. Each currency gets market handling
    ''' BestPrice and limit and stop handling AcceptAlways, each with value 5 and markup 0. The robo
    ''' header controls are then reset and BindSelectedRoboGridView shows the result.
    ''' </summary>
    Private Sub FillDefaultRoboValues()
        Dim defaultRoboPolicy As New RoboDealerPolicy
        Dim marketModeDefaul As RoboHandling_Enum = RoboHandling_Enum.BestPrice
        Dim marketValueDefault As Integer = 5
        Dim marketMarkupDefault As Integer = 0
        Dim limitModeDefaul As RoboHandling_Enum = RoboHandling_Enum.AcceptAlways
        Dim limitValueDefault As Integer = 5
        Dim limitMarkupDefault As Integer = 0
        Dim stopModeDefaul As RoboHandling_Enum = RoboHandling_Enum.AcceptAlways
        Dim stopValueDefault As Integer = 5
        Dim stopMarkupDefault As Integer = 0


        ' As in the currencies builder, an id already present is skipped, so duplicate currency
        ' ids in symbolsDic produce a single entry.
        For Each Sym As Currency In symbolsDic.Values
            'Define if exsits and dgrd contains exsists
            If Not defaultRoboPolicy.CurrenciesPropsDic.ContainsKey(Sym.CurrencyId) Then
                'add new default row values
                Dim newPolicy As New RoboDealerPolicyDetails
                newPolicy.CurrencyId = Sym.CurrencyId
                newPolicy.MarketHandlingMode = marketModeDefaul
                newPolicy.MarketHandlingValue = marketValueDefault
                newPolicy.MarketHandlingMarkup = marketMarkupDefault
                newPolicy.LimitHandlingMode = limitModeDefaul
                newPolicy.LimitHandlingValue = limitValueDefault
                newPolicy.LimitHandlingMarkup = limitMarkupDefault
                newPolicy.StopHandlingMode = stopModeDefaul
                newPolicy.StopHandlingValue = stopValueDefault
                newPolicy.StopHandlingMarkup = stopMarkupDefault

                defaultRoboPolicy.CurrenciesPropsDic.Add(newPolicy.CurrencyId, newPolicy)
                newPolicy = Nothing
            End If
        Next
        ' Resets the robo header controls the same way as the currencies tab: empty caption
        ' brackets, no Tag, blank name, first parent entry if any, group flag off and multi-edit
        ' group hidden.
        GroupRoboSelectedPolicies.Text = "[]"
        GroupRoboSelectedPolicies.Tag = Nothing
        txtRoboPolicyName.Text = ""
        If DropDownRoboParent.Items.Count > 0 Then
            DropDownRoboParent.SelectedIndex = 0
        End If
        chkRoboIsGroup.Checked = False
        GrpRoboMultieditDgrd.Visible = False
        BindSelectedRoboGridView(defaultRoboPolicy)
    End Sub

    ''' <summary>
    ''' Sets the account-copier defaults for each currency. Percentage is 100 and slippage 0, both
    ''' mirror types and both order sides are Both, Enable and SameDirection are True, and
    ''' OppositeMirrorIfCloseNotFound is False.
    ''' </summary>
    Private Sub FillDefaultAccountCopierValues()
        Dim defaultAccountCopierPolicy As New AccountCopierPolicy
        Dim percentageDefault As Decimal = 100
        Dim slippageDefault As Integer = 0
        Dim typesToMirrorDefault As TypesToMirror = TypesToMirror.Both
        Dim ordersToMirrorDefault As OrdersToMirror = OrdersToMirror.Both
        Dim enableDefault As Boolean = True
        Dim sameDirectionDefault As Boolean = True
        Dim OppositeMirrorIfCloseNotFoundDefault As Boolean = False

        ' Adds one entry per distinct CurrencyId, with the first symbol winning, as in the other
        ' builders.
        For Each Sym As Currency In symbolsDic.Values
            'Define if exsits and dgrd contains exsists
            If Not defaultAccountCopierPolicy.CurrenciesPropsDic.ContainsKey(Sym.CurrencyId) Then
                'add new default row values
                Dim newPolicy As New AccountCopierPolicyDetails
                newPolicy.CurrencyId = Sym.CurrencyId
                newPolicy.PercentageValue = percentageDefault
                newPolicy.Slippage = slippageDefault
                newPolicy.TypesToMirror = typesToMirrorDefault
                newPolicy.OrdersToMirror = ordersToMirrorDefault
                newPolicy.Enable = enableDefault
                newPolicy.SameDirection = sameDirectionDefault
                newPolicy.OppositeMirrorIfCloseNotFound = OppositeMirrorIfCloseNotFoundDefault

                defaultAccountCopierPolicy.CurrenciesPropsDic.Add(newPolicy.CurrencyId, newPolicy)
                newPolicy = Nothing
            End If
        Next

        ' Resets the copier header controls so the tab shows an unnamed, ungrouped policy with no
        ' Tag attached.
        GroupAccountCopierSelectedPolicies.Text = "[]"
        GroupAccountCopierSelectedPolicies.Tag = Nothing
        txtAccountCopierPolicyName.Text = ""
        If DropDownCopierParent.Items.Count > 0 Then
            DropDownCopierParent.SelectedIndex = 0
        End If
        chkCopierIsGroup.Checked = False
        GrpAccountCopierMultieditDgrd.Visible = False

        ' Binds the grid last, once the header already reflects the new-policy state.
        BindSelectedAccountCopierGridView(defaultAccountCopierPolicy)
    End Sub

    ''' <summary>
    ''' Sets the agent-commission defaults for each currency: open and close commissions of 0 with
    ''' Fixed type, and BrokerCommission False.
    ''' </summary>
    Private Sub FillDefaultAgentCommissionValues()
        Dim defaultAgentCommissionPolicy As New AgentCommissionPolicy
        Dim openCommissionDefault As Decimal = 0
        Dim closeCommissionDefault As Decimal = 0
        Dim OpenCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim CloseCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim BrokerCommissionDefault As Boolean = False

        ' Adds one entry per distinct CurrencyId, with the first symbol winning.
        For Each Sym As Currency In symbolsDic.Values
            'Define if exsits and dgrd contains exsists
            If Not defaultAgentCommissionPolicy.CurrenciesPropsDic.ContainsKey(Sym.CurrencyId) Then
                'add new default row values
                Dim newPolicy As New AgentCommissionPolicyDetails
                newPolicy.CurrencyId = Sym.CurrencyId
                newPolicy.OpenCommissionValue = openCommissionDefault
                newPolicy.CloseCommissionValue = closeCommissionDefault
                newPolicy.OpenCommissionType = OpenCommissionTypeDefault
                newPolicy.CloseCommissionType = CloseCommissionTypeDefault
                newPolicy.BrokerCommission = BrokerCommissionDefault

                defaultAgentCommissionPolicy.CurrenciesPropsDic.Add(newPolicy.CurrencyId, newPolicy)
                newPolicy = Nothing
            End If
        Next

        ' Resets the agent header controls in the same order as the other tabs.
        GroupAgentCommissionSelectedPolicies.Text = "[]"
        GroupAgentCommissionSelectedPolicies.Tag = Nothing
        txtAgentCommissionPolicyName.Text = ""
        If DropDownAgentParent.Items.Count > 0 Then
            DropDownAgentParent.SelectedIndex = 0
        End If
        chkAgentIsGroup.Checked = False
        GrpAgentCommissionMultieditDgrd.Visible = False

        ' Binds the grid last, once the header already reflects the new-policy state.
        BindSelectedAgentCommissionGridView(defaultAgentCommissionPolicy)
    End Sub

    ''' <summary>
    ''' Replaces the contents of the currencies multi-edit grid with a single row. The row carries
    ''' the same values FillDefaultCurrenciesValues gives each currency, so a bulk edit starts from
    ''' those defaults. Cells are addressed by column name, so renaming a grid column means changing
    ''' its string here too.
    ''' </summary>
    Public Sub FillMultiEditRow()
        Dim VisibleMultieditDefault As Boolean = False
        Dim SpreadMultieditDefault As Integer = 0
        Dim SpreadTypeMultieditDefault As SpreadType_Enum = SpreadType_Enum.SourcePlus
        Dim SpreadBalanceMultieditDefault As Integer = 0
        Dim RequiredMarginMultieditDefault As Decimal = 1000
        Dim RequiredMarginTypeMultieditDefault As RequiredMarginType_Enum = RequiredMarginType_Enum.Fixed
        Dim LimitOffsetMultieditDefault As Integer = 0
        Dim StopOffsetMultieditDefault As Integer = 0
        Dim OpenCommissionTypeMultieditDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim OpenCommissionValueMultieditDefault As Decimal = 0
        Dim IntraDayCommissionTypeMultieditDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim IntraDayCommissionValueMultieditDefault As Decimal = 0
        Dim CloseCommissionTypeMultieditDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim LimitOffsetTypeMultieditDefault As OffsetType_Enum = OffsetType_Enum.Fixed
        Dim StopOffsetTypeMultieditDefault As OffsetType_Enum = OffsetType_Enum.Fixed
        Dim EntryAutoBrokerMultieditDefault As Decimal = 0
        Dim MaximumAmountPerDealMultieditDefault As Decimal = 100
        Dim MinimumAmountPerDealMultieditDefault As Decimal = 0.1D
        Dim MaximumQuantityMultieditDefault As String = 1000000
        Dim MaximumValueMultieditDefault As String = -1
        Dim PercentageMultieditDefault As String = -1
        Dim MarketAutoBrokerMultieditDefault As String = 1000000
        Dim AutoOrderssMultieditDefault As String = 1000000

        ' Clearing first ensures the grid holds exactly one row, even when this method is called
        ' again.
        dgrdMultiedit.Rows.Clear()
        Dim editRow As GridViewRowInfo = dgrdMultiedit.Rows.AddNew
        ' cVisible starts unticked, matching the Visible False default of new currency entries.
        editRow.Cells("cVisible").Value = VisibleMultieditDefault

        ' Enum values are stored as they are. The combo columns that MapColumnsWithDataSources
        ' sets up for this grid have an ID column typed to the same enums, and that lets the
        ' values show as names.
        editRow.Cells("cCloseCommissionType").Value = CloseCommissionTypeMultieditDefault
        ' Uses the same value source as the closed-commission default in
        ' FillDefaultCurrenciesValues, which gives 0.
        editRow.Cells("cClosedCommissionValue").Value = EntryAutoBrokerMultieditDefault

        editRow.Cells("cAutoOrders").Value = AutoOrderssMultieditDefault
        editRow.Cells("cLimitOffset").Value = LimitOffsetMultieditDefault
        editRow.Cells("cAutoMarket").Value = MarketAutoBrokerMultieditDefault
        editRow.Cells("cMaximumAmountPerDeal").Value = MaximumAmountPerDealMultieditDefault
        ' Writes the texts "1000000" and "-1", converted from the numeric literals declared above.
        editRow.Cells("cMaximumQuantity").Value = MaximumQuantityMultieditDefault
        editRow.Cells("cMaximumValue").Value = MaximumValueMultieditDefault
        editRow.Cells("cPercentage").Value = PercentageMultieditDefault
        editRow.Cells("cMinimumAmountPerDeal").Value = MinimumAmountPerDealMultieditDefault
        editRow.Cells("cOpenCommissionType").Value = OpenCommissionTypeMultieditDefault
        editRow.Cells("cOpenCommissionValue").Value = OpenCommissionValueMultieditDefault
        editRow.Cells("cIntraDayCommissionType").Value = IntraDayCommissionTypeMultieditDefault
        editRow.Cells("cIntraDayCommissionValue").Value = IntraDayCommissionValueMultieditDefault
        editRow.Cells("cRequiredMargin").Value = RequiredMarginMultieditDefault
        editRow.Cells("cRequiredMarginType").Value = RequiredMarginTypeMultieditDefault
        editRow.Cells("cSpread").Value = SpreadMultieditDefault
        editRow.Cells("cSpreadBalance").Value = SpreadBalanceMultieditDefault
        editRow.Cells("cSpreadType").Value = SpreadTypeMultieditDefault
        editRow.Cells("cStopOffset").Value = StopOffsetMultieditDefault
        editRow.Cells("cLimitOffsetType").Value = LimitOffsetTypeMultieditDefault
        editRow.Cells("cStopOffsetType").Value = StopOffsetTypeMultieditDefault
    End Sub

    ''' <summary>
    ''' Fills a single robo multi-edit row with the robo defaults: BestPrice for market,
    ''' AcceptAlways for limit and stop, and value 5 and markup 0 for each.
    ''' </summary>
    Public Sub FillRoboMultiEditRow()
        Dim marketModeDefaul As RoboHandling_Enum = RoboHandling_Enum.BestPrice
        Dim marketValueDefault As Integer = 5
        Dim marketMarkupDefault As Integer = 0
        Dim limitModeDefaul As RoboHandling_Enum = RoboHandling_Enum.AcceptAlways
        Dim limitValueDefault As Integer = 5
        Dim limitMarkupDefault As Integer = 0
        Dim stopModeDefaul As RoboHandling_Enum = RoboHandling_Enum.AcceptAlways
        Dim stopValueDefault As Integer = 5
        Dim stopMarkupDefault As Integer = 0

        ' Clearing keeps the grid at one row on repeated calls.
        dgrdRoboMultiedit.Rows.Clear()
        Dim editRow As GridViewRowInfo = dgrdRoboMultiedit.Rows.AddNew
        editRow.Cells("cMarketMode").Value = marketModeDefaul
        editRow.Cells("cMarketValue").Value = marketValueDefault
        editRow.Cells("cMarketMarkup").Value = marketMarkupDefault
        editRow.Cells("cLimitMode").Value = limitModeDefaul
        editRow.Cells("cLimitValue").Value = limitValueDefault
        editRow.Cells("cLimitMarkup").Value = limitMarkupDefault
        editRow.Cells("cStopMode").Value = stopModeDefaul
        editRow.Cells("cStopValue").Value = stopValueDefault
        editRow.Cells("cStopMarkup").Value = stopMarkupDefault
    End Sub

    ''' <summary>
    ''' Fills a single copier multi-edit row. Enable is True, percentage is 100, slippage is 0, and
    ''' both mirror types and both order sides are Both.
    ''' </summary>
    Public Sub FillAccountCopierMultiEditRow()
        Dim percentageDefault As Decimal = 100
        Dim slippageDefault As Integer = 0
        Dim typesToMirrorDefault As TypesToMirror = TypesToMirror.Both
        Dim ordersToMirrorDefault As OrdersToMirror = OrdersToMirror.Both
        Dim enableDefault As Boolean = True
        ' This is an Integer, unlike the Boolean True that FillDefaultAccountCopierValues uses for
        ' SameDirection. -1 is the value VB produces when True is converted to an Integer.
        Dim sameDirectionDefault As Integer = -1

        ' Clearing keeps the grid at one row on repeated calls.
        dgrdAccountCopierMultiedit.Rows.Clear()
        Dim editRow As GridViewRowInfo = dgrdAccountCopierMultiedit.Rows.AddNew
        editRow.Cells("cEnable").Value = enableDefault
        editRow.Cells("cSameDirection").Value = sameDirectionDefault
        editRow.Cells("cTypesToMirror").Value = typesToMirrorDefault
        editRow.Cells("cOrdersToMirror").Value = ordersToMirrorDefault
        editRow.Cells("cPercentageValue").Value = percentageDefault
        editRow.Cells("cSlippage").Value = slippageDefault

    End Sub

    ''' <summary>
    ''' Fills a single agent multi-edit row with open and close commissions of 0 and Fixed type for
    ''' both.
    ''' </summary>
    Public Sub FillAgentCommissionMultiEditRow()
        Dim openCommissionDefault As Decimal = 0
        Dim closeCommissionDefault As Decimal = 0
        Dim OpenCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed
        Dim CloseCommissionTypeDefault As CommissionType_Enum = CommissionType_Enum.Fixed

        ' Clearing keeps the grid at one row on repeated calls.
        dgrdAgentCommissionMultiedit.Rows.Clear()
        Dim editRow As GridViewRowInfo = dgrdAgentCommissionMultiedit.Rows.AddNew
        editRow.Cells("cOpenCommission").Value = openCommissionDefault
        editRow.Cells("cOpenCommissionType").Value = OpenCommissionTypeDefault
        editRow.Cells("cCloseCommission").Value = closeCommissionDefault
        editRow.Cells("cCloseCommissionType").Value = CloseCommissionTypeDefault
    End Sub


    'close this label
    '-----------------
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnCurrenciesHideNote.LinkClicked
        ' The link only hides the note. HideCurrenciesNoteLabel is public, so other code can hide
        ' it the same way.
        HideCurrenciesNoteLabel()
    End Sub
    Public Sub HideCurrenciesNoteLabel()
        lblCurrenciesNote.Visible = False
    End Sub


    'Map Comboboxes datasources Columns
    '-----------------------------------

    Private Sub MapColumnsWithDataSources()
        'Set Columns DataSource ------------------------------------------------------
        'Currencies
        MapCommissionTypes(dgrdCurrenciesSelectedPolicy.Columns("cCloseCommissionType"), False, False)
        ' Gives each combo column in the currencies grid and in its multi-edit grid the same
        ' choice list, so a value shows the same name in both. Both share flags are False here, so
        ' each commission column lists only Fixed, Percentage and Points.
        MapCommissionTypes(dgrdCurrenciesSelectedPolicy.Columns("cOpenCommissionType"), False, False)
        MapCommissionTypes(dgrdCurrenciesSelectedPolicy.Columns("cIntraDayCommissionType"), False, False)
        MapReqMarginTypes(dgrdCurrenciesSelectedPolicy.Columns("cRequiredMarginType"))
        MapSpreadTypes(dgrdCurrenciesSelectedPolicy.Columns("cSpreadType"))
        MapOffsetTypes(dgrdCurrenciesSelectedPolicy.Columns("cLimitOffsetType"))
        MapOffsetTypes(dgrdCurrenciesSelectedPolicy.Columns("cStopOffsetType"))

        MapCommissionTypes(dgrdMultiedit.Columns("cCloseCommissionType"), False, False)
        MapCommissionTypes(dgrdMultiedit.Columns("cOpenCommissionType"), False, False)
        MapCommissionTypes(dgrdMultiedit.Columns("cIntraDayCommissionType"), False, False)
        MapReqMarginTypes(dgrdMultiedit.Columns("cRequiredMarginType"))
        MapSpreadTypes(dgrdMultiedit.Columns("cSpreadType"))
        MapOffsetTypes(dgrdMultiedit.Columns("cLimitOffsetType"))
        MapOffsetTypes(dgrdMultiedit.Columns("cStopOffsetType"))
    End Sub
    ''' <summary>
    ''' Gives the market, limit and stop mode columns of the robo grid and the robo multi-edit grid
    ''' the same five-mode list.
    ''' </summary>
    Private Sub MapRoboColumnsWithDataSources()
        'Set Columns DataSource ------------------------------------------------------
        'Currencies
        MapRoboModesTypes(dgrdRoboSelectedPolicy.Columns("cMarketMode"))
        MapRoboModesTypes(dgrdRoboSelectedPolicy.Columns("cLimitMode"))
        MapRoboModesTypes(dgrdRoboSelectedPolicy.Columns("cStopMode"))

        MapRoboModesTypes(dgrdRoboMultiedit.Columns("cMarketMode"))
        MapRoboModesTypes(dgrdRoboMultiedit.Columns("cLimitMode"))
        MapRoboModesTypes(dgrdRoboMultiedit.Columns("cStopMode"))
    End Sub
    ''' <summary>
    ''' Gives the selected-policy grid and the multi-edit grid the same mirror-type and order-side
    ''' lists, so copied values match between them.
    ''' </summary>
    Private Sub MapAccountCopierColumnsWithDataSources()
        'Set Columns DataSource ------------------------------------------------------
        'Currencies
        MapAccountCopierTypesToMirror(dgrdAccountCopierSelectedPolicy.Columns("cTypesToMirror"))
        MapAccountCopierOrdersToMirror(dgrdAccountCopierSelectedPolicy.Columns("cOrdersToMirror"))
        MapAccountCopierTypesToMirror(dgrdAccountCopierMultiedit.Columns("cTypesToMirror"))
        MapAccountCopierOrdersToMirror(dgrdAccountCopierMultiedit.Columns("cOrdersToMirror"))
    End Sub
    ''' <summary>
    ''' Agent commission columns get the share options. Open columns gain ShareFromOpen, giving 4
    ''' choices. Close columns gain both ShareFromOpen and ShareFromClose, giving 5.
    ''' </summary>
    Private Sub MapAgentCommissionColumnsWithDataSources()
        'Set Columns DataSource ------------------------------------------------------
        'Currencies
        MapCommissionTypes(dgrdAgentCommissionSelectedPolicy.Columns("cOpenCommissionType"), True, False)
        MapCommissionTypes(dgrdAgentCommissionSelectedPolicy.Columns("cCloseCommissionType"), True, True)
        MapCommissionTypes(dgrdAgentCommissionMultiedit.Columns("cOpenCommissionType"), True, False)
        MapCommissionTypes(dgrdAgentCommissionMultiedit.Columns("cCloseCommissionType"), True, True)
    End Sub
    ''' <summary>
    ''' Rebuilds a column's choice list as a two-column DataTable. ID is typed as
    ''' CommissionType_Enum so it matches the enum values stored in cells, and Name holds the label
    ''' from GeneralStrings. Fixed, Percentage and Points are always added, and each flag appends
    ''' one share option. For example, (False, False) gives 3 choices, (True, False) gives 4 and
    ''' (True, True) gives 5.
    ''' </summary>
    Public Sub MapCommissionTypes(Col As GridViewComboBoxColumn, withOpenShare As Boolean, withCloseShare As Boolean)
        ' Detaches the old source first, so the member names below are set while nothing is bound.
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(CommissionType_Enum)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))
        dt.Rows.Add(CommissionType_Enum.Fixed, GeneralStrings.Fixed)
        dt.Rows.Add(CommissionType_Enum.Percentage, GeneralStrings.Percentage)
        dt.Rows.Add(CommissionType_Enum.Points, GeneralStrings.Points)
        If withOpenShare = True Then
            dt.Rows.Add(CommissionType_Enum.ShareFromOpen, GeneralStrings.ShareFromOpen)
        End If
        If withCloseShare = True Then
            dt.Rows.Add(CommissionType_Enum.ShareFromClose, GeneralStrings.ShareFromClose)
        End If

        ' DisplayMember and ValueMember are set before the table is attached, so once bound the
        ' column reads Name for the text it shows and ID for the value it stores.
        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        ' Only the local variable is cleared; the column keeps its reference to the table.
        dt = Nothing
    End Sub
    ''' <summary>
    ''' Uses the same table shape for offset types, with two choices: Fixed and HighLow.
    ''' </summary>
    Public Sub MapOffsetTypes(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(OffsetType_Enum)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))
        dt.Rows.Add(OffsetType_Enum.Fixed, GeneralStrings.Fixed)
        dt.Rows.Add(OffsetType_Enum.HighLow, GeneralStrings.HighLow)
        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Lists the five RoboHandling_Enum modes for the robo columns. Their labels come from
    ''' GetEnumDescription rather than GeneralStrings.
    ''' </summary>
    Public Sub MapRoboModesTypes(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(RoboHandling_Enum)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))

        dt.Rows.Add(RoboHandling_Enum.AcceptAlways, GetEnumDescription(RoboHandling_Enum.AcceptAlways, True))
        dt.Rows.Add(RoboHandling_Enum.BestPrice, GetEnumDescription(RoboHandling_Enum.BestPrice, True))
        dt.Rows.Add(RoboHandling_Enum.TickAcceptance, GetEnumDescription(RoboHandling_Enum.TickAcceptance, True))
        dt.Rows.Add(RoboHandling_Enum.TimeAcceptance, GetEnumDescription(RoboHandling_Enum.TimeAcceptance, True))
        dt.Rows.Add(RoboHandling_Enum.Manual, GetEnumDescription(RoboHandling_Enum.Manual, True))
        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Lists the three mirror types _New, Close and Both, with labels from GetEnumDescription. The
    ''' ID column is typed to TypesToMirror, matching the values the copier fill routines store.
    ''' </summary>
    Public Sub MapAccountCopierTypesToMirror(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(TypesToMirror)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))

        dt.Rows.Add(TypesToMirror._New, GetEnumDescription(TypesToMirror._New, True))
        dt.Rows.Add(TypesToMirror.Close, GetEnumDescription(TypesToMirror.Close, True))
        dt.Rows.Add(TypesToMirror.Both, GetEnumDescription(TypesToMirror.Both, True))
        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub
    ''' <summary>
    ''' Lists the order sides Buy, Sell and Both, built in the same way with an ID column typed to
    ''' OrdersToMirror.
    ''' </summary>
    Public Sub MapAccountCopierOrdersToMirror(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(OrdersToMirror)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))

        dt.Rows.Add(OrdersToMirror.Buy, GetEnumDescription(OrdersToMirror.Buy, True))
        dt.Rows.Add(OrdersToMirror.Sell, GetEnumDescription(OrdersToMirror.Sell, True))
        dt.Rows.Add(OrdersToMirror.Both, GetEnumDescription(OrdersToMirror.Both, True))
        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Lists the required-margin types Fixed and Percentage, labelled from GeneralStrings. The
    ''' default margin type written by the currency fill routines is Fixed.
    ''' </summary>
    Public Sub MapReqMarginTypes(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(RequiredMarginType_Enum)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))
        dt.Rows.Add(RequiredMarginType_Enum.Fixed, GeneralStrings.Fixed)
        dt.Rows.Add(RequiredMarginType_Enum.Percentage, GeneralStrings.Percentage)

        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub
    ''' <summary>
    ''' Lists the spread types Fixed and SourcePlus. SourcePlus is the value the currency fill
    ''' routines write by default, so it must stay in this list for those cells to show a name.
    ''' </summary>
    Public Sub MapSpreadTypes(Col As GridViewComboBoxColumn)
        Col.DataSource = Nothing
        Dim dt As New DataTable("vSymsCollection")
        Dim c1 As DataColumn
        c1 = New DataColumn("ID")
        c1.DataType = GetType(SpreadType_Enum)
        dt.Columns.Add(c1)
        dt.Columns.Add("Name", System.Type.GetType("System.String"))
        dt.Rows.Add(SpreadType_Enum.Fixed, GeneralStrings.Fixed)
        dt.Rows.Add(SpreadType_Enum.SourcePlus, GeneralStrings.SourcePlus)

        Col.DisplayMember = "Name"
        Col.ValueMember = "ID"
        Col.DataSource = dt
        dt = Nothing
    End Sub

#End Region

End Class
