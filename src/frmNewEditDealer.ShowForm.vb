' Prepares and shows the dealer add/edit form in one of three modes: new, multi-update, or single
' update (any other mode value). A flag blocks overlapping calls from the guard check until the
' final validation. The method first resets the form and fills the policy and currency lists. It
' then runs the mode-specific setup and shows the form. Six policy-list fill routines run on the
' thread pool and are awaited. After that, update mode checks the items the edited dealer already
' controls and records their ids in the sentt lists, and new mode selects the inherited currency
' policy.
#Region "Imports"
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

#End Region

Partial Public Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

#Region "Functions"

    ''' <summary>
    ''' Every optional argument is only read in update mode, except dealerGenericPolicy,
    ''' dealerCurrencyPolicy and userCurrencyId, which also seed the dropdown fills. In new mode the
    ''' inherited policies come from usersDictionary instead.
    ''' </summary>
    Public Async Sub ShowForm(Text As String, NewOrUpdate As General.New_Update_Enum, Node As RadTreeNode,
                              owner As IWin32Window,
                              Optional firstName As String = "",
                              Optional lastName As String = "",
                              Optional email As String = "", Optional mobile As String = "",
                              Optional country As String = "",
                              Optional username As String = "",
                              Optional password As String = "",
                              Optional telephonePass As String = "",
                              Optional address As String = "",
                              Optional locked As Boolean = False,
                              Optional ByVal ignoreLiquidation As Boolean = False,
                              Optional ByVal forceChangePW As Boolean = False,
                              Optional demo As Boolean = False,
                              Optional dealerCurrencyPolicy As Long = Nothing, Optional dealerGenericPolicy As Long = Nothing,
                              Optional clientsTreeUserIDNodes As List(Of Long) = Nothing,
                              Optional dealersTreeUserIDNodes As List(Of Long) = Nothing, Optional UserType As String = "",
                              Optional dealerGenericPoliciesCanControl As List(Of Long) = Nothing,
                              Optional dealerCurrenciesPoliciesCanControl As List(Of Long) = Nothing,
                              Optional ClientGenericPoliciesCanControl As List(Of Long) = Nothing,
                              Optional ClientCurrenciesPoliciesCanControl As List(Of Long) = Nothing,
                              Optional ByVal isWhiteLabel As Boolean = False, Optional maxUsers As String = "0", Optional isMultiSession As Boolean = False,
                              Optional ByVal RoboDealerPoliciesCanControl As List(Of Long) = Nothing,
                              Optional ByVal AccountCopierPoliciesCanControl As List(Of Long) = Nothing,
                              Optional ByVal AgentCommissionPoliciesCanControl As List(Of Long) = Nothing, Optional isValidateMoneyBeforeEntry As Boolean = False,
                              Optional isValidateMoneyBeforeClose As Boolean = False, Optional canTransferMoney As Boolean = False,
                              Optional secondPassword As String = "", Optional userCurrencyId As Long = 1, Optional canTransferPosition As Boolean = False,
                              Optional isEnableEntryOrders As Boolean = True, Optional createdDate As Date? = Nothing,
                              Optional isTwoFactorAuthenticationEnabled As Boolean = False, Optional ByVal investorPassword As String = "")

        ' A second call made while an earlier one is still awaiting its fill tasks returns here
        ' without touching the form.
        If ShowFormNewEditDealerFormInProccess Then Exit Sub

        ' The currency label and dropdown are hidden before the permission check, so they stay
        ' hidden even when the method exits on the next line.
        Me.lblCurrency.Visible = False
        Me.DropDownCurrencies.Visible = False

        ' Both checks are evaluated because And does not short-circuit. The method continues if
        ' the logged user passes either the Dealer or the Department check.
        If Not CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then Exit Sub

        ' The flag is raised only after both early exits, so returning on either guard leaves it
        ' false.
        ShowFormNewEditDealerFormInProccess = True
        ' This reads the mode left from the previous call before it is overwritten below. A form
        ' last used for multi-update has the fields that mode disables switched back on.
        If Me._NewOrUpdate = General.New_Update_Enum._MultiUpdate Then
            Me.EnableAllMultiEditFields()
        End If
        Me._NewOrUpdate = NewOrUpdate
        ' Names are masked only when a logged dealer policy exists and lacks CanSeeClientNames.
        ' With no policy at all, names are shown.
        Me.cantSeeNames = loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanSeeClientNames
        ' The trees and controls are cleared so that values from an earlier showing of the same
        ' form do not carry over.
        Me.DealersTree.Clear()
        Me.ClientsTree.Clear()
        Me.ClearControls()
        ' Each fill receives the value to preselect. FillDLRGenericPoliciesCanControl also runs
        ' again later in the concurrent batch.
        FillGenericPolicies(dealerGenericPolicy)
        FillCurrencyPolicies(dealerCurrencyPolicy)
        FillDLRGenericPoliciesCanControl()
        FillCLTGenericPoliciesCanControl()
        FillCurrencies(userCurrencyId)

        ' The creation-date note is set only when a date is supplied.
        If createdDate.HasValue Then
            SetNote(Me.lblNote, $"{My.Resources.GeneralStrings.CreationDate}: {FormatSystemDateTime(createdDate.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer)}")
        End If

        Me.Text = Text
        Me.CurrentNode = Node
        ' These feature groups are only ever hidden here; nothing in this method makes them
        ' visible again.
        If Not EnableRobo Then Me.grpRoboDealerPoliciesCanControl.Visible = False
        If Not EnableAccountCopier Then Me.grpAccountCopierPoliciesCanControl.Visible = False
        If Not EnableAgentCommission Then Me.grpAgentCommissionPoliciesCanControl.Visible = False
        ' The first name is editable for non-white-label users. A super root user can always edit
        ' it, even for a white-label user.
        Me.txtFirstName.Enabled = Not isWhiteLabel Or IsSuperRootUser()
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.canCreateUpdateMultisession Then
            Me.chkMultiSession.Enabled = True
        Else
            Me.chkMultiSession.Enabled = False
        End If
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateCanTransferMoney Then
            Me.chkCanTransferMoney.Visible = True
            Me.chkCanTransferPosition.Visible = True
        Else
            Me.chkCanTransferMoney.Visible = False
            Me.chkCanTransferPosition.Visible = False
        End If
        Me.txtSecondPassword.Visible = LoggedUserHasTransferPermission()
        Me.lblSecondPassword.Visible = LoggedUserHasTransferPermission()

        ' Both ids stay 0 unless new mode finds the selected node's user in usersDictionary, and
        ' they are read only in new mode.
        Dim genPolicyId As Long = 0
        Dim currencyPolicyId As Long = 0

        If NewOrUpdate = General.New_Update_Enum._New Then

            GetFirstClientsNode()
            GetFirstDealersNode()

            Me.grpMultiEdit.Visible = False
            Me.btnSubmit.Tag = cGeneralStrings.Add
            Me.btnSubmit.Text = My.Resources.GeneralStrings.Add
            Me.chkDepartment.Enabled = True

            ' A dealer node passes on its parent's policies, while any other user type passes on
            ' its own. Example: the node is a dealer whose ParentId maps to a user with
            ' GenericPolicyId 5, so the generic dropdown is set to 5.
            If usersDictionary.ContainsKey(Me.CurrentNode.Name) Then
                Dim currentUser = usersDictionary(Me.CurrentNode.Name)
                If currentUser.UserTypeId = General.UsersTypes_Enum.Dealer Then
                    If usersDictionary.ContainsKey(currentUser.ParentId) Then
                        Dim creatorDealerUser = usersDictionary(currentUser.ParentId)
                        genPolicyId = creatorDealerUser.GenericPolicyId
                        currencyPolicyId = creatorDealerUser.CurrenciesPolicyId
                    End If
                Else
                    genPolicyId = currentUser.GenericPolicyId
                    currencyPolicyId = currentUser.CurrenciesPolicyId
                End If
            End If

            ' For a Long, Nothing equals 0, so a zero policy id leaves the dropdown on whatever
            ' FillGenericPolicies selected.
            If genPolicyId <> Nothing Then
                Me.DropDownGenericPolicy.SelectedValue = genPolicyId
            End If
        ElseIf NewOrUpdate = General.New_Update_Enum._MultiUpdate Then
            ' Multi-update clears the controls a second time and then loads the shared multi-edit
            ' values. Username, email and currency stay disabled until a later call starts from
            ' this mode and runs EnableAllMultiEditFields.
            Me.btnSubmit.Tag = cGeneralStrings.MultiUpdate
            Me.btnSubmit.Text = My.Resources.GeneralStrings.UpdateWithAmpersand
            Me.ClearControls()
            Me.CheckCanUpdateAllFields()
            Me.FillMultiEditFields()
            Me.chkDepartment.Enabled = False

            Me.txtUsername.Enabled = False
            Me.txtEmail.Enabled = False
            Me.DropDownCurrencies.Enabled = False
        Else
            ' Single update keeps the incoming values unmasked in the v fields, while the visible
            ' text boxes may show stars.
            Me.grpMultiEdit.Visible = False
            Me.btnSubmit.Tag = cGeneralStrings.Update
            Me.btnSubmit.Text = My.Resources.GeneralStrings.Update
            Me.chkDepartment.Enabled = False

            vFName = firstName
            vLName = lastName
            vEmail = email
            vMobile = mobile
            vCountry = country
            vuserCurrencyId = userCurrencyId
            vUsername = username
            vPassword = password
            vSecondPassword = secondPassword
            vInvestorPassword = investorPassword
            vClientsTree = clientsTreeUserIDNodes
            vDealersTree = dealersTreeUserIDNodes
            vAddress = address
            vForceChangePW = forceChangePW
            vIsDepartment = UserType = General.UsersTypes_Enum.Department
            vGenPolicy = dealerGenericPolicy
            vCurPolicy = dealerCurrencyPolicy
            visWhiteLabel = isWhiteLabel
            visMultiSession = isMultiSession
            visValidateMoneyBeforeEntry = isValidateMoneyBeforeEntry
            visValidateMoneyBeforeClose = isValidateMoneyBeforeClose
            vEnableEntryOrders = isEnableEntryOrders
            vTwoFactorAuthenticationEnabled = isTwoFactorAuthenticationEnabled
            vCanTransferMoney = canTransferMoney
            vCanTransferPosition = canTransferPosition

            vMaxUsers = maxUsers

            ' Masking applies to first name, last name, email, mobile, username and address.
            ' Country and both passwords are always shown as passed.
            Me.txtFirstName.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, firstName)
            Me.txtLastName.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, lastName)
            Me.txtEmail.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, email)
            Me.txtMobile.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, mobile)
            Me.DropDownCountry.Text = country
            Me.txtUsername.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, username)
            Me.txtPassword.Text = password
            Me.txtSecondPassword.Text = secondPassword
            Me.vDealerGenericPoliciesCanControl = dealerGenericPoliciesCanControl
            Me.vDealerCurrenciesPoliciesCanControl = dealerCurrenciesPoliciesCanControl
            Me.vClientGenericPoliciesCanControl = ClientGenericPoliciesCanControl
            Me.vClientCurrenciesPoliciesCanControl = ClientCurrenciesPoliciesCanControl
            Me.vRoboDealerPoliciesCanControl = RoboDealerPoliciesCanControl
            Me.vAccountCopierPoliciesCanControl = AccountCopierPoliciesCanControl
            Me.vAgentCommissionPoliciesCanControl = AgentCommissionPoliciesCanControl

            Me.chkIsWhitelabel.Checked = isWhiteLabel
            Me.chkMultiSession.Checked = isMultiSession
            Me.chkValidateMoneyBeforeEntry.Checked = isValidateMoneyBeforeEntry
            Me.chkValidateMoneyBeforeClose.Checked = isValidateMoneyBeforeClose
            Me.chkEnableEntryOrders.Checked = isEnableEntryOrders
            Me.chk2FA.Checked = isTwoFactorAuthenticationEnabled
            Me.chkCanTransferMoney.Checked = canTransferMoney
            Me.chkCanTransferPosition.Checked = canTransferPosition
            Me.txtMaxUsers.Text = maxUsers

            ' Each id becomes a bracketed node name if the user is known, or the NoPrivNode text
            ' otherwise. Repeated ids are skipped, and names are appended without a separator.
            ' Example: ids 7, 7 and 9, with 9 unknown, give two entries and the text "[name of 7]"
            ' followed by the NoPrivNode text.
            If Me.vClientsTree IsNot Nothing Then 'Client Tree
                For Each uid As String In Me.vClientsTree
                    Dim nodeName = ""

                    If usersDictionary.ContainsKey(uid) Then
                        nodeName = "[" & GetUserNodeName(uid, False, True) & "]"
                    Else
                        nodeName = My.Resources.GeneralStrings.NoPrivNode
                    End If

                    If Not Me.ClientsTree.ContainsKey(uid) Then
                        Me.ClientsTree.Add(uid, nodeName)
                        Me.txtClientsTree.Text &= nodeName
                    End If
                Next
            End If

            ' This follows the same rule as the clients tree, for the dealers tree and its text
            ' box.
            If Me.vDealersTree IsNot Nothing Then 'Dealer Tree
                For Each uid As String In Me.vDealersTree
                    Dim nodeName = ""

                    If usersDictionary.ContainsKey(uid) Then
                        nodeName = "[" & GetUserNodeName(uid, False, True) & "]"
                    Else
                        nodeName = My.Resources.GeneralStrings.NoPrivNode
                    End If

                    If Not Me.DealersTree.ContainsKey(uid) Then
                        Me.DealersTree.Add(uid, nodeName)
                        Me.txtDealersTree.Text &= nodeName
                    End If
                Next
            End If
            Me.txtAddress.Text = IIf(Me.cantSeeNames, cGeneralStrings.Stars, address)
            Me.chkForceChangePW.Checked = forceChangePW
            Me.chkDepartment.Checked = UserType = General.UsersTypes_Enum.Department

            ' As in new mode, a zero policy id leaves the dropdown as filled.
            If dealerGenericPolicy <> Nothing Then
                Me.DropDownGenericPolicy.SelectedValue = dealerGenericPolicy
            End If

            ' This runs after the values are loaded, so any field it disables already holds the
            ' user's data.
            Me.CheckCanUpdateAllFields()
        End If

        ' 2FA is hidden for new users. When unchecked it is read-only, so it can be switched off
        ' here but never switched on.
        Me.chk2FA.Visible = Not NewOrUpdate = General.New_Update_Enum._New
        Me.chk2FA.ReadOnly = Not Me.chk2FA.Checked

        ' The open list is twice the width of the control.
        Me.DropDownGenericPolicy.DropDownListElement.DropDownWidth = Me.DropDownGenericPolicy.Width * 2
        Me.HandleWhiteLabemVisibility()
        ' The form is shown only once. An already visible form is reused, and a disposed one is
        ' never shown.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then
            Me.Show(owner)
        End If

        ' Execute independent methods concurrently
        Dim tasks As New List(Of Task) From {
            Task.Run(AddressOf FillDLRCurrenciesPoliciesCanControl),
            Task.Run(AddressOf FillCLTCurrenciesPoliciesCanControl),
            Task.Run(AddressOf FillDLRGenericPoliciesCanControl),
            Task.Run(AddressOf FillRoboDealerPoliciesCanControl),
            Task.Run(AddressOf FillAccountCopierPoliciesCanControl),
            Task.Run(AddressOf FillAgentCommissionPoliciesCanControl)
        }

        ' Awaiting frees the UI thread while the lists and trees fill. The in-progress flag keeps
        ' new calls out during this wait. The checking steps below depend on those items already
        ' existing.
        Await Task.WhenAll(tasks)

        ' New mode selects the inherited currency policy id in both dropdowns, when present and
        ' nonzero.
        If NewOrUpdate = General.New_Update_Enum._New Then
            If currencyPolicyId <> Nothing Then
                If CurrencyPolicyDropDown IsNot Nothing Then CurrencyPolicyDropDown.SelectValue(currencyPolicyId)
                If MandatoryScriptsPolicyDropDown IsNot Nothing Then MandatoryScriptsPolicyDropDown.SelectValue(currencyPolicyId)
            End If
        ElseIf NewOrUpdate = General.New_Update_Enum._Update Then
            ' List items whose Value is in the passed list are checked, and their values are
            ' appended to the sent list. If -1 is among them together with other ids, the list
            ' collapses to -1 alone. Example: matches -1, 4 and 8 leave just -1.
            If Me.vDealerGenericPoliciesCanControl IsNot Nothing Then
                Dim query = From dataItem As ListViewDataItem In Me.lvwDLRGenericPoliciesCanControl.Items Where vDealerGenericPoliciesCanControl.Contains(dataItem.Value)
                For Each dataItem In query
                    dataItem.CheckState = Telerik.WinControls.Enumerations.ToggleState.On
                    Me.senttDealerGenCanControl.Add(dataItem.Value)
                Next
                If Me.senttDealerGenCanControl.Contains(-1) _
                    AndAlso Me.senttDealerGenCanControl.Count > 1 Then
                    Me.senttDealerGenCanControl.Clear()
                    Me.senttDealerGenCanControl.Add(-1)
                End If
            End If

            If Me.vDealerCurrenciesPoliciesCanControl IsNot Nothing Then
                ' Tree nodes are matched by Name, and their names are stored as Long. The same -1
                ' collapse applies.
                Dim query = From treeNode As RadTreeNode In Me.TreeViewDealerCurrencies.TreeViewElement.GetNodes Where vDealerCurrenciesPoliciesCanControl.Contains(treeNode.Name)
                For Each treeNode In query
                    treeNode.Checked = True
                    Me.senttDealerCurCanControl.Add(CLng(treeNode.Name))
                Next
                If Me.senttDealerCurCanControl.Contains(-1) _
                    AndAlso Me.senttDealerCurCanControl.Count > 1 Then
                    Me.senttDealerCurCanControl.Clear()
                    Me.senttDealerCurCanControl.Add(-1)
                End If
            End If

            ' This is the same check-and-collapse step for the client generic policies list.
            If Me.vClientGenericPoliciesCanControl IsNot Nothing Then
                Dim query = From dataItem As ListViewDataItem In Me.lvwCLTGenericPoliciesCanControl.Items Where vClientGenericPoliciesCanControl.Contains(dataItem.Value)
                For Each dataItem In query
                    dataItem.CheckState = Telerik.WinControls.Enumerations.ToggleState.On
                    Me.senttClientGenCanControl.Add(dataItem.Value)
                Next
                If Me.senttClientGenCanControl.Contains(-1) _
                    AndAlso Me.senttClientGenCanControl.Count > 1 Then
                    Me.senttClientGenCanControl.Clear()
                    Me.senttClientGenCanControl.Add(-1)
                End If
            End If

            ' This is the same step for the client currencies tree.
            If Me.vClientCurrenciesPoliciesCanControl IsNot Nothing Then
                Dim query = From treeNode As RadTreeNode In Me.TreeViewClientCurrencies.TreeViewElement.GetNodes Where vClientCurrenciesPoliciesCanControl.Contains(treeNode.Name)
                For Each treeNode In query
                    treeNode.Checked = True
                    Me.senttClientCurCanControl.Add(CLng(treeNode.Name))
                Next
                If Me.senttClientCurCanControl.Contains(-1) _
                    AndAlso Me.senttClientCurCanControl.Count > 1 Then
                    Me.senttClientCurCanControl.Clear()
                    Me.senttClientCurCanControl.Add(-1)
                End If
            End If

            ' This is the same step for the robo dealer tree, which is filled even when its group
            ' is hidden.
            If Me.vRoboDealerPoliciesCanControl IsNot Nothing Then
                Dim query = From treeNode As RadTreeNode In Me.TreeViewRobo.TreeViewElement.GetNodes Where vRoboDealerPoliciesCanControl.Contains(treeNode.Name)
                For Each treeNode In query
                    treeNode.Checked = True
                    Me.senttRoboDealerCanControl.Add(CLng(treeNode.Name))
                Next
                If Me.senttRoboDealerCanControl.Contains(-1) _
                    AndAlso Me.senttRoboDealerCanControl.Count > 1 Then
                    Me.senttRoboDealerCanControl.Clear()
                    Me.senttRoboDealerCanControl.Add(-1)
                End If
            End If

            ' This is the same step for the account copier tree.
            If Me.vAccountCopierPoliciesCanControl IsNot Nothing Then
                Dim query = From treeNode As RadTreeNode In Me.TreeViewCopier.TreeViewElement.GetNodes Where vAccountCopierPoliciesCanControl.Contains(treeNode.Name)
                For Each treeNode In query
                    treeNode.Checked = True
                    Me.senttAccountCopierCanControl.Add(CLng(treeNode.Name))
                Next
                If Me.senttAccountCopierCanControl.Contains(-1) _
                    AndAlso Me.senttAccountCopierCanControl.Count > 1 Then
                    Me.senttAccountCopierCanControl.Clear()
                    Me.senttAccountCopierCanControl.Add(-1)
                End If
            End If

            ' This is the same step for the agent commission tree.
            If Me.vAgentCommissionPoliciesCanControl IsNot Nothing Then
                Dim query = From treeNode As RadTreeNode In Me.TreeViewAgent.TreeViewElement.GetNodes Where vAgentCommissionPoliciesCanControl.Contains(treeNode.Name)
                For Each treeNode In query
                    treeNode.Checked = True
                    Me.senttAgentCommissionCanControl.Add(CLng(treeNode.Name))
                Next
                If Me.senttAgentCommissionCanControl.Contains(-1) _
                    AndAlso Me.senttAgentCommissionCanControl.Count > 1 Then
                    Me.senttAgentCommissionCanControl.Clear()
                    Me.senttAgentCommissionCanControl.Add(-1)
                End If
            End If

            ' Update mode selects the dealer's existing currency policy in both dropdowns,
            ' skipping a zero id.
            If dealerCurrencyPolicy <> Nothing Then
                If CurrencyPolicyDropDown IsNot Nothing Then CurrencyPolicyDropDown.SelectValue(dealerCurrencyPolicy)
                If MandatoryScriptsPolicyDropDown IsNot Nothing Then MandatoryScriptsPolicyDropDown.SelectValue(dealerCurrencyPolicy)
            End If
        End If
        ' Validation runs only after every list and selection is in place. Clearing the flag last
        ' lets the next call through.
        ValidateData()
        ShowFormNewEditDealerFormInProccess = False
    End Sub

#End Region

End Class
