' Partial form code that fills the policy pickers on the dealer create/edit form, keeps the submit
' button's enabled state in step with the required fields, and wires the keyboard and filter
' behaviour of the policy trees. The generic and currency policy fillers save the current
' selection, rebuild their controls from the form's permissioned policy dictionaries, then try to
' restore that selection and post a note when it is gone. The "can control" lists and trees are
' built from the same permissioned dictionaries and add a -1 entry only when the logged-in user
' holds -1. ValidateData is the single gate for btnSubmit; nearly every text or toggle change
' routes back to it.
#Region "Imports"

Imports CyteTro.General
Imports CyteTro.mGeneral
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

#End Region

Partial Public Class frmNewEditDealer
    Inherits RadForm

#Region "Access Control Methods"

    ''' <summary>
    ''' Rebinds both generic policy dropdowns while keeping the user's current pick where possible.
    ''' selectedPolicyId is the policy the dealer already has; it is added even if the logged-in
    ''' user lacks permission on it, so the existing value can still be shown.
    ''' </summary>
    Public Sub FillGenericPolicies(selectedPolicyId As Long)
        ' The previous selection is read before DataSource is cleared, because clearing the source
        ' drops the selection.
        Dim selectedValue As Long = 0
        If DropDownGenericPolicy.Items.Count > 0 And DropDownGenericPolicy.SelectedValue IsNot Nothing Then
            selectedValue = DropDownGenericPolicy.SelectedValue
        End If
        DropDownGenericPolicy.DataSource = Nothing

        ' The dictionary constructor makes a copy, so adding the placeholder below never touches
        ' the shared permissioned dictionary.
        Dim policiesToBind As New Dictionary(Of Long, DealerGenericPolicy)(permessionedDealerGenericPoliciesDicc)
        ' Zero means no current policy, so no placeholder is added. For example, if the dealer has
        ' policy 7 and the user only has 3 and 4, an entry 7 with the NoPrivPolicy text is added.
        If selectedPolicyId <> 0 AndAlso Not permessionedDealerGenericPoliciesDicc.ContainsKey(selectedPolicyId) Then
            Dim pol As New DealerGenericPolicy
            pol.PolicyName = My.Resources.GeneralStrings.NoPrivPolicy
            pol.PolicyId = selectedPolicyId
            policiesToBind.Add(pol.PolicyId, pol)
        End If

        ' With nothing to bind, both dropdowns keep a Nothing or earlier source and no restore or
        ' note is attempted.
        If policiesToBind.Count = 0 Then
            policiesToBind = Nothing
            Exit Sub
        End If
        DropDownGenericPolicy.DisplayMember = "Value.PolicyName"
        DropDownGenericPolicy.ValueMember = "Value.PolicyId"
        ' Each dropdown gets its own BindingSource over the same dictionary, so each keeps its own
        ' current position and choosing in one does not move the other.
        DropDownGenericPolicy.DataSource = New BindingSource(policiesToBind, Nothing)

        DropDownMandatoryGenPolicy.DisplayMember = "Value.PolicyName"
        DropDownMandatoryGenPolicy.ValueMember = "Value.PolicyId"
        DropDownMandatoryGenPolicy.DataSource = New BindingSource(policiesToBind, Nothing)

        ' Only the generic dropdown is restored. If the earlier value (say 5) is no longer in the
        ' rebuilt set, the user is told through the note instead of silently switching.
        If selectedValue <> 0 Then
            If policiesToBind.ContainsKey(selectedValue) Then
                DropDownGenericPolicy.SelectedValue = selectedValue
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.GenericPolicyWasChanged, False)
            End If
        End If

        policiesToBind = Nothing
    End Sub
    ''' <summary>
    ''' Recreates both currency policy tree dropdowns, passing selectedPolicyId into each, then
    ''' restores whatever was picked before the rebuild.
    ''' </summary>
    Public Sub FillCurrencyPolicies(selectedPolicyId As Long)
        Dim selectedPolicy As Long = 0
        ' The old selection is read before the object is replaced; on the first call the field is
        ' Nothing and the value stays 0.
        If CurrencyPolicyDropDown IsNot Nothing Then selectedPolicy = CurrencyPolicyDropDown.SelectedValue

        CurrencyPolicyDropDown = New DealerCurrenciesTreeViewDropDown
        CurrencyPolicyDropDown.InitializeTreeView(CurrencyPolicyContainer, DropDownCurrencyPolicy, selectedPolicyId, Me)

        MandatoryScriptsPolicyDropDown = New DealerCurrenciesTreeViewDropDown
        MandatoryScriptsPolicyDropDown.InitializeTreeView(MandatoryScriptsPolicyContainer, DropDownMandatoryScriptsPolicy, selectedPolicyId, Me)

        If selectedPolicy <> 0 Then
            ' AndAlso stops at the first success: if the currency dropdown takes the old value,
            ' the mandatory scripts dropdown is not asked to select it. The note appears only when
            ' neither one accepts it.
            If Not CurrencyPolicyDropDown.SelectValue(selectedPolicy) AndAlso Not MandatoryScriptsPolicyDropDown.SelectValue(selectedPolicy) Then
                Me.InvokeIfRequired(Sub()
                                        SetNote(lblNote, My.Resources.GeneralStrings.CurrenciesPolicyWasChanged, False)
                                    End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the checked list of dealer generic policies the new dealer may control, hiding the
    ''' whole group when there is nothing to show.
    ''' </summary>
    Public Sub FillDLRGenericPoliciesCanControl()
        lvwDLRGenericPoliciesCanControl.DataSource = Nothing

        ' The -1 entry is a special "super dealer" item, offered only when the logged-in user's
        ' own IDs include -1.
        Dim pol As New DealerGenericPolicy
        pol.PolicyName = My.Resources.GeneralStrings.SuperDealer
        pol.PolicyId = -1

        Dim policiesToBind As New Dictionary(Of Long, DealerGenericPolicy)(permessionedDealerGenericPoliciesDicc)
        If loggedUserDealerGenericPoliciesIds.Contains(-1) Then
            policiesToBind.Add(pol.PolicyId, pol)
        End If
        ' An empty list hides the group and returns before binding, leaving DataSource as Nothing.
        If policiesToBind.Count = 0 Then
            policiesToBind = Nothing
            grpDLRGenericPoliciesCanControl.Visible = False
            Exit Sub
        Else
            grpDLRGenericPoliciesCanControl.Visible = True
        End If
        ' Rebuilt in ascending PolicyId order, so the -1 entry is inserted ahead of any larger ID.
        policiesToBind = policiesToBind.OrderBy(Function(x) x.Value.PolicyId).ToDictionary(Function(x) x.Key, Function(x) x.Value)

        lvwDLRGenericPoliciesCanControl.DisplayMember = "Value.PolicyName"
        lvwDLRGenericPoliciesCanControl.ValueMember = "Value.PolicyId"
        lvwDLRGenericPoliciesCanControl.DataSource = New BindingSource(policiesToBind, Nothing)

        ' Pre-checks items only for a new dealer with more than one item; see CheckControlItems.
        CheckControlItems(lvwDLRGenericPoliciesCanControl)

        policiesToBind = Nothing
    End Sub
    ''' <summary>
    ''' Fills the dealer currencies tree from the permissioned dictionary, passing whether the user
    ''' holds -1, whether this is a new dealer, and the filter textbox tied to the tree.
    ''' </summary>
    Public Sub FillDLRCurrenciesPoliciesCanControl()
        PolicyGrouping.FillPoliciesTree(TreeViewDealerCurrencies, permessionedDealerCurrenciesPoliciesDicc, True, loggedUserDealerCurrenciesPoliciesIds.Contains(-1), If(_NewOrUpdate = General.New_Update_Enum._New, True, False), Nothing, txtDealerCurrenciesFilter, Me)
    End Sub

    ''' <summary>
    ''' Client-side twin of FillDLRGenericPoliciesCanControl: same -1 rule, ordering, hiding and
    ''' pre-check, over the client generic policy dictionary and list.
    ''' </summary>
    Public Sub FillCLTGenericPoliciesCanControl()
        lvwCLTGenericPoliciesCanControl.DataSource = Nothing

        Dim pol As New ClientGenericPolicy
        pol.PolicyName = My.Resources.GeneralStrings.SuperDealer
        pol.PolicyId = -1

        Dim policiesToBind As New Dictionary(Of Long, ClientGenericPolicy)(permessionedClientGenericPoliciesDicc)
        If loggedUserClientGenericPoliciesIds.Contains(-1) Then
            policiesToBind.Add(pol.PolicyId, pol)
        End If
        If policiesToBind.Count = 0 Then
            policiesToBind = Nothing
            grpCLTGenericPoliciesCanControl.Visible = False
            Exit Sub
        Else
            grpCLTGenericPoliciesCanControl.Visible = True
        End If
        policiesToBind = policiesToBind.OrderBy(Function(x) x.Value.PolicyId).ToDictionary(Function(x) x.Key, Function(x) x.Value)

        lvwCLTGenericPoliciesCanControl.DisplayMember = "Value.PolicyName"
        lvwCLTGenericPoliciesCanControl.ValueMember = "Value.PolicyId"
        lvwCLTGenericPoliciesCanControl.DataSource = New BindingSource(policiesToBind, Nothing)

        CheckControlItems(lvwCLTGenericPoliciesCanControl)

        policiesToBind = Nothing
    End Sub
    ''' <summary>
    ''' Client-side twin of FillDLRCurrenciesPoliciesCanControl, using the client currencies tree
    ''' and its filter box.
    ''' </summary>
    Public Sub FillCLTCurrenciesPoliciesCanControl()
        PolicyGrouping.FillPoliciesTree(TreeViewClientCurrencies, permessionedClientCurrenciesPoliciesDicc, True, loggedUserClientCurrenciesPoliciesIds.Contains(-1), If(_NewOrUpdate = General.New_Update_Enum._New, True, False), Nothing, txtClientCurrenciesFilter, Me)
    End Sub
    ''' <summary>
    ''' Checks every item, but only on a new dealer and only when the list has at least two items; a
    ''' single-item list, or any list on edit or multi-update, is left as bound.
    ''' </summary>
    Private Sub CheckControlItems(_List As RadListView)
        If _NewOrUpdate = General.New_Update_Enum._New AndAlso _List IsNot Nothing AndAlso _List.Items.Count > 1 Then
            For i = 0 To _List.Items.Count - 1
                _List.Items(i).CheckState = Enumerations.ToggleState.On
            Next
        End If
    End Sub
    ''' <summary>
    ''' Each of the three tree fillers below follows the same pattern with its own permissioned
    ''' dictionary, logged-user ID set, tree and filter textbox.
    ''' </summary>
    Public Sub FillRoboDealerPoliciesCanControl()
        PolicyGrouping.FillPoliciesTree(TreeViewRobo, permessionedRoboDealerPoliciesDicc, True, loggedUserRoboDealerPoliciesIds.Contains(-1), If(_NewOrUpdate = General.New_Update_Enum._New, True, False), Nothing, txtRoboFilter, Me)
    End Sub
    Public Sub FillAccountCopierPoliciesCanControl()
        PolicyGrouping.FillPoliciesTree(TreeViewCopier, permessionedAccountCopierPoliciesDicc, True, loggedUserAccountCopierPoliciesIds.Contains(-1), If(_NewOrUpdate = General.New_Update_Enum._New, True, False), Nothing, txtCopierFilter, Me)
    End Sub
    Public Sub FillAgentCommissionPoliciesCanControl()
        PolicyGrouping.FillPoliciesTree(TreeViewAgent, permessionedAgentCommissionPoliciesDicc, True, loggedUserAgentCommissionPoliciesIds.Contains(-1), If(_NewOrUpdate = General.New_Update_Enum._New, True, False), Nothing, txtAgentFilter, Me)
    End Sub
#End Region

#Region "Common Functions"

    ''' <summary>
    ''' Resets the entry fields to their defaults; note that money validation before entry and entry
    ''' orders default to checked, the other toggles to unchecked.
    ''' </summary>
    Private Sub ClearControls()
        txtFirstName.Clear()
        txtLastName.Clear()
        txtEmail.Clear()
        txtMobile.Clear()
        ' Unlike the generic policy dropdown below, the country dropdown is reset without first
        ' checking that it has items.
        DropDownCountry.SelectedIndex = 0
        txtUsername.Clear()
        txtPassword.Clear()
        txtSecondPassword.Clear()
        txtAddress.Clear()
        txtClientsTree.Clear()
        txtDealersTree.Clear()
        chkDepartment.Checked = False
        chkForceChangePW.Checked = False
        chkMultiSession.Checked = False
        chkValidateMoneyBeforeEntry.Checked = True
        chkValidateMoneyBeforeClose.Checked = False
        chkEnableEntryOrders.Checked = True
        chk2FA.Checked = False
        chkCanTransferMoney.Checked = False
        chkCanTransferPosition.Checked = False
        If DropDownGenericPolicy.Items.Count > 0 Then DropDownGenericPolicy.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Only the submit button is locked, to stop a second submit while a request is outstanding;
    ''' the other fields stay editable.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnSubmit.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Takes the answer to a multi-user update (CallUpdateUsers). Each row names a user the server
    ''' did not update and why; with none the form closes, otherwise they stay in the note.
    ''' </summary>
    Public Sub HandleUpdateUsersResult(result As MultiRows(Of UserIdMessageResult))
        ' A Nothing result is handled as a failed call with a fixed message.
        If result IsNot Nothing Then
            Dim errMsgs As String = ""
            ' A successful call whose Data is Nothing leaves errMsgs empty, which is treated the
            ' same as every user being updated.
            If result.Success AndAlso result.Data IsNot Nothing Then
                For Each row As UserIdMessageResult In result.Data
                    ' Rows are joined with line breaks and no leading one: two failed users give
                    ' "A was not updated... due to X", a newline, then the B line.
                    errMsgs &= If(errMsgs = "", "", vbNewLine) & String.Format("{0} was not updated successfully due to {1}", GetUserNodeName(row.UserId, False, False), row.Message)
                Next
            ElseIf Not result.Success Then
                ' On a failed call the server message replaces any per-user text.
                errMsgs = result.Message
            End If
            ' Disposed before any branch, so the result must not be used after this point.
            result.Dispose()
            If errMsgs = "" Then
                ' Success closes the form and plays the update sound; the early exit skips the
                ' failure sound and the unlock below.
                Me.Close()
                PlaySound(General.Sounds_Enum.UpdateUser)
                Exit Sub
            End If
            SetNote(lblNote, errMsgs, False)
        Else
            SetNote(lblNote, "Unable To Update Users, Please Try Again Later.", False)
        End If
        ' Reached on every failure path, so the button is unlocked and the user can retry.
        PlaySound(General.Sounds_Enum.Failed)
        FreezeUnFreezeControls(False)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub
    ''' <summary>
    ''' Opens the policies editor on the policies currently picked here; isGeneric tells it which
    ''' kind to open. Any error is logged with the method name rather than raised to the UI.
    ''' </summary>
    Private Sub EditSelectedPolicy(isGeneric As Boolean)
        Try
            Dim selectedGenericPolicy As Long = 0
            Dim selectedCurrenciesPolicy As Long = 0
            ' Each ID stays 0 when its control has nothing selected, so the editor opens with no
            ' preselection.
            If DropDownGenericPolicy.Items.Count > 0 AndAlso DropDownGenericPolicy.SelectedValue IsNot Nothing Then selectedGenericPolicy = DropDownGenericPolicy.SelectedValue
            ' When the currency dropdown has not been created, the null-conditional comparison is
            ' not True and the ID stays 0.
            If CurrencyPolicyDropDown?.SelectedValue > 0 Then selectedCurrenciesPolicy = CurrencyPolicyDropDown?.SelectedValue

            frmDealersPolicies.ShowForm(frmMDI, selectedGenericPolicy, selectedCurrenciesPolicy, isGeneric)
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message), LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub BtnEditCurrenciesPolicies_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnEditCurrenciesPolicies.LinkClicked
        EditSelectedPolicy(False)
    End Sub
    Private Sub BtnEditGenericPolicies_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnEditGenericPolicies.LinkClicked
        EditSelectedPolicy(True)
    End Sub
    ''' <summary>
    ''' Single gate for btnSubmit. A multi-update always enables it, because the per-dealer required
    ''' fields do not apply.
    ''' </summary>
    Public Sub ValidateData()
        If _NewOrUpdate = General.New_Update_Enum._MultiUpdate Then
            btnSubmit.Enabled = True
        Else
            ' Required: first name, generic and currency policy text, country text and a base
            ' currency value. txtMaxUsers may be blank but not non-numeric: "" passes, "12"
            ' passes, "12a" disables submit.
            If txtFirstName.Text = "" Or DropDownGenericPolicy.Text = "" Or DropDownCurrencyPolicy.Text = "" Or
            DropDownCountry.Text = "" Or DropDownCurrencies.SelectedValue Is Nothing Or (Not IsNumeric(txtMaxUsers.Text) And txtMaxUsers.Text <> "") Then
                btnSubmit.Enabled = False
            Else
                btnSubmit.Enabled = True
            End If
        End If
    End Sub

    Private Sub txtLastName_TextChanged(sender As Object, e As EventArgs) Handles txtLastName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtSecondPassword_TextChanged(sender As Object, e As EventArgs) Handles txtSecondPassword.TextChanged
        ValidateData()
    End Sub
    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        ValidateData()
    End Sub
    Private Sub DropDownGenericPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownGenericPolicy.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' The generated username is the first name followed by 8 random characters; the password is 8
    ''' random characters on its own.
    ''' </summary>
    Private Sub GenerateMandetoryFields(firstName As String)
        generatedUsername = firstName + RandomString(8, False)
        generatedPassword = RandomString(8, False)
    End Sub

    ''' <summary>
    ''' Sets every item in the dealer generic list to the same checked state; used by the chkDlrGen
    ''' toggle.
    ''' </summary>
    Private Sub CheckUnCheckDealerGenericPoliciesLvw(isCheck As Boolean)
        For Each item In lvwDLRGenericPoliciesCanControl.Items
            item.CheckState = IIf(isCheck, Enumerations.ToggleState.On, Enumerations.ToggleState.Off)
        Next
    End Sub

    Private Sub CheckUnCheckClientGenericPoliciesLvw(isCheck As Boolean)
        For Each item In lvwCLTGenericPoliciesCanControl.Items
            item.CheckState = IIf(isCheck, Enumerations.ToggleState.On, Enumerations.ToggleState.Off)
        Next
    End Sub

    ''' <summary>
    ''' Both tree textboxes pass through DontAllowTypingOnTextKeyPress, so their text is meant to
    ''' come from a tree picker, not the keyboard.
    ''' </summary>
    Private Sub txtClientsTree_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClientsTree.KeyPress
        DontAllowTypingOnTextKeyPress(txtClientsTree, sender, e)
    End Sub

    Private Sub txtDealersTree_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDealersTree.KeyPress
        DontAllowTypingOnTextKeyPress(txtDealersTree, sender, e)
    End Sub
    ''' <summary>
    ''' Clearing the textbox also clears the ClientsTree collection, so an empty box and an empty
    ''' selection stay in step.
    ''' </summary>
    Private Sub TxtClientsTree_TextChanged(sender As Object, e As EventArgs) Handles txtClientsTree.TextChanged
        If Not ClientsTree Is Nothing AndAlso txtClientsTree.Text = "" Then ClientsTree.Clear()
    End Sub

    ''' <summary>
    ''' Same rule for the dealers tree: empty text clears DealersTree.
    ''' </summary>
    Private Sub TxtDealersTree_TextChanged(sender As Object, e As EventArgs) Handles txtDealersTree.TextChanged
        If Not DealersTree Is Nothing AndAlso txtDealersTree.Text = "" Then DealersTree.Clear()
    End Sub

    Private Sub chkDepartment_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkDepartment.ToggleStateChanged
        HandleWhiteLabemVisibility()
    End Sub

    Private Sub txtMaxUsers_TextChanged(sender As Object, e As EventArgs) Handles txtMaxUsers.TextChanged
        ValidateData()
    End Sub
    Private Sub txtMaxUsers_VisibleChanged(sender As Object, e As EventArgs) Handles txtMaxUsers.VisibleChanged
        ValidateData()
    End Sub
    ''' <summary>
    ''' The white-label toggle only re-runs validation; its own effect on layout is handled
    ''' elsewhere.
    ''' </summary>
    Private Sub chkIsWhitelabel_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkIsWhitelabel.ToggleStateChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' The header checkbox drives every item in the dealer generic list at once.
    ''' </summary>
    Private Sub chkDlrGen_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkDlrGen.ToggleStateChanged
        CheckUnCheckDealerGenericPoliciesLvw(chkDlrGen.Checked)
    End Sub

    Private Sub chkCltGen_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkCltGen.ToggleStateChanged
        CheckUnCheckClientGenericPoliciesLvw(chkCltGen.Checked)
    End Sub

    Private Sub DropDownCurrencyPolicy_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencyPolicy.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Down arrow in the filter box moves focus into the tree, giving keyboard-only navigation
    ''' between the two.
    ''' </summary>
    Private Sub txtClientCurrenciesFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtClientCurrenciesFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewClientCurrencies.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up arrow on the first root node (no parent, index 0) returns focus to the filter box; on any
    ''' other node Up moves within the tree as usual.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewClientCurrencies.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewClientCurrencies.SelectedNode IsNot Nothing AndAlso TreeViewClientCurrencies.SelectedNode.Parent Is Nothing AndAlso TreeViewClientCurrencies.SelectedNode.Index = 0 Then
            txtClientCurrenciesFilter.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Escape empties the filter; the TextChanged handler then clears the tree filter, showing all
    ''' nodes again.
    ''' </summary>
    Private Sub txtClientCurrenciesFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClientCurrenciesFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtClientCurrenciesFilter.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke re-applies the tree's Filter, so matching is live as the user types.
    ''' </summary>
    Private Sub txtClientCurrenciesFilter_TextChanged(sender As Object, e As EventArgs) Handles txtClientCurrenciesFilter.TextChanged
        TreeViewClientCurrencies.Filter = txtClientCurrenciesFilter.Text
    End Sub

    ''' <summary>
    ''' The dealer currencies, robo, copier and agent trees below repeat the same four handlers:
    ''' Down to the tree, Up from the first root node back to the box, Escape to clear, live
    ''' filtering.
    ''' </summary>
    Private Sub txtDealerCurrenciesFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDealerCurrenciesFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewDealerCurrencies.Focus()
        End If
    End Sub

    Private Sub TreeViewDealerCurrencies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewDealerCurrencies.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewDealerCurrencies.SelectedNode IsNot Nothing AndAlso TreeViewDealerCurrencies.SelectedNode.Parent Is Nothing AndAlso TreeViewDealerCurrencies.SelectedNode.Index = 0 Then
            txtDealerCurrenciesFilter.Focus()
        End If
    End Sub

    Private Sub txtDealerCurrenciesFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDealerCurrenciesFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtDealerCurrenciesFilter.Clear()
        End If
    End Sub

    Private Sub txtDealerCurrenciesFilter_TextChanged(sender As Object, e As EventArgs) Handles txtDealerCurrenciesFilter.TextChanged
        TreeViewDealerCurrencies.Filter = txtDealerCurrenciesFilter.Text
    End Sub

    Private Sub txtRoboFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtRoboFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewRobo.Focus()
        End If
    End Sub

    Private Sub TreeViewRobo_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewRobo.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewRobo.SelectedNode IsNot Nothing AndAlso TreeViewRobo.SelectedNode.Parent Is Nothing AndAlso TreeViewRobo.SelectedNode.Index = 0 Then
            txtRoboFilter.Focus()
        End If
    End Sub

    Private Sub txtRoboFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRoboFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtRoboFilter.Clear()
        End If
    End Sub

    Private Sub txtRoboFilter_TextChanged(sender As Object, e As EventArgs) Handles txtRoboFilter.TextChanged
        TreeViewRobo.Filter = txtRoboFilter.Text
    End Sub

    Private Sub txtCopierFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCopierFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewCopier.Focus()
        End If
    End Sub

    Private Sub TreeViewCopier_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewCopier.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewCopier.SelectedNode IsNot Nothing AndAlso TreeViewCopier.SelectedNode.Parent Is Nothing AndAlso TreeViewCopier.SelectedNode.Index = 0 Then
            txtCopierFilter.Focus()
        End If
    End Sub

    Private Sub txtCopierFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCopierFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtCopierFilter.Clear()
        End If
    End Sub

    Private Sub txtCopierFilter_TextChanged(sender As Object, e As EventArgs) Handles txtCopierFilter.TextChanged
        TreeViewCopier.Filter = txtCopierFilter.Text
    End Sub

    Private Sub txtAgentFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAgentFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewAgent.Focus()
        End If
    End Sub

    Private Sub TreeViewAgent_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewAgent.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewAgent.SelectedNode IsNot Nothing AndAlso TreeViewAgent.SelectedNode.Parent Is Nothing AndAlso TreeViewAgent.SelectedNode.Index = 0 Then
            txtAgentFilter.Focus()
        End If
    End Sub

    Private Sub txtAgentFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAgentFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtAgentFilter.Clear()
        End If
    End Sub

    Private Sub txtAgentFilter_TextChanged(sender As Object, e As EventArgs) Handles txtAgentFilter.TextChanged
        TreeViewAgent.Filter = txtAgentFilter.Text
    End Sub

#End Region

#Region "Currencies Dropdown"

    ''' <summary>
    ''' Returns the ID of the currently selected base currency; otherwise, zero if none is selected.
    ''' </summary>
    Private Function GetBaseCurrencyValue() As Long
        ' A Nothing SelectedValue maps to 0, so callers can test for no base currency with a
        ' simple comparison.
        GetBaseCurrencyValue = If(DropDownCurrencies.SelectedValue IsNot Nothing, DropDownCurrencies.SelectedValue, 0)
    End Function

    ''' <summary>
    ''' Fills client currencies dropdown.
    ''' </summary>
    Public Sub FillCurrencies(Optional currencyId As Long = 0)
        ' Cleared first so the new DisplayMember and ValueMember take effect on a fresh bind.
        DropDownCurrencies.DataSource = Nothing

        ' A leading entry carrying SuperRootCurrencyID stands for the base currency; it is named
        ' after currency 1 when the symbol dictionary has that key, otherwise the generic
        ' BaseCurrency text.
        Dim noneCurrency As New Currency
        noneCurrency.CurrencyId = SuperRootCurrencyID
        noneCurrency.CurrencyName = String.Format("{0}", IIf(symbolsDic?.ContainsKey(1), GetCurrencyName(1), My.Resources.GeneralStrings.BaseCurrency))

        ' Only entries of the currency type that are flagged Used are listed; other symbol types
        ' are left out.
        Dim currencies As List(Of Currency) = symbolsDic.Values.Where(Function(x) x.CurrencyTypeId = General.CurrencyType_Enum.Currency And x.Used).ToList()
        ' Inserted at index 0 so the base entry is always first in the dropdown.
        currencies.Insert(0, noneCurrency)

        DropDownCurrencies.DisplayMember = "CurrencyName"
        DropDownCurrencies.ValueMember = "CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(currencies, Nothing)
        ' The optional currencyId defaults to 0; the selection only lands on an entry whose
        ' CurrencyId equals the given value.
        DropDownCurrencies.SelectedValue = currencyId

        currencies = Nothing
        noneCurrency = Nothing
    End Sub
    ''' <summary>
    ''' ValidateData reads this dropdown's SelectedValue, so both the text and value change events
    ''' re-run it to keep btnSubmit current.
    ''' </summary>
    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged

        ValidateData()
    End Sub

    Private Sub DropDownCurrencies_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.SelectedValueChanged

        ValidateData()
    End Sub

#End Region

End Class
