Imports System.Text.RegularExpressions
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class frmNewEditClient
    Inherits RadForm

#Region "Buttons"
    ''' <summary>
    ''' This handler has three modes chosen by btnSubmit.Tag: create one account, bulk-edit the
    ''' checked accounts, or update the current node's account.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        '' Show mandetory fields if any
        GenerateMandetoryFields(txtFirstName.Text)

        ' Blank username or password boxes fall back to the generated values.
        Dim username As String = IIf(txtUsername.Text = "", generatedUsername, txtUsername.Text)
        Dim password As String = IIf(txtPassword.Text = "", generatedPassword, txtPassword.Text)
        Dim email As String = Regex.Replace(txtEmail.Text.ToLower(), "[^0-9a-zA-Z-@._]+", "")
        ' Both dealer policy ids start at 0, and only the create branch assigns them. The
        ' multi-update and single-update branches never read these two variables.
        Dim dealerGenPolicy As Long = 0
        Dim dealerCurPolicy As Long = 0

        '' Create
        If btnSubmit.Tag = cGeneralStrings.Add Then
            '-----------------------------------------
            'Validation before request
            Dim parentId As String = CurrentNode.Name
            ' If the selected node is a client, the new account goes under that client's parent,
            ' because accounts are not created beneath a client. An office node is used as the
            ' parent directly. A node missing from usersDictionary keeps its own name as parentId.
            If usersDictionary.ContainsKey(CurrentNode.Name) Then
                ' usersDictionary is keyed by the navigator node's name, which is the same string
                ' that is sent as ParentId.
                Dim selectedUser = (usersDictionary(CurrentNode.Name))
                If selectedUser.UserTypeId = UsersTypes_Enum.Client Then
                    parentId = selectedUser.ParentId
                Else
                    parentId = CurrentNode.Name
                End If
            End If

            ' With no dealer policy selected, 0 is sent.
            If Not IsNothing(DropDownDealerGenPolicy.SelectedValue) Then
                ' SelectedValue is an Object, and it is converted to Long when it is assigned
                ' here.
                dealerGenPolicy = DropDownDealerGenPolicy.SelectedValue
            End If

            If Not IsNothing(DropDownDealerCurPolicy.SelectedValue) Then
                dealerCurPolicy = DropDownDealerCurPolicy.SelectedValue
            End If

            ' Each way out of this branch after the With block calls Dispose on this model: the
            ' mirroring rejection, a No answer, and the normal path after RequestCreateUser.
            Dim CreateUpdateUserModel As New CreateUpdateUserModel
            With CreateUpdateUserModel
                .Address = txtAddress.Text
                .ScriptSign = txtScriptSign.Text
                .AccountPrefix = txtAccountPrefix.Text
                .Country = DropDownCountry.Text
                ' The null-conditional ?. assigns Nothing when CurrencyPolicyDropDown itself is
                ' Nothing, instead of throwing.
                .CurrenciesPolicyId = CurrencyPolicyDropDown?.SelectedValue
                ' An address that is empty after filtering is sent as Nothing rather than as an
                ' empty string.
                .Email = IIf(email = "", Nothing, email)
                .FirstName = txtFirstName.Text
                .ForceChangePassword = chkForceChangePW.Checked
                .GenericPolicyId = DropDownGenericPolicy.SelectedValue
                .IgnoreLiquidation = chkIgnoreLiq.Checked
                .IsDemo = chkDemo.Checked
                .IsLocked = chkLocked.Checked
                .LastName = txtLastName.Text
                .Mobile = txtMobile.Text
                .ParentId = parentId
                .Password = password
                .SecondPassword = txtSecondPassword.Text
                .InvestorPassword = txtInvestorPassword.Text
                .TelephonePass = txtTelePass.Text
                .TradingType = DropDownTradingType.SelectedValue
                .UserCurrencyId = GetBaseCurrencyValue()
                .Username = username
                ' The office checkbox alone decides the account type, and the CloseOnly and
                ' NoSellAtLoss rules further down depend on it as well.
                .UserType = IIf(chkOffice.Checked, UsersTypes_Enum.Office, UsersTypes_Enum.Client)
                .WithDealer = chkWithDealer.Checked
                .DealerUn = txtDealerUsername.Text
                .DealerPw = txtDealerPassword.Text
                .DealerGenPolicyId = dealerGenPolicy
                .DealerCurPolicyId = dealerCurPolicy
                .IsWhiteLabel = chkIsWhitelabel.Checked
                .IsAllowMultiSession = chkIsMultiSession.Checked
                ' The Enabled state of DropDownRoboPolicy decides which case applies, but the
                ' value is read from RoboPolicyDropDown. When the dropdown is disabled, -1 is sent
                ' whatever is selected.
                If DropDownRoboPolicy.Enabled Then
                    .RoboDealerPolicyId = RoboPolicyDropDown?.SelectedValue
                Else
                    .RoboDealerPolicyId = -1
                End If
                .ValidateMoneyBeforeEntry = chkValidateMoneyBeforeEntry.Checked
                .ValidateMoneyBeforeClose = chkValidateMoneyBeforeClose.Checked
                ' Office accounts always get CloseOnly and NoSellAtLoss as False, whatever the
                ' checkboxes show.
                If Not chkOffice.Checked Then
                    .CloseOnly = chkCloseOnly.Checked
                Else
                    .CloseOnly = False
                End If
                If Not chkOffice.Checked Then
                    .NoSellAtLoss = chkNoSellAtLoss.Checked
                Else
                    .NoSellAtLoss = False
                End If
                .EnableEntryOrders = chkEnableEntryOrders.Checked
                .SendEmail = chkSendEmail.Checked
                .IsVerified = chkIsVerified.Checked
                .IgnoreBlockTradeIfInLoss = chkIgnoreBlockTradeIfInLoss.Checked
                .EnableCashDelivery = chkEnableCashDelivery.Checked
                ' In this branch the percentage and loan boxes are assigned as raw text. The
                ' multi-update branch passes the same boxes through Val first.
                .PercentageLevel1 = txtPercentage1.Text
                .PercentageLevel2 = txtPercentage2.Text
                .PercentageLevel3 = txtPercentage3.Text
                .PercentageLevel4 = txtPercentage4.Text
                .CreditLoanPercentage = txtLoanPercentage.Text
                .ClientPriceExecution = chkClientExecution.Checked
                .CanTransferMoney = chkCanTransferMoney.Checked
                .CanTransferPosition = chkCanTransferPosition.Checked
                ' The agent tree check after the With block reads this list to build its warnings.
                .UserAgentCommissionPolicyAccountDTOS = FilledAgentCommissionPolicyAccountDTOS
                If txtAccountID.Text = My.Resources.GeneralStrings.AutoGenerated Then
                    .AccountId = -1
                Else
                    .AccountId = txtAccountID.Text
                End If
                ' A blank MaxUsers box sends Nothing, and any other text is assigned as is.
                If txtMaxUsers.Text = "" Then
                    .MaxUsers = Nothing
                Else
                    .MaxUsers = txtMaxUsers.Text
                End If
                ' This works like the robo policy above. The Enabled state of
                ' DropDownAccountCopierPolicy is tested, the value comes from
                ' CopierPolicyDropDown, and -1 is sent when the dropdown is disabled.
                If DropDownAccountCopierPolicy.Enabled Then
                    .AccountMirroringPolicyId = CopierPolicyDropDown?.SelectedValue
                Else
                    .AccountMirroringPolicyId = -1
                End If
                ' On create, a blank box sends Nothing. The single-update branch instead sends 0
                ' for a blank box.
                If txtBlockTrade.Text = "" Then
                    .BlockFrequentTradesSeconds = Nothing
                Else
                    .BlockFrequentTradesSeconds = txtBlockTrade.Text
                End If
                If txtAccountCopierAccountId.Text.Trim() = "" Then
                    ' In create mode the list is never Nothing: it is either empty or parsed from
                    ' the box. The IsNot Nothing checks below therefore always pass, and only the
                    ' Count test filters out the empty case.
                    .AccountMirroringAccountIds = New List(Of Long)()
                Else
                    ' The ids are split on commas and parsed with Long.Parse, which allows spaces
                    ' around each number. "12, 34" gives [12, 34], while "12,,34" or a trailing
                    ' comma throws FormatException.
                    .AccountMirroringAccountIds = txtAccountCopierAccountId.Text.Trim().Split(",").Select(AddressOf Long.Parse).ToList()
                End If
            End With

            ' After the loop, mirroredUser is Nothing if some id is not in the tree, because the
            ' loop stops at the first miss. For example, ids [5, 9] where only 5 is found end with
            ' Nothing. It is also Nothing for an empty list, which is why the rejection below also
            ' requires Count > 0.
            Dim mirroredUser As User = Nothing
            Dim warnings As String = ""

            '' Check if logged user can copy this account
            If CreateUpdateUserModel.AccountMirroringAccountIds IsNot Nothing Then
                For Each accountId As Long In CreateUpdateUserModel.AccountMirroringAccountIds
                    mirroredUser = GetUserByAccountId(accountId)
                    If mirroredUser Is Nothing Then
                        Exit For
                    End If
                Next
            End If

            '' Check if logged user can add this Agent Commission Account
            If CreateUpdateUserModel.UserAgentCommissionPolicyAccountDTOS IsNot Nothing Then
                ' Every agent-commission account outside the tree is listed, one per paragraph, so
                ' the operator sees all of them at once.
                For Each agentCommissionPolicyAccountDTO As UserAgentCommissionPolicyAccountDTOS In CreateUpdateUserModel.UserAgentCommissionPolicyAccountDTOS
                    ' An agent account outside the tree only adds a warning that the operator can
                    ' accept. A mirrored account outside the tree stops the submit below.
                    Dim selecteduser = GetUserByAccountId(agentCommissionPolicyAccountDTO.AgentCommissionAccountId)
                    If selecteduser Is Nothing Then ' Is selected user out of navigator tree
                        If warnings = "" Then
                            ' Only the first entry has no leading separator, and each later one is
                            ' preceded by two newlines. Ids 7 and 8 give "- 7 …", a blank line,
                            ' then "- 8 …".
                            warnings = $"- {agentCommissionPolicyAccountDTO.AgentCommissionAccountId} {My.Resources.GeneralStrings.AddedAgentAccountIdOutsideYourTree}"
                        Else
                            warnings += vbNewLine + vbNewLine + $"- {agentCommissionPolicyAccountDTO.AgentCommissionAccountId} {My.Resources.GeneralStrings.AddedAgentAccountIdOutsideYourTree}"
                        End If
                    End If
                Next
            End If

            '' Check if logged user can copy this account
            If CreateUpdateUserModel.AccountMirroringAccountIds IsNot Nothing AndAlso CreateUpdateUserModel.AccountMirroringAccountIds.Count > 0 AndAlso mirroredUser Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.AddedMirroringAccountIdIsOutsideYourTree, False)
                CreateUpdateUserModel.Dispose()
                Exit Sub
            End If


            Dim msgExpiryDays As String = ""
            Dim keepDemoAccounts As Boolean = False
            ' If either setting is missing, the expiry days show blank and keepDemoAccounts stays
            ' False, so a demo account still gets the warning.
            If SpacestationSettingsDic.ContainsKey(SpaceStationProperties.democlientsexpirydays) Then
                msgExpiryDays = SpacestationSettingsDic(SpaceStationProperties.democlientsexpirydays).value
            End If

            If SpacestationSettingsDic.ContainsKey(SpaceStationProperties.keepdemoaccounts) Then
                ' The stored setting value is converted to Boolean on assignment.
                keepDemoAccounts = SpacestationSettingsDic(SpaceStationProperties.keepdemoaccounts).value
            End If

            If CreateUpdateUserModel.IsDemo Then
                If Not keepDemoAccounts Then
                    If warnings = "" Then
                        ' With an expiry setting of "30", the entry reads "- " +
                        ' YouAreCreatingDemoUser + " 30 " + DaysOfCreationDate + ", " +
                        ' AreYouSure. A missing setting leaves two spaces around an empty number.
                        warnings = $"- {My.Resources.GeneralStrings.YouAreCreatingDemoUser} {msgExpiryDays} {My.Resources.GeneralStrings.DaysOfCreationDate}, {My.Resources.GeneralStrings.AreYouSure}"
                    Else
                        warnings += vbNewLine + vbNewLine + $"- {My.Resources.GeneralStrings.YouAreCreatingDemoUser} {msgExpiryDays} {My.Resources.GeneralStrings.DaysOfCreationDate}, {My.Resources.GeneralStrings.AreYouSure}"
                    End If
                End If
            End If


            ' Each collected warning, agent accounts and demo expiry, is shown in one Yes/No
            ' prompt. No disposes the model and sends nothing.
            If warnings <> "" Then
                ' The prompt is titled with CreateNewClientOffice, and only a Yes answer sends the
                ' request.
                If Message(warnings, My.Resources.GeneralStrings.CreateNewClientOffice, MessageBoxButtons.YesNo, RadMessageIcon.Info) = DialogResult.Yes Then
                    RequestCreateUser(CreateUpdateUserModel, Me, Nothing)
                Else
                    CreateUpdateUserModel.Dispose()
                    Exit Sub
                End If
            Else
                RequestCreateUser(CreateUpdateUserModel, Me, Nothing)
            End If


            mirroredUser = Nothing
            ' The accepted paths reach this point after RequestCreateUser has been called, and the
            ' model is released here.
            CreateUpdateUserModel.Dispose()


            ' Update Multiple users
        ElseIf btnSubmit.Tag = cGeneralStrings.MultiUpdate Then

            '-----------------------------------------
            'Validation before request
            If DropDownMultiEdit.CheckedItems.Count = 0 Then
                SetNote(lblNote, My.Resources.GeneralStrings.ChangeAnyValue, False)
                Exit Sub
            End If

            ' With fields ticked but no client checked in the navigator, the note asks for a
            ' selection and nothing is sent.
            Dim checkedClientIds As List(Of Long) = GetCheckedClientsNodes()
            If checkedClientIds.Count = 0 Then
                SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
                Exit Sub
            End If

            '-----------------------------------------
            ' updated fields dictionary (controls that user editetd by checking their checkboxes)
            Dim updateableValues As Dictionary(Of Object, Object) = DropDownMultiEdit.CheckedItems.ToDictionary(Function(x) x.Value, Function(y) y.Value)

            ' One container carries every per-client model in a single RequestUpdateUsers call,
            ' and it is disposed right after that call.
            Dim multiUpdateModel As New UpdateUsersModel With {
                .UpdateUsersList = New DisposableList(Of CreateUpdateUserModel)
            }

            ' One model is built per checked client, and each carries the same ticked values.
            For Each Id In checkedClientIds
                ' Apart from UserId, each model gets only the ticked fields. Every unticked
                ' property is left unset on the model.
                Dim createModel As New CreateUpdateUserModel With {
                    .UserId = Id
                }

                If updateableValues.ContainsKey(txtFirstName) Then createModel.FirstName = txtFirstName.Text
                If updateableValues.ContainsKey(txtLastName) Then createModel.LastName = txtLastName.Text
                ' The raw box text is sent here. The generated-password fallback that the create
                ' and single-update branches use through the password variable does not apply.
                If updateableValues.ContainsKey(txtPassword) Then createModel.Password = txtPassword.Text
                If updateableValues.ContainsKey(DropDownTradingType) Then createModel.TradingType = DropDownTradingType.SelectedValue
                If updateableValues.ContainsKey(DropDownCurrencyPolicy) Then createModel.CurrenciesPolicyId = CurrencyPolicyDropDown?.SelectedValue
                If updateableValues.ContainsKey(DropDownGenericPolicy) Then createModel.GenericPolicyId = DropDownGenericPolicy.SelectedValue
                If updateableValues.ContainsKey(DropDownRoboPolicy) Then createModel.RoboDealerPolicyId = RoboPolicyDropDown?.SelectedValue
                If updateableValues.ContainsKey(DropDownAccountCopierPolicy) Then createModel.AccountMirroringPolicyId = CopierPolicyDropDown?.SelectedValue
                ' Every client receives the same agent-commission list. This branch runs none of
                ' the tree lookups or warnings that the other two modes perform.
                If updateableValues.ContainsKey(btnAgentCommission) Then createModel.UserAgentCommissionPolicyAccountDTOS = FilledAgentCommissionPolicyAccountDTOS
                If updateableValues.ContainsKey(txtAccountCopierAccountId) Then
                    If txtAccountCopierAccountId.Text.Trim() = "" Then
                        createModel.AccountMirroringAccountIds = New List(Of Long)()
                    Else
                        ' This uses the same comma split and Long.Parse as create. A malformed
                        ' entry throws inside the loop, before any request is sent.
                        createModel.AccountMirroringAccountIds = txtAccountCopierAccountId.Text.Trim().Split(",").Select(AddressOf Long.Parse).ToList()
                    End If
                End If
                ' Val reads the leading number and ignores the rest, always using '.' as the
                ' decimal point. "12.5%" gives 12.5, while "" or "abc" gives 0.
                If updateableValues.ContainsKey(txtPercentage1) Then createModel.PercentageLevel1 = Val(txtPercentage1.Text)
                If updateableValues.ContainsKey(txtPercentage2) Then createModel.PercentageLevel2 = Val(txtPercentage2.Text)
                If updateableValues.ContainsKey(txtPercentage3) Then createModel.PercentageLevel3 = Val(txtPercentage3.Text)
                If updateableValues.ContainsKey(txtPercentage4) Then createModel.PercentageLevel4 = Val(txtPercentage4.Text)
                If updateableValues.ContainsKey(chkLocked) Then createModel.IsLocked = chkLocked.Checked
                If updateableValues.ContainsKey(chkIgnoreLiq) Then createModel.IgnoreLiquidation = chkIgnoreLiq.Checked
                If updateableValues.ContainsKey(chkForceChangePW) Then createModel.ForceChangePassword = chkForceChangePW.Checked
                If updateableValues.ContainsKey(chkDemo) Then createModel.IsDemo = chkDemo.Checked
                If updateableValues.ContainsKey(chkIsMultiSession) Then createModel.IsAllowMultiSession = chkIsMultiSession.Checked
                If updateableValues.ContainsKey(chkValidateMoneyBeforeEntry) Then createModel.ValidateMoneyBeforeEntry = chkValidateMoneyBeforeEntry.Checked
                If updateableValues.ContainsKey(chkValidateMoneyBeforeClose) Then createModel.ValidateMoneyBeforeClose = chkValidateMoneyBeforeClose.Checked
                If updateableValues.ContainsKey(chkClientExecution) Then createModel.ClientPriceExecution = chkClientExecution.Checked
                If updateableValues.ContainsKey(chkCanTransferMoney) Then createModel.CanTransferMoney = chkCanTransferMoney.Checked
                If updateableValues.ContainsKey(chkCanTransferPosition) Then createModel.CanTransferPosition = chkCanTransferPosition.Checked
                If updateableValues.ContainsKey(chkCloseOnly) Then createModel.CloseOnly = chkCloseOnly.Checked
                If updateableValues.ContainsKey(chkNoSellAtLoss) Then createModel.NoSellAtLoss = chkNoSellAtLoss.Checked
                If updateableValues.ContainsKey(chkEnableEntryOrders) Then createModel.EnableEntryOrders = chkEnableEntryOrders.Checked
                If updateableValues.ContainsKey(chkIgnoreBlockTradeIfInLoss) Then createModel.IgnoreBlockTradeIfInLoss = chkIgnoreBlockTradeIfInLoss.Checked
                ' The two-factor flag can be set only from the two update branches. The create
                ' model never assigns it.
                If updateableValues.ContainsKey(chk2FA) Then createModel.TwoFactorAuthenticationEnabled = chk2FA.Checked
                If updateableValues.ContainsKey(chkEnableCashDelivery) Then createModel.EnableCashDelivery = chkEnableCashDelivery.Checked
                If updateableValues.ContainsKey(DropDownCountry) Then createModel.Country = DropDownCountry.Text
                If updateableValues.ContainsKey(txtTelePass) Then createModel.TelephonePass = txtTelePass.Text
                If updateableValues.ContainsKey(txtMobile) Then createModel.Mobile = txtMobile.Text
                If updateableValues.ContainsKey(txtAddress) Then createModel.Address = txtAddress.Text
                ' Val turns a blank box into 0, so ticking the field with an empty box sets every
                ' checked client's value to 0.
                If updateableValues.ContainsKey(txtBlockTrade) Then createModel.BlockFrequentTradesSeconds = Val(txtBlockTrade.Text)
                If updateableValues.ContainsKey(txtSecondPassword) Then createModel.SecondPassword = txtSecondPassword.Text
                If updateableValues.ContainsKey(txtInvestorPassword) Then createModel.InvestorPassword = txtInvestorPassword.Text
                If updateableValues.ContainsKey(txtScriptSign) Then createModel.ScriptSign = txtScriptSign.Text
                If updateableValues.ContainsKey(txtAccountPrefix) Then createModel.AccountPrefix = txtAccountPrefix.Text
                ' The loan percentage follows the same Val rule as the four percentage levels
                ' above.
                If updateableValues.ContainsKey(txtLoanPercentage) Then createModel.CreditLoanPercentage = Val(txtLoanPercentage.Text)
                ' One model is added per checked id, so the list's Count equals
                ' checkedClientIds.Count. That count is above zero here, which means the test on
                ' the next line always passes.
                multiUpdateModel.UpdateUsersList.Add(createModel)
            Next

            If multiUpdateModel.UpdateUsersList.Count > 0 Then RequestUpdateUsers(multiUpdateModel, Me, Nothing)
            multiUpdateModel.Dispose()


            '' Update single user
        Else
            ' Each property gets Nothing when it matches the value recorded at load time. The
            ' request therefore carries only the fields the operator changed.
            Dim UpdateUsersModel As New CreateUpdateUserModel

            ' Each field is compared with its value captured when the account was loaded, and
            ' unchanged fields go as Nothing. When names are hidden (cantSeeNames) and the box
            ' still shows the stars mask, Nothing is sent so the mask is never saved as data.
            UpdateUsersModel.Address = IIf(txtAddress.Text = vAddress OrElse (cantSeeNames And txtAddress.Text = cGeneralStrings.Stars), Nothing, txtAddress.Text)
            ' Script sign and account prefix are compared only with their loaded values. The
            ' stars-mask test used for names and contact fields is not applied to them.
            UpdateUsersModel.ScriptSign = IIf(txtScriptSign.Text = vScriptSign, Nothing, txtScriptSign.Text)
            UpdateUsersModel.AccountPrefix = IIf(txtAccountPrefix.Text = vAccountPrefix, Nothing, txtAccountPrefix.Text)
            UpdateUsersModel.Country = IIf(DropDownCountry.Text = vCountry, Nothing, DropDownCountry.Text)

            UpdateUsersModel.CurrenciesPolicyId = IIf(CurrencyPolicyDropDown?.SelectedValue = vCurPolicy, Nothing, CurrencyPolicyDropDown?.SelectedValue)
            UpdateUsersModel.Email = IIf(txtEmail.Text = vEmail.ToLower OrElse (cantSeeNames And txtEmail.Text = cGeneralStrings.Stars), Nothing, email)
            UpdateUsersModel.FirstName = IIf(txtFirstName.Text = vFName OrElse (cantSeeNames And txtFirstName.Text = cGeneralStrings.Stars), Nothing, txtFirstName.Text)
            UpdateUsersModel.ForceChangePassword = IIf(chkForceChangePW.Checked = vForceChangePW, Nothing, chkForceChangePW.Checked)
            UpdateUsersModel.GenericPolicyId = IIf(DropDownGenericPolicy.SelectedValue = vGenPolicy, Nothing, DropDownGenericPolicy.SelectedValue)
            UpdateUsersModel.IgnoreLiquidation = IIf(chkIgnoreLiq.Checked = vIgnoreLiq, Nothing, chkIgnoreLiq.Checked)
            UpdateUsersModel.IsDemo = IIf(chkDemo.Checked = vDemo, Nothing, chkDemo.Checked)
            UpdateUsersModel.IsLocked = IIf(chkLocked.Checked = vLocked, Nothing, chkLocked.Checked)
            UpdateUsersModel.LastName = IIf(txtLastName.Text = vLName OrElse (cantSeeNames And txtLastName.Text = cGeneralStrings.Stars), Nothing, txtLastName.Text)
            UpdateUsersModel.Mobile = IIf(txtMobile.Text = vMobile OrElse (cantSeeNames And txtMobile.Text = cGeneralStrings.Stars), Nothing, txtMobile.Text)
            ' Passwords are compared with dontChangeParameterTag rather than an old value. Only
            ' replacing that placeholder text sends a new password.
            UpdateUsersModel.Password = IIf(txtPassword.Text = dontChangeParameterTag, Nothing, password)
            ' The second and investor passwords are sent as typed. Only the main password goes
            ' through the generated fallback, so clearing txtPassword to "" sends
            ' generatedPassword.
            UpdateUsersModel.SecondPassword = IIf(txtSecondPassword.Text = dontChangeParameterTag, Nothing, txtSecondPassword.Text)
            UpdateUsersModel.InvestorPassword = IIf(txtInvestorPassword.Text = dontChangeParameterTag, Nothing, txtInvestorPassword.Text)
            UpdateUsersModel.TelephonePass = IIf(txtTelePass.Text = vTelePass OrElse (cantSeeNames And txtTelePass.Text = cGeneralStrings.Stars), Nothing, txtTelePass.Text)
            UpdateUsersModel.TradingType = IIf(DropDownTradingType.SelectedValue = vTradingType, Nothing, DropDownTradingType.SelectedValue)
            ' IIf evaluates both branches, so GetBaseCurrencyValue is called on every path through
            ' this line.
            UpdateUsersModel.UserCurrencyId = IIf(GetBaseCurrencyValue() = vUserCurrencyId, Nothing, GetBaseCurrencyValue())
            ' Because username carries the generated fallback, clearing the username box sends
            ' generatedUsername rather than an empty name.
            UpdateUsersModel.Username = IIf(txtUsername.Text = vUsername OrElse (cantSeeNames And txtUsername.Text = cGeneralStrings.Stars), Nothing, username)
            UpdateUsersModel.IsWhiteLabel = IIf(chkIsWhitelabel.Checked = visWhiteLabel, Nothing, chkIsWhitelabel.Checked)
            UpdateUsersModel.IsAllowMultiSession = IIf(chkIsMultiSession.Checked = visMultiSession, Nothing, chkIsMultiSession.Checked)
            ' Unlike create, no Enabled check is made on the robo or copier dropdowns here. Their
            ' selected values are compared with the loaded ones directly.
            UpdateUsersModel.RoboDealerPolicyId = IIf(RoboPolicyDropDown?.SelectedValue = vRoboDealerPolicy, Nothing, RoboPolicyDropDown?.SelectedValue)
            UpdateUsersModel.AccountMirroringPolicyId = IIf(CopierPolicyDropDown?.SelectedValue = vAccountCopierPolicy, Nothing, CopierPolicyDropDown?.SelectedValue)
            ' A list that matches the loaded one sends Nothing, which also skips the agent tree
            ' check below.
            UpdateUsersModel.UserAgentCommissionPolicyAccountDTOS = IIf(FilledAgentCommissionPolicyAccountDTOS.SequenceEqual(vUserAgentCommissionPolicyAccountDTOS), Nothing, FilledAgentCommissionPolicyAccountDTOS)
            UpdateUsersModel.ValidateMoneyBeforeEntry = IIf(chkValidateMoneyBeforeEntry.Checked = visValidateMoneyBeforeEntry, Nothing, chkValidateMoneyBeforeEntry.Checked)
            UpdateUsersModel.CloseOnly = IIf(chkCloseOnly.Checked = visCloseOnly, Nothing, chkCloseOnly.Checked)
            UpdateUsersModel.NoSellAtLoss = IIf(chkNoSellAtLoss.Checked = visNoSellAtLoss, Nothing, chkNoSellAtLoss.Checked)
            UpdateUsersModel.EnableEntryOrders = IIf(chkEnableEntryOrders.Checked = vEnableEntryOrders, Nothing, chkEnableEntryOrders.Checked)
            UpdateUsersModel.IgnoreBlockTradeIfInLoss = IIf(chkIgnoreBlockTradeIfInLoss.Checked = vIgnoreBlockTradeIfInLoss, Nothing, chkIgnoreBlockTradeIfInLoss.Checked)
            UpdateUsersModel.TwoFactorAuthenticationEnabled = IIf(chk2FA.Checked = vTwoFactorAuthenticationEnabled, Nothing, chk2FA.Checked)
            UpdateUsersModel.EnableCashDelivery = IIf(chkEnableCashDelivery.Checked = visEnableCashDelivery, Nothing, chkEnableCashDelivery.Checked)
            UpdateUsersModel.ValidateMoneyBeforeClose = IIf(chkValidateMoneyBeforeClose.Checked = visValidateMoneyBeforeClose, Nothing, chkValidateMoneyBeforeClose.Checked)
            UpdateUsersModel.ClientPriceExecution = IIf(chkClientExecution.Checked = visClientExecution, Nothing, chkClientExecution.Checked)
            UpdateUsersModel.CanTransferMoney = IIf(chkCanTransferMoney.Checked = vCanTransfeRMoney, Nothing, chkCanTransferMoney.Checked)
            UpdateUsersModel.CanTransferPosition = IIf(chkCanTransferPosition.Checked = vCanTransfeRPosition, Nothing, chkCanTransferPosition.Checked)

            ' A blank box is treated like an unchanged value, so MaxUsers cannot be cleared from
            ' this screen.
            If txtMaxUsers.Text = vMaxUsers OrElse txtMaxUsers.Text.Trim() = "" Then
                UpdateUsersModel.MaxUsers = Nothing
            Else
                UpdateUsersModel.MaxUsers = txtMaxUsers.Text
            End If

            ' An unchanged value sends Nothing, but a blank box sends 0. Unlike MaxUsers, blanking
            ' this field actively clears it.
            If txtBlockTrade.Text = vBlockTradSec Then
                UpdateUsersModel.BlockFrequentTradesSeconds = Nothing
            ElseIf txtBlockTrade.Text.Trim() = "" Then
                UpdateUsersModel.BlockFrequentTradesSeconds = 0
            Else
                UpdateUsersModel.BlockFrequentTradesSeconds = txtBlockTrade.Text
            End If

            ' Percentages are compared as text against the loaded strings, so changing "5" to
            ' "5.0" counts as a change and sends "5.0". The loan percentage below follows the same
            ' rule.
            If txtPercentage1.Text = vPercentage1 Then
                UpdateUsersModel.PercentageLevel1 = Nothing
            Else
                UpdateUsersModel.PercentageLevel1 = txtPercentage1.Text
            End If

            If txtPercentage2.Text = vPercentage2 Then
                UpdateUsersModel.PercentageLevel2 = Nothing
            Else
                UpdateUsersModel.PercentageLevel2 = txtPercentage2.Text
            End If

            If txtPercentage3.Text = vPercentage3 Then
                UpdateUsersModel.PercentageLevel3 = Nothing
            Else
                UpdateUsersModel.PercentageLevel3 = txtPercentage3.Text
            End If

            If txtPercentage4.Text = vPercentage4 Then
                UpdateUsersModel.PercentageLevel4 = Nothing
            Else
                UpdateUsersModel.PercentageLevel4 = txtPercentage4.Text
            End If

            If txtLoanPercentage.Text = vLoanPercentage Then
                UpdateUsersModel.CreditLoanPercentage = Nothing
            Else
                UpdateUsersModel.CreditLoanPercentage = txtLoanPercentage.Text
            End If

            ' The mirroring ids have three outcomes. If the box was cleared while ids were stored,
            ' an empty list is sent so the stored ids are removed. An unchanged value sends
            ' Nothing. Anything else sends the newly parsed list.
            If txtAccountCopierAccountId.Text.Trim() = "" AndAlso vAccountCopierAccountIds?.Count > 0 Then
                UpdateUsersModel.AccountMirroringAccountIds = New List(Of Long)()
            ElseIf txtAccountCopierAccountId.Text.Trim() = "" AndAlso (vAccountCopierAccountIds Is Nothing OrElse vAccountCopierAccountIds.Count = 0) OrElse vAccountCopierAccountIds IsNot Nothing AndAlso txtAccountCopierAccountId.Text.Trim().Split(",").Select(AddressOf Long.Parse).ToList().SequenceEqual(vAccountCopierAccountIds) Then
                UpdateUsersModel.AccountMirroringAccountIds = Nothing
            Else
                ' The text is parsed again here, so a malformed entry throws on whichever parse
                ' reaches it first.
                UpdateUsersModel.AccountMirroringAccountIds = txtAccountCopierAccountId.Text.Trim().Split(",").Select(AddressOf Long.Parse).ToList()
            End If

            Dim mirroredUser As User = Nothing
            Dim warnings As String = ""

            '' Check if logged user can copy this account (Don't check if 'AccountMirroringAccountIds' parameter is null or the same list)
            If UpdateUsersModel.AccountMirroringAccountIds IsNot Nothing AndAlso UpdateUsersModel.AccountMirroringAccountIds.Count > 0 Then
                For Each accountId As Long In UpdateUsersModel.AccountMirroringAccountIds
                    mirroredUser = GetUserByAccountId(accountId)
                    If mirroredUser Is Nothing Then
                        Exit For
                    End If
                Next
            End If


            'Check if logged user can add this Agent Commission Account (Don't check if 'UserAgentCommissionPolicyAccountDTOS' parameter is null or the same list)
            If UpdateUsersModel.UserAgentCommissionPolicyAccountDTOS IsNot Nothing Then
                For Each agentCommissionPolicyAccountDTO As UserAgentCommissionPolicyAccountDTOS In UpdateUsersModel.UserAgentCommissionPolicyAccountDTOS
                    Dim selecteduser = GetUserByAccountId(agentCommissionPolicyAccountDTO.AgentCommissionAccountId)
                    If selecteduser Is Nothing Then ' Is selected user out of navigator tree
                        If warnings = "" Then
                            warnings = $"- {agentCommissionPolicyAccountDTO.AgentCommissionAccountId} {My.Resources.GeneralStrings.AddedAgentAccountIdOutsideYourTree}"
                        Else
                            warnings += vbNewLine + vbNewLine + $"- {agentCommissionPolicyAccountDTO.AgentCommissionAccountId} {My.Resources.GeneralStrings.AddedAgentAccountIdOutsideYourTree}"
                        End If
                    End If
                Next
            End If

            '' Check if logged user can copy this account
            If UpdateUsersModel.AccountMirroringAccountIds IsNot Nothing AndAlso UpdateUsersModel.AccountMirroringAccountIds.Count > 0 AndAlso mirroredUser Is Nothing Then
                ' This is the same hard stop as in create: the note replaces any agent warnings
                ' already gathered, and no prompt appears.
                SetNote(lblNote, My.Resources.GeneralStrings.AddedMirroringAccountIdIsOutsideYourTree, False)
                UpdateUsersModel.Dispose()
                Exit Sub
            End If


            Dim msgExpiryDays As String = ""
            Dim keepDemoAccounts As Boolean = False
            ' The settings are read exactly as in the create branch, with the same blank and False
            ' defaults.
            If SpacestationSettingsDic.ContainsKey(SpaceStationProperties.democlientsexpirydays) Then
                msgExpiryDays = SpacestationSettingsDic(SpaceStationProperties.democlientsexpirydays).value
            End If

            If SpacestationSettingsDic.ContainsKey(SpaceStationProperties.keepdemoaccounts) Then
                keepDemoAccounts = SpacestationSettingsDic(SpaceStationProperties.keepdemoaccounts).value
            End If

            ' IsDemo is Nothing unless the checkbox changed, so the demo warning appears only when
            ' an account is switched to demo.
            If UpdateUsersModel.IsDemo Then
                If Not keepDemoAccounts Then
                    If warnings = "" Then
                        warnings = $"- {My.Resources.GeneralStrings.YouAreCreatingDemoUser} {msgExpiryDays} {My.Resources.GeneralStrings.DaysOfCreationDate}, {My.Resources.GeneralStrings.AreYouSure}"
                    Else
                        warnings += vbNewLine + vbNewLine + $"- {My.Resources.GeneralStrings.YouAreCreatingDemoUser} {msgExpiryDays} {My.Resources.GeneralStrings.DaysOfCreationDate}, {My.Resources.GeneralStrings.AreYouSure}"
                    End If
                End If
            End If

            '' Edit user
            If warnings <> "" Then
                ' This is the same Yes/No gate as create, titled with UpdateUser. A No answer
                ' disposes the model and skips the FreezeUnFreezeControls call at the end.
                If Message(warnings, My.Resources.GeneralStrings.UpdateUser, MessageBoxButtons.YesNo, RadMessageIcon.Info) = DialogResult.Yes Then
                    ' The account being updated is identified by the current navigator node's
                    ' name.
                    RequestUpdateUser(CurrentNode.Name, UpdateUsersModel, Me, Nothing)
                Else
                    UpdateUsersModel.Dispose()
                    Exit Sub
                End If
            Else
                RequestUpdateUser(CurrentNode.Name, UpdateUsersModel, Me, Nothing)
            End If
            mirroredUser = Nothing
            ' Both update paths that send a request release the model here, once the
            ' RequestUpdateUser call has been made.
            UpdateUsersModel.Dispose()
        End If
        ' Early exits on validation failure or a No answer return before this call.
        FreezeUnFreezeControls(True)
    End Sub
#End Region


End Class
