' Fills, resets and validates the controls of the client editing form. Each Fill method saves the
' previous selection, then rebinds its dropdown or rebuilds its tree dropdown. If that selection
' can no longer be chosen, it posts a note to lblNote. In multi-update mode, FillMultiEditFields
' lists the enabled fields in DropDownMultiEdit and then disables them all;
' EnableDisableControlsAccordingToMultiEdit re-enables each one as its entry is checked.
' ValidateData sets btnSubmit's state and reruns on text edits, and HandleUpdateUsersResult either
' closes the form or reports the users a multi-update did not change.
Imports System.Linq.Expressions
Imports CyteTro.UserControlCustomReportData
Imports CyteTro.ClientsActionsHistory
Imports CyteTro.Columns
Imports CyteTro.PropertiesGroups
Imports CyteTro.MasterGroups
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Returns the selected currency id, or 0 when nothing is selected; the late-bound
    ''' SelectedValue is converted implicitly to Long.
    ''' </summary>
    Private Function GetBaseCurrencyValue() As Long
        If DropDownCurrencies.SelectedValue IsNot Nothing Then
            Return DropDownCurrencies.SelectedValue
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Binds the two trading types as a dictionary: ValueMember "Key" makes SelectedValue the
    ''' TradingType_Enum value, and DisplayMember "Value" shows the localized label.
    ''' </summary>
    Public Sub FillTradingTypes()
        ' The old source is detached before DisplayMember and ValueMember are reassigned, so the
        ' member names are applied to the new BindingSource below.
        DropDownTradingType.DataSource = Nothing

        Dim all = New Dictionary(Of General.TradingType_Enum, String)()
        all.Add(General.TradingType_Enum.Margin_Trading, My.Resources.GeneralStrings.MarginTrading)
        all.Add(General.TradingType_Enum.Physical_Trading, My.Resources.GeneralStrings.PhysicalTrading)

        DropDownTradingType.DisplayMember = "Value"
        DropDownTradingType.ValueMember = "Key"
        DropDownTradingType.DataSource = New BindingSource(all, Nothing)

        all = Nothing
    End Sub

    ''' <summary>
    ''' Offers only the fields that are enabled right now. Each dictionary key is the control object
    ''' itself, so a checked entry's Value is the control that
    ''' EnableDisableControlsAccordingToMultiEdit toggles.
    ''' </summary>
    Public Sub FillMultiEditFields()
        Dim multiEditDic = New Dictionary(Of Object, String)

        ' Every control appears in this list only once, which matters because Dictionary.Add
        ' throws on a duplicate key.
        If txtFirstName.Enabled Then multiEditDic.Add(txtFirstName, My.Resources.GeneralStrings.FirstName)
        If txtLastName.Enabled Then multiEditDic.Add(txtLastName, My.Resources.GeneralStrings.LastName)
        If txtPassword.Enabled Then multiEditDic.Add(txtPassword, My.Resources.GeneralStrings.Password)
        If DropDownTradingType.Enabled Then multiEditDic.Add(DropDownTradingType, My.Resources.GeneralStrings.TradingType)
        If DropDownCurrencyPolicy.Enabled Then multiEditDic.Add(DropDownCurrencyPolicy, My.Resources.GeneralStrings.CurrenciesPolicy)

        If DropDownGenericPolicy.Enabled Then multiEditDic.Add(DropDownGenericPolicy, My.Resources.GeneralStrings.GenericPolicy)
        If DropDownRoboPolicy.Enabled Then multiEditDic.Add(DropDownRoboPolicy, My.Resources.GeneralStrings.RoboDealerPolicy)
        If DropDownAccountCopierPolicy.Enabled Then multiEditDic.Add(DropDownAccountCopierPolicy, My.Resources.GeneralStrings.AccountCopierPolicy)
        If txtAccountCopierAccountId.Enabled Then multiEditDic.Add(txtAccountCopierAccountId, My.Resources.GeneralStrings.AccountCopierAccountId)
        If btnAgentCommission.Enabled Then multiEditDic.Add(btnAgentCommission, My.Resources.GeneralStrings.AgentCommissionPolicy)

        If txtPercentage1.Enabled Then multiEditDic.Add(txtPercentage1, My.Resources.GeneralStrings.AdminPercentage)
        If txtPercentage2.Enabled Then multiEditDic.Add(txtPercentage2, My.Resources.GeneralStrings.SuperMasterPercentage)
        If txtPercentage3.Enabled Then multiEditDic.Add(txtPercentage3, My.Resources.GeneralStrings.MasterPercentage)
        If txtPercentage4.Enabled Then multiEditDic.Add(txtPercentage4, My.Resources.GeneralStrings.AgentPercentage)

        If chkLocked.Enabled Then multiEditDic.Add(chkLocked, My.Resources.GeneralStrings.Locked)
        If chkIgnoreLiq.Enabled Then multiEditDic.Add(chkIgnoreLiq, My.Resources.GeneralStrings.IgnoreLiquidation)
        If chkForceChangePW.Enabled Then multiEditDic.Add(chkForceChangePW, My.Resources.GeneralStrings.ForceChangePassword)
        If chkDemo.Enabled Then multiEditDic.Add(chkDemo, My.Resources.GeneralStrings.Demo)
        If chkIsMultiSession.Enabled Then multiEditDic.Add(chkIsMultiSession, My.Resources.GeneralStrings.MultiSession)
        If chkValidateMoneyBeforeEntry.Enabled Then multiEditDic.Add(chkValidateMoneyBeforeEntry, My.Resources.GeneralStrings.ValidateMoneyBeforeEntry)
        If chkValidateMoneyBeforeClose.Enabled Then multiEditDic.Add(chkValidateMoneyBeforeClose, My.Resources.GeneralStrings.ValidateMoneyBeforeClose)
        If chkClientExecution.Enabled Then multiEditDic.Add(chkClientExecution, My.Resources.GeneralStrings.ClientPriceExecution)
        If chkCanTransferMoney.Enabled Then multiEditDic.Add(chkCanTransferMoney, My.Resources.GeneralStrings.CanTransferMoney)
        If chkCanTransferPosition.Enabled Then multiEditDic.Add(chkCanTransferPosition, My.Resources.GeneralStrings.CanTransferPosition)
        If chkCloseOnly.Enabled Then multiEditDic.Add(chkCloseOnly, My.Resources.GeneralStrings.CloseOnly)
        If chkNoSellAtLoss.Enabled Then multiEditDic.Add(chkNoSellAtLoss, My.Resources.GeneralStrings.NoSellAtLoss)
        If chkEnableCashDelivery.Enabled Then multiEditDic.Add(chkEnableCashDelivery, My.Resources.GeneralStrings.EnableCashDelivery)
        If chkEnableEntryOrders.Enabled Then multiEditDic.Add(chkEnableEntryOrders, My.Resources.GeneralStrings.EnableEntryOrders)
        If chkIgnoreBlockTradeIfInLoss.Enabled Then multiEditDic.Add(chkIgnoreBlockTradeIfInLoss, My.Resources.GeneralStrings.ignoreBlockTradeIfInLoss)
        If chk2FA.Enabled Then multiEditDic.Add(chk2FA, My.Resources.GeneralStrings.TwoFactorAuthentication)

        If DropDownCountry.Enabled Then multiEditDic.Add(DropDownCountry, My.Resources.GeneralStrings.Country)
        If txtTelePass.Enabled Then multiEditDic.Add(txtTelePass, My.Resources.GeneralStrings.TelephonePass)
        If txtMobile.Enabled Then multiEditDic.Add(txtMobile, My.Resources.GeneralStrings.Mobile)
        If txtAddress.Enabled Then multiEditDic.Add(txtAddress, My.Resources.GeneralStrings.Address)
        If txtBlockTrade.Enabled Then multiEditDic.Add(txtBlockTrade, My.Resources.GeneralStrings.BlockTradeSeconds)
        If txtScriptSign.Enabled Then multiEditDic.Add(txtScriptSign, My.Resources.GeneralStrings.CurrencySign)
        If txtAccountPrefix.Enabled Then multiEditDic.Add(txtAccountPrefix, My.Resources.GeneralStrings.AccountPrefix)
        If txtLoanPercentage.Enabled Then multiEditDic.Add(txtLoanPercentage, My.Resources.GeneralStrings.LoanPercentage)
        If txtInvestorPassword.Enabled Then multiEditDic.Add(txtInvestorPassword, My.Resources.GeneralStrings.InvestorPassword)
        If txtSecondPassword.Enabled Then multiEditDic.Add(txtSecondPassword, My.Resources.GeneralStrings.SecondPassword)

        ' If no field is enabled, the method returns before binding, so grpMultiEdit keeps its
        ' current visibility and no control is disabled.
        If multiEditDic.Count = 0 Then Exit Sub

        DropDownMultiEdit.DataSource = Nothing
        DropDownMultiEdit.DisplayMember = "Value"
        DropDownMultiEdit.ValueMember = "Key"
        DropDownMultiEdit.DataSource = New BindingSource(multiEditDic, Nothing)

        ' Only the local reference is cleared here; the BindingSource still holds the dictionary.
        multiEditDic = Nothing

        grpMultiEdit.Visible = True

        'Disable all controls at start
        EnableDisableControlsAccordingToMultiEdit(Nothing, True)
    End Sub

    ''' <summary>
    ''' Turns on every control that FillMultiEditFields can offer. It also turns on chkOffice,
    ''' txtAccountID, txtUsername, txtEmail and DropDownCurrencies, which that list never includes.
    ''' </summary>
    Private Sub EnableAllMultiEditFields()
        txtFirstName.Enabled = True
        txtLastName.Enabled = True
        txtPassword.Enabled = True
        DropDownTradingType.Enabled = True
        DropDownCurrencyPolicy.Enabled = True
        DropDownGenericPolicy.Enabled = True
        DropDownRoboPolicy.Enabled = True
        DropDownAccountCopierPolicy.Enabled = True
        txtAccountCopierAccountId.Enabled = True
        btnAgentCommission.Enabled = True

        txtPercentage1.Enabled = True
        txtPercentage2.Enabled = True
        txtPercentage3.Enabled = True
        txtPercentage4.Enabled = True

        chkLocked.Enabled = True
        chkIgnoreLiq.Enabled = True
        chkForceChangePW.Enabled = True
        chkDemo.Enabled = True
        chkIsMultiSession.Enabled = True
        chkValidateMoneyBeforeEntry.Enabled = True
        chkValidateMoneyBeforeClose.Enabled = True
        chkClientExecution.Enabled = True
        chkCanTransferMoney.Enabled = True
        chkCanTransferPosition.Enabled = True
        chkCloseOnly.Enabled = True
        chkNoSellAtLoss.Enabled = True
        chkEnableEntryOrders.Enabled = True
        chkIgnoreBlockTradeIfInLoss.Enabled = True
        chk2FA.Enabled = True
        chkEnableCashDelivery.Enabled = True

        DropDownCountry.Enabled = True
        txtTelePass.Enabled = True
        txtMobile.Enabled = True
        txtAddress.Enabled = True
        txtBlockTrade.Enabled = True
        txtSecondPassword.Enabled = True
        txtInvestorPassword.Enabled = True
        txtScriptSign.Enabled = True
        txtAccountPrefix.Enabled = True
        txtLoanPercentage.Enabled = True
        chkOffice.Enabled = True
        txtAccountID.Enabled = True
        txtUsername.Enabled = True
        txtEmail.Enabled = True
        DropDownCurrencies.Enabled = True
    End Sub

    ''' <summary>
    ''' Does nothing outside _MultiUpdate mode. The initial pass disables every listed control.
    ''' Otherwise, the control behind the given item follows its check state, so checking "Mobile"
    ''' enables txtMobile and unchecking it disables it again.
    ''' </summary>
    Private Sub EnableDisableControlsAccordingToMultiEdit(item As Telerik.WinControls.UI.RadCheckedListDataItem, Optional isInitial As Boolean = False)
        Try
            If vNewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub

            If isInitial Then
                For Each radItem As Telerik.WinControls.UI.RadCheckedListDataItem In DropDownMultiEdit.Items
                    ' Value is the control stored as the dictionary key, and it is accessed
                    ' late-bound; Enabled is set on it directly.
                    radItem.Value.Enabled = False
                Next
            Else
                ' A Nothing item outside the initial pass throws inside the Try; the exception is
                ' only logged, and no control changes.
                item.Value.Enabled = item.Checked
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the used currencies of type Currency, with a root entry at the top whose id is
    ''' SuperRootCurrencyID. The selection is then set to currencyId, which defaults to 0.
    ''' </summary>
    Public Sub FillCurrencies(Optional currencyId As Long = 0)
        DropDownCurrencies.DataSource = Nothing

        ' IIf evaluates both branches, so GetCurrencyName("1") is called even when key 1 is
        ' absent; its result is shown only when the key exists, and BaseCurrency is shown
        ' otherwise.
        Dim rootCurrency As New Currency With {.CurrencyId = SuperRootCurrencyID, .CurrencyName = String.Format("{0}", IIf(symbolsDic?.ContainsKey(1), GetCurrencyName("1"), My.Resources.GeneralStrings.BaseCurrency))}

        Dim currencies As List(Of Currency) = symbolsDic.Values.Where(Function(x) x.CurrencyTypeId = General.CurrencyType_Enum.Currency And x.Used).ToList

        ' The root entry is inserted after filtering, so it always appears first, whatever the
        ' filter matched.
        currencies.Insert(0, rootCurrency)


        DropDownCurrencies.DisplayMember = "CurrencyName"
        DropDownCurrencies.ValueMember = "CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(currencies, Nothing)
        DropDownCurrencies.SelectedValue = currencyId

        currencies = Nothing
    End Sub

    ''' <summary>
    ''' Binds the permissioned generic policies to both the generic and the mandatory dropdown. The
    ''' policy currently assigned is kept visible even when the user has no permission for it.
    ''' </summary>
    Public Sub FillGenericPolicies(selectedPolicyId As Long)
        Dim prevSelected As Long = 0

        ' The selection is read before DataSource is cleared, because clearing it would lose the
        ' value.
        If DropDownGenericPolicy.Items.Count > 0 And DropDownGenericPolicy.SelectedValue IsNot Nothing Then
            prevSelected = DropDownGenericPolicy.SelectedValue
        End If

        DropDownGenericPolicy.DataSource = Nothing

        ' Works on a copy so the placeholder added below never enters the shared
        ' permessionedClientGenericPoliciesDicc.
        Dim permessionedClientGenericDic = New Dictionary(Of Long, ClientGenericPolicy)(permessionedClientGenericPoliciesDicc)

        ' Example: selectedPolicyId 9 with permissioned ids {3, 5} gives {3, 5, 9}, where 9 is
        ' labelled NoPrivPolicy; an id of 0 adds nothing.
        If selectedPolicyId <> 0 AndAlso Not permessionedClientGenericPoliciesDicc.ContainsKey(selectedPolicyId) Then
            Dim item As New ClientGenericPolicy()
            item.PolicyName = My.Resources.GeneralStrings.NoPrivPolicy
            item.PolicyId = selectedPolicyId
            permessionedClientGenericDic.Add(item.PolicyId, item)
        End If


        ' When the dictionary is empty, DropDownGenericPolicy has already been cleared and is left
        ' empty, while DropDownMandatoryGenPolicy keeps its old binding.
        If permessionedClientGenericDic.Count = 0 Then
            permessionedClientGenericDic = Nothing
            Exit Sub
        End If


        ' KeyValuePair items are bound through nested paths, so the name and id are read from the
        ' ClientGenericPolicy in Value.
        DropDownGenericPolicy.DisplayMember = "Value.PolicyName"
        DropDownGenericPolicy.ValueMember = "Value.PolicyId"
        DropDownGenericPolicy.DataSource = New BindingSource(permessionedClientGenericDic, Nothing)

        DropDownMandatoryGenPolicy.DisplayMember = "Value.PolicyName"
        DropDownMandatoryGenPolicy.ValueMember = "Value.PolicyId"
        ' Both dropdowns get separate BindingSource objects over the same dictionary, so their
        ' selections are independent.
        DropDownMandatoryGenPolicy.DataSource = New BindingSource(permessionedClientGenericDic, Nothing)


        ' If the previous id (for example 7) is missing from the new list, the dropdown keeps
        ' whatever item the binding selected and a note is shown instead.
        If prevSelected <> 0 Then
            If permessionedClientGenericDic.ContainsKey(prevSelected) Then
                DropDownGenericPolicy.SelectedValue = prevSelected
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.GenericPolicyWasChanged, False)
            End If
        End If

        permessionedClientGenericDic = Nothing
    End Sub


    ''' <summary>
    ''' Rebuilds both currency-policy tree dropdowns from scratch and then tries to restore the
    ''' earlier selection. On the first call CurrencyPolicyDropDown is Nothing, so prevSelected
    ''' stays 0 and no note appears.
    ''' </summary>
    Public Sub FillCurrencyPolicies(selectedPolicyId As Long)
        Dim prevSelected As Long = 0

        If CurrencyPolicyDropDown IsNot Nothing Then prevSelected = CurrencyPolicyDropDown.SelectedValue

        CurrencyPolicyDropDown = New ClientCurrenciesTreeViewDropDown
        CurrencyPolicyDropDown.InitializeTreeView(CurrencyPolicyContainer, DropDownCurrencyPolicy, selectedPolicyId, Me)
        MandatoryScriptsPolicyDropDown = New ClientCurrenciesTreeViewDropDown
        MandatoryScriptsPolicyDropDown.InitializeTreeView(MandatoryScriptsPolicyContainer, DropDownMandatoryScriptsPolicy, selectedPolicyId, Me)

        If prevSelected <> 0 Then
            ' Because of AndAlso, MandatoryScriptsPolicyDropDown is asked only when the main
            ' dropdown rejects the id. The note is shown only when both reject it.
            If Not CurrencyPolicyDropDown.SelectValue(prevSelected) AndAlso Not MandatoryScriptsPolicyDropDown.SelectValue(prevSelected) Then
                ' Unlike FillGenericPolicies, the note goes through InvokeIfRequired.
                Me.InvokeIfRequired(Sub()
                                        SetNote(lblNote, My.Resources.GeneralStrings.CurrenciesPolicyWasChanged, False)
                                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as FillCurrencyPolicies for the single robo-dealer tree dropdown: it
    ''' saves the old value, rebuilds, restores, and shows a note on failure.
    ''' </summary>
    Public Sub FillRoboDealerPolicies(selectedPolicyId As Long)
        Dim prevSelected As Long = 0

        If RoboPolicyDropDown IsNot Nothing Then prevSelected = RoboPolicyDropDown.SelectedValue

        RoboPolicyDropDown = New RoboTreeViewDropDown
        RoboPolicyDropDown.InitializeTreeView(RoboContainer, DropDownRoboPolicy, selectedPolicyId, Me)

        If prevSelected <> 0 Then
            If Not RoboPolicyDropDown.SelectValue(prevSelected) Then
                Me.InvokeIfRequired(Sub()
                                        SetNote(lblNote, My.Resources.GeneralStrings.RoboPolicyWasChanged, False)
                                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as FillRoboDealerPolicies for the account-copier tree dropdown.
    ''' </summary>
    Public Sub FillAccountCopierPolicies(selectedPolicyId As Long)
        Dim prevSelected As Long = 0

        If CopierPolicyDropDown IsNot Nothing Then prevSelected = CopierPolicyDropDown.SelectedValue

        CopierPolicyDropDown = New CopierTreeViewDropDown
        CopierPolicyDropDown.InitializeTreeView(CopierContainer, DropDownAccountCopierPolicy, selectedPolicyId, Me)

        If prevSelected <> 0 Then
            If Not CopierPolicyDropDown.SelectValue(prevSelected) Then
                Me.InvokeIfRequired(Sub()
                                        SetNote(lblNote, My.Resources.GeneralStrings.CopierPolicyWasChanged, False)
                                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores a new list, so later changes to the caller's list do not reach
    ''' FilledAgentCommissionPolicyAccountDTOS, and the field is never left Nothing. Nothing becomes
    ''' an empty list. The button text summarises the count.
    ''' </summary>
    Public Sub SetFilledAgentCommissionPolicyAccountDTOS(newValue As List(Of UserAgentCommissionPolicyAccountDTOS))
        If newValue Is Nothing Then
            FilledAgentCommissionPolicyAccountDTOS = New List(Of UserAgentCommissionPolicyAccountDTOS)
        Else
            FilledAgentCommissionPolicyAccountDTOS = New List(Of UserAgentCommissionPolicyAccountDTOS)(newValue)
        End If

        Dim text As String = String.Empty

        If FilledAgentCommissionPolicyAccountDTOS.Count = 0 Then
            text = My.Resources.GeneralStrings.NotAssigned
        ElseIf FilledAgentCommissionPolicyAccountDTOS.Count = 1 Then
            text = $"{GetPolicyName(FilledAgentCommissionPolicyAccountDTOS.First.AgentCommissionPolicyId, permessionedAgentCommissionPoliciesDicc)} ~ {FilledAgentCommissionPolicyAccountDTOS.First.AgentCommissionAccountId}"
        Else
            text = $"{My.Resources.GeneralStrings.MultiNodes}"
        End If

        btnAgentCommission.Text = text
    End Sub

    ''' <summary>
    ''' Resets the form to the defaults for a new client. Most checkboxes are cleared, but
    ''' ValidateMoneyBeforeEntry, EnableEntryOrders, SendEmail and IsVerified start checked.
    ''' </summary>
    Private Sub ClearControls()
        txtFirstName.Clear()
        txtLastName.Clear()
        txtEmail.Clear()
        txtMobile.Clear()
        DropDownCountry.SelectedIndex = 0
        txtUsername.Clear()
        txtPassword.Clear()
        txtSecondPassword.Clear()
        txtInvestorPassword.Clear()
        txtTelePass.Clear()
        txtBlockTrade.Clear()
        txtAccountCopierAccountId.Clear()
        ' Uses the setter rather than clearing the list directly, so btnAgentCommission's text
        ' also returns to NotAssigned.
        SetFilledAgentCommissionPolicyAccountDTOS(New List(Of UserAgentCommissionPolicyAccountDTOS))
        txtAddress.Clear()
        txtScriptSign.Clear()
        txtAccountPrefix.Clear()

        ' Integers are converted implicitly to text. The values 100/0/0/0 and loan 0 satisfy
        ' ValidateData's ranges and its non-increasing order P1 ≥ P2 ≥ P3 ≥ P4.
        txtPercentage1.Text = 100
        txtPercentage2.Text = 0
        txtPercentage3.Text = 0
        txtPercentage4.Text = 0
        txtLoanPercentage.Text = 0


        chkLocked.Checked = False
        chkIgnoreLiq.Checked = False
        chkForceChangePW.Checked = False
        chkDemo.Checked = False
        chkOffice.Checked = False
        chkIsMultiSession.Checked = False
        chkClientExecution.Checked = False
        chkCanTransferMoney.Checked = False
        chkCanTransferPosition.Checked = False
        chkValidateMoneyBeforeEntry.Checked = True
        chkValidateMoneyBeforeClose.Checked = False
        chkCloseOnly.Checked = False
        chkNoSellAtLoss.Checked = False
        chkEnableEntryOrders.Checked = True
        chkSendEmail.Checked = True
        chkIsVerified.Checked = True
        chkIgnoreBlockTradeIfInLoss.Checked = False
        chk2FA.Checked = False
        chkEnableCashDelivery.Checked = False

        ' These dropdowns may still be unbound, so the first item is selected only when one
        ' exists.
        If DropDownTradingType.Items.Count > 0 Then DropDownTradingType.SelectedIndex = 0
        If DropDownGenericPolicy.Items.Count > 0 Then DropDownGenericPolicy.SelectedIndex = 0
        If txtAccountID.Items.Count > 0 Then txtAccountID.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Only btnSubmit is affected; every other control keeps its state.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnSubmit.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Takes the answer to a multi-user update (CallUpdateUsers). Each row names a user the server
    ''' did not update and why; with none the form closes, otherwise they stay in the note.
    ''' </summary>
    Public Sub HandleUpdateUsersResult(result As MultiRows(Of UserIdMessageResult))
        ' Messages are joined with newlines. A successful result with Nothing Data or no rows
        ' leaves errMsgs empty, so the form closes.
        If result IsNot Nothing Then
            Dim errMsgs As String = ""
            If result.Success AndAlso result.Data IsNot Nothing Then
                For Each row As UserIdMessageResult In result.Data
                    errMsgs &= If(errMsgs = "", "", vbNewLine) & String.Format("{0} was not updated successfully due to {1}", GetUserNodeName(row.UserId, False, False), row.Message)
                Next
            ElseIf Not result.Success Then
                errMsgs = result.Message
            End If
            ' Disposed after Data and Message have been read and before branching, so both the
            ' close path and the error path release it.
            result.Dispose()
            If errMsgs = "" Then
                Me.Close()
                PlaySound(General.Sounds_Enum.UpdateUser)
                Exit Sub
            End If
            SetNote(lblNote, errMsgs, False)
        Else
            SetNote(lblNote, "Unable To Update Users, Please Try Again Later.", False)
        End If
        PlaySound(General.Sounds_Enum.Failed)
        ' Each failure path re-enables submit so the user can retry.
        FreezeUnFreezeControls(False)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Private Sub FillAccountIDDropDown()
        txtAccountID.Items.Clear()
        txtAccountID.Items.Add(My.Resources.GeneralStrings.AutoGenerated)
    End Sub

    ''' <summary>
    ''' Collects the form's current policy ids, with 0 for any not chosen, and opens
    ''' frmClientsPolicies on the tab given by type.
    ''' </summary>
    Private Sub EditSelectedPolicy(ByVal type As General.ClientPoliciesEnum)
        Dim genericPolicyId As New Long
        Dim currencyPolicyId As New Long
        Dim roboPolicyId As New Long
        Dim accountCopierPolicyId As New Long
        Dim agentCommissionPolicyIds As New List(Of Long)

        If DropDownGenericPolicy.Items.Count > 0 AndAlso DropDownGenericPolicy.SelectedValue IsNot Nothing Then
            genericPolicyId = DropDownGenericPolicy.SelectedValue
        End If

        ' If a tree dropdown has not been built yet, ?. yields Nothing, which If treats as False,
        ' so the id stays 0. For robo and copier, any nonzero value counts as true.
        If CurrencyPolicyDropDown?.SelectedValue > 0 Then currencyPolicyId = CurrencyPolicyDropDown?.SelectedValue
        If RoboPolicyDropDown?.SelectedValue Then roboPolicyId = RoboPolicyDropDown?.SelectedValue
        If CopierPolicyDropDown?.SelectedValue Then accountCopierPolicyId = CopierPolicyDropDown?.SelectedValue
        ' Reads FilledAgentCommissionPolicyAccountDTOS without a null check, which relies on
        ' SetFilledAgentCommissionPolicyAccountDTOS having run, as ClearControls does; an empty
        ' list is passed when nothing is assigned.
        If FilledAgentCommissionPolicyAccountDTOS.Count > 0 Then agentCommissionPolicyIds = GetAgentPoliciesIdsListFromDTO(FilledAgentCommissionPolicyAccountDTOS)

        frmClientsPolicies.ShowForm(frmMDI, genericPolicyId, currencyPolicyId, roboPolicyId, accountCopierPolicyId, agentCommissionPolicyIds, type)
    End Sub

    ''' <summary>
    ''' Each edit link differs only in the ClientPoliciesEnum it passes.
    ''' </summary>
    Private Sub BtnEditClientGenericPolicies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnEditClientGenericPolicies.LinkClicked
        EditSelectedPolicy(General.ClientPoliciesEnum.GenericPolicy)
    End Sub

    Private Sub btnEditClientCurrenciesPolicies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnEditClientCurrenciesPolicies.LinkClicked
        EditSelectedPolicy(General.ClientPoliciesEnum.CurrenciesPolicy)
    End Sub

    Private Sub btnEditRoboPolicies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnEditRoboPolicies.LinkClicked
        EditSelectedPolicy(General.ClientPoliciesEnum.RoboPolicy)
    End Sub

    Private Sub btnEditAccountCopierPolicies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnEditAccountCopierPolicies.LinkClicked
        EditSelectedPolicy(General.ClientPoliciesEnum.AccountCopierPolicy)
    End Sub

    Private Sub btnEditAgentCommissionPolicies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnEditAgentCommissionPolicies.LinkClicked
        EditSelectedPolicy(General.ClientPoliciesEnum.AgentCommissionPolicy)
    End Sub

    ''' <summary>
    ''' Sets btnSubmit's state from the form contents; multi-update always enables it and skips
    ''' every check. The first condition checks the numbers, the second the required fields.
    ''' </summary>
    Public Sub ValidateData()
        If vNewOrUpdate = General.New_Update_Enum._MultiUpdate Then
            btnSubmit.Enabled = True
            Exit Sub
        End If
        ' Percentages 1–4 must be numeric, lie in 0–100 and never increase, and the loan
        ' percentage must lie in 0–1000. For example, 100/30/20/10 passes, while 100/20/30/0 fails
        ' because 20 < 30. AndAlso ensures Val runs only on text that IsNumeric accepted.
        If IsNumeric(txtPercentage1.Text) AndAlso IsNumeric(txtPercentage2.Text) AndAlso IsNumeric(txtPercentage3.Text) AndAlso IsNumeric(txtPercentage4.Text) AndAlso IsNumeric(txtLoanPercentage.Text) AndAlso
            Val(txtPercentage1.Text) >= 0 AndAlso Val(txtPercentage1.Text) <= 100 AndAlso Val(txtPercentage2.Text) >= 0 AndAlso Val(txtPercentage2.Text) <= 100 AndAlso
            Val(txtPercentage3.Text) >= 0 AndAlso Val(txtPercentage3.Text) <= 100 AndAlso Val(txtPercentage4.Text) >= 0 AndAlso Val(txtPercentage4.Text) <= 100 AndAlso Val(txtLoanPercentage.Text) >= 0 AndAlso Val(txtLoanPercentage.Text) <= 1000 AndAlso
            Val(txtPercentage1.Text) >= Val(txtPercentage2.Text) AndAlso Val(txtPercentage2.Text) >= Val(txtPercentage3.Text) AndAlso Val(txtPercentage3.Text) >= Val(txtPercentage4.Text) Then
            ' Or and And evaluate both sides, so the inner OrElse is what keeps CDbl from running
            ' on non-numeric block-trade text. MaxUsers and block trade may be empty. The copier
            ' account id is checked against vAccountCopierAccountIdsRegex only when its trimmed
            ' text is non-empty. The dealer fields are required only when chkWithDealer is
            ' checked.
            If txtFirstName.Text = "" Or (Not IsNumeric(txtAccountID.Text) And txtAccountID.Text <> My.Resources.GeneralStrings.AutoGenerated) Or DropDownTradingType.Text = "" Or DropDownCurrencies.SelectedValue Is Nothing Or DropDownGenericPolicy.Text = "" Or
           DropDownCurrencyPolicy.Text = "" Or DropDownRoboPolicy.Text = "" Or DropDownAccountCopierPolicy.Text = "" Or DropDownCountry.Text = "" Or (Not IsNumeric(txtMaxUsers.Text) And txtMaxUsers.Text <> "") Or
           ((Not IsNumeric(txtBlockTrade.Text) OrElse CDbl(txtBlockTrade.Text) < 0) And txtBlockTrade.Text <> "") Or (txtAccountCopierAccountId.Text.Trim <> "" AndAlso Not vAccountCopierAccountIdsRegex.IsMatch(txtAccountCopierAccountId.Text.Trim)) Or
           (chkWithDealer.Checked And (txtDealerUsername.Text = "" Or txtDealerPassword.Text = "" Or DropDownDealerCurPolicy.Text = "" Or DropDownDealerGenPolicy.Text = "")) Then
                btnSubmit.Enabled = False
            Else
                btnSubmit.Enabled = True
            End If
        Else
            btnSubmit.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Re-evaluates the submit state after this edit.
    ''' </summary>
    Private Sub txtLastName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLastName.TextChanged
        ValidateData()
    End Sub


    Private Sub txtAccountID_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAccountID.TextChanged
        ValidateData()
    End Sub

    Private Sub txtSecondPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSecondPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub txtInvestorPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtInvestorPassword.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Each of these handlers re-runs the full validation, so btnSubmit always reflects every field
    ''' after any edit.
    ''' </summary>
    Private Sub txtEmail_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtEmail.TextChanged
        ValidateData()
    End Sub

    Private Sub txtMobile_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMobile.TextChanged
        ValidateData()
    End Sub

End Class
