' Supports the dealer form's multi-update mode. FillMultiEditFields lists every currently enabled
' editable control in a checked drop-down, then disables them all, so each field stays locked
' until its item is checked. Checking or unchecking an item enables or disables its control.
' Double-clicking a field's label, group box or checkbox area toggles the same item. The rest of
' the file keeps each control and its Mandatory-named twin in step for text, enabled state and
' policy selection, calling ValidateData as values change.
Imports Telerik.WinControls.UI

Partial Public Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

#Region "Multi Update"

    ''' <summary>
    ''' Only controls that are enabled at call time are listed, so callers must set the final
    ''' Enabled state first. The dictionary key is the control itself and the value is its localized
    ''' caption, so each control appears once. If nothing is enabled, the drop-down, grpMultiEdit's
    ''' visibility and every control are left as they were.
    ''' </summary>
    Public Sub FillMultiEditFields()
        Dim multiEditDic As New Dictionary(Of Object, String)
        If txtFirstName.Enabled Then multiEditDic.Add(txtFirstName, My.Resources.GeneralStrings.FirstName)
        If txtLastName.Enabled Then multiEditDic.Add(txtLastName, My.Resources.GeneralStrings.LastName)
        If txtPassword.Enabled Then multiEditDic.Add(txtPassword, My.Resources.GeneralStrings.Password)
        If DropDownCurrencyPolicy.Enabled Then multiEditDic.Add(DropDownCurrencyPolicy, My.Resources.GeneralStrings.CurrenciesPolicy)
        If DropDownGenericPolicy.Enabled Then multiEditDic.Add(DropDownGenericPolicy, My.Resources.GeneralStrings.GenericPolicy)
        If chkForceChangePW.Enabled Then multiEditDic.Add(chkForceChangePW, My.Resources.GeneralStrings.ForceChangePassword)
        If chkMultiSession.Enabled Then multiEditDic.Add(chkMultiSession, My.Resources.GeneralStrings.MultiSession)
        If chkValidateMoneyBeforeEntry.Enabled Then multiEditDic.Add(chkValidateMoneyBeforeEntry, My.Resources.GeneralStrings.ValidateMoneyBeforeEntry)
        If chkValidateMoneyBeforeClose.Enabled Then multiEditDic.Add(chkValidateMoneyBeforeClose, My.Resources.GeneralStrings.ValidateMoneyBeforeClose)
        If chkCanTransferMoney.Enabled Then multiEditDic.Add(chkCanTransferMoney, My.Resources.GeneralStrings.CanTransferMoney)
        If chkCanTransferPosition.Enabled Then multiEditDic.Add(chkCanTransferPosition, My.Resources.GeneralStrings.CanTransferPosition)
        If chkEnableEntryOrders.Enabled Then multiEditDic.Add(chkEnableEntryOrders, My.Resources.GeneralStrings.EnableEntryOrders)
        If chk2FA.Enabled Then multiEditDic.Add(chk2FA, My.Resources.GeneralStrings.TwoFactorAuthentication)
        If DropDownCountry.Enabled Then multiEditDic.Add(DropDownCountry, My.Resources.GeneralStrings.Country)
        If txtMobile.Enabled Then multiEditDic.Add(txtMobile, My.Resources.GeneralStrings.Mobile)
        If txtAddress.Enabled Then multiEditDic.Add(txtAddress, My.Resources.GeneralStrings.Address)
        If txtSecondPassword.Enabled Then multiEditDic.Add(txtSecondPassword, My.Resources.GeneralStrings.SecondPassword)
        If txtClientsTree.Enabled Then multiEditDic.Add(txtClientsTree, My.Resources.GeneralStrings.ClientsTree)
        If txtDealersTree.Enabled Then multiEditDic.Add(txtDealersTree, My.Resources.GeneralStrings.DealersTree)
        If TreeViewClientCurrencies.Enabled Then multiEditDic.Add(TreeViewClientCurrencies, My.Resources.GeneralStrings.CanControlClientsScriptsPolicies)
        If TreeViewDealerCurrencies.Enabled Then multiEditDic.Add(TreeViewDealerCurrencies, My.Resources.GeneralStrings.CanControlDealerScriptsPolicies)
        If lvwCLTGenericPoliciesCanControl.Enabled Then multiEditDic.Add(lvwCLTGenericPoliciesCanControl, My.Resources.GeneralStrings.CanControlClientsGenericPolicies)
        If lvwDLRGenericPoliciesCanControl.Enabled Then multiEditDic.Add(lvwDLRGenericPoliciesCanControl, My.Resources.GeneralStrings.CanControlDealerGenericPolicies)
        If TreeViewRobo.Enabled Then multiEditDic.Add(TreeViewRobo, My.Resources.GeneralStrings.CanControlRoboPolicies)
        If TreeViewCopier.Enabled Then multiEditDic.Add(TreeViewCopier, My.Resources.GeneralStrings.CanControlAccountCopierPolicies)
        If TreeViewAgent.Enabled Then multiEditDic.Add(TreeViewAgent, My.Resources.GeneralStrings.CanControlAgentCommissionPolicies)
        If multiEditDic.Count <> 0 Then
            ' Clearing DataSource before changing DisplayMember and ValueMember makes the new
            ' member names apply to the rebinding that follows rather than to the old list.
            DropDownMultiEdit.DataSource = Nothing
            DropDownMultiEdit.DisplayMember = "Value"
            DropDownMultiEdit.ValueMember = "Key"
            ' A BindingSource over a dictionary enumerates KeyValuePair entries, which is why
            ' "Key" and "Value" are the member names. Each item's Value is therefore the control
            ' object that the enable and toggle code below reads back.
            DropDownMultiEdit.DataSource = New BindingSource(multiEditDic, Nothing)
            multiEditDic = Nothing
            grpMultiEdit.Visible = True
            ' Starts every listed control disabled, so in multi-update only fields whose items the
            ' user checks become editable.
            EnableDisableControlsAccordingToMultiEdit(Nothing, True)
        End If
    End Sub

    ''' <summary>
    ''' Turns every multi-edit control back on, together with chkDepartment, txtUsername, txtEmail
    ''' and DropDownCurrencies, which are not in the multi-edit list. The EnabledChanged handlers
    ''' below also re-enable the Mandatory twins of the paired fields.
    ''' </summary>
    Private Sub EnableAllMultiEditFields()
        txtFirstName.Enabled = True
        txtLastName.Enabled = True
        txtPassword.Enabled = True
        DropDownCurrencyPolicy.Enabled = True
        DropDownGenericPolicy.Enabled = True
        chkForceChangePW.Enabled = True
        chkMultiSession.Enabled = True
        chkValidateMoneyBeforeEntry.Enabled = True
        chkValidateMoneyBeforeClose.Enabled = True
        chkEnableEntryOrders.Enabled = True
        chk2FA.Enabled = True
        chkCanTransferMoney.Enabled = True
        chkCanTransferPosition.Enabled = True
        DropDownCountry.Enabled = True
        txtMobile.Enabled = True
        txtAddress.Enabled = True
        txtSecondPassword.Enabled = True
        txtClientsTree.Enabled = True
        txtDealersTree.Enabled = True
        TreeViewClientCurrencies.Enabled = True
        TreeViewDealerCurrencies.Enabled = True
        lvwCLTGenericPoliciesCanControl.Enabled = True
        lvwDLRGenericPoliciesCanControl.Enabled = True
        TreeViewRobo.Enabled = True
        TreeViewCopier.Enabled = True
        TreeViewAgent.Enabled = True
        chkDepartment.Enabled = True
        txtUsername.Enabled = True
        txtEmail.Enabled = True
        DropDownCurrencies.Enabled = True
    End Sub


    ''' <summary>
    ''' Has no effect unless the form is in multi-update mode. With isInitial, item is ignored and
    ''' may be Nothing, and every bound control is disabled. Otherwise the item's control follows
    ''' its check state. Failures are logged and not raised, so a bad item leaves the other controls
    ''' unchanged.
    ''' </summary>
    Private Sub EnableDisableControlsAccordingToMultiEdit(item As RadCheckedListDataItem, Optional isInitial As Boolean = False)
        Try
            If _NewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub
            If isInitial Then
                For Each ctrl As RadListDataItem In DropDownMultiEdit.Items
                    ' Value holds the bound control, and Enabled is set on it through a late-bound
                    ' call.
                    CType(ctrl, RadCheckedListDataItem).Value.Enabled = False
                Next
                Exit Sub
            End If
            ' Changing Enabled raises the EnabledChanged handlers below, so a paired Mandatory
            ' control is enabled or disabled along with the listed one.
            item.Value.Enabled = item.Checked
        Catch ex As Exception
            AddLog("Error in " &
                       System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error,
                       ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fires for user clicks in the drop-down and for the programmatic toggles made by
    ''' EnableDisableControlOnDoubleClick, so both routes enable or disable controls the same way.
    ''' </summary>
    Private Sub DropDownMultiEdit_ItemCheckedChanged(sender As Object,
                                                     e As RadCheckedListDataItemEventArgs) _
        Handles DropDownMultiEdit.ItemCheckedChanged
        EnableDisableControlsAccordingToMultiEdit(e.Item)
    End Sub

    ''' <summary>
    ''' Finds the item by reference identity with the control. A control that was disabled when the
    ''' list was filled has no item, and the double-click is then ignored. Flipping Checked raises
    ''' ItemCheckedChanged, which does the actual enabling. For example, double-clicking
    ''' lblFirstName while txtFirstName is unchecked checks its item and enables txtFirstName and
    ''' txtMandatoryFirstName.
    ''' </summary>
    Private Sub EnableDisableControlOnDoubleClick(control As Control)
        Try
            If _NewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub
            Dim chkbox As RadCheckedListDataItem = DropDownMultiEdit.Items.
                Where(Function(item)
                          Return CType(item, RadCheckedListDataItem).Value Is control
                      End Function).FirstOrDefault
            If chkbox Is Nothing Then Exit Sub
            chkbox.Checked = Not chkbox.Checked
        Catch ex As Exception
            AddLog("Error in " &
                       System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error,
                       ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both the plain label and the Mandatory label of a field pass the plain control, because only
    ''' plain controls are keys in the drop-down. The twin then follows through the EnabledChanged
    ''' mirroring.
    ''' </summary>
    Private Sub lblFirstName_DoubleClick(sender As Object, e As EventArgs) Handles lblFirstName.DoubleClick
        EnableDisableControlOnDoubleClick(txtFirstName)
    End Sub

    Private Sub lblMandatoryFirstName_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryFirstName.DoubleClick
        EnableDisableControlOnDoubleClick(txtFirstName)
    End Sub

    Private Sub lblLastName_DoubleClick(sender As Object, e As EventArgs) Handles lblLastName.DoubleClick
        EnableDisableControlOnDoubleClick(txtLastName)
    End Sub

    Private Sub lblPassword_DoubleClick(sender As Object, e As EventArgs) Handles lblPassword.DoubleClick
        EnableDisableControlOnDoubleClick(txtPassword)
    End Sub

    Private Sub lblMandatoryPassword_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryPassword.DoubleClick
        EnableDisableControlOnDoubleClick(txtPassword)
    End Sub

    Private Sub lblCurrencyPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblCurrencyPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCurrencyPolicy)
    End Sub

    ''' <summary>
    ''' The scripts-policy label targets DropDownCurrencyPolicy, because
    ''' DropDownMandatoryScriptsPolicy mirrors that control's Enabled state.
    ''' </summary>
    Private Sub lblMandatoryScriptsPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryScriptsPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCurrencyPolicy)
    End Sub

    Private Sub lblGenericPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblGenericPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownGenericPolicy)
    End Sub

    Private Sub lblMandatoryGenPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryGenPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownGenericPolicy)
    End Sub

    Private Sub lblCountry_DoubleClick(sender As Object, e As EventArgs) Handles lblCountry.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCountry)
    End Sub

    Private Sub lblMandatoryCountry_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryCountry.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCountry)
    End Sub

    Private Sub lblMobile_DoubleClick(sender As Object, e As EventArgs) Handles lblMobile.DoubleClick
        EnableDisableControlOnDoubleClick(txtMobile)
    End Sub

    Private Sub lblAddress_DoubleClick(sender As Object, e As EventArgs) Handles lblAddress.DoubleClick
        EnableDisableControlOnDoubleClick(txtAddress)
    End Sub

    Private Sub lblSecondPassword_DoubleClick(sender As Object, e As EventArgs) Handles lblSecondPassword.DoubleClick
        EnableDisableControlOnDoubleClick(txtSecondPassword)
    End Sub

    Private Sub lblClientsTree_DoubleClick(sender As Object, e As EventArgs) Handles lblClientsTree.DoubleClick
        EnableDisableControlOnDoubleClick(txtClientsTree)
    End Sub

    Private Sub lblDealersTree_DoubleClick(sender As Object, e As EventArgs) Handles lblDealersTree.DoubleClick
        EnableDisableControlOnDoubleClick(txtDealersTree)
    End Sub

    ''' <summary>
    ''' Group boxes stand in for labels here, and each double-click toggles the tree view or list
    ''' view item named in the call.
    ''' </summary>
    Private Sub grpDLRCurrenciesPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpDLRCurrenciesPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(TreeViewDealerCurrencies)
    End Sub

    Private Sub grpDLRGenericPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpDLRGenericPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(lvwDLRGenericPoliciesCanControl)
    End Sub

    Private Sub grpCLTCurrenciesPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpCLTCurrenciesPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(TreeViewClientCurrencies)
    End Sub

    Private Sub grpCLTGenericPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpCLTGenericPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(lvwCLTGenericPoliciesCanControl)
    End Sub

    Private Sub grpRoboDealerPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpRoboDealerPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(TreeViewRobo)
    End Sub

    Private Sub grpAccountCopierPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpAccountCopierPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(TreeViewCopier)
    End Sub

    Private Sub grpAgentCommissionPoliciesCanControl_DoubleClick(sender As Object, e As EventArgs) Handles grpAgentCommissionPoliciesCanControl.DoubleClick
        EnableDisableControlOnDoubleClick(TreeViewAgent)
    End Sub

    ''' <summary>
    ''' Finds the child whose Bounds contain the click point. Bounds are in FPCheckboxes' client
    ''' coordinates, the same space as e.Location. If no child is hit, nothing happens. A child that
    ''' is not bound in the drop-down is ignored by the lookup in EnableDisableControlOnDoubleClick.
    ''' </summary>
    Private Sub FPCheckboxes_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles FPCheckboxes.MouseDoubleClick
        Try
            If _NewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub
            ' Controls is a non-generic collection, so items are cast to Object and then to
            ' Control before Bounds can be read.
            Dim chkbox As Control = FPCheckboxes.Controls.Cast(Of Object)().Select(Function(control) CType(control, Control)).Where(Function(item)
                                                                                                                                         Return item.Bounds.Contains(e.Location)
                                                                                                                                     End Function).FirstOrDefault
            If chkbox Is Nothing Then Exit Sub
            EnableDisableControlOnDoubleClick(chkbox)
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ValidateData runs before the copy, so on that first call the twin still holds the old text.
    ''' The twin's own handler then validates again and writes the same text back. For example,
    ''' typing "A" gives two ValidateData calls, the second with both boxes holding "A". The
    ''' exchange stops only because assigning unchanged Text raises no further TextChanged.
    ''' </summary>
    Private Sub txtFirstName_TextChanged(sender As Object, e As EventArgs) Handles txtFirstName.TextChanged
        ValidateData()
        txtMandatoryFirstName.Text = txtFirstName.Text
    End Sub

    ''' <summary>
    ''' Enabled is mirrored in both directions. The twin's handler sets the original back to the
    ''' value it already has, which ends the exchange.
    ''' </summary>
    Private Sub txtFirstName_EnabledChanged(sender As Object, e As EventArgs) Handles txtFirstName.EnabledChanged
        txtMandatoryFirstName.Enabled = txtFirstName.Enabled
    End Sub

    Private Sub txtMandatoryFirstName_TextChanged(sender As Object, e As EventArgs) Handles txtMandatoryFirstName.TextChanged
        ValidateData()
        txtFirstName.Text = txtMandatoryFirstName.Text
    End Sub

    Private Sub txtMandatoryFirstName_EnabledChanged(sender As Object, e As EventArgs) Handles txtMandatoryFirstName.EnabledChanged
        txtFirstName.Enabled = txtMandatoryFirstName.Enabled
    End Sub

    ''' <summary>
    ''' txtUsername is not in the multi-edit list, so in multi-update it is never enabled through
    ''' the drop-down. Only EnableAllMultiEditFields or other code can re-enable it and its twin.
    ''' </summary>
    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        ValidateData()
        txtMandatoryUsername.Text = txtUsername.Text
    End Sub

    Private Sub txtUsername_EnabledChanged(sender As Object, e As EventArgs) Handles txtUsername.EnabledChanged
        txtMandatoryUsername.Enabled = txtUsername.Enabled
    End Sub

    Private Sub txtMandatoryUsername_TextChanged(sender As Object, e As EventArgs) Handles txtMandatoryUsername.TextChanged
        ValidateData()
        txtUsername.Text = txtMandatoryUsername.Text
    End Sub

    Private Sub txtMandatoryUsername_EnabledChanged(sender As Object, e As EventArgs) Handles txtMandatoryUsername.EnabledChanged
        txtUsername.Enabled = txtMandatoryUsername.Enabled
    End Sub

    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ValidateData()
        txtMandatoryPassword.Text = txtPassword.Text
    End Sub

    Private Sub txtPassword_EnabledChanged(sender As Object, e As EventArgs) Handles txtPassword.EnabledChanged
        txtMandatoryPassword.Enabled = txtPassword.Enabled
    End Sub

    Private Sub txtMandatoryPassword_TextChanged(sender As Object, e As EventArgs) Handles txtMandatoryPassword.TextChanged
        ValidateData()
        txtPassword.Text = txtMandatoryPassword.Text
    End Sub

    Private Sub txtMandatoryPassword_EnabledChanged(sender As Object, e As EventArgs) Handles txtMandatoryPassword.EnabledChanged
        txtPassword.Enabled = txtMandatoryPassword.Enabled
    End Sub

    ''' <summary>
    ''' Country is synced by Text, not by selected value, so both drop-downs must contain an entry
    ''' with the same display text for the copy to select it.
    ''' </summary>
    Private Sub DropDownCountry_TextChanged(sender As Object, e As EventArgs) Handles DropDownCountry.TextChanged
        ValidateData()
        DropDownMandatoryCountry.Text = DropDownCountry.Text
    End Sub

    Private Sub DropDownCountry_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownCountry.EnabledChanged
        DropDownMandatoryCountry.Enabled = DropDownCountry.Enabled
    End Sub

    Private Sub DropDownMandatoryCountry_TextChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryCountry.TextChanged
        ValidateData()
        DropDownCountry.Text = DropDownMandatoryCountry.Text
    End Sub

    Private Sub DropDownMandatoryCountry_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryCountry.EnabledChanged
        DropDownCountry.Enabled = DropDownMandatoryCountry.Enabled
    End Sub

    ''' <summary>
    ''' Only enabled state is mirrored here. Policy values are synced by SelectedValueChanged for
    ''' the generic pair and by PopupClosed for the scripts pair.
    ''' </summary>
    Private Sub DropDownCurrencyPolicy_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownCurrencyPolicy.EnabledChanged
        DropDownMandatoryScriptsPolicy.Enabled = DropDownCurrencyPolicy.Enabled
    End Sub

    Private Sub DropDownMandatoryScriptsPolicy_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryScriptsPolicy.EnabledChanged
        DropDownCurrencyPolicy.Enabled = DropDownMandatoryScriptsPolicy.Enabled
    End Sub

    Private Sub DropDownGenericPolicy_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownGenericPolicy.EnabledChanged
        DropDownMandatoryGenPolicy.Enabled = DropDownGenericPolicy.Enabled
    End Sub

    Private Sub DropDownMandatoryGenPolicy_EnabledChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryGenPolicy.EnabledChanged
        DropDownGenericPolicy.Enabled = DropDownMandatoryGenPolicy.Enabled
    End Sub

    ''' <summary>
    ''' Forwards to the main link handler with the Mandatory link as sender, so editing starts from
    ''' either link in the same way.
    ''' </summary>
    Private Sub btnMandatoryEditGenPolicy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnMandatoryEditGenPolicy.LinkClicked
        BtnEditGenericPolicies_LinkClicked(sender, e)
    End Sub

    Private Sub btnMandatoryEditScriptsPolicy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnMandatoryEditScriptsPolicy.LinkClicked
        BtnEditCurrenciesPolicies_LinkClicked(sender, e)
    End Sub

    ''' <summary>
    ''' Copies SelectedValue to the twin, whose handler copies it back and validates again, so each
    ''' selection runs ValidateData twice.
    ''' </summary>
    Private Sub DropDownGenericPolicy_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownGenericPolicy.SelectedValueChanged
        ValidateData()
        DropDownMandatoryGenPolicy.SelectedValue = DropDownGenericPolicy.SelectedValue
    End Sub

    Private Sub DropDownMandatoryGenPolicy_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryGenPolicy.SelectedValueChanged
        ValidateData()
        DropDownGenericPolicy.SelectedValue = DropDownMandatoryGenPolicy.SelectedValue
    End Sub

    ''' <summary>
    ''' The scripts policy is copied only when a popup closes, through CurrencyPolicyDropDown and
    ''' MandatoryScriptsPolicyDropDown rather than the controls. A selection made without opening
    ''' the popup is not mirrored by this file. Unlike the text pairs, validation runs after the
    ''' copy, so it sees both sides already equal.
    ''' </summary>
    Private Sub DropDownMandatoryScriptsPolicy_PopupClosed(sender As Object, args As RadPopupClosedEventArgs) Handles DropDownMandatoryScriptsPolicy.PopupClosed
        CurrencyPolicyDropDown.SelectValue(MandatoryScriptsPolicyDropDown.SelectedValue)
        ValidateData()
    End Sub

    Private Sub DropDownCurrencyPolicy_PopupClosed(sender As Object, args As RadPopupClosedEventArgs) Handles DropDownCurrencyPolicy.PopupClosed
        MandatoryScriptsPolicyDropDown.SelectValue(CurrencyPolicyDropDown.SelectedValue)
        ValidateData()
    End Sub

#End Region

    ''' <summary>
    ''' A read-only chk2FA still raises Click, so the note tells the user why the box did not
    ''' respond. The check state is not changed here.
    ''' </summary>
    Private Sub chk2FA_Click(sender As Object, e As EventArgs) Handles chk2FA.Click
        Try
            If chk2FA.ReadOnly Then
                SetNote(lblNote, My.Resources.GeneralStrings.YouCanActivate2FAOnly, False)
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
