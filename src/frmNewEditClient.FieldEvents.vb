' Event handlers for the client create/edit form. Most field edits re-run ValidateData, and a
' second "Mandatory" copy of several inputs is kept in step with its main control: text, enabled
' state, selection and check state are copied in both directions. The dealer generic and currency
' policy dropdowns are rebuilt from the permissioned policy dictionaries, and the previous
' selection is kept where possible. In multi-update mode (vNewOrUpdate = _MultiUpdate),
' double-clicking a field's label toggles the DropDownMultiEdit item whose Tag is that control.
' That toggle raises ItemCheckedChanged, which calls EnableDisableControlsAccordingToMultiEdit.
Imports System.ComponentModel
Imports System.Net.Mail
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Linq
Imports Telerik.WinControls.Layouts
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Newtonsoft.Json
Imports CyteTro.ARK_Coms
Imports System.Web
Imports Telerik.Windows.Documents.Fixed.FormatProviders.Pdf.Native.Functions
Imports CyteTro.My.Resources.GeneralStrings
Imports CyteTro.VerificationNumber

Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    '0 New
    '1 Update
    '2 MultiUpdate

    Private Sub txtTelePass_TextChanged(sender As Object, e As EventArgs) Handles txtTelePass.TextChanged
        ' Re-validates on every text change, so the form's validity always reflects the latest
        ' keystroke. The handlers below follow the same pattern.
        ValidateData()
    End Sub

    Private Sub txtBlockTrade_TextChanged(sender As Object, e As EventArgs) Handles txtBlockTrade.TextChanged
        ValidateData()
    End Sub

    Private Sub txtAccountCopierAccountId_TextChanged(sender As Object, e As EventArgs) Handles txtAccountCopierAccountId.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownTradingType_TextChanged(sender As Object, e As EventArgs) Handles DropDownTradingType.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownRoboPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownRoboPolicy.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownAccountCopierPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownAccountCopierPolicy.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Builds credentials into the generatedUsername and generatedPassword fields. For example,
    ''' firstName "Ann" gives an 11-character username: "Ann" plus 8 random characters. The password
    ''' is a separate 8-character random string. Nothing in this file reads these fields.
    ''' </summary>
    Private Sub GenerateMandetoryFields(firstName As String)
        generatedUsername = firstName & RandomString(8, False)
        generatedPassword = RandomString(8, False)
    End Sub

#Region "Changing Office Rec"
    ''' <summary>
    ''' Dealer options are settled before white-label visibility is applied, because
    ''' CheckOfficeThings may uncheck chkWithDealer and disable the dealer fields.
    ''' </summary>
    Private Sub ChkOffice_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkOffice.ToggleStateChanged

        CheckOfficeThings()
        HandleWhiteLabemVisibility()

    End Sub

    ''' <summary>
    ''' Decides whether the office checkbox allows a dealer sub-account and which trading
    ''' restrictions apply. Dealer creation needs all of the following: office checked, office
    ''' enabled, a non-null logged-in generic policy, and CanCreateDealer on that policy.
    ''' </summary>
    Private Sub CheckOfficeThings()
        If chkOffice.Checked AndAlso chkOffice.Enabled AndAlso (loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanCreateDealer) Then
            chkWithDealer.Enabled = True
        Else
            ' Unchecking comes before disabling. If chkWithDealer was checked, this raises
            ' ChkWithDealer_ToggleStateChanged, which greys out the dealer credentials and
            ' policies. Disabling alone would leave them active.
            chkWithDealer.Checked = False
            chkWithDealer.Enabled = False
        End If

        ' Close-only and no-sell-at-loss are shown only for non-office accounts.
        If chkOffice.Checked Then
            chkCloseOnly.Visible = False
            chkNoSellAtLoss.Visible = False
        Else
            chkCloseOnly.Visible = True
            chkNoSellAtLoss.Visible = True

        End If

    End Sub


    ''' <summary>
    ''' Enables or disables the dealer username, password, both policy dropdowns and their labels as
    ''' one group, driven only by the checkbox state. ValidateData then runs so the result reflects
    ''' the new set of active inputs.
    ''' </summary>
    Private Sub ChkWithDealer_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkWithDealer.ToggleStateChanged
        If chkWithDealer.Checked Then
            txtDealerUsername.Enabled = True
            txtDealerPassword.Enabled = True
            DropDownDealerCurPolicy.Enabled = True
            DropDownDealerGenPolicy.Enabled = True

            lblDealerUsername.Enabled = True
            lblDealerPassword.Enabled = True
            lblDealerCurPolicy.Enabled = True
            lblDealerGenericPolicy.Enabled = True

        Else
            txtDealerUsername.Enabled = False
            txtDealerPassword.Enabled = False
            DropDownDealerCurPolicy.Enabled = False
            DropDownDealerGenPolicy.Enabled = False

            lblDealerUsername.Enabled = False
            lblDealerPassword.Enabled = False
            lblDealerCurPolicy.Enabled = False
            lblDealerGenericPolicy.Enabled = False
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Rebinds the dealer generic-policy dropdown to the policies the logged-in user may assign.
    ''' selectedPolicyId is the account's current policy; 0 means there is none to preserve.
    ''' Example: permitted {1, 2}, selectedPolicyId 7, prior selection 2. The list becomes 1, 2 and
    ''' a placeholder 7 named NoPrivPolicy, and 2 stays selected. If the prior selection was 5, it
    ''' is absent, so nothing is reselected and the GenericPolicyWasChanged note is shown.
    ''' </summary>
    Public Sub FillDealerGenericPolicies(selectedPolicyId As Long)
        Dim lastSelectedPolicy As Long = 0
        ' The current selection is read before the data source is cleared, because clearing it
        ' drops the items and the selected value.
        If DropDownDealerGenPolicy.Items.Count > 0 And DropDownDealerGenPolicy.SelectedValue IsNot Nothing Then
            lastSelectedPolicy = CType(DropDownDealerGenPolicy.SelectedValue, Long)
        End If
        DropDownDealerGenPolicy.DataSource = Nothing

        ' A copy is used so the placeholder entry below never enters the shared permissioned
        ' dictionary used by later refills.
        Dim copyofPermissionedDicc As Dictionary(Of Long, DealerGenericPolicy) = New Dictionary(Of Long, DealerGenericPolicy)(permessionedDealerGenericPoliciesDicc)

        ' An account whose policy is outside the user's permissions still shows it, under the
        ' NoPrivPolicy name, instead of silently showing a different policy.
        If selectedPolicyId <> 0 AndAlso Not permessionedDealerGenericPoliciesDicc.ContainsKey(selectedPolicyId) Then
            Dim fakePolicy As DealerGenericPolicy = New DealerGenericPolicy
            fakePolicy.PolicyName = NoPrivPolicy
            fakePolicy.PolicyId = selectedPolicyId
            copyofPermissionedDicc.Add(fakePolicy.PolicyId, fakePolicy)
        End If

        ' With nothing to show, the dropdown stays unbound and empty, and no note is raised even
        ' if something was selected before.
        If copyofPermissionedDicc.Count = 0 Then
            copyofPermissionedDicc = Nothing
            Exit Sub
        End If

        ' Binding a dictionary through BindingSource yields KeyValuePair items, so the display and
        ' value paths go through Value.
        DropDownDealerGenPolicy.DisplayMember = "Value.PolicyName"
            DropDownDealerGenPolicy.ValueMember = "Value.PolicyId"
        DropDownDealerGenPolicy.DataSource = New BindingSource(copyofPermissionedDicc, Nothing)
        ' Restores the prior choice by id. Setting SelectedValue looks it up among the newly bound
        ' items.
        If lastSelectedPolicy <> 0 Then
            If copyofPermissionedDicc.ContainsKey(lastSelectedPolicy) Then
                DropDownDealerGenPolicy.SelectedValue = lastSelectedPolicy
            Else
                SetNote(lblNote, GenericPolicyWasChanged, False)
            End If
        End If
        copyofPermissionedDicc = Nothing

    End Sub

    ''' <summary>
    ''' Same rebuild as FillDealerGenericPolicies, applied to the dealer currency-policy dropdown. A
    ''' lost prior selection here is reported with the CurrenciesPolicyWasChanged note.
    ''' </summary>
    Public Sub FillDealerCurrencyPolicies(selectedPolicyId As Long)
        Dim lastSelectedPolicy As Long = 0
        If DropDownDealerCurPolicy.Items.Count > 0 And DropDownDealerCurPolicy.SelectedValue IsNot Nothing Then
            lastSelectedPolicy = CType(DropDownDealerCurPolicy.SelectedValue, Long)
        End If
        DropDownDealerCurPolicy.DataSource = Nothing

        Dim copyofPermissionedDicc As Dictionary(Of Long, DealerCurrenciesPolicy) = New Dictionary(Of Long, DealerCurrenciesPolicy)(permessionedDealerCurrenciesPoliciesDicc)

        If selectedPolicyId <> 0 AndAlso Not permessionedDealerCurrenciesPoliciesDicc.ContainsKey(selectedPolicyId) Then
            Dim fakePolicy As DealerCurrenciesPolicy = New DealerCurrenciesPolicy
            fakePolicy.PolicyName = NoPrivPolicy
            fakePolicy.PolicyId = selectedPolicyId
            copyofPermissionedDicc.Add(fakePolicy.PolicyId, fakePolicy)
        End If

        If copyofPermissionedDicc.Count = 0 Then
            copyofPermissionedDicc = Nothing
            Exit Sub
        End If

        DropDownDealerCurPolicy.DisplayMember = "Value.PolicyName"
            DropDownDealerCurPolicy.ValueMember = "Value.PolicyId"
        DropDownDealerCurPolicy.DataSource = New BindingSource(copyofPermissionedDicc, Nothing)
        If lastSelectedPolicy <> 0 Then
            If copyofPermissionedDicc.ContainsKey(lastSelectedPolicy) Then
                DropDownDealerCurPolicy.SelectedValue = lastSelectedPolicy
            Else
                SetNote(lblNote, CurrenciesPolicyWasChanged, False)
            End If
        End If
        copyofPermissionedDicc = Nothing

    End Sub

    Private Sub TxtDealerUsername_TextChanged(sender As Object, e As EventArgs) Handles txtDealerUsername.TextChanged
        ValidateData()
    End Sub

    Private Sub TxtDealerPassword_TextChanged(sender As Object, e As EventArgs) Handles txtDealerPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownDealerCurPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownDealerCurPolicy.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownDealerGenPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownDealerGenPolicy.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownParent_TextChanged(sender As Object, e As EventArgs)
        ValidateData()

    End Sub

    Private Sub txtMaxUsers_TextChanged(sender As Object, e As EventArgs) Handles txtMaxUsers.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Re-validates when the max-users field is shown or hidden, because its visibility can change
    ''' what the form has to check.
    ''' </summary>
    Private Sub txtMaxUsers_VisibleChanged(sender As Object, e As EventArgs) Handles txtMaxUsers.VisibleChanged
        ValidateData()
    End Sub

