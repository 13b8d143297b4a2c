' Builds and maintains a tree of user accounts under two fixed root nodes, one for clients and
' offices and one for dealers and departments, and shows a right-click menu fitted to the selected
' account. InitializeNodes captures the two roots, ClearTreeNodes empties them, and
' FillAccountsTree walks the shared users dictionary on a background task. That task marshals each
' FillUserIntoTree call to the UI thread, which adds any missing ancestors first and then places
' the user through FillNode. Every user node is named with the user's Id, so the context menu and
' the update methods map a node back to its user with GetNodeByName and the users dictionary. The
' update methods refresh a node's text or connection icon after a user changes. The right-click
' handler sets menu item visibility from the logged user's type and the flags of the logged dealer
' generic policy.
Imports System.Web
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Partial Public Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm


#Region "Class Methods"

    ''' <summary> Shows the context menu of the selected account </summary>
    Private Sub TreeViewAccounts_MouseClick(sender As Object, e As MouseEventArgs) Handles TreeViewAccounts.MouseClick
        ' Blocks all menus until the system is ready. For Dealer and Department logins it also
        ' waits for the dealer generic policy, because most visibility checks below read its
        ' flags. The plain Or and And evaluate every operand.
        If Not mGeneral.systemIsReady Or (mGeneral.loggedDealerGenericPolicy Is Nothing And (mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department)) Then
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
            Exit Sub
        End If
        If e.Button = MouseButtons.Right Then
            ' A menu opens only for a user node. The Clients and Dealers roots are excluded
            ' because their names are not user Ids and would not convert with CLng below.
            If TreeViewAccounts.SelectedNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode.RootNode IsNot Nothing AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode Then

                ' The Deposit item is shown only when an online deposit URL is configured.
                If Not String.IsNullOrEmpty(mGeneral.OnlineDepositURL) Then
                    RadMenuItemDeposit.Visibility = ElementVisibility.Visible
                Else
                    RadMenuItemDeposit.Visibility = ElementVisibility.Collapsed
                End If

                ' For Dealer and Department logins, every role-dependent item is collapsed first.
                ' The branches below then turn on only what the selected user and the logged
                ' policy allow. Any item that a branch does not touch stays collapsed for this
                ' click.
                If (mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department) Then

                    MenuItemClientsDisconnectAll.Visibility = ElementVisibility.Collapsed
                    MenuItemDealersDisconnectAll.Visibility = ElementVisibility.Collapsed

                    MenuItemMoneyTransactions.Visibility = ElementVisibility.Collapsed
                    MenuItemTransferMoney.Visibility = ElementVisibility.Collapsed
                    RadMenuItemCopyAccount.Visibility = ElementVisibility.Collapsed

                    RadMenuSeparatorItem2.Visibility = ElementVisibility.Collapsed

                    MenuItemHardDeleteAccount.Visibility = ElementVisibility.Collapsed

                    RadMenuItemOverrideClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverrideClientGenericPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverridePercentages.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverrideDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverrideDealerGenericPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverrideRoboDealerPolicy.Visibility = ElementVisibility.Collapsed

                    RadMenuItemOverrideAccountCopierPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemOverrideAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed

                    RadMenuItemEditClientGenericPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditDealerGenericPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditRoboDealerPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditAccountCopierPolicy.Visibility = ElementVisibility.Collapsed
                    RadMenuItemEditAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed

                    Dim CurrentUser As User = Nothing
                    ' Node names are written as CStr(user Id) by FillNode, so the name converts
                    ' back to the dictionary key. CurrentUser stays Nothing if the user is no
                    ' longer in the dictionary, and each check below then keeps its item
                    ' collapsed.
                    If mGeneral.usersDictionary.ContainsKey(CLng(TreeViewAccounts.SelectedNode.Name)) Then CurrentUser = mGeneral.usersDictionary(CLng(TreeViewAccounts.SelectedNode.Name))

                    ' The selected node's root decides which menu is used: the client menu for
                    ' users under Clients, the dealer menu for users under Dealers.
                    If TreeViewAccounts.SelectedNode.RootNode Is ClientsNode Then
                        If Not CurrentUser Is Nothing Then
                            If CurrentUser.UserTypeId = General.UsersTypes_Enum.Client Or CurrentUser.UserTypeId = General.UsersTypes_Enum.Office Then
                                ' VB gives And a higher precedence than OrElse, so this reads as
                                ' super-root, or root with hard delete enabled, and in either case
                                ' the logged policy must allow deleting clients. The check applies
                                ' only to Client and Office users; for any other type the item
                                ' keeps the collapsed state set above.
                                If (IsSuperRootUser() OrElse IsRootUser() And EnableHardDelete) AndAlso (Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanDeleteClient) Then
                                    MenuItemHardDeleteAccount.Visibility = ElementVisibility.Visible
                                Else
                                    MenuItemHardDeleteAccount.Visibility = ElementVisibility.Collapsed
                                End If
                            End If
                        End If

                        ' Each Edit item needs two things: the selected user's policy Id must be
                        ' in the matching permissioned dictionary, and the logged policy must
                        ' grant the matching update/delete right.
                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedClientGenericPoliciesDicc.ContainsKey(CurrentUser.GenericPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then
                            RadMenuItemEditClientGenericPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditClientGenericPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedClientCurrenciesPoliciesDicc.ContainsKey(CurrentUser.CurrenciesPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then
                            RadMenuItemEditClientCurrenciesPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedRoboDealerPoliciesDicc.ContainsKey(CurrentUser.RoboDealerPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then
                            RadMenuItemEditRoboDealerPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditRoboDealerPolicy.Visibility = ElementVisibility.Collapsed
                        End If


                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedAccountCopierPoliciesDicc.ContainsKey(CurrentUser.AccountCopierPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then
                            RadMenuItemEditAccountCopierPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditAccountCopierPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        ' The agent commission item uses FirstVisibleAgentPolicyId instead of a
                        ' dictionary lookup, and -1 means there is no visible agent policy.
                        If Not CurrentUser Is Nothing AndAlso CurrentUser.FirstVisibleAgentPolicyId <> -1 AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then
                            RadMenuItemEditAgentCommissionPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        ' The parent Edit Client Policy item is hidden when all five of its
                        ' sub-items are collapsed, so an empty submenu is never shown.
                        If RadMenuItemEditClientGenericPolicy.Visibility = ElementVisibility.Collapsed And RadMenuItemEditClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed And RadMenuItemEditRoboDealerPolicy.Visibility = ElementVisibility.Collapsed And RadMenuItemEditAccountCopierPolicy.Visibility = ElementVisibility.Collapsed And RadMenuItemEditAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed Then
                            RadMenuItemEditClientPolicy.Visibility = ElementVisibility.Collapsed
                        Else
                            RadMenuItemEditClientPolicy.Visibility = ElementVisibility.Visible
                        End If

                        ' Offices get no money, transfer or copy actions. Their disconnect-all and
                        ' override items follow the logged policy instead.
                        If Not CurrentUser Is Nothing AndAlso CurrentUser.UserTypeId = General.UsersTypes_Enum.Office Then
                            MenuItemMoneyTransactions.Visibility = ElementVisibility.Collapsed
                            MenuItemTransferMoney.Visibility = ElementVisibility.Collapsed
                            RadMenuItemCopyAccount.Visibility = ElementVisibility.Collapsed

                            RadMenuSeparatorItem2.Visibility = ElementVisibility.Collapsed


                            If Not mGeneral.loggedDealerGenericPolicy.CanDisconnectClient Then
                                MenuItemClientsDisconnectAll.Visibility = ElementVisibility.Collapsed
                            Else
                                MenuItemClientsDisconnectAll.Visibility = ElementVisibility.Visible
                            End If

                            ' Without CanUpdateClient every override item is collapsed. With it,
                            ' the two base overrides are shown, and the robo, copier, agent and
                            ' percentage overrides also need their feature flags. Where a flag is
                            ' off, the item keeps the collapsed state from the reset at the top of
                            ' this branch.
                            If Not mGeneral.loggedDealerGenericPolicy.CanUpdateClient Then
                                RadMenuItemOverrideClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                                RadMenuItemOverrideClientGenericPolicy.Visibility = ElementVisibility.Collapsed

                                RadMenuItemOverrideRoboDealerPolicy.Visibility = ElementVisibility.Collapsed
                                RadMenuItemOverrideAccountCopierPolicy.Visibility = ElementVisibility.Collapsed
                                RadMenuItemOverrideAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed

                                RadMenuItemOverridePercentages.Visibility = ElementVisibility.Collapsed
                            Else
                                RadMenuItemOverrideClientCurrenciesPolicy.Visibility = ElementVisibility.Visible
                                RadMenuItemOverrideClientGenericPolicy.Visibility = ElementVisibility.Visible

                                If EnableRobo Then
                                    RadMenuItemOverrideRoboDealerPolicy.Visibility = ElementVisibility.Visible
                                End If
                                If EnableAccountCopier Then
                                    RadMenuItemOverrideAccountCopierPolicy.Visibility = ElementVisibility.Visible
                                End If
                                If EnableAgentCommission Then
                                    RadMenuItemOverrideAgentCommissionPolicy.Visibility = ElementVisibility.Visible
                                End If

                                ' Parentheses group the root checks here, so either root kind
                                ' qualifies when the percentage feature is enabled.
                                If (IsSuperRootUser() OrElse IsRootUser()) And mGeneral.EnablePercentageFeature Then
                                    RadMenuItemOverridePercentages.Visibility = ElementVisibility.Visible
                                End If
                            End If
                        Else
                            ' Money Transactions appears if the logged policy grants any one of
                            ' the five money operations. The separator is shown only when this
                            ' item or Transfer Money is visible; otherwise it keeps the collapsed
                            ' state from the reset.
                            If Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso (mGeneral.loggedDealerGenericPolicy.CanDeposit Or mGeneral.loggedDealerGenericPolicy.CanWithdraw Or mGeneral.loggedDealerGenericPolicy.CanAdjustment Or mGeneral.loggedDealerGenericPolicy.CanCreditIn Or mGeneral.loggedDealerGenericPolicy.CanCreditOut) Then
                                MenuItemMoneyTransactions.Visibility = ElementVisibility.Visible
                                RadMenuSeparatorItem2.Visibility = ElementVisibility.Visible
                            End If
                            ' The transfer caption is read from mGeneral again on every click, so
                            ' the menu always carries its current text.
                            If mGeneral.LoggedUserHasTransferPermission Then
                                MenuItemTransferMoney.Text = mGeneral.GetTransferMenuItemText
                                MenuItemTransferMoney.Visibility = ElementVisibility.Visible
                                RadMenuSeparatorItem2.Visibility = ElementVisibility.Visible
                            End If
                            ' Plain client accounts get the copy action and no disconnect-all or
                            ' policy overrides. Those items are collapsed here explicitly.
                            RadMenuItemCopyAccount.Visibility = ElementVisibility.Visible

                            MenuItemClientsDisconnectAll.Visibility = ElementVisibility.Collapsed

                            RadMenuItemOverrideClientCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                            RadMenuItemOverrideClientGenericPolicy.Visibility = ElementVisibility.Collapsed

                            RadMenuItemOverrideRoboDealerPolicy.Visibility = ElementVisibility.Collapsed
                            RadMenuItemOverrideAccountCopierPolicy.Visibility = ElementVisibility.Collapsed
                            RadMenuItemOverrideAgentCommissionPolicy.Visibility = ElementVisibility.Collapsed

                            RadMenuItemOverridePercentages.Visibility = ElementVisibility.Collapsed
                        End If

                        RadContextMenuClients.Show(TreeViewAccounts, e.X, e.Y)

                    ElseIf TreeViewAccounts.SelectedNode.RootNode Is DealersNode Then

                        ' Same rule as for clients: the dealer's policy Id must be in the
                        ' permissioned dictionary, and the logged policy must grant the
                        ' update/delete right.
                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedDealerGenericPoliciesDicc.ContainsKey(CurrentUser.GenericPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy Then
                            RadMenuItemEditDealerGenericPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditDealerGenericPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        If Not CurrentUser Is Nothing AndAlso mGeneral.permessionedDealerCurrenciesPoliciesDicc.ContainsKey(CurrentUser.CurrenciesPolicyId) AndAlso Not mGeneral.loggedDealerGenericPolicy Is Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then
                            RadMenuItemEditDealerCurrenciesPolicy.Visibility = ElementVisibility.Visible
                        Else
                            RadMenuItemEditDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        ' The parent Edit Dealer Policy item is hidden when both of its sub-items
                        ' are collapsed.
                        If RadMenuItemEditDealerGenericPolicy.Visibility = ElementVisibility.Collapsed And RadMenuItemEditDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed Then
                            RadMenuItemEditDealerPolicy.Visibility = ElementVisibility.Collapsed
                        Else
                            RadMenuItemEditDealerPolicy.Visibility = ElementVisibility.Visible
                        End If

                        ' Only Department nodes can offer disconnect-all and the dealer policy
                        ' overrides, each gated by its own flag in the logged policy. Dealer
                        ' nodes, and users not found in the dictionary, get these items collapsed.
                        If Not CurrentUser Is Nothing AndAlso CurrentUser.UserTypeId = General.UsersTypes_Enum.Department Then

                            If Not mGeneral.loggedDealerGenericPolicy.CanDisconnectDealer Then
                                MenuItemDealersDisconnectAll.Visibility = ElementVisibility.Collapsed
                            Else
                                MenuItemDealersDisconnectAll.Visibility = ElementVisibility.Visible
                            End If

                            If Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealer Then
                                RadMenuItemOverrideDealerGenericPolicy.Visibility = ElementVisibility.Collapsed
                                RadMenuItemOverrideDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                            Else
                                RadMenuItemOverrideDealerGenericPolicy.Visibility = ElementVisibility.Visible
                                RadMenuItemOverrideDealerCurrenciesPolicy.Visibility = ElementVisibility.Visible
                            End If

                        Else
                            MenuItemDealersDisconnectAll.Visibility = ElementVisibility.Collapsed

                            RadMenuItemOverrideDealerCurrenciesPolicy.Visibility = ElementVisibility.Collapsed
                            RadMenuItemOverrideDealerGenericPolicy.Visibility = ElementVisibility.Collapsed
                        End If

                        RadContextMenuDealers.Show(TreeViewAccounts, e.X, e.Y)
                    End If
                Else

                    ' For any login other than Dealer or Department, the client menu is used for
                    ' either root. Only Statement, Copy Account and Transfer Money are set here;
                    ' every other item keeps the visibility it already has.
                    Dim CurrentUser As User = Nothing
                    If mGeneral.usersDictionary.ContainsKey(CLng(TreeViewAccounts.SelectedNode.Name)) Then CurrentUser = mGeneral.usersDictionary(CLng(TreeViewAccounts.SelectedNode.Name))

                    MenuItemTransferMoney.Visibility = ElementVisibility.Collapsed
                    RadMenuItemStatement.Visibility = ElementVisibility.Collapsed
                    RadMenuItemCopyAccount.Visibility = ElementVisibility.Collapsed

                    ' Statement needs a known user. Copy Account and Transfer Money are offered
                    ' only when that user is a plain Client, and Transfer also needs the logged
                    ' user's transfer permission.
                    If Not CurrentUser Is Nothing Then
                        RadMenuItemStatement.Visibility = ElementVisibility.Visible
                        If CurrentUser.UserTypeId = General.UsersTypes_Enum.Client Then
                            RadMenuItemCopyAccount.Visibility = ElementVisibility.Visible
                            If mGeneral.LoggedUserHasTransferPermission Then
                                MenuItemTransferMoney.Text = mGeneral.GetTransferMenuItemText
                                MenuItemTransferMoney.Visibility = ElementVisibility.Visible
                            End If
                        End If
                    End If

                    RadContextMenuClients.Show(TreeViewAccounts, e.X, e.Y)
                End If
            End If
        End If
    End Sub

    ''' <summary>Creates new client</summary>
    Private Sub MenuItemNewAccount_Click(sender As Object, e As EventArgs) Handles MenuItemNewAccount.Click
        ' The selected user node becomes the parent of the new client or office, and its text is
        ' appended to the form title. A root node or no selection does nothing.
        Dim SelectedNode As RadTreeNode = TreeViewAccounts.SelectedNode
        If SelectedNode IsNot Nothing AndAlso SelectedNode IsNot DealersNode AndAlso SelectedNode IsNot ClientsNode Then
            ' Every field of the new-client form starts empty or at its default value in _New
            ' mode. The arguments are positional, so their order must match ShowForm's signature.
            frmNewEditClient.ShowForm(My.Resources.GeneralStrings.CreateNewClientOffice & " (" & SelectedNode.Text & ")", General.New_Update_Enum._New, SelectedNode, frmMDI, "", "", "", "", "", "", "", "", "", False, False, False, False, 0L, 0L, "", "", 0L, False, "0", False, 0L, 0L, "", False, False, 0D, 0D, 0D, 0D, False, Nothing, False, "", False, False, "", 0D, "", False, 1L, False, True, False, Nothing, Nothing, False, "")
        End If
    End Sub

    ''' <summary>Creates new dealer</summary>
    Private Sub MenuItemNewDealer_Click(sender As Object, e As EventArgs) Handles MenuItemNewDealer.Click
        ' As with new accounts, the new dealer or department is created under the selected user
        ' node, and the root nodes are ignored.
        Dim SelectedNode As RadTreeNode = TreeViewAccounts.SelectedNode
        If SelectedNode IsNot Nothing AndAlso SelectedNode IsNot DealersNode AndAlso SelectedNode IsNot ClientsNode Then
            frmNewEditDealer.ShowForm(My.Resources.GeneralStrings.CreateNewDealerDepartment & " (" & SelectedNode.Text & ")", General.New_Update_Enum._New, SelectedNode, frmMDI, "", "", "", "", "", "", "", "", "", False, False, False, False, 0L, 0L, Nothing, Nothing, "", Nothing, Nothing, Nothing, Nothing, False, "0", False, Nothing, Nothing, Nothing, False, False, False, "", 1L, False, True, Nothing, False, "")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from mGeneral.usersDictionary without blocking the UI. The search
    ''' box is emptied and disabled during the load, and the title and wait cursor show that loading
    ''' is in progress.
    ''' </summary>
    Public Sub FillAccountsTree()
        Try
            Dim searchText As String = txtSelectAccount.Text
            txtSelectAccount.Text = String.Empty
            txtSelectAccount.Enabled = False
            frmMDI.navigatorHost.Text = String.Format("{0} - {1}", My.Resources.GeneralStrings.Navigator, My.Resources.GeneralStrings.Loading)
            TreeViewAccounts.UseWaitCursor = True

            ' The root nodes are emptied before the task starts, so each user is added only once
            ' per rebuild.
            ClearTreeNodes()

            ' The loop runs on a worker thread, but tree nodes may only be touched on the UI
            ' thread. Each user is therefore added through a synchronous Me.Invoke, one call per
            ' user.
            Dim newTask As New Task(Sub()

                                        For Each vUser In mGeneral.usersDictionary.Values

                                            Me.Invoke(Sub() FillUserIntoTree(vUser))

                                        Next

                                        ' The loading title and wait cursor are reset only after
                                        ' every user has been handled.
                                        Me.Invoke(Sub()
                                                        frmMDI.navigatorHost.Text = My.Resources.GeneralStrings.Navigator
                                                        TreeViewAccounts.UseWaitCursor = False
                                                    End Sub)

                                        ' The saved search text is put back and the box re-enabled
                                        ' as the last step, once the tree holds all users.
                                        Me.Invoke(Sub()
                                                        txtSelectAccount.Text = searchText
                                                        txtSelectAccount.Enabled = True
                                                    End Sub)

                                    End Sub)
            ' Start returns at once, so FillAccountsTree ends before the tree is filled, and
            ' callers must not rely on the nodes existing yet.
            newTask.Start()

        Catch ex As Exception
            ' This catch covers the setup steps above and starting the task; the task body runs
            ' later on another thread.
            AddLog(String.Format("{0}", System.Reflection.MethodBase.GetCurrentMethod.Name), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places one user under its parent's node and returns True when the user's node exists
    ''' afterwards. It may add ancestors first and call itself again.
    ''' </summary>
    Private Function FillUserIntoTree(vUser As User) As Boolean
        Dim Filled As Boolean = False

        ' Without a users dictionary nothing can be placed, so the result is False.
        Select Case mGeneral.usersDictionary Is Nothing
            Case True
                Filled = False
            Case Else

                ' A user already in the tree counts as filled. This happens when the user was
                ' added earlier as the ancestor of another user, so the main loop never adds a
                ' duplicate.
                If TreeViewAccounts.GetNodeByName(CStr(vUser.Id)) IsNot Nothing Then
                    Return True
                End If

                ''GET ROOT USER NODE
                Dim parentUserNode As RadTreeNode = TreeViewAccounts.GetNodeByName(CStr(vUser.ParentId))

                'FAIL - ROOT USRE NODE NOT FOUND
                If parentUserNode Is Nothing Then
                    'CHECK IF USER IS ROOT USER
                    If vUser.ParentId = vUser.Id Then
                        'THIS IS A ROOT USER
                        If vUser.UserTypeId = General.UsersTypes_Enum.Client Or vUser.UserTypeId = General.UsersTypes_Enum.Office Then
                            ' A user whose ParentId equals its own Id is a root user. It goes
                            ' directly under Clients when it is a Client or Office, and under
                            ' Dealers for any other type.
                            Filled = FillNode(ClientsNode, vUser, False)
                        Else
                            Filled = FillNode(DealersNode, vUser, False)
                        End If
                    Else
                        'USER IS NOT ROOT USER
                        'CHECK IF PARENT USER EXISTS
                        If mGeneral.usersDictionary.ContainsKey(vUser.ParentId) Then
                            ' The parent is known but not yet in the tree, so it is placed first,
                            ' together with its own ancestors. The retry for this user then finds
                            ' the parent's node. Example: user 3 with parent 2, user 2 with parent
                            ' 1, and user 1 self-parented. Visiting user 3 first adds 1 under its
                            ' root, then 2 under 1, then 3 under 2. Later visits to 1 and 2 return
                            ' True at the duplicate check. If adding the parent fails, this user
                            ' stays unplaced.
                            If FillUserIntoTree(mGeneral.usersDictionary(vUser.ParentId)) = True Then
                                Filled = FillUserIntoTree(vUser)
                            End If
                        Else
                            ' The parent Id is not in the dictionary at all, so the user is
                            ' attached directly to the root for its type instead of being dropped.
                            If vUser.UserTypeId = General.UsersTypes_Enum.Client Or vUser.UserTypeId = General.UsersTypes_Enum.Office Then
                                Filled = FillNode(ClientsNode, vUser, False)
                            Else
                                Filled = FillNode(DealersNode, vUser, False)
                            End If
                        End If
                    End If
                Else
                    'SUCCESS - GO RECURSIVE AND ADD CURRENT SEPARAT USER AS WELL AS ALL CHILD USERS UNDER SAME PARENT USER NODE
                    Filled = FillNode(parentUserNode, vUser, False)
                End If
        End Select

        Return Filled
    End Function

    ''' <summary>Fills users into nodes</summary>
    ''' <param name="ParentNode">Parent node to add users to</param>
    ''' <param name="vUser">User to add to nodes</param>
    ''' <param name="ShallExpand">Control whether parent nodes should expand when user is added to it.</param>
    Public Function FillNode(ParentNode As RadTreeNode, vUser As User, ShallExpand As Boolean) As Boolean
        ' Adds one child node named with the user's Id and returns True when the user's type is
        ' Client, Office, Dealer or Department. Any other type adds nothing and returns False.
        Dim Filled As Boolean = False

        ' While the application is closing, no nodes are added and the result is False, so callers
        ' such as FillUserIntoTree treat the user as not placed.
        If mGeneral.IsClosing Then Return False

        Dim mNode As RadTreeNode

        If vUser.UserTypeId = General.UsersTypes_Enum.Client Then
            ' The image key combines type and connection state, for example AccountConnected or
            ' Account. UpdateUserNodeConnectionStateInUsersTree uses the same keys, so the two
            ' lists must match.
            mNode = ParentNode.Nodes.Add(CStr(vUser.Id), mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected = True, "AccountConnected", "Account"))
            Filled = True
        Else
            If vUser.UserTypeId = General.UsersTypes_Enum.Office Then
                mNode = ParentNode.Nodes.Add(CStr(vUser.Id), mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected = True, "OfficeConnected", "Office"))
                Filled = True
                If mNode IsNot Nothing Then
                    ' The null-conditional yields Nothing when systemSettings is Nothing, and If
                    ' treats that as False, so the node keeps the default font.
                    If mGeneral.systemSettings?.BoldOfficesDepartmentsNodes Then
                        mNode.Font = New System.Drawing.Font("Tahoma", 10, System.Drawing.FontStyle.Bold)
                    End If
                End If
            ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Dealer Then
                mNode = ParentNode.Nodes.Add(CStr(vUser.Id), mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected = True, "DealerConnected", "Dealer"))
                Filled = True
            ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Department Then
                mNode = ParentNode.Nodes.Add(CStr(vUser.Id), mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected = True, "DepartmentConnected", "Department"))
                Filled = True
                If mNode IsNot Nothing Then
                    If mGeneral.systemSettings?.BoldOfficesDepartmentsNodes Then
                        mNode.Font = New System.Drawing.Font("Tahoma", 10, System.Drawing.FontStyle.Bold)
                    End If
                End If
            End If
        End If

        ' Expansion is optional. The bulk fill passes False, so the tree stays collapsed while it
        ' loads.
        If ShallExpand = True Then ParentNode.Expand()

        mNode = Nothing
        Return Filled
    End Function

    ''' <summary>
    '''  Updates User node properties when user is edited
    ''' </summary>
    Public Sub UpdateUserNodeInUsersTree(User As User)
        ' The search text is saved and cleared before the node lookup, then restored afterwards,
        ' the same pattern FillAccountsTree follows.
        Dim searchText As String = txtSelectAccount.Text
        txtSelectAccount.Text = String.Empty

        ' The Long Id is converted to a string for the lookup, which matches the CStr(Id) names
        ' written by FillNode.
        Dim UserNode As RadTreeNode = TreeViewAccounts.GetNodeByName(User.Id)

        If UserNode IsNot Nothing Then
            'UPDATE USER GRID VIEW
            If User.UserTypeId = General.UsersTypes_Enum.Client Then
                ' Client, Dealer, Department and Office nodes all get their text rebuilt from
                ' GetUserNodeName. A node of any other type keeps its current text.
                UserNode.Text = GetUserNodeName(User.Id, False, True)
            ElseIf User.UserTypeId = General.UsersTypes_Enum.Dealer Or User.UserTypeId = General.UsersTypes_Enum.Department Or User.UserTypeId = General.UsersTypes_Enum.Office Then
                UserNode.Text = GetUserNodeName(User.Id, False, True)
            End If
        End If

        ' After the text is restored, the caret is moved to its end so the user can keep typing
        ' where they were.
        txtSelectAccount.Text = searchText
        If txtSelectAccount.Text.Length > 0 Then
            txtSelectAccount.SelectionStart = txtSelectAccount.Text.Length
        End If
    End Sub

    ''' <summary>Updates User node connection state in user tree view</summary>
    ''' <param name="User">User to update state</param>
    Public Sub UpdateUserNodeConnectionStateInUsersTree(User As User)
        ' Same save, clear and restore of the search text as UpdateUserNodeInUsersTree, around a
        ' change of the node's icon only.
        Dim searchText As String = txtSelectAccount.Text
        txtSelectAccount.Text = String.Empty
        Dim UserNode As RadTreeNode = TreeViewAccounts.GetNodeByName(User.Id)
        If UserNode IsNot Nothing Then
            If User.UserTypeId = General.UsersTypes_Enum.Dealer Then
                ' The image key follows the same type plus Connected naming used by FillNode, so a
                ' connect or disconnect swaps for example Dealer and DealerConnected.
                UserNode.ImageKey = IIf(User.Connected = True, "DealerConnected", "Dealer")
            ElseIf User.UserTypeId = General.UsersTypes_Enum.Client Then
                UserNode.ImageKey = IIf(User.Connected = True, "AccountConnected", "Account")
            ElseIf User.UserTypeId = General.UsersTypes_Enum.Department Then
                UserNode.ImageKey = IIf(User.Connected = True, "DepartmentConnected", "Department")
            ElseIf User.UserTypeId = General.UsersTypes_Enum.Office Then
                UserNode.ImageKey = IIf(User.Connected = True, "OfficeConnected", "Office")
            End If
        End If

        txtSelectAccount.Text = searchText
        If txtSelectAccount.Text.Length > 0 Then
            txtSelectAccount.SelectionStart = txtSelectAccount.Text.Length
        End If
    End Sub

    ''' <summary> Initializes nodes.</summary>
    Private Sub InitializeNodes()
        Dim searchText As String = txtSelectAccount.Text
        txtSelectAccount.Text = String.Empty
        ' The two fixed roots are found by their node names and kept in ClientsNode and
        ' DealersNode. The right-click handler, FillUserIntoTree and ClearTreeNodes all compare
        ' against or add to these references, so this must run before the tree is filled.
        ClientsNode = TreeViewAccounts.GetNodeByName("Accounts")
        DealersNode = TreeViewAccounts.GetNodeByName("Dealers")

        ' Nothing can be dropped directly onto either root node.
        ClientsNode.AllowDrop = False
        DealersNode.AllowDrop = False

        txtSelectAccount.Text = searchText
        If txtSelectAccount.Text.Length > 0 Then
            txtSelectAccount.SelectionStart = txtSelectAccount.Text.Length
        End If
    End Sub

    ''' <summary> Clears tree nodes.</summary>
    Public Sub ClearTreeNodes()
        ' Before InitializeNodes has run, either root may be Nothing, and then clearing is
        ' skipped.
        If ClientsNode Is Nothing Or DealersNode Is Nothing Then Exit Sub

        ' Only the children are removed, so the root nodes and the references held in ClientsNode
        ' and DealersNode stay valid for the next fill.
        ClientsNode.Nodes.Clear()
        DealersNode.Nodes.Clear()
    End Sub

#End Region

End Class
