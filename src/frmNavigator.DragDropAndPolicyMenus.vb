' Handles the accounts tree on the navigator form. Dragging a user node onto another node asks the
' server to give the user a new parent. Users shown in the tree can be added or removed without
' losing the search filter. The search box filters the tree and jumps to an account. Context-menu
' items confirm and request policy overrides, open policy editors or open money-transfer forms.
' Every handler works on the selected or dragged node, whose Name is the user id looked up in
' usersDictionary. ClientsNode and DealersNode are the two roots and are never acted on. Drags
' pass through DragStarting, then DragOverNode for each hover, then DragEnding.
Imports Telerik.WinControls
Imports Telerik.WinControls.GridView
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export

Partial Public Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

#Region "Variables"

#End Region

    ''' <summary>
    ''' Final check of a drop. The local move is always cancelled, so the tree is never changed
    ''' here; on confirmation only a transfer request is sent. Dropping on a Client or Dealer makes
    ''' the new parent that user's own parent, so the dragged user becomes its sibling. Dropping on
    ''' any other type, such as an office with Id 50, makes that user the parent (50). A drop that
    ''' would keep the same parent, or that targets the super root, is rejected.
    ''' </summary>
    Private Sub TreeViewAccounts_DragEnding(ByVal sender As Object, ByVal e As RadTreeViewDragCancelEventArgs) Handles TreeViewAccounts.DragEnding
        Dim TargetNode As RadTreeNode = Nothing
        Dim TargetUserParentId As Long

        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is ClientsNode OrElse e.Node Is DealersNode OrElse e.TargetNode Is ClientsNode OrElse e.TargetNode Is DealersNode Then
            e.Cancel = True
            Return
        End If

        Dim targetUser As User = Nothing
        If usersDictionary.ContainsKey(e.TargetNode.Name) Then
            targetUser = usersDictionary.Item(e.TargetNode.Name)
        End If

        If targetUser IsNot Nothing Then
            ' Example: the target client has ParentId 50, so TargetUserParentId becomes 50 and
            ' TargetNode is the node named 50, if it is present in the tree.
            If targetUser.UserTypeId = General.UsersTypes_Enum.Client Or targetUser.UserTypeId = General.UsersTypes_Enum.Dealer Then
                TargetUserParentId = targetUser.ParentId
                TargetNode = TreeViewAccounts.GetNodeByName(TargetUserParentId)
            Else
                TargetUserParentId = targetUser.Id
                TargetNode = TreeViewAccounts.GetNodeByName(TargetUserParentId)
            End If
        Else
            e.Cancel = True
            ShowGeneralMessage(My.Resources.GeneralStrings.ParentNotExist)
            Return
        End If


        Dim draggedUser As User = Nothing
        If usersDictionary.ContainsKey(e.Node.Name) Then
            draggedUser = usersDictionary.Item(e.Node.Name)
        End If

        If draggedUser IsNot Nothing Then
            ' The dragged user already sits under this parent, so the transfer would change
            ' nothing; it is cancelled without a message.
            If draggedUser.ParentId = TargetUserParentId Then
                e.Cancel = True
                Return
            End If
        Else
            e.Cancel = True
            ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)
            Return
        End If

        If TargetUserParentId = SuperRootUserID Then
            e.Cancel = True
            ShowGeneralMessage(My.Resources.GeneralStrings.InvalidApproach)
            Return
        End If

        Dim TargetNodeText As String
        ' The parent can be absent from the tree when it lies outside what is loaded, so a fixed
        ' label stands in for its text in the confirmation prompt.
        If TargetNode IsNot Nothing Then
            TargetNodeText = TargetNode.Text
        Else
            TargetNodeText = My.Resources.GeneralStrings.NoPrivilegeNode
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & TargetNodeText & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.TransferClients, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
            ' Cancelled even on Yes: the tree must not move the node itself, because the actual
            ' move depends on the server handling RequestTransferUser.
            e.Cancel = True

            Dim TransferUserModel As New TransferUserModel

            ' The node Name carries the user id being transferred.
            TransferUserModel.UserId = e.Node.Name
            TransferUserModel.ToParentNodeUserId = TargetUserParentId

            RequestTransferUser(TransferUserModel, Me)
            TransferUserModel.Dispose()
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' First gate of a drag. It needs the system to be ready, a loaded dealer policy for the
    ''' logged-in user, and the CanTransferClients right. The two root nodes can never be dragged.
    ''' </summary>
    Private Sub TreeViewAccounts_DragStarting(ByVal sender As Object, ByVal e As RadTreeViewDragCancelEventArgs) Handles TreeViewAccounts.DragStarting
        If Not mGeneral.systemIsReady Or loggedDealerGenericPolicy Is Nothing Then
            e.Cancel = True
            Return
        End If

        If Not loggedDealerGenericPolicy.CanTransferClients Then
            e.Cancel = True
            Return
        End If


        If e.Node Is ClientsNode Or e.TargetNode Is ClientsNode Or e.Node Is DealersNode Or e.TargetNode Is DealersNode Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every hover. A drop is allowed only as a child and only within one root: clients
    ''' under the Clients root, dealers under the Dealers root. Dropping before or after a node, or
    ''' across roots, is refused.
    ''' </summary>
    Private Sub TreeViewAccounts_DragOverNode(ByVal sender As Object, ByVal e As RadTreeViewDragCancelEventArgs) Handles TreeViewAccounts.DragOverNode
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is ClientsNode OrElse e.Node Is DealersNode OrElse e.TargetNode Is ClientsNode OrElse e.TargetNode Is DealersNode Then
            e.Cancel = True
        Else
            If (e.Node.RootNode Is ClientsNode And e.TargetNode.RootNode Is ClientsNode) Or (e.Node.RootNode Is DealersNode And e.TargetNode.RootNode Is DealersNode) Then
                If e.DropPosition <> DropPosition.AsChildNode Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the search box fires txtSelectAccount_TextChanged and resets the tree filter, so
    ''' the node is added with the filter text emptied. Restoring the text re-applies the user's
    ''' filter and puts the caret at the end. A user whose parent node is missing is placed under a
    ''' root by type: Client or Office under Clients, Dealer or Department under Dealers. Any other
    ''' type is not added. Failures are logged with the method name.
    ''' </summary>
    Sub AddUserNodeToUsersTreeTree(ByVal User As User)
        Try

            Dim searchText As String = txtSelectAccount.Text
            txtSelectAccount.Text = String.Empty

            Dim ParentNode As RadTreeNode = TreeViewAccounts.GetNodeByName(User.ParentId)

            If ParentNode IsNot Nothing Then
                FillNode(ParentNode, User, True)
            Else
                If User.UserTypeId = General.UsersTypes_Enum.Client Or User.UserTypeId = General.UsersTypes_Enum.Office Then
                    FillNode(ClientsNode, User, True)
                ElseIf User.UserTypeId = General.UsersTypes_Enum.Dealer Or User.UserTypeId = General.UsersTypes_Enum.Department Then
                    FillNode(DealersNode, User, True)
                End If
            End If

            txtSelectAccount.Text = searchText
            If txtSelectAccount.Text.Length > 0 Then txtSelectAccount.SelectionStart = txtSelectAccount.Text.Length

        Catch ex As Exception
            AddLog(String.Format("{0}", System.Reflection.MethodInfo.GetCurrentMethod().Name), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same clear-and-restore filter steps as AddUserNodeToUsersTreeTree. A user id with
    ''' no node in the tree changes nothing.
    ''' </summary>
    Sub DeleteUserNodeFromUsersTree(ByVal UserID As String)
        Dim searchText As String = txtSelectAccount.Text
        txtSelectAccount.Text = String.Empty

        Dim mUserNode As RadTreeNode = TreeViewAccounts.GetNodeByName(UserID)

        If mUserNode IsNot Nothing Then mUserNode.Remove()

        txtSelectAccount.Text = searchText
        If txtSelectAccount.Text.Length > 0 Then txtSelectAccount.SelectionStart = txtSelectAccount.Text.Length
    End Sub

    ''' <summary>
    ''' Opens the announce-note form for the selected user. The dealer/department menu item below
    ''' does exactly the same thing.
    ''' </summary>
    Private Sub MenuItemClientOfficeAnnounceNote_Click(sender As Object, e As EventArgs) Handles MenuItemClientOfficeAnnounceNote.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            frmAnnounceNote.ShowForm(frmMDI, TreeViewAccounts.SelectedNode.Name)
        End If
    End Sub

    Private Sub MenuItemDealerDepartmentAnnounceNote_Click(sender As Object, e As EventArgs) Handles MenuItemDealerDepartmentAnnounceNote.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            frmAnnounceNote.ShowForm(frmMDI, TreeViewAccounts.SelectedNode.Name)
        End If
    End Sub

    ''' <summary>
    ''' Escape empties the box, which also clears the tree filter. Enter looks up one account:
    ''' numeric text is first matched against AccountId, and if nothing matches, the text is
    ''' compared with user names without regard to case. Only the first match is selected. Example:
    ''' "1002" selects the user with account 1002; if there is none, it selects the user named
    ''' "1002".
    ''' </summary>
    Private Sub txtSelectAccount_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSelectAccount.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtSelectAccount.Clear()
        End If

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If Trim(txtSelectAccount.Text) <> "" Then

                Dim mUsersDictionary As New Dictionary(Of Long, User)

                Dim GivenAccountIDUserss As IEnumerable(Of User)
                Dim UserNameUsers As IEnumerable(Of User)


                If IsNumeric(txtSelectAccount.Text) Then
                    GivenAccountIDUserss = usersDictionary.Values.Where(Function(usr As User) usr.AccountId = txtSelectAccount.Text)
                    mUsersDictionary = GivenAccountIDUserss.ToDictionary(Function(x) x.Id)
                End If

                If mUsersDictionary.Count = 0 Then
                    UserNameUsers = usersDictionary.Values.Where(Function(usr As User) usr.UserName.ToLower = txtSelectAccount.Text.ToLower)
                    mUsersDictionary = UserNameUsers.ToDictionary(Function(x) x.Id)
                End If

                ' Emptied before selecting, so the filter is lifted and the chosen user's node can
                ' be selected and shown.
                txtSelectAccount.Text = ""

                For Each foundUser In mUsersDictionary.Values
                    mGeneral.SelectUser(foundUser.Id, False, False, Me)
                    TreeViewAccounts.Focus()
                    Exit For
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' This and the following Override handlers share one pattern. Each asks for confirmation, then
    ''' sends a server request to override one policy kind for the selected user, identified by Id.
    ''' Nothing is changed locally. Declining, or a node with no entry in usersDictionary, does
    ''' nothing.
    ''' </summary>
    Private Sub RadMenuItemOverrideClientCurrenciesPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideClientCurrenciesPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.ClientCurrenciesPolicies & "?", My.Resources.GeneralStrings.ClientCurrenciesPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideClientCurrenciesPolicy(User.Id, Me)
                End If
                ' Only drops the local reference; the entry in usersDictionary is untouched.
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideRoboDealerPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideRoboDealerPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.RoboDealerPolicy & "?", My.Resources.GeneralStrings.RoboDealerPolicy, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideRoboDealerPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideAccountCopierPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideAccountCopierPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.AccountCopierPolicy & "?", My.Resources.GeneralStrings.AccountCopierPolicy, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideAccountCopierPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideAgentCommissionPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideAgentCommissionPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.AgentCommissionPolicy & "?", My.Resources.GeneralStrings.AgentCommissionPolicy, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideAgentCommissionPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideClientGenericPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideClientGenericPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.ClientGenericPolicies & "?", My.Resources.GeneralStrings.ClientGenericPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideClientGenericPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideDealerCurrenciesPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideDealerCurrenciesPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.DealerCurrenciesPolicies & "?", My.Resources.GeneralStrings.DealerCurrenciesPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideDealerCurrenciesPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemOverrideDealerGenericPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverrideDealerGenericPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.DealerGenericPolicies & "?", My.Resources.GeneralStrings.DealerGenericPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
                    mServer.RequestOverrideDealerGenericPolicy(User.Id, Me)
                End If
                User = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' This and the following Edit handlers open a policy editor only when the selected user's
    ''' policy id for that kind is in the matching dictionary of policies the logged-in user may
    ''' edit. The client editor receives all of the user's policy ids, and the enum picks the policy
    ''' to show.
    ''' </summary>
    Private Sub RadMenuItemEditClientCurrenciesPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditClientCurrenciesPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedClientCurrenciesPoliciesDicc.ContainsKey(User.CurrenciesPolicyId) Then
                    frmClientsPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, User.RoboDealerPolicyId, User.AccountCopierPolicyId, User.AgentPolicyIdsList, General.ClientPoliciesEnum.CurrenciesPolicy)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemEditClientGenericPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditClientGenericPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedClientGenericPoliciesDicc.ContainsKey(User.GenericPolicyId) Then
                    frmClientsPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, User.RoboDealerPolicyId, User.AccountCopierPolicyId, User.AgentPolicyIdsList, General.ClientPoliciesEnum.GenericPolicy)
                End If
                User = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the dealer policy editor. The last argument is False here for currencies and True in
    ''' the generic handler below. Errors are logged with their message.
    ''' </summary>
    Private Sub RadMenuItemEditDealerCurrenciesPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditDealerCurrenciesPolicy.Click
        Try
            If TreeViewAccounts.SelectedNode Is Nothing OrElse TreeViewAccounts.SelectedNode Is DealersNode OrElse TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(User.CurrenciesPolicyId) Then
                    frmDealersPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, False)
                End If
                User = Nothing
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemEditRoboDealerPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditRoboDealerPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedRoboDealerPoliciesDicc.ContainsKey(User.RoboDealerPolicyId) Then
                    frmClientsPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, User.RoboDealerPolicyId, User.AccountCopierPolicyId, User.AgentPolicyIdsList, General.ClientPoliciesEnum.RoboPolicy)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemEditAccountCopierPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditAccountCopierPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedAccountCopierPoliciesDicc.ContainsKey(User.AccountCopierPolicyId) Then
                    frmClientsPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, User.RoboDealerPolicyId, User.AccountCopierPolicyId, User.AgentPolicyIdsList, General.ClientPoliciesEnum.AccountCopierPolicy)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemEditAgentCommissionPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditAgentCommissionPolicy.Click
        If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                ' Agent commission uses no permission dictionary. It opens only when the user has
                ' a visible agent policy, which -1 marks as absent.
                If User.FirstVisibleAgentPolicyId <> -1 Then
                    frmClientsPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, User.RoboDealerPolicyId, User.AccountCopierPolicyId, User.AgentPolicyIdsList, General.ClientPoliciesEnum.AgentCommissionPolicy)
                End If
                User = Nothing
            End If
        End If
    End Sub

    Private Sub RadMenuItemEditDealerGenericPolicy_Click(sender As Object, e As EventArgs) Handles RadMenuItemEditDealerGenericPolicy.Click
        Try
            If TreeViewAccounts.SelectedNode Is Nothing OrElse TreeViewAccounts.SelectedNode Is DealersNode OrElse TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

            If usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                Dim User = usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)

                If permessionedDealerGenericPoliciesDicc.ContainsKey(User.GenericPolicyId) Then
                    frmDealersPolicies.ShowForm(frmMDI, User.GenericPolicyId, User.CurrenciesPolicyId, True)
                End If
                User = Nothing
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodInfo.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resetting the filter to Nothing before assigning the text makes every change start from a
    ''' cleared filter. An empty box therefore leaves the tree filtered by empty text.
    ''' </summary>
    Private Sub txtSelectAccount_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSelectAccount.TextChanged
        TreeViewAccounts.Filter = Nothing
        TreeViewAccounts.Filter = txtSelectAccount.Text
    End Sub

    ''' <summary>
    ''' Opens a new money transaction for the selected user. The type is the first one allowed in a
    ''' fixed order: Credit In, Credit Out, Deposit, Withdrawal, Adjustment. Example: a policy
    ''' allowing only Deposit and Withdrawal opens Deposit. With none allowed, nothing opens.
    ''' </summary>
    Private Sub MenuItemMoneyTransactions_Click(sender As Object, e As EventArgs) Handles MenuItemMoneyTransactions.Click
        Dim TreeNode = TreeViewAccounts.SelectedNode
        If TreeNode Is Nothing OrElse TreeNode Is DealersNode OrElse TreeNode Is ClientsNode Then Exit Sub

        If mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Sub

        Dim MoneyTransactionType As General.MoneyTransaction_Enum

        If mGeneral.loggedDealerGenericPolicy.CanCreditIn Then
            MoneyTransactionType = General.MoneyTransaction_Enum.Credit_In
        ElseIf mGeneral.loggedDealerGenericPolicy.CanCreditOut Then
            MoneyTransactionType = General.MoneyTransaction_Enum.Credit_Out
        ElseIf mGeneral.loggedDealerGenericPolicy.CanDeposit Then
            MoneyTransactionType = General.MoneyTransaction_Enum.Deposit
        ElseIf mGeneral.loggedDealerGenericPolicy.CanWithdraw Then
            MoneyTransactionType = General.MoneyTransaction_Enum.Withdrawal
        ElseIf mGeneral.loggedDealerGenericPolicy.CanAdjustment Then
            MoneyTransactionType = General.MoneyTransaction_Enum.Adjustment
        Else
            Exit Sub
        End If

        ' When any client nodes are checked, the display label becomes the multi-node text instead
        ' of the selected node's text. Only the selected node's Name is passed as the id.
        frmMoneyTransactions.ShowForm(MoneyTransactionType, General.New_Update_Enum._New, TreeNode.Name, CStr(IIf(mGeneral.GetCheckedClientsNodes().Count > 0, My.Resources.GeneralStrings.MultiNodes, TreeNode.Text)), "")

    End Sub

    ''' <summary>
    ''' The selected user is the source, and 0 is passed as the destination.
    ''' </summary>
    Private Sub MenuItemTransferMoneyFrom_Click(sender As Object, e As EventArgs) Handles MenuItemTransferMoneyFrom.Click
        Dim TreeNode = TreeViewAccounts.SelectedNode

        If TreeNode IsNot Nothing AndAlso TreeNode IsNot DealersNode AndAlso TreeNode IsNot ClientsNode Then
            frmTransferMoney.ShowForm(TreeNode.Name, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' The mirror of Transfer From: 0 is the source and the selected user is the destination.
    ''' </summary>
    Private Sub MenuItemTransferMoneyTo_Click(sender As Object, e As EventArgs) Handles MenuItemTransferMoneyTo.Click
        Dim TreeNode = TreeViewAccounts.SelectedNode

        If TreeNode IsNot Nothing AndAlso TreeNode IsNot DealersNode AndAlso TreeNode IsNot ClientsNode Then
            frmTransferMoney.ShowForm(0, TreeNode.Name, "")
        End If
    End Sub

    ''' <summary>
    ''' Down arrow moves focus from the search box into the tree, so the filtered results can be
    ''' browsed with the keyboard.
    ''' </summary>
    Private Sub txtSelectAccount_KeyUp(sender As Object, e As KeyEventArgs) Handles txtSelectAccount.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewAccounts.Focus()
        End If
    End Sub
End Class
