' Handles the account tree's keyboard navigation and its context-menu actions: opening accounts,
' summaries, statements, deposits, mail, live monitoring, resetting financial standings,
' overriding percentages and moving users between parents. Almost every handler first checks that
' a real account node is selected, not one of the two root nodes DealersNode and ClientsNode. It
' then looks the node's Name up as a user id in mGeneral.usersDictionary and hands the work to
' mServer requests or mGeneral helpers. The two transfer actions take two clicks and keep the
' pending source node in the form fields TransferredClientNode and TransferredDealerNode between
' clicks.
Imports System.Threading
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

#Region "Control Events"

    Private Sub TreeViewAccounts_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewAccounts.PreviewKeyDown
        ' This runs before the tree moves the selection, so Up on the first top-level node returns
        ' focus to the search box.
        If e.KeyCode = Keys.Up AndAlso TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode.Parent Is Nothing AndAlso TreeViewAccounts.SelectedNode.Index = 0 Then
            txtSelectAccount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected account. A node under DealersNode is fetched from the server, and a
    ''' node under ClientsNode is selected locally through mGeneral.SelectUser.
    ''' </summary>
    Private Sub TreeViewAccounts_KeyUp(sender As Object, e As KeyEventArgs) Handles TreeViewAccounts.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Stops with a wait message until the system is ready. For Dealer and Department
            ' logins it also waits until the generic policy has loaded, because the policy is read
            ' below.
            If mGeneral.systemIsReady = False Or (mGeneral.loggedDealerGenericPolicy Is Nothing And (mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department)) Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Exit Sub
            End If
            ' Excludes the two root nodes themselves, so only account nodes beneath them are acted
            ' on.
            If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode.RootNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode Then
                If TreeViewAccounts.SelectedNode.RootNode Is DealersNode Then
                    If mGeneral.usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
                        ' Under the dealers root, only users of Dealer type are opened, and only
                        ' when the policy allows updating or deleting dealers. Other user types
                        ' there are ignored.
                        If mGeneral.usersDictionary.Item(TreeViewAccounts.SelectedNode.Name).UserTypeId = General.UsersTypes_Enum.Dealer AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealer Then
                            mServer.RequestGetUserByID(TreeViewAccounts.SelectedNode.Name, Me, TreeViewAccounts.SelectedNode)
                        End If
                    End If
                ElseIf TreeViewAccounts.SelectedNode.RootNode Is ClientsNode Then
                    mGeneral.SelectUser(TreeViewAccounts.SelectedNode.Name, False, False, Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the closed and opened summaries for the selected user, each gated by its own policy
    ''' flag. Nothing is requested when no policy is loaded.
    ''' </summary>
    Private Sub RadMenuItemOpenedSummary_Click(sender As Object, e As EventArgs) Handles RadMenuItemOpenedSummary.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso mGeneral.usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
            Dim mUser As User = mGeneral.usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)
            If mGeneral.loggedDealerGenericPolicy Is Nothing = False Then
                ' The request is skipped when this user matches LastRequestedClosedSummaryUserId.
                ' It reuses the last requested period, counted from that period's local start up
                ' to Date.MaxValue.
                If mGeneral.loggedDealerGenericPolicy.CanSeeSettledScreen AndAlso mGeneral.LastRequestedClosedSummaryUserId <> mUser.Id Then
                    mServer.RequestGetClosedSummary(mUser.Id, mGeneral.SpecificPeriodInLocalTime(mGeneral.LastRequestedClosedSummaryPeriod), Date.MaxValue, mGeneral.LastRequestedClosedSummaryPeriod, Me)
                    ' Brings the docked closed-summary window to the front only when it exists and
                    ' is not hidden.
                    If frmMDI.closedSummaryHost Is Nothing = False AndAlso frmMDI.closedSummaryHost.DockState <> Telerik.WinControls.UI.Docking.DockState.Hidden Then
                        frmMDI.closedSummaryHost.Select()
                    End If
                End If
                ' Works the same way as the closed summary, keyed on
                ' LastRequestedOpenedSummaryUserId and the floating-screen permission.
                If mGeneral.loggedDealerGenericPolicy.CanSeeFloatingScreen AndAlso mGeneral.LastRequestedOpenedSummaryUserId <> mUser.Id Then
                    mServer.RequestGetOpenedSummary(mUser.Id, Me)
                    If frmMDI.openedSummaryHost Is Nothing = False AndAlso frmMDI.openedSummaryHost.DockState <> Telerik.WinControls.UI.Docking.DockState.Hidden Then
                        frmMDI.openedSummaryHost.Select()
                    End If
                End If
            End If
            mUser = Nothing
        End If
    End Sub

    Private Sub RadMenuItemStatement_Click(sender As Object, e As EventArgs) Handles RadMenuItemStatement.Click
        mGeneral.ShowStatementForm()
    End Sub

    ''' <summary>
    ''' Copies the account id to the clipboard only for Client users. Dealers, offices and unknown
    ''' ids do nothing.
    ''' </summary>
    Private Sub RadMenuItemCopyAccount_Click(sender As Object, e As EventArgs) Handles RadMenuItemCopyAccount.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            Dim mUser As User = mGeneral.GetUserById(TreeViewAccounts.SelectedNode.Name)
            If mUser Is Nothing = False AndAlso mUser.UserTypeId = General.UsersTypes_Enum.Client Then
                mGeneral.CopyTextIntoTheClipboard(mUser.AccountId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the deposit address from OnlineDepositURL plus the selected user's username and
    ''' account id. Nothing happens when that address is empty or null.
    ''' </summary>
    Private Sub RadMenuItemDeposit_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeposit.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso String.IsNullOrEmpty(mGeneral.OnlineDepositURL) = False Then
            ' Drops one trailing slash so the query string joins cleanly. For example, "base/"
            ' becomes "base" and the result is "base?username=...&id=...".
            Dim mURL As String = IIf(mGeneral.OnlineDepositURL.EndsWith("/"), mGeneral.OnlineDepositURL.Remove(mGeneral.OnlineDepositURL.Length - 1, 1), mGeneral.OnlineDepositURL)
            Dim mCompleteURL As String = $"{mURL}?username={mGeneral.GetUserUsername(TreeViewAccounts.SelectedNode.Name)}&id={mGeneral.GetUserAccountId(TreeViewAccounts.SelectedNode.Name)}"
            ' isExternalDeposit picks between launching the address as an outside process and
            ' showing it in the in-app browser form.
            If mGeneral.isExternalDeposit Then
                mGeneral.StartProcess(mCompleteURL)
            Else
                frmBrowser.ShowForm(Me, mCompleteURL, My.Resources.GeneralStrings.Deposit)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets financial standings either for the checked client nodes or, when none are checked,
    ''' for the selected node alone. A Yes confirmation is required before the request is sent.
    ''' </summary>
    Private Sub RadMenuItemResetFinancialStandings_Click(sender As Object, e As EventArgs) Handles RadMenuItemResetFinancialStandings.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            ' Checked nodes take priority over the selection, so the selected node is ignored
            ' whenever at least one client node is checked.
            Dim mNodes As List(Of Long) = mGeneral.GetCheckedClientsNodesWithoutChilds
            If mNodes.Count = 0 Then
                Dim mSelectedNodeIdInList As List(Of Long) = New List(Of Long)
                ' The node's Name is the user id, stored here as a one-item list so both branches
                ' call the same request.
                mSelectedNodeIdInList.Add(TreeViewAccounts.SelectedNode.Name)
                If mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToResetFinancialStandings} {My.Resources.GeneralStrings._For} {TreeViewAccounts.SelectedNode.Text}", My.Resources.GeneralStrings.ResetFinancialStandings, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    mServer.RequestResetFinancialStandings(mSelectedNodeIdInList, False, Me)
                End If
            Else
                ' The confirmation text lists GetCheckedClientsNodes, while the request sends
                ' mNodes from GetCheckedClientsNodesWithoutChilds.
                If mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToResetFinancialStandings} {My.Resources.GeneralStrings._For} {mGeneral.GetCheckedNodesConfirmationText(mGeneral.GetCheckedClientsNodes)}", My.Resources.GeneralStrings.ResetFinancialStandings, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    mServer.RequestResetFinancialStandings(mNodes, False, Me)
                End If
            End If
        End If
    End Sub