#Region "White-Label"
    Private Sub chkIsWhitelabel_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkIsWhitelabel.ToggleStateChanged
        ValidateData()
    End Sub

#End Region

#End Region

#Region "Handle Percentages"

    ''' <summary>
    ''' In New mode the percentages cascade. Each handler copies its text into the next field, which
    ''' raises that field's handler, so typing "25" into field 1 fills fields 2, 3 and 4 with "25".
    ''' The copy runs before ValidateData, so validation runs once per field in the chain, innermost
    ''' first. In update modes each field is independent.
    ''' </summary>
    Private Sub txtPercentage1_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage1.TextChanged
        If vNewOrUpdate = General.New_Update_Enum._New Then
            txtPercentage2.Text = txtPercentage1.Text
        End If
        ValidateData()
    End Sub

    Private Sub txtPercentage2_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage2.TextChanged
        If vNewOrUpdate = General.New_Update_Enum._New Then
            txtPercentage3.Text = txtPercentage2.Text
        End If
        ValidateData()
    End Sub

    Private Sub txtPercentage3_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage3.TextChanged
        If vNewOrUpdate = General.New_Update_Enum._New Then
            txtPercentage4.Text = txtPercentage3.Text
        End If
        ValidateData()
    End Sub

    Private Sub txtPercentage4_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage4.TextChanged
        ValidateData()
    End Sub

    Private Sub txtLoanPercentage_TextChanged(sender As Object, e As EventArgs) Handles txtLoanPercentage.TextChanged
        ValidateData()
    End Sub


    ''' <summary>
    ''' Shows each percentage field and its label only when both conditions hold: the logged-in
    ''' generic policy grants that percentage, and EnablePercentageFeature is on.
    ''' loggedDealerGenericPolicy is dereferenced without a null check, so it must be set before
    ''' this is called.
    ''' </summary>
    Public Sub ControlPercentageVisibility()
        Dim p1 As Boolean = False
        Dim p2 As Boolean = False
        Dim p3 As Boolean = False
        Dim p4 As Boolean = False

        p1 = loggedDealerGenericPolicy.CanControlPercentage1
        p2 = loggedDealerGenericPolicy.CanControlPercentage2
        p3 = loggedDealerGenericPolicy.CanControlPercentage3
        p4 = loggedDealerGenericPolicy.CanControlPercentage4

        txtPercentage1.Visible = p1 And EnablePercentageFeature
        txtPercentage2.Visible = p2 And EnablePercentageFeature
        txtPercentage3.Visible = p3 And EnablePercentageFeature
        txtPercentage4.Visible = p4 And EnablePercentageFeature

        lblPercentage1.Visible = p1 And EnablePercentageFeature
        lblPercentage2.Visible = p2 And EnablePercentageFeature
        lblPercentage3.Visible = p3 And EnablePercentageFeature
        lblPercentage4.Visible = p4 And EnablePercentageFeature

        ' The percentages page is collapsed when none of the four fields would be visible. For
        ' example, if only p2 is granted and the feature is on, the page shows just field 2. If
        ' the feature is off, the page is collapsed whatever the grants are.
        If EnablePercentageFeature AndAlso (p1 Or p2 Or p3 Or p4) Then
            PagePercentages.Item.Visibility = ElementVisibility.Visible
        Else
            PagePercentages.Item.Visibility = ElementVisibility.Collapsed
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Opens the advanced assignment form with this form as its owner.
    ''' </summary>
    Private Sub btnAdvancedPolicyAssignment_Click(sender As Object, e As EventArgs) Handles btnAdvancedPolicyAssignment.Click
        frmAdvancedAssignment.ShowForm(Me)
    End Sub

#Region "Handle Multi-Update"
    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()

    End Sub

    Private Sub DropDownCurrencies_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.SelectedValueChanged
        ValidateData()

    End Sub

    ''' <summary>
    ''' Fired both by direct checks in the multi-edit dropdown and by the label double-clicks below,
    ''' because toggling an item's Checked raises this event. This makes it the single place where
    ''' multi-edit selection turns into control enabling.
    ''' </summary>
    Private Sub DropDownMultiEdit_ItemCheckedChanged(sender As Object, e As RadCheckedListDataItemEventArgs) Handles DropDownMultiEdit.ItemCheckedChanged

        EnableDisableControlsAccordingToMultiEdit(e.Item, False)

    End Sub

