' Picks the in-cell editor type for the editable columns of the client policy grids, and copies
' edits made in the currency multi-edit grid onto every selected currency policy. Each grid's
' EditorRequired handler checks the current column name and sets e.EditorType; columns that match
' no branch keep the grid's default editor. Each "selected policy" grid and its multi-edit twin
' use identical column-to-editor mappings, so a change to one should be mirrored in the other.
' When a cell edit ends in the currency multi-edit grid, the value goes to every item of
' CurrentDic whose isSelected flag is set. ValidateCurrenciesData enables or disables the Add and
' Update buttons from the policy name and the logged dealer's permissions.
Imports Telerik.WinControls.UI

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' The grid raises EditorRequired before it opens a cell editor, and it builds an instance of
    ''' whatever type is placed in e.EditorType. With no current column, nothing is set and the
    ''' default editor is used.
    ''' </summary>
    Private Sub dgrdSelectedPolicy_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdCurrenciesSelectedPolicy.EditorRequired
        If dgrdCurrenciesSelectedPolicy.CurrentColumn IsNot Nothing Then
            If dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cClosedCommissionValue" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cOpenCommissionValue" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cIntraDayCommissionValue" Then
                ' The closed, open and intraday commission value columns all share one editor
                ' type; the same three columns get the same type in the multi-edit grid.
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cLimitOffset" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cStopOffset" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cSpread" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cSpreadBalance" Then
                ' This integer editor type is shared by the offset and spread columns here, the
                ' robo markup columns and the account copier slippage column.
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cMaximumAmountPerDeal" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cMinimumAmountPerDeal" Then
                e.EditorType = GetType(CyteTro.MyAmountsDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cMaximumQuantity" Then
                e.EditorType = GetType(CyteTro.MyMaxQuantityDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cMaximumValue" Then
                e.EditorType = GetType(CyteTro.MyMaxValueDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cPercentage" Then
                e.EditorType = GetType(CyteTro.MyPercentageDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cRequiredMargin" Then
                ' Required margin is the only column given this editor type in this file.
                e.EditorType = GetType(CyteTro.MyOneToFiveThousandsDropDown)
            ElseIf dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cAutoOrders" Or dgrdCurrenciesSelectedPolicy.CurrentColumn.Name = "cAutoMarket" Then
                e.EditorType = GetType(CyteTro.MyAutoDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same mapping as the currency selected-policy grid. Every column given an editor
    ''' here also has a case in dgrdMultiedit_CellEndEdit, so values picked in these editors reach
    ''' the selected policies.
    ''' </summary>
    Private Sub dgrdMultiedit_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdMultiedit.EditorRequired
        If dgrdMultiedit.CurrentColumn IsNot Nothing Then
            If dgrdMultiedit.CurrentColumn.Name = "cClosedCommissionValue" Or dgrdMultiedit.CurrentColumn.Name = "cOpenCommissionValue" Or dgrdMultiedit.CurrentColumn.Name = "cIntraDayCommissionValue" Then
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cLimitOffset" Or dgrdMultiedit.CurrentColumn.Name = "cStopOffset" Or dgrdMultiedit.CurrentColumn.Name = "cSpread" Or dgrdMultiedit.CurrentColumn.Name = "cSpreadBalance" Then
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cMaximumAmountPerDeal" Or dgrdMultiedit.CurrentColumn.Name = "cMinimumAmountPerDeal" Then
                e.EditorType = GetType(CyteTro.MyAmountsDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cMaximumQuantity" Then
                e.EditorType = GetType(CyteTro.MyMaxQuantityDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cMaximumValue" Then
                e.EditorType = GetType(CyteTro.MyMaxValueDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cPercentage" Then
                e.EditorType = GetType(CyteTro.MyPercentageDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cRequiredMargin" Then
                e.EditorType = GetType(CyteTro.MyOneToFiveThousandsDropDown)
            ElseIf dgrdMultiedit.CurrentColumn.Name = "cAutoOrders" Or dgrdMultiedit.CurrentColumn.Name = "cAutoMarket" Then
                e.EditorType = GetType(CyteTro.MyAutoDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The robo grids use only two editor types: one for the three value columns and one for the
    ''' three markup columns.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdRoboSelectedPolicy.EditorRequired
        If dgrdRoboSelectedPolicy.CurrentColumn IsNot Nothing Then
            If dgrdRoboSelectedPolicy.CurrentColumn.Name = "cMarketValue" Or dgrdRoboSelectedPolicy.CurrentColumn.Name = "cLimitValue" Or dgrdRoboSelectedPolicy.CurrentColumn.Name = "cStopValue" Then
                e.EditorType = GetType(CyteTro.MyOneToSixHundredDropDown)
            ElseIf dgrdRoboSelectedPolicy.CurrentColumn.Name = "cMarketMarkup" Or dgrdRoboSelectedPolicy.CurrentColumn.Name = "cLimitMarkup" Or dgrdRoboSelectedPolicy.CurrentColumn.Name = "cStopMarkup" Then
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keep this mapping identical to the one in dgrdRoboSelectedPolicy_EditorRequired.
    ''' </summary>
    Private Sub dgrdRoboMultiedit_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdRoboMultiedit.EditorRequired
        If dgrdRoboMultiedit.CurrentColumn IsNot Nothing Then
            If dgrdRoboMultiedit.CurrentColumn.Name = "cMarketValue" Or dgrdRoboMultiedit.CurrentColumn.Name = "cLimitValue" Or dgrdRoboMultiedit.CurrentColumn.Name = "cStopValue" Then
                e.EditorType = GetType(CyteTro.MyOneToSixHundredDropDown)
            ElseIf dgrdRoboMultiedit.CurrentColumn.Name = "cMarketMarkup" Or dgrdRoboMultiedit.CurrentColumn.Name = "cLimitMarkup" Or dgrdRoboMultiedit.CurrentColumn.Name = "cStopMarkup" Then
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the percentage value and slippage columns get custom editors; every other copier column
    ''' keeps its default editor.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdAccountCopierSelectedPolicy.EditorRequired
        If dgrdAccountCopierSelectedPolicy.CurrentColumn IsNot Nothing Then
            If dgrdAccountCopierSelectedPolicy.CurrentColumn.Name = "cPercentageValue" Then
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            ElseIf dgrdAccountCopierSelectedPolicy.CurrentColumn.Name = "cSlippage" Then
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keep this mapping identical to the one in dgrdAccountCopierSelectedPolicy_EditorRequired.
    ''' </summary>
    Private Sub dgrdAccountCopierMultiedit_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdAccountCopierMultiedit.EditorRequired
        If dgrdAccountCopierMultiedit.CurrentColumn IsNot Nothing Then
            If dgrdAccountCopierMultiedit.CurrentColumn.Name = "cPercentageValue" Then
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            ElseIf dgrdAccountCopierMultiedit.CurrentColumn.Name = "cSlippage" Then
                e.EditorType = GetType(CyteTro.MyIntegersZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both commission columns use the same editor type as the currency commission value columns.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdAgentCommissionSelectedPolicy.EditorRequired
        If dgrdAgentCommissionSelectedPolicy.CurrentColumn IsNot Nothing Then
            If dgrdAgentCommissionSelectedPolicy.CurrentColumn.Name = "cOpenCommission" Or dgrdAgentCommissionSelectedPolicy.CurrentColumn.Name = "cCloseCommission" Then
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keep this mapping identical to the one in dgrdAgentCommissionSelectedPolicy_EditorRequired.
    ''' </summary>
    Private Sub dgrdAgentCommissionMultiedit_EditorRequired(sender As Object, e As EditorRequiredEventArgs) Handles dgrdAgentCommissionMultiedit.EditorRequired
        If dgrdAgentCommissionMultiedit.CurrentColumn IsNot Nothing Then
            If dgrdAgentCommissionMultiedit.CurrentColumn.Name = "cOpenCommission" Or dgrdAgentCommissionMultiedit.CurrentColumn.Name = "cCloseCommission" Then
                e.EditorType = GetType(CyteTro.MyZeroToHundredDropDown)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fans out one edited cell of the multi-edit grid. The new value is written to the matching
    ''' property of each selected currency policy, not only to the row being edited.
    ''' </summary>
    Private Sub dgrdMultiedit_CellEndEdit(sender As Object, e As GridViewCellEventArgs) Handles dgrdMultiedit.CellEndEdit
        ' Or evaluates both tests, which does no harm here because both are plain Nothing checks.
        If dgrdMultiedit.CurrentRow Is Nothing Or dgrdMultiedit.CurrentColumn Is Nothing Then Exit Sub

        ' Collects the selected items, keyed by CurrencyId. For example, if three of five items
        ' have isSelected True, only those three receive the value. If none are selected, the
        ' loops below do nothing. Two selected items with the same CurrencyId make ToDictionary
        ' throw.
        Dim dic As Dictionary(Of Long, ClientCurrenciesPolicyDetails) = (From item In CurrentDic.Values
                                                                         Where item.isSelected = True
                                                                         Select item).ToDictionary(Function(x) x.CurrencyId)

        '2ter Versuch mit select case!
        Select Case e.Column.Name
            ' The switch uses e.Column, the column whose edit just ended, rather than
            ' CurrentColumn. A column name with no case below changes nothing.
            Case "cVisible"
                For Each i In dic.Values
                    i.Visible = e.Value
                Next
            Case "cCanBuy"
                For Each i In dic.Values
                    ' The "cCanBuy" column writes BuyOnly, and "cCanSell" below writes SellOnly.
                    i.BuyOnly = e.Value
                Next
            Case "cCanSell"
                For Each i In dic.Values
                    i.SellOnly = e.Value
                Next
            Case "cCloseCommissionType"
                For Each i In dic.Values
                    ' Enum.Parse accepts a member name or a numeric string. A null value or text
                    ' that matches no member throws on the first item, so none of the selected
                    ' items are changed.
                    i.CloseCommissionType = [Enum].Parse(GetType(General.CommissionType_Enum), e.Value)
                Next
            Case "cLimitOffsetType"
                For Each i In dic.Values
                    ' The limit and stop offset type columns both parse into OffsetType_Enum.
                    i.LimitOffsetType = [Enum].Parse(GetType(General.OffsetType_Enum), e.Value)
                Next
            Case "cStopOffsetType"
                For Each i In dic.Values
                    i.StopOffsetType = [Enum].Parse(GetType(General.OffsetType_Enum), e.Value)
                Next
            Case "cClosedCommissionValue"
                For Each i In dic.Values
                    i.ClosedCommissionValue = e.Value
                Next
            Case "cAutoOrders"
                For Each i In dic.Values
                    ' The "cAutoOrders" column writes EntryAutoBroker, while "cAutoMarket" below
                    ' writes MarketAutoBroker.
                    i.EntryAutoBroker = e.Value
                Next
            Case "cLimitOffset"
                For Each i In dic.Values
                    i.LimitOffset = e.Value
                Next
            Case "cAutoMarket"
                For Each i In dic.Values
                    i.MarketAutoBroker = e.Value
                Next
            Case "cMaximumAmountPerDeal"
                For Each i In dic.Values
                    i.MaximumAmountPerDeal = e.Value
                Next
            Case "cMaximumQuantity"
                For Each i In dic.Values
                    i.MaximumQuantity = e.Value
                Next
            Case "cMaximumValue"
                For Each i In dic.Values
                    ' The "cMaximumValue" and "cPercentage" columns write their string-named
                    ' properties, MaximumValueString and PercentageString, rather than numeric
                    ' ones.
                    i.MaximumValueString = e.Value
                Next
            Case "cPercentage"
                For Each i In dic.Values
                    i.PercentageString = e.Value
                Next
            Case "cMinimumAmountPerDeal"
                For Each i In dic.Values
                    i.MinimumAmountPerDeal = e.Value
                Next
            Case "cOpenCommissionType"
                For Each i In dic.Values
                    i.OpenCommissionType = [Enum].Parse(GetType(General.CommissionType_Enum), e.Value)
                Next
            Case "cOpenCommissionValue"
                For Each i In dic.Values
                    i.OpenCommissionValue = e.Value
                Next
            Case "cIntraDayCommissionType"
                For Each i In dic.Values
                    i.IntraDayCommissionType = [Enum].Parse(GetType(General.CommissionType_Enum), e.Value)
                Next
            Case "cIntraDayCommissionValue"
                For Each i In dic.Values
                    i.IntraDayCommissionValue = e.Value
                Next
            Case "cRequiredMargin"
                For Each i In dic.Values
                    i.RequiredMargin = e.Value
                Next
            Case "cRequiredMarginType"
                For Each i In dic.Values
                    ' Required margin type is parsed into its own enum, RequiredMarginType_Enum,
                    ' not the commission enum.
                    i.RequiredMarginType = [Enum].Parse(GetType(General.RequiredMarginType_Enum), e.Value)
                Next
            Case "cSpread"
                For Each i In dic.Values
                    i.Spread = e.Value
                Next
            Case "cSpreadBalance"
                For Each i In dic.Values
                    i.SpreadBalance = e.Value
                Next
            Case "cSpreadType"
                For Each i In dic.Values
                    ' Spread type is parsed into SpreadType_Enum.
                    i.SpreadType = [Enum].Parse(GetType(General.SpreadType_Enum), e.Value)
                Next
            Case "cStopOffset"
                For Each i In dic.Values
                    i.StopOffset = e.Value
                Next
        End Select


        ' The note is hidden only while it shows the press-Enter-to-fill resource text. Any other
        ' message in the label stays visible after the edit.
        If Me.lblCurrenciesNote.Text = My.Resources.GeneralStrings.PressEnterToFill Then HideCurrenciesNoteLabel()
    End Sub

    ''' <summary>
    ''' Sets the currency Add and Update buttons from the policy name text and the logged dealer's
    ''' generic policy.
    ''' </summary>
    Sub ValidateCurrenciesData()
        If Me.txtCurrenciesPolicyName.Text = String.Empty Then
            Me.btnCurrenciesAdd.Enabled = False
            Me.btnCurrenciesUpdate.Enabled = False
            ' An empty name disables both buttons and returns before any permission is checked.
            Exit Sub
        End If

        ' This step can only enable the button, never disable it. If there is no dealer policy or
        ' the permission is missing, the button keeps whatever state it had before, and it is
        ' disabled again only by an empty name.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy Then
            Me.btnCurrenciesAdd.Enabled = True
        End If

        ' Update is gated on its own permission, separate from Add, so a dealer may be able to add
        ' policies without updating them, or update them without adding.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then
            Me.btnCurrenciesUpdate.Enabled = True
        End If
    End Sub


End Class
