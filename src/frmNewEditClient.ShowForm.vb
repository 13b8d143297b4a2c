' Fills and shows the add/edit client form for a selected tree node in one of three modes: new,
' multi-update, or single update. ShowForm first blocks re-entry with a shared in-progress flag
' and allows only dealer or department users. It then sets control visibility and enabled state
' from the logged dealer's generic policy and fills the synchronous drop-downs. Next it seeds
' values for the mode: new accounts inherit settings from the node's user or that user's parent,
' and updates copy the passed arguments into both the v fields and the controls. It shows the
' form, awaits three policy drop-down fills running in parallel, and only then selects the policy
' values, validates, and clears the flag.
Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Async Sub, so callers cannot await it; control returns to the caller at the Await below,
    ''' after the form is shown. Optional Decimal and Long arguments left at Nothing arrive as 0,
    ''' and the code treats 0 as "no value" when selecting policies.
    ''' </summary>
    Public Async Sub ShowForm(Text As String, NewOrUpdate As General.New_Update_Enum, Node As Telerik.WinControls.UI.RadTreeNode, owner As IWin32Window, _
                              Optional firstName As String = "", _
                              Optional lastName As String = "", _
                              Optional email As String = "", _
                              Optional mobile As String = "", _
                              Optional country As String = "", _
                              Optional username As String = "", _
                              Optional password As String = "", _
                              Optional telephonePass As String = "", _
                              Optional address As String = "", _
                              Optional locked As Boolean = False, _
                              Optional ignoreLiquidation As Boolean = False, _
                              Optional forceChangePW As Boolean = False, _
                              Optional demo As Boolean = False, _
                              Optional CurrencyPolicy As Long = 0, _
                              Optional GenericPolicy As Long = 0, _
                              Optional tradingType As String = "", _
                              Optional UserType As String = "", _
                              Optional AccountID As Long = 0, _
                              Optional isWhiteLabel As Boolean = False, _
                              Optional maxUsers As String = "0", _
                              Optional isMultiSession As Boolean = False, _
                              Optional RoboDealerPolicy As Long = 0, _
                              Optional AccountCopierPolicy As Long = 0, _
                              Optional blockTradeSec As String = "", _
                              Optional isValidateMoneyBeforeEntry As Boolean = False, _
                              Optional isValidateMoneyBeforeClose As Boolean = False, _
                              Optional PercentageLeve1 As Decimal = Nothing, _
                              Optional PercentageLeve2 As Decimal = Nothing, _
                              Optional PercentageLeve3 As Decimal = Nothing, _
                              Optional PercentageLeve4 As Decimal = Nothing, _
                              Optional isClientExecution As Boolean = False, _
                              Optional accountCopierAccountIds As List(Of Long) = Nothing, _
                              Optional canTransferMoney As Boolean = False, _
                              Optional secondPassword As String = "", _
                              Optional isCloseOnly As Boolean = False, _
                              Optional isNoSellAtLoss As Boolean = False, _
                              Optional scriptSign As String = "", _
                              Optional LoanPercentage As Decimal = Nothing, _
                              Optional accountPrefix As String = "", _
                              Optional isEnableCashDelivery As Boolean = False, _
                              Optional userCurrencyId As Long = 1, _
                              Optional canTransferPosition As Boolean = False, _
                              Optional isEnableEntryOrders As Boolean = True, _
                              Optional isIgnoreBlockTradeIfInLoss As Boolean = False, _
                              Optional createdDate As Date? = Nothing, _
                              Optional userAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS) = Nothing, _
                              Optional isTwoFactorAuthenticationEnabled As Boolean = False, _
                              Optional investorPassword As String = "")
        ' Re-entry guard: a second call made while an earlier one is still awaiting its policy
        ' fills returns at once and changes nothing.
        If mGeneral.ShowFormNewEditClientFormInProccess = True Then Exit Sub

        ' Users who are neither dealer nor department leave here, before the flag is set, so
        ' nothing needs resetting.
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then Exit Sub

        ' Set only after both early exits so a rejected call cannot leave it stuck; the last line
        ' of the method clears it.
        mGeneral.ShowFormNewEditClientFormInProccess = True

        ' The creation-date note is written only when a date is supplied; the value is formatted
        ' as a server date-time.
        If createdDate IsNot Nothing Then
            mGeneral.SetNote(lblNote, String.Format("{0}: {1}", My.Resources.GeneralStrings.CreationDate, mGeneral.FormatSystemDateTime(createdDate.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer)), True)
        End If

        Me.Text = Text
        Me.CurrentNode = Node

        ' Reads the mode stored by the previous showing before it is overwritten on the next line:
        ' if the form was last used for multi-update, the fields that mode changed are re-enabled
        ' first.
        If Me.vNewOrUpdate = General.New_Update_Enum._MultiUpdate Then Me.EnableAllMultiEditFields()
        Me.vNewOrUpdate = NewOrUpdate

        ' True only when a dealer policy is loaded and denies seeing names; with no policy loaded,
        ' names stay visible. In update mode this switches identity text boxes to the Stars
        ' string.
        cantSeeNames = mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso Not mGeneral.loggedDealerGenericPolicy.CanSeeClientNames

        ' These fills run synchronously before any SelectedValue assignment below, so the items
        ' exist when values are chosen. Currency and generic policy lists receive the passed ids;
        ' the dealer policy lists receive 0.
        Me.FillAccountIDDropDown()
        FillTradingTypes()
        Me.FillCurrencies(userCurrencyId)
        Me.FillGenericPolicies(GenericPolicy)
        Me.FillDealerGenericPolicies(0)
        Me.FillDealerCurrencyPolicies(0)
        Me.ControlPercentageVisibility()

        ' Robo, copier and agent commission controls follow the same three-part test: a loaded
        ' dealer policy, its permission flag, and the global feature switch. With no dealer policy
        ' loaded, all three groups are hidden.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canAssignRoboPolicy AndAlso mGeneral.EnableRobo Then
            ShowHideRoboControls(True)
        Else
            ShowHideRoboControls(False)
        End If

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canAssignAccountCopierPolicy AndAlso mGeneral.EnableAccountCopier Then
            ShowHideCopierControls(True)
        Else
            ShowHideCopierControls(False)
        End If

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canAssignAgentCommissionPolicy AndAlso mGeneral.EnableAgentCommission Then
            ShowHideAgentControls(True)
        Else
            ShowHideAgentControls(False)
        End If

        ' Parsed as (Not isWhiteLabel) Or IsSuperRootUser: a white-label account's first name is
        ' editable only by a super root user.
        Me.txtFirstName.Enabled = Not isWhiteLabel Or mGeneral.IsSuperRootUser

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canCreateUpdateDemo Then
            chkDemo.Enabled = True
        Else
            chkDemo.Enabled = False
        End If

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canCreateUpdateMultisession Then
            chkIsMultiSession.Enabled = True
        Else
            chkIsMultiSession.Enabled = False
        End If

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canUpdateClientPriceExecution Then
            chkClientExecution.Enabled = True
        Else
            chkClientExecution.Enabled = False
        End If

        ' One permission controls both transfer check boxes together.
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateCanTransferMoney Then
            chkCanTransferMoney.Visible = True
            chkCanTransferPosition.Visible = True
        Else
            chkCanTransferMoney.Visible = False
            chkCanTransferPosition.Visible = False
        End If
        ' The second password uses a separate transfer-permission check rather than the dealer
        ' policy flag above.
        txtSecondPassword.Visible = mGeneral.LoggedUserHasTransferPermission()
        lblSecondPass.Visible = mGeneral.LoggedUserHasTransferPermission()

        ' Send-email and verified options, with their mandatory counterparts, apply only when
        ' creating an account.
        chkSendEmail.Visible = NewOrUpdate = General.New_Update_Enum._New
        chkMandatorySendEmail.Visible = NewOrUpdate = General.New_Update_Enum._New
        chkIsVerified.Visible = NewOrUpdate = General.New_Update_Enum._New
        chkMandatoryIsVerified.Visible = NewOrUpdate = General.New_Update_Enum._New

        ' Defaults for a new account when the node's user cannot be found: level 1 percentage 100,
        ' all others 0. NonePolicy_temp is the -1 "none" entry applied after the async fills.
        Dim NonePolicy_temp As Long = -1
        Dim GenericPolicy_temp As Long = 0
        Dim CurrencyPolicy_temp As Long = 0
        Dim RoboDealerPolicy_temp As Long = 0
        Dim AccountCopierPolicy_temp As Long = 0
        Dim PercentageLeve1_temp As Decimal = 100
        Dim PercentageLeve2_temp As Decimal = 0
        Dim PercentageLeve3_temp As Decimal = 0
        Dim PercentageLeve4_temp As Decimal = 0
        Dim BlockTradeSec_temp As Long = 0
        Dim LoanPercentage_temp As Decimal = 0
        Dim AgentCommission_temp As New List(Of UserAgentCommissionPolicyAccountDTOS)

        ' New mode: the submit button's Tag carries the action, and the multi-edit group is
        ' hidden.
        If NewOrUpdate = General.New_Update_Enum._New Then
            Me.grpMultiEdit.Visible = False
            Me.btnSubmit.Tag = cGeneralStrings.Add
            Me.btnSubmit.Text = My.Resources.GeneralStrings.AddWithAmpersand

            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.canCreateOffice Then
                chkOffice.Enabled = True
            Else
                chkOffice.Enabled = False
                chkOffice.Checked = False
            End If

            txtAccountID.Visible = True
            lblAccountID.Visible = True
            ' When account numbers are generated automatically, the ID box is visible but locked.
            Me.txtAccountID.Enabled = Not mGeneral.isForceAccountGeneration

            DropDownCurrencies.Enabled = True

            ' Runs before the inherited defaults are written, so clearing cannot wipe them.
            ClearControls()

            ' The node's Name is the key into usersDictionary. If the node is a client, the new
            ' account inherits from that client's parent; otherwise it inherits from the node's
            ' own user (for example, an office). If the key is missing, the defaults above stay in
            ' place.
            If usersDictionary.ContainsKey(Me.CurrentNode.Name) Then
                Dim nodeUser = usersDictionary(Me.CurrentNode.Name)

                If nodeUser.UserTypeId = General.UsersTypes_Enum.Client Then
                    If usersDictionary.ContainsKey(nodeUser.ParentId) Then
                        Dim parentUser = usersDictionary(nodeUser.ParentId)
                        GenericPolicy_temp = parentUser.GenericPolicyId
                        CurrencyPolicy_temp = parentUser.CurrenciesPolicyId
                        RoboDealerPolicy_temp = parentUser.RoboDealerPolicyId
                        AccountCopierPolicy_temp = parentUser.AccountCopierPolicyId
                        ' A new list is built, so adding or removing entries on the form does not
                        ' change the parent's list; the DTO objects themselves are still shared.
                        AgentCommission_temp = New List(Of UserAgentCommissionPolicyAccountDTOS)(parentUser.UserAgentCommissionPolicyAccountDTOS)
                        PercentageLeve1_temp = parentUser.PercentageLevel1
                        PercentageLeve2_temp = parentUser.PercentageLevel2
                        PercentageLeve3_temp = parentUser.PercentageLevel3
                        PercentageLeve4_temp = parentUser.PercentageLevel4
                        LoanPercentage_temp = parentUser.CreditLoanPercentage
                        BlockTradeSec_temp = parentUser.BlockFrequentTradesSeconds
                    End If
                Else
                    GenericPolicy_temp = nodeUser.GenericPolicyId
                    CurrencyPolicy_temp = nodeUser.CurrenciesPolicyId
                    RoboDealerPolicy_temp = nodeUser.RoboDealerPolicyId
                    AccountCopierPolicy_temp = nodeUser.AccountCopierPolicyId
                    AgentCommission_temp = New List(Of UserAgentCommissionPolicyAccountDTOS)(nodeUser.UserAgentCommissionPolicyAccountDTOS)
                    PercentageLeve1_temp = nodeUser.PercentageLevel1
                    PercentageLeve2_temp = nodeUser.PercentageLevel2
                    PercentageLeve3_temp = nodeUser.PercentageLevel3
                    PercentageLeve4_temp = nodeUser.PercentageLevel4
                    LoanPercentage_temp = nodeUser.CreditLoanPercentage
                    BlockTradeSec_temp = nodeUser.BlockFrequentTradesSeconds
                End If
            End If

            ' A Long compared with Nothing is compared with 0, so an id of 0 skips the selection
            ' and leaves the drop-down as FillGenericPolicies set it.
            If GenericPolicy_temp <> Nothing Then
                DropDownGenericPolicy.SelectedValue = GenericPolicy_temp
            End If

            ' Decimals are converted implicitly to text with the current culture; with no source
            ' user, the boxes read 100, 0, 0, 0 and 0.
            txtPercentage1.Text = PercentageLeve1_temp
            txtPercentage2.Text = PercentageLeve2_temp
            txtPercentage3.Text = PercentageLeve3_temp
            txtPercentage4.Text = PercentageLeve4_temp
            txtLoanPercentage.Text = LoanPercentage_temp

            ' Zero or negative block-trade seconds leave the box as ClearControls left it rather
            ' than showing 0.
            If BlockTradeSec_temp > 0 Then
                txtBlockTrade.Text = BlockTradeSec_temp
            End If


        ElseIf NewOrUpdate = General.New_Update_Enum._MultiUpdate Then
            ' Multi-update mode: controls are cleared, field permissions are checked, and
            ' multi-edit fields are filled before the identity fields below are disabled.
            btnSubmit.Tag = cGeneralStrings.MultiUpdate
            btnSubmit.Text = My.Resources.GeneralStrings.UpdateWithAmpersand

            ClearControls()
            CheckCanUpdateAllFields()
            FillMultiEditFields()

            chkOffice.Enabled = False
            txtAccountID.Enabled = False
            txtUsername.Enabled = False
            txtEmail.Enabled = False

            DropDownCurrencies.Enabled = False
        Else
            ' Any mode other than new or multi-update is handled as a single-account update.
            Me.grpMultiEdit.Visible = False
            btnSubmit.Tag = cGeneralStrings.Update
            btnSubmit.Text = My.Resources.GeneralStrings.UpdateWithAmpersand

            chkOffice.Enabled = False
            txtAccountID.Enabled = False
            DropDownCurrencies.Enabled = False

            ' Offices hide the account ID; other user types show it. If the node is not in the
            ' dictionary, the visibility from the previous showing remains.
            If usersDictionary.ContainsKey(Me.CurrentNode.Name) Then
                If usersDictionary(Me.CurrentNode.Name).UserTypeId = General.UsersTypes_Enum.Office Then
                    txtAccountID.Visible = False
                    lblAccountID.Visible = False
                Else
                    txtAccountID.Visible = True
                    lblAccountID.Visible = True
                End If
            End If

            ' The v fields hold the unmasked originals as passed in; the text boxes filled below
            ' may show Stars instead.
            vAccID = AccountID
            vFName = firstName
            vLName = lastName
            vEmail = email
            vMobile = mobile
            vCountry = country
            vUsername = username
            vPassword = password
            vSecondPassword = secondPassword
            vInvestorPassword = investorPassword
            vAddress = address
            vScriptSign = scriptSign
            vAccountPrefix = accountPrefix
            vPercentage1 = PercentageLeve1
            vPercentage2 = PercentageLeve2
            vPercentage3 = PercentageLeve3
            vPercentage4 = PercentageLeve4
            vLoanPercentage = LoanPercentage
            vForceChangePW = forceChangePW
            ' The office flag is derived from UserType matching the Office user type.
            vIsOffice = (UserType = General.UsersTypes_Enum.Office)
            vLocked = locked
            vIgnoreLiq = ignoreLiquidation
            vDemo = demo
            vTradingType = tradingType
            vUserCurrencyId = userCurrencyId
            vTelePass = telephonePass
            vGenPolicy = GenericPolicy
            vCurPolicy = CurrencyPolicy
            vRoboDealerPolicy = RoboDealerPolicy
            vAccountCopierPolicy = AccountCopierPolicy
            vUserAgentCommissionPolicyAccountDTOS = userAgentCommissionPolicyAccountDTOS
            visWhiteLabel = isWhiteLabel
            visMultiSession = isMultiSession
            visClientExecution = isClientExecution
            vCanTransfeRMoney = canTransferMoney
            vCanTransfeRPosition = canTransferPosition
            visCloseOnly = isCloseOnly
            visNoSellAtLoss = isNoSellAtLoss
            vEnableEntryOrders = isEnableEntryOrders
            vIgnoreBlockTradeIfInLoss = isIgnoreBlockTradeIfInLoss
            vTwoFactorAuthenticationEnabled = isTwoFactorAuthenticationEnabled
            visEnableCashDelivery = isEnableCashDelivery
            visValidateMoneyBeforeClose = isValidateMoneyBeforeClose
            visValidateMoneyBeforeEntry = isValidateMoneyBeforeEntry
            vMaxUsers = maxUsers
            vBlockTradSec = blockTradeSec
            vAccountCopierAccountIds = accountCopierAccountIds

            Me.txtAccountID.Text = AccountID
            ' IIf evaluates both branches and returns Object, which is converted back to text.
            ' Name, email, mobile, username, telephone password and address are masked; country
            ' and the passwords are not.
            Me.txtFirstName.Text = IIf(cantSeeNames, cGeneralStrings.Stars, firstName)
            Me.txtLastName.Text = IIf(cantSeeNames, cGeneralStrings.Stars, lastName)
            Me.txtEmail.Text = IIf(cantSeeNames, cGeneralStrings.Stars, email)
            Me.txtMobile.Text = IIf(cantSeeNames, cGeneralStrings.Stars, mobile)
            Me.DropDownCountry.Text = country
            Me.txtUsername.Text = IIf(cantSeeNames, cGeneralStrings.Stars, username)
            Me.txtPassword.Text = password
            Me.txtSecondPassword.Text = secondPassword
            Me.txtInvestorPassword.Text = investorPassword
            Me.txtTelePass.Text = IIf(cantSeeNames, cGeneralStrings.Stars, telephonePass)
            Me.txtAddress.Text = IIf(cantSeeNames, cGeneralStrings.Stars, address)
            Me.txtScriptSign.Text = scriptSign
            Me.txtAccountPrefix.Text = accountPrefix
            ' Percentages not supplied are 0 because Decimal Nothing is 0, so those boxes show
            ' "0".
            Me.txtPercentage1.Text = PercentageLeve1
            Me.txtPercentage2.Text = PercentageLeve2
            Me.txtPercentage3.Text = PercentageLeve3
            Me.txtPercentage4.Text = PercentageLeve4
            Me.txtLoanPercentage.Text = LoanPercentage
            Me.chkLocked.Checked = locked
            Me.chkIgnoreLiq.Checked = ignoreLiquidation
            Me.chkForceChangePW.Checked = forceChangePW
            Me.chkDemo.Checked = demo
            Me.chkOffice.Checked = (UserType = General.UsersTypes_Enum.Office)
            Me.chkIsWhitelabel.Checked = isWhiteLabel
            Me.chkIsMultiSession.Checked = isMultiSession
            Me.chkClientExecution.Checked = isClientExecution
            Me.chkCanTransferMoney.Checked = canTransferMoney
            Me.chkCanTransferPosition.Checked = canTransferPosition
            Me.chkValidateMoneyBeforeEntry.Checked = isValidateMoneyBeforeEntry
            Me.chkValidateMoneyBeforeClose.Checked = isValidateMoneyBeforeClose
            Me.chkCloseOnly.Checked = isCloseOnly
            Me.chkNoSellAtLoss.Checked = isNoSellAtLoss
            Me.chkEnableEntryOrders.Checked = isEnableEntryOrders
            Me.chkIgnoreBlockTradeIfInLoss.Checked = isIgnoreBlockTradeIfInLoss
            Me.chk2FA.Checked = isTwoFactorAuthenticationEnabled
            Me.chkEnableCashDelivery.Checked = isEnableCashDelivery
            Me.txtMaxUsers.Text = maxUsers
            Me.txtBlockTrade.Text = blockTradeSec

            ' Ids are joined with commas, for example {12, 34} becomes "12,34". A Nothing or empty
            ' list leaves the box unchanged.
            If accountCopierAccountIds IsNot Nothing AndAlso accountCopierAccountIds.Count > 0 Then
                Me.txtAccountCopierAccountId.Text = String.Join(",", accountCopierAccountIds)
            End If

            ' An empty trading type leaves the drop-down's current selection in place.
            If tradingType <> "" Then
                Me.DropDownTradingType.SelectedValue = tradingType
            End If

            ' As in new mode, a generic policy id of 0 means none, and no selection is made.
            If GenericPolicy <> Nothing Then
                Me.DropDownGenericPolicy.SelectedValue = GenericPolicy
            End If

            ' Runs after all values are loaded, so permission-based enabling is applied to the
            ' filled controls.
            CheckCanUpdateAllFields()
        End If

        ' Two-factor authentication is hidden for new accounts. It is made read-only when
        ' unchecked, so at display time it can only be switched off, not on. The state is computed
        ' once here.
        chk2FA.Visible = Not NewOrUpdate = General.New_Update_Enum._New
        chk2FA.ReadOnly = Not chk2FA.Checked

        CheckOfficeThings()

        ' Each policy drop-down's list opens at twice the control's width.
        Me.DropDownGenericPolicy.DropDownListElement.DropDownWidth = Me.DropDownGenericPolicy.Width * 2
        Me.DropDownDealerCurPolicy.DropDownListElement.DropDownWidth = Me.DropDownDealerCurPolicy.Width * 2
        Me.DropDownDealerGenPolicy.DropDownListElement.DropDownWidth = Me.DropDownDealerGenPolicy.Width * 2

        HandleWhiteLabemVisibility()
        ' The form is shown modelessly over owner only on its first display; if it is already
        ' visible, its contents are refreshed in place.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then
            Me.Show(owner)
        End If

        ' The three remaining policy lists load concurrently on the thread pool while the shown
        ' form stays responsive. In WinForms the continuation resumes on the UI thread, and the
        ' selections below depend on these fills having finished.
        Await Task.WhenAll(New List(Of Task) From {
            Task.Run(Sub() FillCurrencyPolicies(0)),
            Task.Run(Sub() FillAccountCopierPolicies(0)),
            Task.Run(Sub() FillRoboDealerPolicies(0))
        })

        ' New mode selects the values inherited earlier. Multi-update mode falls through both
        ' branches and makes no policy selections here.
        If NewOrUpdate = General.New_Update_Enum._New Then

            If CurrencyPolicy_temp <> Nothing Then
                ' The same currency policy id is applied to both the currency and
                ' mandatory-scripts drop-downs; ?. skips a drop-down that is Nothing.
                Me.CurrencyPolicyDropDown?.SelectValue(CurrencyPolicy_temp)
                Me.MandatoryScriptsPolicyDropDown?.SelectValue(CurrencyPolicy_temp)
            End If

            If RoboDealerPolicy_temp <> Nothing Then
                Me.RoboPolicyDropDown?.SelectValue(RoboDealerPolicy_temp)
            End If

            If AccountCopierPolicy_temp <> Nothing Then
                Me.CopierPolicyDropDown?.SelectValue(AccountCopierPolicy_temp)
            End If

            Me.SetFilledAgentCommissionPolicyAccountDTOS(AgentCommission_temp)

            ' If inheritance selected no robo policy, the -1 "none" entry is chosen so the
            ' drop-down is not left empty. The copier drop-down below gets the same fallback.
            If Me.RoboPolicyDropDown.SelectedValue = Nothing Then
                Me.RoboPolicyDropDown?.SelectValue(NonePolicy_temp)
            End If

            If Me.CopierPolicyDropDown.SelectedValue = Nothing Then
                Me.CopierPolicyDropDown?.SelectValue(NonePolicy_temp)
            End If

        ElseIf NewOrUpdate = General.New_Update_Enum._Update Then
            ' Update mode selects the ids passed by the caller; a 0 id leaves the drop-down
            ' unselected, with no "none" fallback as in new mode.
            If CurrencyPolicy <> Nothing Then
                Me.CurrencyPolicyDropDown?.SelectValue(CurrencyPolicy)
                Me.MandatoryScriptsPolicyDropDown?.SelectValue(CurrencyPolicy)
            End If

            If RoboDealerPolicy <> Nothing Then
                Me.RoboPolicyDropDown?.SelectValue(RoboDealerPolicy)
            End If

            If AccountCopierPolicy <> Nothing Then
                Me.CopierPolicyDropDown?.SelectValue(AccountCopierPolicy)
            End If

            Me.SetFilledAgentCommissionPolicyAccountDTOS(userAgentCommissionPolicyAccountDTOS)
        End If

        ' Validation runs only after every value, including the async-filled policies, has been
        ' set.
        ValidateData()

        ' Clearing the flag lets the next ShowForm call past the guard at the top.
        mGeneral.ShowFormNewEditClientFormInProccess = False
    End Sub

End Class