#Region "Double Click"

    ''' <summary>
    ''' Toggles the multi-edit item tied to a control. It acts only in multi-update mode. The item
    ''' is matched by reference (Tag Is control), and the first match wins. A control with no tagged
    ''' item is ignored, and any exception is logged instead of being raised to the UI.
    ''' </summary>
    Private Sub EnableDisableControlOnDoubleClick(control As Control)
        Try
            If vNewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub
            Dim selectedMultiEditCheckedItem As Telerik.WinControls.UI.RadCheckedListDataItem =
                CType(DropDownMultiEdit.Items.Where(Function(item) item.Tag Is control).FirstOrDefault, Telerik.WinControls.UI.RadCheckedListDataItem)

            If selectedMultiEditCheckedItem IsNot Nothing Then
                selectedMultiEditCheckedItem.Checked = Not selectedMultiEditCheckedItem.Checked
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The main label and its Mandatory counterpart target the same control, so double-clicking
    ''' either toggles one shared item.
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
    Private Sub lblTradingType_DoubleClick(sender As Object, e As EventArgs) Handles lblTradingType.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownTradingType)
    End Sub

    Private Sub lblCurrencyPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblCurrencyPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCurrencyPolicy)
    End Sub

    ''' <summary>
    ''' The mandatory scripts-policy label targets DropDownCurrencyPolicy, the same control as
    ''' lblCurrencyPolicy, so both labels flip the same item.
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

    Private Sub lblRoboPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblRoboPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownRoboPolicy)

    End Sub

    ''' <summary>
    ''' Two items are toggled independently, not set to a common state. If the policy item is
    ''' checked and the account-id item is not, one double-click swaps them rather than aligning
    ''' them.
    ''' </summary>
    Private Sub lblCopierPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblCopierPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownAccountCopierPolicy)

        EnableDisableControlOnDoubleClick(txtAccountCopierAccountId)

    End Sub

    ''' <summary>
    ''' The agent policy label maps to the commission button, since the button is the editable
    ''' element for that setting.
    ''' </summary>
    Private Sub lblAgentPolicy_DoubleClick(sender As Object, e As EventArgs) Handles lblAgentPolicy.DoubleClick
        EnableDisableControlOnDoubleClick(btnAgentCommission)
    End Sub

    Private Sub lblPercentage1_DoubleClick(sender As Object, e As EventArgs) Handles lblPercentage1.DoubleClick
        EnableDisableControlOnDoubleClick(txtPercentage1)
    End Sub

    Private Sub lblPercentage2_DoubleClick(sender As Object, e As EventArgs) Handles lblPercentage2.DoubleClick
        EnableDisableControlOnDoubleClick(txtPercentage2)
    End Sub

    Private Sub lblPercentage3_DoubleClick(sender As Object, e As EventArgs) Handles lblPercentage3.DoubleClick
        EnableDisableControlOnDoubleClick(txtPercentage3)
    End Sub

    Private Sub lblPercentage4_DoubleClick(sender As Object, e As EventArgs) Handles lblPercentage4.DoubleClick
        EnableDisableControlOnDoubleClick(txtPercentage4)
    End Sub

    Private Sub lblCountry_DoubleClick(sender As Object, e As EventArgs) Handles lblCountry.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCountry)
    End Sub

    Private Sub lblMandatoryCountry_DoubleClick(sender As Object, e As EventArgs) Handles lblMandatoryCountry.DoubleClick
        EnableDisableControlOnDoubleClick(DropDownCountry)
    End Sub

    Private Sub lblTelePass_DoubleClick(sender As Object, e As EventArgs) Handles lblTelePass.DoubleClick
        EnableDisableControlOnDoubleClick(txtTelePass)
    End Sub

    Private Sub lblMobile_DoubleClick(sender As Object, e As EventArgs) Handles lblMobile.DoubleClick
        EnableDisableControlOnDoubleClick(txtMobile)
    End Sub

    Private Sub lblAddress_DoubleClick(sender As Object, e As EventArgs) Handles lblAddress.DoubleClick
        EnableDisableControlOnDoubleClick(txtAddress)
    End Sub

    Private Sub lblBlockTrade_DoubleClick(sender As Object, e As EventArgs) Handles lblBlockTrade.DoubleClick
        EnableDisableControlOnDoubleClick(txtBlockTrade)
    End Sub

    Private Sub lblSecondPass_DoubleClick(sender As Object, e As EventArgs) Handles lblSecondPass.DoubleClick
        EnableDisableControlOnDoubleClick(txtSecondPassword)
    End Sub

    Private Sub lblInvestorPassword_DoubleClick(sender As Object, e As EventArgs) Handles lblInvestorPassword.DoubleClick
        EnableDisableControlOnDoubleClick(txtInvestorPassword)
    End Sub

    Private Sub lblScriptSign_DoubleClick(sender As Object, e As EventArgs) Handles lblScriptSign.DoubleClick
        EnableDisableControlOnDoubleClick(txtScriptSign)
    End Sub

    Private Sub lblAccountPrefix_DoubleClick(sender As Object, e As EventArgs) Handles lblAccountPrefix.DoubleClick
        EnableDisableControlOnDoubleClick(txtAccountPrefix)
    End Sub

    Private Sub lblLoanPercentage_DoubleClick(sender As Object, e As EventArgs) Handles lblLoanPercentage.DoubleClick
        EnableDisableControlOnDoubleClick(txtLoanPercentage)
    End Sub

    ''' <summary>
    ''' Hit-tests the double-click against the panel's child controls. e.Location is in panel
    ''' coordinates, matching each child's Bounds. The first child containing the point is toggled
    ''' through the same multi-edit lookup as the labels. A click on empty panel space matches
    ''' nothing and does nothing.
    ''' </summary>
    Private Sub FPCheckboxes_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles FPCheckboxes.MouseDoubleClick
        Try
            If vNewOrUpdate <> General.New_Update_Enum._MultiUpdate Then Exit Sub
            Dim selectedCheckbox As Control = FPCheckboxes.Controls.Cast(Of Object).Select(Of Control)(Function(control) CType(control, Control)).Where(Function(c) c.Bounds.Contains(e.Location)).FirstOrDefault
            If selectedCheckbox IsNot Nothing Then EnableDisableControlOnDoubleClick(selectedCheckbox)

        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region