#Region "Transfer Actions"

    ''' <summary>
    ''' Two-step move of a user under a new parent. The first click remembers the selected node, and
    ''' the second click on a destination sends the transfer. Every exit after the first click
    ''' clears TransferredClientNode and restores the menu text, so the next click starts over.
    ''' </summary>
    Private Sub MenuItemTransferClient_Click(sender As Object, e As EventArgs) Handles MenuItemTransferClient.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso mGeneral.loggedDealerGenericPolicy Is Nothing = False AndAlso mGeneral.loggedDealerGenericPolicy.CanTransferClients Then
            Dim mSelectedUserInTree As User = Nothing
            Dim mWhereToGoParentID As Long
            Dim mWhereToGoNode As RadTreeNode = Nothing
            Dim mSelectedNode = TreeViewAccounts.SelectedNode
            ' First click: store the source and relabel the menu as "transfer to here" so the user
            ' knows a destination is expected.
            If TransferredClientNode Is Nothing Then
                TransferredClientNode = mSelectedNode
                MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferToHere
                Exit Sub
            Else
                If mGeneral.usersDictionary.ContainsKey(mSelectedNode.Name) Then
                    mSelectedUserInTree = mGeneral.usersDictionary.Item(mSelectedNode.Name)
                End If
                If mSelectedUserInTree Is Nothing = False Then
                    ' Choosing a client as destination means "its parent", and choosing any other
                    ' user means "under this user". For example, with client 9 under office 3,
                    ' clicking client 9 or office 3 both give parent 3.
                    If mSelectedUserInTree.UserTypeId = General.UsersTypes_Enum.Client Then
                        mWhereToGoParentID = mSelectedUserInTree.ParentId
                        mWhereToGoNode = TreeViewAccounts.GetNodeByName(mWhereToGoParentID)
                    Else
                        mWhereToGoParentID = mSelectedUserInTree.Id
                        mWhereToGoNode = TreeViewAccounts.GetNodeByName(mWhereToGoParentID)
                    End If
                Else
                    ' The destination id is not in the users dictionary, so the pending transfer
                    ' is dropped.
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.ParentNotExist)
                    TransferredClientNode = Nothing
                    MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                Dim mTransferredClientUser As User = Nothing
                If mGeneral.usersDictionary.ContainsKey(TransferredClientNode.Name) Then
                    mTransferredClientUser = mGeneral.usersDictionary.Item(TransferredClientNode.Name)
                End If
                If mTransferredClientUser Is Nothing = False Then
                    ' When the source already sits under the chosen parent, the transfer is
                    ' cancelled silently with no message or request. Continuing the example above,
                    ' a source client already under office 3 stops here.
                    If mTransferredClientUser.ParentId = mWhereToGoParentID Then
                        TransferredClientNode = Nothing
                        MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                        Exit Sub
                    End If
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)
                    TransferredClientNode = Nothing
                    MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                ' Moving directly under the super-root user is refused.
                If mWhereToGoParentID = mGeneral.SuperRootUserID Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.InvalidApproach)
                    TransferredClientNode = Nothing
                    MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                Dim mDestinationName As String
                ' The destination may be a known user with no node in this tree. The confirmation
                ' then shows NoPrivilegeNode in place of a name.
                If mWhereToGoNode Is Nothing = False Then
                    mDestinationName = mWhereToGoNode.Text
                Else
                    mDestinationName = My.Resources.GeneralStrings.NoPrivilegeNode
                End If
                If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & TransferredClientNode.Text & "] " & My.Resources.GeneralStrings._To & " [" & mDestinationName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.TransferUsers, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The request carries the source node's Name as the user id and the resolved
                    ' parent id. After sending, the pending state is cleared whether the user
                    ' answers Yes or No.
                    Dim mTransferNodeToModel As TransferUserModel = New TransferUserModel With {.UserId = TransferredClientNode.Name, .ToParentNodeUserId = mWhereToGoParentID}
                    mServer.RequestTransferUser(mTransferNodeToModel, Me)
                    mTransferNodeToModel.Dispose()
                    TransferredClientNode = Nothing
                    MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                Else
                    TransferredClientNode = Nothing
                    MenuItemTransferClient.Text = My.Resources.GeneralStrings.TransferFromHere
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same two-click flow as the client transfer, with its own pending field
    ''' TransferredDealerNode and menu item. It is gated by the same CanTransferClients permission.
    ''' </summary>
    Private Sub MenuItemTransferDealer_Click(sender As Object, e As EventArgs) Handles MenuItemTransferDealer.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso mGeneral.loggedDealerGenericPolicy Is Nothing = False AndAlso mGeneral.loggedDealerGenericPolicy.CanTransferClients Then
            Dim mSelectedUserInTree As User = Nothing
            Dim mWhereToGoParentID As Long
            Dim mWhereToGoNode As RadTreeNode = Nothing
            Dim mSelectedNode = TreeViewAccounts.SelectedNode
            If TransferredDealerNode Is Nothing Then
                TransferredDealerNode = mSelectedNode
                MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferToHere
                Exit Sub
            Else
                If mGeneral.usersDictionary.ContainsKey(mSelectedNode.Name) Then
                    mSelectedUserInTree = mGeneral.usersDictionary.Item(mSelectedNode.Name)
                End If
                If mSelectedUserInTree Is Nothing = False Then
                    ' Choosing a dealer as destination places the source under that dealer's
                    ' parent. Choosing any other user places it under that user.
                    If mSelectedUserInTree.UserTypeId = General.UsersTypes_Enum.Dealer Then
                        mWhereToGoParentID = mSelectedUserInTree.ParentId
                        mWhereToGoNode = TreeViewAccounts.GetNodeByName(mWhereToGoParentID)
                    Else
                        mWhereToGoParentID = mSelectedUserInTree.Id
                        mWhereToGoNode = TreeViewAccounts.GetNodeByName(mWhereToGoParentID)
                    End If
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.ParentNotExist)
                    TransferredDealerNode = Nothing
                    MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                Dim mTransferredDealerUser As User = Nothing
                If mGeneral.usersDictionary.ContainsKey(TransferredDealerNode.Name) Then
                    mTransferredDealerUser = mGeneral.usersDictionary.Item(TransferredDealerNode.Name)
                End If
                If mTransferredDealerUser Is Nothing = False Then
                    ' When the source is already under the resolved parent, the transfer is
                    ' cancelled silently, as in the client transfer.
                    If mTransferredDealerUser.ParentId = mWhereToGoParentID Then
                        TransferredDealerNode = Nothing
                        MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                        Exit Sub
                    End If
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)
                    TransferredDealerNode = Nothing
                    MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                ' The super-root user cannot be the new parent.
                If mWhereToGoParentID = mGeneral.SuperRootUserID Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.InvalidApproach)
                    TransferredDealerNode = Nothing
                    MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                    Exit Sub
                End If
                Dim mDestinationName As String
                If mWhereToGoNode Is Nothing = False Then
                    mDestinationName = mWhereToGoNode.Text
                Else
                    mDestinationName = My.Resources.GeneralStrings.NoPrivilegeNode
                End If
                If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & TransferredDealerNode.Text & "] " & My.Resources.GeneralStrings._To & " [" & mDestinationName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.TransferUsers, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Sends the transfer, then disposes the model and resets the pending node and
                    ' menu text.
                    Dim mTransferNodeToModel As TransferUserModel = New TransferUserModel With {.UserId = TransferredDealerNode.Name, .ToParentNodeUserId = mWhereToGoParentID}
                    mServer.RequestTransferUser(mTransferNodeToModel, Me)
                    mTransferNodeToModel.Dispose()
                    TransferredDealerNode = Nothing
                    MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                Else
                    TransferredDealerNode = Nothing
                    MenuItemTransferDealer.Text = My.Resources.GeneralStrings.TransferFromHere
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Blocks expanding or collapsing nodes while a drag-drop operation is in progress, so the tree
    ''' layout stays fixed under the drag.
    ''' </summary>
    Private Sub TreeViewAccounts_NodeExpandedChanging(sender As Object, e As RadTreeViewCancelEventArgs) Handles TreeViewAccounts.NodeExpandedChanging
        e.Cancel = TreeViewAccounts.TreeViewElement.DragDropService.State = RadServiceState.Working
    End Sub

    ''' <summary>
    ''' Opens the mail editor owned by frmMDI with empty text fields, passing the selected node's
    ''' id.
    ''' </summary>
    Private Sub MenuItemClientOfficeSendMail_Click(sender As Object, e As EventArgs) Handles MenuItemClientOfficeSendMail.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            frmMailEditor.ShowForm(frmMDI, String.Empty, String.Empty, String.Empty, False, TreeViewAccounts.SelectedNode.Name)
        End If
    End Sub

    ''' <summary>
    ''' Matches the office mail action and passes the selected dealer or department node's id to the
    ''' mail editor.
    ''' </summary>
    Private Sub MenuItemDealerDepartmentSendMail_Click(sender As Object, e As EventArgs) Handles MenuItemDealerDepartmentSendMail.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            frmMailEditor.ShowForm(frmMDI, String.Empty, String.Empty, String.Empty, False, TreeViewAccounts.SelectedNode.Name)
        End If
    End Sub

    ''' <summary>
    ''' Monitors live transactions for the selected user. The request is made only when this user
    ''' differs from the one already monitored.
    ''' </summary>
    Private Sub RadMenuItemLiveTransactions_Click(sender As Object, e As EventArgs) Handles RadMenuItemLiveTransactions.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso mGeneral.monitoredLiveTransactionsId <> TreeViewAccounts.SelectedNode.Name Then
            ' The monitored id is stored before the request, so a repeat click on the same node
            ' sends nothing. The request covers the last-day period, from its local start up to
            ' Date.MaxValue.
            mGeneral.monitoredLiveTransactionsId = TreeViewAccounts.SelectedNode.Name
            mServer.RequestGetLiveTransactions(mGeneral.monitoredLiveTransactionsId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.LastDay), Date.MaxValue, 100, Me)
        End If
    End Sub

    ''' <summary>
    ''' Sets which client-side user the live-users grid follows, then rebinds the grid.
    ''' </summary>
    Private Sub RadMenuItemLiveUsers_Click(sender As Object, e As EventArgs) Handles RadMenuItemLiveUsers.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            mGeneral.monitoredClientsLiveUsersId = TreeViewAccounts.SelectedNode.Name
            mGeneral.BindLiveUsersGridView()
        End If
    End Sub

    ''' <summary>
    ''' Dealer counterpart of the live-users action. It keeps its own monitored id, separate from
    ''' the client one, and rebinds the same grid.
    ''' </summary>
    Private Sub RadMenuItemDealersLiveUsers_Click(sender As Object, e As EventArgs) Handles RadMenuItemDealersLiveUsers.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode Then
            mGeneral.monitoredDealersLiveUsersId = TreeViewAccounts.SelectedNode.Name
            mGeneral.BindLiveUsersGridView()
        End If
    End Sub

    ''' <summary>
    ''' For an Office user, and after a Yes confirmation, copies the office's four percentage levels
    ''' onto each of its direct client children.
    ''' </summary>
    Private Sub RadMenuItemOverridePercentages_Click(sender As Object, e As EventArgs) Handles RadMenuItemOverridePercentages.Click
        If TreeViewAccounts.SelectedNode Is Nothing = False AndAlso TreeViewAccounts.SelectedNode IsNot DealersNode AndAlso TreeViewAccounts.SelectedNode IsNot ClientsNode AndAlso mGeneral.usersDictionary.ContainsKey(TreeViewAccounts.SelectedNode.Name) Then
            Dim mOfficeUser As User = mGeneral.usersDictionary.Item(TreeViewAccounts.SelectedNode.Name)
            If mOfficeUser.UserTypeId = General.UsersTypes_Enum.Office Then
                If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToOverride & " " & My.Resources.GeneralStrings.Percentage & "?", My.Resources.GeneralStrings.Percentage, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Selects only direct children of type Client, excluding the office itself,
                    ' and keys them by id. Clients of sub-dealers under the office are not
                    ' included.
                    Dim mChildClientsDictionary As Dictionary(Of Long, User) = mGeneral.usersDictionary.Values.Where(Function(childUser) childUser.Id <> mOfficeUser.Id AndAlso childUser.ParentId = mOfficeUser.Id AndAlso childUser.UserTypeId = General.UsersTypes_Enum.Client).ToDictionary(Function(x) x.Id)

                    ' The levels are copied into locals on the UI thread, so the background work
                    ' uses the values as they were when the user confirmed.
                    Dim mPercentageLevel1 As Decimal = mOfficeUser.PercentageLevel1
                    Dim mPercentageLevel2 As Decimal = mOfficeUser.PercentageLevel2
                    Dim mPercentageLevel3 As Decimal = mOfficeUser.PercentageLevel3
                    Dim mPercentageLevel4 As Decimal = mOfficeUser.PercentageLevel4

                    ' The updates run on a background thread so the form stays responsive, and
                    ' IsBackground keeps the thread from holding the process open on exit.
                    Dim mUpdateThread As New Thread(Async Sub()
                                                        Try
                                                        ' Each update is awaited before the next client, so
                                                        ' the updates are sent one at a time in dictionary
                                                        ' order.
                                                        For Each childUser In mChildClientsDictionary.Values
                                                            ' Each model sets only the four percentage levels
                                                            ' before the user is updated.
                                                            Dim mClientModelToUpdate As CreateUpdateUserModel = New CreateUpdateUserModel With {.PercentageLevel1 = mPercentageLevel1, .PercentageLevel2 = mPercentageLevel2, .PercentageLevel3 = mPercentageLevel3, .PercentageLevel4 = mPercentageLevel4}
                                                            Await mServer.CallUpdateUser(childUser.Id, mClientModelToUpdate, Nothing, Nothing)
                                                            mClientModelToUpdate.Dispose()
                                                        Next
                                                        Catch ex As Exception
                                                            ' Any failure stops the remaining updates, shows the
                                                            ' error on the UI thread through InvokeIfRequired,
                                                            ' and skips the success message. Clients already
                                                            ' updated stay changed.
                                                            Me.InvokeIfRequired(Sub()
                                                                                    mGeneral.ShowGeneralMessage(ex.Message)
                                                                                End Sub)
                                                            Exit Sub
                                                        End Try

                                                        ' Reached only after every child client has been
                                                        ' updated without an exception.
                                                        Me.InvokeIfRequired(Sub()
                                                                                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PercentageOverriddenSuccessfully)
                                                                            End Sub)
                                                    End Sub) With {.IsBackground = True}
                    mUpdateThread.Start()
                End If
            End If
            mOfficeUser = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Hides the note label through mGeneral.HideNoteLabel.
    ''' </summary>
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

End Class
