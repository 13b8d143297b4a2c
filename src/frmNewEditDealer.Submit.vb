' Turns the dealer form's current state into a create or update request for the server, depending
' on btnSubmit.Tag. The submit handler first collects every tree and list selection into Long id
' lists. It then takes one of three paths: a new dealer built from all fields; a multi-user update
' that carries only the fields ticked in DropDownMultiEdit; or a single-user update that sends
' Nothing for every field still equal to the values in the v-prefixed and sentt-prefixed fields.
' Each request model is disposed right after it is handed to mServer, and
' FreezeUnFreezeControls(True) runs only when no validation check exited early.
Imports System.Text.RegularExpressions
Imports Telerik.WinControls.UI

Partial Public Class frmNewEditDealer
    Inherits RadForm

    ''' <summary>
    ''' Each validation failure writes a message to lblNote and exits before anything is sent or
    ''' FreezeUnFreezeControls runs. The id lists built at the top are shared by all three paths, so
    ''' one set of selection rules applies to create, multi-update and single-update alike.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Dim dealersTreeNodesToUpdate As New List(Of Long)
        Dim clientsTreeNodesToUpdate As New List(Of Long)
        Dim dealerGenericNodesToUpdate As New List(Of Long)
        Dim dealerCurrencyNodesToUpdate As New List(Of Long)
        Dim clientGenericNodesToUpdate As New List(Of Long)
        Dim clientCurrencyNodesToUpdate As New List(Of Long)
        Dim checkedRoboNodes As New List(Of Long)
        Dim checkedCopierNodes As New List(Of Long)
        Dim checkedAgentNodes As New List(Of Long)

        ' The dictionary keys are converted with CLng, so a key that is not numeric throws here
        ' before any request is built.
        For Each nodeId In DealersTree.Keys
            dealersTreeNodesToUpdate.Add(CLng(nodeId))
        Next

        For Each nodeId In ClientsTree.Keys
            clientsTreeNodesToUpdate.Add(CLng(nodeId))
        Next
        ' An empty client selection only blocks submission while txtClientsTree is enabled; with
        ' the box disabled, an empty list goes on into the request.
        If clientsTreeNodesToUpdate.Count = 0 AndAlso txtClientsTree.Enabled Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectDealersAndClientsPrivileges, False)
            Exit Sub
        End If

        ' The original trees are copied into lists so the single-update path can compare them with
        ' SequenceEqual; a Nothing original becomes an empty list. SequenceEqual is
        ' order-sensitive: originals {3, 5} against current keys {5, 3} count as a change, and the
        ' list is sent.
        Dim vDealersTreeNodes As New List(Of Long)
        Dim vClientsTreeNodes As New List(Of Long)

        If vClientsTree IsNot Nothing Then
            For Each id In vClientsTree
                vClientsTreeNodes.Add(id)
            Next
        End If
        If vDealersTree IsNot Nothing Then
            For Each id In vDealersTree
                vDealersTreeNodes.Add(id)
            Next
        End If


        ' An item whose value is -1 works as an "all" entry. Once it is met, the list is reset to
        ' just {-1} and the loop stops, so checked items 4, -1, 7 give {-1}. Items checked after
        ' it are never read.
        For Each item As ListViewDataItem In lvwDLRGenericPoliciesCanControl.CheckedItems
            If item.Value = -1 Then
                dealerGenericNodesToUpdate.Clear()
                dealerGenericNodesToUpdate.Add(-1)
                Exit For
            Else
                dealerGenericNodesToUpdate.Add(CLng(item.Value))
            End If
        Next

        ' Same -1 rule as the list view above, applied to tree nodes whose Name is compared with
        ' -1 and added to a Long list through implicit conversion. A Name that is not numeric
        ' throws.
        For Each item In TreeViewDealerCurrencies.CheckedNodes
            If item.Name = -1 Then
                dealerCurrencyNodesToUpdate.Clear()
                dealerCurrencyNodesToUpdate.Add(-1)
                Exit For
            Else
                dealerCurrencyNodesToUpdate.Add(item.Name)
            End If
        Next

        For Each item In lvwCLTGenericPoliciesCanControl.CheckedItems
            If item.Value = -1 Then
                clientGenericNodesToUpdate.Clear()
                clientGenericNodesToUpdate.Add(-1)
                Exit For
            Else
                clientGenericNodesToUpdate.Add(item.Value)
            End If
        Next

        For Each item In TreeViewClientCurrencies.CheckedNodes
            If item.Name = -1 Then
                clientCurrencyNodesToUpdate.Clear()
                clientCurrencyNodesToUpdate.Add(-1)
                Exit For
            Else
                clientCurrencyNodesToUpdate.Add(item.Name)
            End If
        Next

        ' The robo, copier and agent trees follow the same -1 rule, each filling its own list.
        For Each item In TreeViewRobo.CheckedNodes
            If item.Name = -1 Then
                checkedRoboNodes.Clear()
                checkedRoboNodes.Add(-1)
                Exit For
            Else
                checkedRoboNodes.Add(item.Name)
            End If
        Next

        For Each item In TreeViewCopier.CheckedNodes
            If item.Name = -1 Then
                checkedCopierNodes.Clear()
                checkedCopierNodes.Add(-1)
                Exit For
            Else
                checkedCopierNodes.Add(item.Name)
            End If
        Next

        For Each item In TreeViewAgent.CheckedNodes
            If item.Name = -1 Then
                checkedAgentNodes.Clear()
                checkedAgentNodes.Add(-1)
                Exit For
            Else
                checkedAgentNodes.Add(item.Name)
            End If
        Next

        ' This call comes before the two fallbacks below, which read generatedUsername and
        ' generatedPassword when the username or password box is empty.
        GenerateMandetoryFields(txtFirstName.Text)
        Dim uname As String = IIf(txtUsername.Text = "", generatedUsername, txtUsername.Text)
        Dim pw As String = IIf(txtPassword.Text = "", generatedPassword, txtPassword.Text)
        Dim mail As String = Regex.Replace(txtEmail.Text.ToLower(), "[^0-9a-zA-Z-@._]+", "")

        ' The Add path sends every field, fixing several of them to constant values instead of
        ' reading controls.
        If btnSubmit.Tag = cGeneralStrings.Add Then
            Dim pID As String = CurrentNode.Name

            ' When the selected node is a known user of type Dealer, the new dealer takes that
            ' dealer's ParentId and so becomes its sibling. In every other case, including a node
            ' missing from usersDictionary, the selected node itself is the parent.
            If usersDictionary.ContainsKey(CLng(CurrentNode.Name)) Then
                Dim user As User = usersDictionary(CLng(CurrentNode.Name))
                If user.UserTypeId = General.UsersTypes_Enum.Dealer Then
                    pID = user.ParentId
                Else
                    pID = CurrentNode.Name
                End If
            End If

            Dim newDealer As New CreateUpdateUserModel
            newDealer.AccountId = -1
            newDealer.Address = txtAddress.Text
            newDealer.ClientsTreeUserIdNodes = clientsTreeNodesToUpdate
            newDealer.Country = DropDownCountry.Text
            newDealer.UserCurrencyId = GetBaseCurrencyValue()
            newDealer.CurrenciesPolicyId = CurrencyPolicyDropDown?.SelectedValue
            ' If cleaning leaves the email empty, Nothing is sent instead of an empty string.
            newDealer.Email = IIf(mail = "", Nothing, mail)
            newDealer.FirstName = txtFirstName.Text
            newDealer.ForceChangePassword = chkForceChangePW.Checked
            newDealer.GenericPolicyId = DropDownGenericPolicy.SelectedValue
            newDealer.LastName = txtLastName.Text
            newDealer.Mobile = txtMobile.Text
            newDealer.ParentId = pID
            newDealer.Password = pw
            newDealer.SecondPassword = txtSecondPassword.Text
            newDealer.TradingType = General.TradingType_Enum.Margin_Trading
            newDealer.Username = uname
            ' A ticked chkDepartment creates a Department user; otherwise the user is a Dealer.
            ' Both share the same model and fields.
            newDealer.UserType = IIf(chkDepartment.Checked, General.UsersTypes_Enum.Department, General.UsersTypes_Enum.Dealer)

            newDealer.DealerGenericPolicyIdNodes = dealerGenericNodesToUpdate
            newDealer.DealerCurrencyPolicyIdNodes = dealerCurrencyNodesToUpdate
            newDealer.ClientGenericPolicyIdNodes = clientGenericNodesToUpdate
            newDealer.ClientCurrencyPolicyIdNodes = clientCurrencyNodesToUpdate
            newDealer.DealerUn = ""
            newDealer.DealerPw = ""
            newDealer.IsWhiteLabel = chkIsWhitelabel.Checked
            newDealer.IsAllowMultiSession = chkMultiSession.Checked
            newDealer.RoboDealerPolicyIdNodes = checkedRoboNodes
            newDealer.AccountMirroringPolicyIdNodes = checkedCopierNodes
            newDealer.AgentCommissionPolicyIdNodes = checkedAgentNodes
            newDealer.ValidateMoneyBeforeEntry = chkValidateMoneyBeforeEntry.Checked
            newDealer.ValidateMoneyBeforeClose = chkValidateMoneyBeforeClose.Checked
            newDealer.EnableEntryOrders = chkEnableEntryOrders.Checked
            newDealer.CanTransferMoney = chkCanTransferMoney.Checked
            newDealer.CanTransferPosition = chkCanTransferPosition.Checked
            newDealer.PercentageLevel1 = 100
            newDealer.IgnoreLiquidation = False
            newDealer.IsDemo = False
            newDealer.IsLocked = False

            ' An empty dealer selection is sent as Nothing. The client list, by contrast, is sent
            ' even when empty, which can only happen while txtClientsTree is disabled.
            If dealersTreeNodesToUpdate.Count = 0 Then
                newDealer.DealersTreeUserIdNodes = Nothing
            Else
                newDealer.DealersTreeUserIdNodes = dealersTreeNodesToUpdate
            End If

            ' Only an exactly empty box means no limit here. Whitespace or non-numeric text makes
            ' CLng throw, unlike the update path, which trims first.
            If txtMaxUsers.Text = "" Then
                newDealer.MaxUsers = Nothing
            Else
                newDealer.MaxUsers = CLng(txtMaxUsers.Text)
            End If

            newDealer.CloseOnly = False
            newDealer.NoSellAtLoss = False
            newDealer.EnableCashDelivery = False

            ' The model is disposed as soon as the request call returns.
            mServer.RequestCreateUser(newDealer, Nothing, Me)
            newDealer.Dispose()
        Else
            'update
            If btnSubmit.Tag = cGeneralStrings.MultiUpdate Then
                ' A multi-update needs at least one ticked field and at least one checked dealer;
                ' each failure shows its own note.
                If DropDownMultiEdit.CheckedItems.Count = 0 Then
                    SetNote(lblNote, My.Resources.GeneralStrings.ChangeAnyValue, False)
                    Exit Sub
                End If

                Dim dealerNodeIds = GetCheckedDealersNodes()
                If dealerNodeIds.Count = 0 Then
                    SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
                    Exit Sub
                End If

                ' The dictionary is keyed by each checked item's Value, which the lookups below
                ' match against the form's own control references. A control not ticked here is
                ' never copied, and a duplicated Value would make ToDictionary throw.
                Dim checkedFields = DropDownMultiEdit.CheckedItems.ToDictionary(Function(x) x.Value, Function(y) y.Value)
                Dim newDealers As New UpdateUsersModel
                newDealers.UpdateUsersList = New DisposableList(Of CreateUpdateUserModel)
                ' Every selected dealer gets its own model holding only UserId and the ticked
                ' fields; unticked properties keep their default values. The id lists assigned
                ' below are the same list instances for every dealer.
                For Each id In dealerNodeIds
                    Dim newDealer As New CreateUpdateUserModel
                    newDealer.UserId = id

                    If checkedFields.ContainsKey(txtFirstName) Then
                        newDealer.FirstName = txtFirstName.Text
                    End If
                    If checkedFields.ContainsKey(txtLastName) Then
                        newDealer.LastName = txtLastName.Text
                    End If
                    If checkedFields.ContainsKey(txtPassword) Then
                        newDealer.Password = txtPassword.Text
                    End If
                    If checkedFields.ContainsKey(DropDownCurrencyPolicy) Then
                        ' The value is read through the null-conditional CurrencyPolicyDropDown,
                        ' while the tick is checked against DropDownCurrencyPolicy.
                        newDealer.CurrenciesPolicyId = CurrencyPolicyDropDown?.SelectedValue
                    End If
                    If checkedFields.ContainsKey(DropDownGenericPolicy) Then
                        newDealer.GenericPolicyId = DropDownGenericPolicy.SelectedValue
                    End If
                    If checkedFields.ContainsKey(chkForceChangePW) Then
                        newDealer.ForceChangePassword = chkForceChangePW.Checked
                    End If
                    If checkedFields.ContainsKey(chkMultiSession) Then
                        newDealer.IsAllowMultiSession = chkMultiSession.Checked
                    End If
                    If checkedFields.ContainsKey(chkValidateMoneyBeforeEntry) Then
                        newDealer.ValidateMoneyBeforeEntry = chkValidateMoneyBeforeEntry.Checked
                    End If
                    If checkedFields.ContainsKey(chkValidateMoneyBeforeClose) Then
                        newDealer.ValidateMoneyBeforeClose = chkValidateMoneyBeforeClose.Checked
                    End If
                    If checkedFields.ContainsKey(chkEnableEntryOrders) Then
                        newDealer.EnableEntryOrders = chkEnableEntryOrders.Checked
                    End If
                    If checkedFields.ContainsKey(chk2FA) Then
                        newDealer.TwoFactorAuthenticationEnabled = chk2FA.Checked
                    End If
                    If checkedFields.ContainsKey(chkCanTransferMoney) Then
                        newDealer.CanTransferMoney = chkCanTransferMoney.Checked
                    End If
                    If checkedFields.ContainsKey(chkCanTransferPosition) Then
                        newDealer.CanTransferPosition = chkCanTransferPosition.Checked
                    End If
                    If checkedFields.ContainsKey(DropDownCountry) Then
                        newDealer.Country = DropDownCountry.Text
                    End If
                    If checkedFields.ContainsKey(txtMobile) Then
                        newDealer.Mobile = txtMobile.Text
                    End If
                    If checkedFields.ContainsKey(txtAddress) Then
                        newDealer.Address = txtAddress.Text
                    End If
                    If checkedFields.ContainsKey(txtSecondPassword) Then
                        newDealer.SecondPassword = txtSecondPassword.Text
                    End If
                    If checkedFields.ContainsKey(txtClientsTree) Then
                        newDealer.ClientsTreeUserIdNodes = clientsTreeNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(txtDealersTree) Then
                        newDealer.DealersTreeUserIdNodes = dealersTreeNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(lvwDLRGenericPoliciesCanControl) Then
                        newDealer.DealerGenericPolicyIdNodes = dealerGenericNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(TreeViewDealerCurrencies) Then
                        newDealer.DealerCurrencyPolicyIdNodes = dealerCurrencyNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(lvwCLTGenericPoliciesCanControl) Then
                        newDealer.ClientGenericPolicyIdNodes = clientGenericNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(TreeViewClientCurrencies) Then
                        newDealer.ClientCurrencyPolicyIdNodes = clientCurrencyNodesToUpdate
                    End If
                    If checkedFields.ContainsKey(TreeViewRobo) Then
                        newDealer.RoboDealerPolicyIdNodes = checkedRoboNodes
                    End If
                    If checkedFields.ContainsKey(TreeViewCopier) Then
                        newDealer.AccountMirroringPolicyIdNodes = checkedCopierNodes
                    End If
                    If checkedFields.ContainsKey(TreeViewAgent) Then
                        newDealer.AgentCommissionPolicyIdNodes = checkedAgentNodes
                    End If

                    newDealers.UpdateUsersList.Add(newDealer)
                Next

                ' Disposing newDealers after the request call is expected to release the models in
                ' its DisposableList as well.
                If newDealers.UpdateUsersList.Count > 0 Then
                    mServer.RequestUpdateUsers(newDealers, Nothing, Me)
                End If
                newDealers.Dispose()
            Else
                ' Single update: every field is compared with the value captured when the user was
                ' loaded and sent as Nothing when unchanged, so only real edits reach
                ' RequestUpdateUser.
                Dim newDealer As New CreateUpdateUserModel
                ' When cantSeeNames is set, masked fields show cGeneralStrings.Stars. A field
                ' still showing the stars counts as unchanged, so the mask is never sent as data.
                newDealer.Address = IIf(txtAddress.Text = vAddress OrElse (cantSeeNames And txtAddress.Text = cGeneralStrings.Stars), Nothing, txtAddress.Text)
                newDealer.ClientsTreeUserIdNodes = IIf(clientsTreeNodesToUpdate.SequenceEqual(vClientsTreeNodes), Nothing, clientsTreeNodesToUpdate)
                newDealer.Country = IIf(DropDownCountry.Text = vCountry, Nothing, DropDownCountry.Text)
                ' GetBaseCurrencyValue is called once for the comparison and again for the value.
                ' IIf evaluates both branches in any case.
                newDealer.UserCurrencyId = IIf(GetBaseCurrencyValue() = vuserCurrencyId, Nothing, GetBaseCurrencyValue())
                newDealer.CurrenciesPolicyId = IIf(CurrencyPolicyDropDown?.SelectedValue = vCurPolicy, Nothing, CurrencyPolicyDropDown?.SelectedValue)
                newDealer.DealersTreeUserIdNodes = IIf(dealersTreeNodesToUpdate.SequenceEqual(vDealersTreeNodes), Nothing, dealersTreeNodesToUpdate)
                newDealer.Email = IIf(txtEmail.Text = vEmail.ToLower() OrElse (cantSeeNames And txtEmail.Text = cGeneralStrings.Stars), Nothing, mail) 'email is case sensetive.. pay attention while using it
                newDealer.FirstName = IIf(txtFirstName.Text = vFName OrElse (cantSeeNames And txtFirstName.Text = cGeneralStrings.Stars), Nothing, txtFirstName.Text)
                newDealer.ForceChangePassword = IIf(chkForceChangePW.Checked = vForceChangePW, Nothing, chkForceChangePW.Checked)
                newDealer.GenericPolicyId = IIf(DropDownGenericPolicy.SelectedValue = vGenPolicy, Nothing, DropDownGenericPolicy.SelectedValue)
                newDealer.LastName = IIf(txtLastName.Text = vLName OrElse (cantSeeNames And txtLastName.Text = cGeneralStrings.Stars), Nothing, txtLastName.Text)
                newDealer.Mobile = IIf(txtMobile.Text = vMobile OrElse (cantSeeNames And txtMobile.Text = cGeneralStrings.Stars), Nothing, txtMobile.Text)
                ' dontChangeParameterTag in the box means "keep the current password". Any other
                ' text sends pw, which falls back to generatedPassword when the box is empty.
                newDealer.Password = IIf(txtPassword.Text = dontChangeParameterTag, Nothing, pw)
                newDealer.SecondPassword = IIf(txtSecondPassword.Text = dontChangeParameterTag, Nothing, txtSecondPassword.Text)
                ' A changed username sends uname, so an emptied box sends generatedUsername rather
                ' than an empty name.
                newDealer.Username = IIf(txtUsername.Text = vUsername OrElse (cantSeeNames And txtUsername.Text = cGeneralStrings.Stars), Nothing, uname)
                ' Policy lists are compared in order with the sentt lists captured at load. After
                ' the -1 rule, a list that holds only -1 matches only an original that is also
                ' exactly {-1}.
                newDealer.DealerGenericPolicyIdNodes = IIf(dealerGenericNodesToUpdate.SequenceEqual(senttDealerGenCanControl), Nothing, dealerGenericNodesToUpdate)
                newDealer.DealerCurrencyPolicyIdNodes = IIf(dealerCurrencyNodesToUpdate.SequenceEqual(senttDealerCurCanControl), Nothing, dealerCurrencyNodesToUpdate)
                newDealer.ClientGenericPolicyIdNodes = IIf(clientGenericNodesToUpdate.SequenceEqual(senttClientGenCanControl), Nothing, clientGenericNodesToUpdate)
                newDealer.ClientCurrencyPolicyIdNodes = IIf(clientCurrencyNodesToUpdate.SequenceEqual(senttClientCurCanControl), Nothing, clientCurrencyNodesToUpdate)
                newDealer.IsWhiteLabel = IIf(chkIsWhitelabel.Checked = visWhiteLabel, Nothing, chkIsWhitelabel.Checked)
                newDealer.IsAllowMultiSession = IIf(chkMultiSession.Checked = visMultiSession, Nothing, chkMultiSession.Checked)
                ' The robo, copier and agent lists follow the same order-sensitive comparison
                ' against their own sentt lists.
                newDealer.RoboDealerPolicyIdNodes = IIf(checkedRoboNodes.SequenceEqual(senttRoboDealerCanControl), Nothing, checkedRoboNodes)
                newDealer.AccountMirroringPolicyIdNodes = IIf(checkedCopierNodes.SequenceEqual(senttAccountCopierCanControl), Nothing, checkedCopierNodes)
                newDealer.AgentCommissionPolicyIdNodes = IIf(checkedAgentNodes.SequenceEqual(senttAgentCommissionCanControl), Nothing, checkedAgentNodes)
                newDealer.ValidateMoneyBeforeEntry = IIf(chkValidateMoneyBeforeEntry.Checked = visValidateMoneyBeforeEntry, Nothing, chkValidateMoneyBeforeEntry.Checked)
                newDealer.ValidateMoneyBeforeClose = IIf(chkValidateMoneyBeforeClose.Checked = visValidateMoneyBeforeClose, Nothing, chkValidateMoneyBeforeClose.Checked)
                newDealer.EnableEntryOrders = IIf(chkEnableEntryOrders.Checked = vEnableEntryOrders, Nothing, chkEnableEntryOrders.Checked)
                ' Two-factor authentication is sent only from the update paths; the Add path never
                ' sets it.
                newDealer.TwoFactorAuthenticationEnabled = IIf(chk2FA.Checked = vTwoFactorAuthenticationEnabled, Nothing, chk2FA.Checked)
                newDealer.CanTransferMoney = IIf(chkCanTransferMoney.Checked = vCanTransferMoney, Nothing, chkCanTransferMoney.Checked)
                newDealer.CanTransferPosition = IIf(chkCanTransferPosition.Checked = vCanTransferPosition, Nothing, chkCanTransferPosition.Checked)

                ' Unlike the Add path, an unchanged or blank (trimmed) box sends Nothing, leaving
                ' the server value untouched. Non-numeric text still makes CLng throw.
                If txtMaxUsers.Text = vMaxUsers OrElse txtMaxUsers.Text.Trim = "" Then
                    newDealer.MaxUsers = Nothing
                Else
                    newDealer.MaxUsers = CLng(txtMaxUsers.Text)
                End If

                ' The user id is the selected node's Name. The model is disposed after the call,
                ' matching the other two paths.
                mServer.RequestUpdateUser(CurrentNode.Name, newDealer, Nothing, Me)
                newDealer.Dispose()
            End If
        End If
        ' Reached after any of the three request paths. Every validation exit above returns before
        ' this line.
        FreezeUnFreezeControls(True)
    End Sub
End Class