#Region "Handle Acc-Dealer Sync Elements"

#Region "Main User"

    ''' <summary>
    ''' Text is mirrored both ways between main and mandatory copies. Editing the main box copies
    ''' its text into the mirror. The mirror's handler then validates with both boxes already equal
    ''' and writes the same text back. The echo stops there because that write does not change the
    ''' text. ValidateData therefore runs twice per edit.
    ''' </summary>
    Private Sub txtFirstName_TextChanged(sender As Object, e As EventArgs) Handles txtFirstName.TextChanged
        ValidateData()
        txtMandatoryFirstName.Text = txtFirstName.Text
    End Sub

    ''' <summary>
    ''' Mirroring Enabled lets multi-edit enabling of the main control also reach its copy on the
    ''' mandatory page. The reverse handler sets the same value, so the mirroring stops after one
    ''' round.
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
    ''' The username pair follows the same two-way text and enabled mirroring as the first name.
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

    ''' <summary>
    ''' The password pair is mirrored the same way, so a password generated or typed on either page
    ''' appears on both.
    ''' </summary>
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
    ''' Country is mirrored through the displayed Text, not through SelectedValue. The other
    ''' dropdown receives the same text and resolves it itself.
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

#End Region

#Region "Policy Filling"
    ''' <summary>
    ''' The policy dropdown pairs mirror only Enabled here. Their selections are synchronised
    ''' separately: the generic policy on SelectedValueChanged, and the currency policy on
    ''' PopupClosed.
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

    Private Sub btnMandatoryEditGenPolicy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnMandatoryEditGenPolicy.LinkClicked
        BtnEditClientGenericPolicies_LinkClicked(sender, e)
    End Sub

    Private Sub btnMandatoryEditScriptsPolicy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnMandatoryEditScriptsPolicy.LinkClicked
        btnEditClientCurrenciesPolicies_LinkClicked(sender, e)
    End Sub

    ''' <summary>
    ''' Each side copies its SelectedValue to the other. The returning event carries the value
    ''' already set, so the pair settles after one round trip.
    ''' </summary>
    Private Sub DropDownGenericPolicy_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownGenericPolicy.SelectedValueChanged
        DropDownMandatoryGenPolicy.SelectedValue = DropDownGenericPolicy.SelectedValue
        ValidateData()
    End Sub

    Private Sub DropDownMandatoryGenPolicy_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownMandatoryGenPolicy.SelectedValueChanged
        DropDownGenericPolicy.SelectedValue = DropDownMandatoryGenPolicy.SelectedValue
        ValidateData()

    End Sub

    ''' <summary>
    ''' In this file the currency and scripts policy selections are mirrored only when a dropdown
    ''' popup closes, through the CurrencyPolicyDropDown and MandatoryScriptsPolicyDropDown objects
    ''' and their SelectValue. A change that does not close a popup is not copied here.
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

#Region "SendEmail"
    ''' <summary>
    ''' The send-email checkboxes are mirrored both ways. The second assignment matches the current
    ''' state, so the mirroring stops.
    ''' </summary>
    Private Sub chkSendEmail_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSendEmail.CheckStateChanged
        chkMandatorySendEmail.Checked = chkSendEmail.Checked
    End Sub

    Private Sub chkMandatorySendEmail_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMandatorySendEmail.CheckStateChanged
        chkSendEmail.Checked = chkMandatorySendEmail.Checked
    End Sub
#End Region

#Region "Verified"

    ''' <summary>
    ''' The verified checkboxes are kept in step the same way as the send-email pair.
    ''' </summary>
    Private Sub chkIsVerified_CheckStateChanged(sender As Object, e As EventArgs) Handles chkIsVerified.CheckStateChanged
        chkMandatoryIsVerified.Checked = chkIsVerified.Checked
    End Sub

    Private Sub chkMandatoryIsVerified_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMandatoryIsVerified.CheckStateChanged
        chkIsVerified.Checked = chkMandatoryIsVerified.Checked
    End Sub

#End Region


#End Region
#End Region

#Region "Agent Policy Manager"
    ''' <summary>
    ''' Passes this form and the currently filled agent commission policy DTOs to the manager.
    ''' </summary>
    Private Sub btnAgentCommission_Click(sender As Object, e As EventArgs) Handles btnAgentCommission.Click
        frmAgentPolicyManager.ShowForm(Me, FilledAgentCommissionPolicyAccountDTOS)
    End Sub

#End Region

    ''' <summary>
    ''' Clicking a read-only 2FA checkbox only shows the YouCanActivate2FAOnly note. The checkbox
    ''' state itself is left unchanged here.
    ''' </summary>
    Private Sub chk2FA_Click(sender As Object, e As EventArgs) Handles chk2FA.Click
        Try
            If chk2FA.ReadOnly Then
                SetNote(lblNote, YouCanActivate2FAOnly, False)
            End If


        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub
End Class
