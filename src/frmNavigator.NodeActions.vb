' Reacts to clicks and context-menu commands on the accounts tree, which has a clients root and a
' dealers root. A single click on an account node adds that account to, or removes it from, the
' selection of every open dealer-edit form and report form. A double click opens a dealer for
' editing or selects a client. The menu handlers work on TreeViewAccounts.SelectedNode, or on the
' checked nodes that mGeneral returns, and send delete, fetch or disconnect requests through
' mServer, passing this form along. Every menu handler first rejects the two root nodes, because
' those are category headers rather than accounts.
Imports log4net
Imports Telerik.WinControls.UI

Partial Public Class frmNavigator
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs only for Dealer or Department users. Each open target form gets its own toggle, so one
    ''' click can update several forms at once. Each report form accepts client nodes only, or both
    ''' clients and dealers.
    ''' </summary>
    Private Sub TreeViewAccounts_NodeMouseClick(sender As Object, e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles TreeViewAccounts.NodeMouseClick

        If Not _
            (
                mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or
                mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department
            ) Then Exit Sub

        ' 2- Check if there is at least one node
        If e.Node Is Nothing Then Exit Sub

        ' 3- Check if the current clicked node is not one of the root nodes
        If e.Node Is ClientsNode Or e.Node Is DealersNode Then Exit Sub

        ' 4- Update Dealers Tree Text Box
        If frmNewEditDealer.Visible Then
            ' The node's RootNode decides which selection it joins. Dealers go to DealersTree and
            ' txtDealersTree; clients go to ClientsTree and txtClientsTree.
            If e.Node.RootNode Is DealersNode Then

                ' Toggles membership using the node Name as the key. The dictionary and the
                ' bracketed text are changed together so that they stay in step.
                If frmNewEditDealer.DealersTree.ContainsKey(e.Node.Name) Then
                    ' Removes every "[name]" occurrence from the text box. For example, "[A][B]"
                    ' becomes "[A]" when B is clicked a second time. The name is recomputed with
                    ' the same GetUserNodeName arguments as when it was added, so the brackets
                    ' match.
                    frmNewEditDealer.txtDealersTree.Text = frmNewEditDealer.txtDealersTree.Text.Replace("[" & mGeneral.GetUserNodeName(e.Node.Name, False, True) & "]", "")
                    frmNewEditDealer.DealersTree.Remove(e.Node.Name)
                Else
                    ' Stores the display name as the dictionary value. The same string is then
                    ' appended in brackets on the next line.
                    frmNewEditDealer.DealersTree.Add(e.Node.Name, mGeneral.GetUserNodeName(e.Node.Name, False, True))
                    frmNewEditDealer.txtDealersTree.Text += "[" & mGeneral.GetUserNodeName(e.Node.Name, False, True) & "]"
                End If

            ElseIf e.Node.RootNode Is ClientsNode Then

                If frmNewEditDealer.ClientsTree.ContainsKey(e.Node.Name) Then
                    frmNewEditDealer.txtClientsTree.Text = frmNewEditDealer.txtClientsTree.Text.Replace("[" & mGeneral.GetUserNodeName(e.Node.Name, False, True) & "]", "")
                    frmNewEditDealer.ClientsTree.Remove(e.Node.Name)
                Else
                    frmNewEditDealer.ClientsTree.Add(e.Node.Name, mGeneral.GetUserNodeName(e.Node.Name, False, True))
                    frmNewEditDealer.txtClientsTree.Text += "[" & mGeneral.GetUserNodeName(e.Node.Name, False, True) & "]"
                End If
            End If
        End If
        ' ----------------------------------------

        ' 5- Update Reports Drop Down List
        If frmFinancialStandingsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                ' The add call's result decides the toggle: when the add returns False, the item
                ' is removed instead. If ReportDropDownObj is Nothing, the null-conditional yields
                ' Nothing, which If treats as False, so neither call runs. The same pattern
                ' repeats for each report form below.
                If Not frmFinancialStandingsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmFinancialStandingsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmFinancialStandingsHistoryReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmFinancialStandingsHistoryReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmFinancialStandingsHistoryReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmUsersDetailsReport.Visible Then
            ' This report accepts both client and dealer accounts, unlike the client-only reports
            ' around it.
            If e.Node.RootNode Is ClientsNode Or e.Node.RootNode Is DealersNode Then
                If Not frmUsersDetailsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmUsersDetailsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmMarketOrderHistoryReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmMarketOrderHistoryReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmMarketOrderHistoryReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmMoneyTransactionsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmMoneyTransactionsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmMoneyTransactionsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmCashRequestsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmCashRequestsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmCashRequestsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmJournalReport.Visible Then
            ' The journal report also accepts both clients and dealers.
            If e.Node.RootNode Is ClientsNode Or e.Node.RootNode Is DealersNode Then
                If Not frmJournalReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmJournalReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmSettlement.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmSettlement.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmSettlement.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmCreditLoansReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmCreditLoansReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmCreditLoansReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmTransactionsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmTransactionsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmTransactionsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmOpenPositionsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmOpenPositionsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmOpenPositionsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmOpenHistoryReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmOpenHistoryReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmOpenHistoryReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmClosedPositionsReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmClosedPositionsReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmClosedPositionsReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmTradeBookReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmTradeBookReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmTradeBookReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If

        If frmOrdersReport.Visible Then
            If e.Node.RootNode Is ClientsNode Then
                If Not frmOrdersReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmOrdersReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If


        If frmLoginHistoryReport.Visible Then
            ' The login history report accepts both clients and dealers as well.
            If e.Node.RootNode Is ClientsNode Or e.Node.RootNode Is DealersNode Then
                If Not frmLoginHistoryReport.ReportDropDownObj?.AddUserItemToReportDropDown(e.Node.Name) Then frmLoginHistoryReport.ReportDropDownObj?.RemoveUserItemFromReportDropDown(e.Node.Name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes either all checked client nodes or, when none are checked, only the selected node,
    ''' after a Yes/No confirmation.
    ''' </summary>
    Private Sub MenuItemDeleteAccount_Click(sender As Object, e As EventArgs) Handles MenuItemDeleteAccount.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        ' Root nodes are category headers, not accounts, so there is nothing to delete.
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' Checked client IDs take priority over the selected node, both in the confirmation text
        ' and in the request.
        Dim clientsList As List(Of Long) = mGeneral.GetCheckedClientsNodes

        ' 2- Ask User For Confirmation
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & IIf(clientsList.Count > 0, mGeneral.GetCheckedNodesConfirmationText(clientsList), TreeViewAccounts.SelectedNode.Text) & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.DeleteUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' 3- Create Request Object
            Dim Request As New DeleteUsersModel

            ' Starts with an empty list for the single-node case. In the checked case this list is
            ' replaced below.
            Request.UserIds = New List(Of Long)
            ' 4- Fill Request Object

            If clientsList.Count = 0 Then
                ' The node Name is a string, and VB converts it implicitly into the List(Of Long).
                ' A Name that is not numeric throws here.
                Request.UserIds.Add(TreeViewAccounts.SelectedNode.Name)
            Else
                ' Assigns the checked list itself, not a copy, so the request holds the same list
                ' instance that GetCheckedClientsNodes returned.
                Request.UserIds = clientsList
            End If

            ' 5- Send Request To Server
            mServer.RequestDeleteUsers(Request, Me)

            ' Disposed after RequestDeleteUsers returns. On a No answer the request is never
            ' created.
            Request.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Opens the hard-delete form for the selected node only; checked nodes are ignored here.
    ''' </summary>
    Private Sub MenuItemHardDeleteAccount_Click(sender As Object, e As EventArgs) Handles MenuItemHardDeleteAccount.Click

        ' Allowed only for a super-root user, or for a root user when EnableHardDelete is set.
        ' Everyone else gets no action.
        If Not (mGeneral.IsSuperRootUser OrElse
           (mGeneral.IsRootUser And mGeneral.EnableHardDelete)) Then Exit Sub

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub


        ' Passes frmMDI together with the selected node's Name, which is the account ID used
        ' elsewhere in this file.
        frmHardDelete.ShowForm(frmMDI, TreeViewAccounts.SelectedNode.Name)

    End Sub

    ''' <summary>
    ''' Same flow as the account delete, but driven by the checked dealer nodes.
    ''' </summary>
    Private Sub MenuItemDeleteDealer_Click(sender As Object, e As EventArgs) Handles MenuItemDeleteDealer.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' When any dealers are checked, they replace the selected node as the target, and the
        ' confirmation lists them.
        Dim dealersList As List(Of Long) = mGeneral.GetCheckedDealersNodes

        ' 2- Ask User For Confirmation
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & IIf(dealersList.Count > 0, mGeneral.GetCheckedNodesConfirmationText(dealersList), TreeViewAccounts.SelectedNode.Text) & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.DeleteUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' 3- Create Request Object
            Dim Request As New DeleteUsersModel

            Request.UserIds = New List(Of Long)
            ' 4- Fill Request Object

            If dealersList.Count = 0 Then
                Request.UserIds.Add(TreeViewAccounts.SelectedNode.Name)
            Else
                Request.UserIds = dealersList
            End If

            ' 5- Send Request To Server
            mServer.RequestDeleteUsers(Request, Me)

            Request.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Fetches the selected client by ID before editing. The node and this form are passed along
    ''' with the request.
    ''' </summary>
    Private Sub MenuItemEditAccount_Click(sender As Object, e As EventArgs) Handles MenuItemEditAccount.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' This check must come before the policy is read on the following line; otherwise a
        ' missing policy would throw there.
        If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Sub

        '//Check if can't modify client.
        If Not mGeneral.loggedDealerGenericPolicy.CanUpdateClient Then Exit Sub

        ' 2- Create Request Object
        mServer.RequestGetUserByID(TreeViewAccounts.SelectedNode.Name, Me, TreeViewAccounts.SelectedNode)


    End Sub


    ''' <summary>
    ''' Opens the client edit form in multi-update mode. The update targets come from the checked
    ''' client nodes, not from the selected node alone.
    ''' </summary>
    Private Sub MenuItemMultiEditAccount_Click(sender As Object, e As EventArgs) Handles MenuItemMultiEditAccount.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Sub

        '//Check if can't modify client.
        If Not mGeneral.loggedDealerGenericPolicy.CanUpdateClient Then Exit Sub


        ' At least one client must be checked. Otherwise a popup asks the user to check the
        ' required clients, and nothing opens.
        If mGeneral.GetCheckedClientsNodes.Count > 0 Then
            ' Every field argument is blank, zero or False, so the form starts empty in
            ' _MultiUpdate mode. The selected node and frmMDI are still passed.
            frmNewEditClient.ShowForm(My.Resources.GeneralStrings.MultiUpdate, General.New_Update_Enum._MultiUpdate, TreeViewAccounts.SelectedNode, frmMDI, "", "", "", "", "", "", "", "", "", False, False, False, False, 0L, 0L, "", "", 0L, False, "0", False, 0L, 0L, "", False, False, 0D, 0D, 0D, 0D, False, Nothing, False, "", False, False, "", 0D, "", False, 1L, False, True, False, Nothing, Nothing, False, "")
        Else
            mGeneral.ShowPopupMessage(My.Resources.GeneralStrings.PleaseCheckRequiredClients, "", True)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Same as the client edit, but gated on CanUpdateDeleteDealer instead of CanUpdateClient.
    ''' </summary>
    Private Sub MenuItemEditDealer_Click(sender As Object, e As EventArgs) Handles MenuItemEditDealer.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Sub

        '//Check if can't modify dealer.
        If Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealer Then Exit Sub


        mServer.RequestGetUserByID(TreeViewAccounts.SelectedNode.Name, Me, TreeViewAccounts.SelectedNode)

    End Sub

    ''' <summary>
    ''' Dealer counterpart of the multi-edit. It needs checked dealer nodes and the
    ''' CanUpdateDeleteDealer policy flag.
    ''' </summary>
    Private Sub MenuItemMultiEditDealer_Click(sender As Object, e As EventArgs) Handles MenuItemMultiEditDealer.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing Then Exit Sub

        '//Check if can't modify dealer.
        If Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealer Then Exit Sub

        If mGeneral.GetCheckedDealersNodes.Count > 0 Then
            ' The dealer form takes a different argument list than the client form. Here too only
            ' default values are passed, together with _MultiUpdate, the selected node and frmMDI.
            frmNewEditDealer.ShowForm(My.Resources.GeneralStrings.MultiUpdate, General.New_Update_Enum._MultiUpdate, TreeViewAccounts.SelectedNode, frmMDI, "", "", "", "", "", "", "", "", "", False, False, False, False, 0L, 0L, Nothing, Nothing, "", Nothing, Nothing, Nothing, Nothing, False, "0", False, Nothing, Nothing, Nothing, False, False, False, "", 1L, False, True, Nothing, False, "")
        Else
            mGeneral.ShowPopupMessage(My.Resources.GeneralStrings.PleaseCheckRequiredDealers, "", True)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' A double click edits a dealer or selects a client, depending on which root the node belongs
    ''' to.
    ''' </summary>
    Private Sub TreeViewAccounts_NodeMouseDoubleClick(sender As Object, e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles TreeViewAccounts.NodeMouseDoubleClick

        ' And binds tighter than Or. The wait message therefore shows whenever the system is not
        ' ready, and also when the policy is missing for a Dealer or Department user.
        If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing And (mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department) Then

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)

            Exit Sub

        End If

        ' 1- Check if there is at least one node
        If e.Node Is Nothing Then Exit Sub

        ' 2- Check if there is a root node for selected node
        If e.Node.RootNode Is Nothing Then Exit Sub

        ' 3- Check if the current clicked node is not one of the root nodes
        If e.Node Is ClientsNode Or e.Node Is DealersNode Then Exit Sub

        ' A dealer-root node acts only when it is in usersDictionary with type Dealer. Other user
        ' types under that root do nothing.
        If e.Node.RootNode Is DealersNode Then

            ' 4- Check if the clicked node is Dealer
            If mGeneral.usersDictionary.ContainsKey(e.Node.Name) Then

                ' The type check reads usersDictionary, not the tree, so the node Name must be a
                ' key there. The ContainsKey test above guards against a missing key.
                If mGeneral.usersDictionary(e.Node.Name).UserTypeId = General.UsersTypes_Enum.Dealer Then

                    '//Check if the logged in user can modify dealers.
                    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealer Then
                        ' The policy is tested again here with AndAlso. A dealer with no update
                        ' rights is silently ignored.
                        mServer.RequestGetUserByID(e.Node.Name, Me, e.Node)
                    End If

                    ' Leaves after handling a dealer node, whether or not the request was sent.
                    Exit Sub
                End If
            End If

        ElseIf e.Node.RootNode Is ClientsNode Then
            ' Client nodes are not fetched for editing. They are passed to SelectUser by name
            ' instead.
            mGeneral.SelectUser(e.Node.Name, False, False, Me)
        End If

    End Sub

    ''' <summary>
    ''' Asks the server to disconnect every user under the selected dealer node, identified by its
    ''' Name. There is no confirmation step.
    ''' </summary>
    Private Sub MenuItemDealersDisconnectAll_Click(sender As Object, e As EventArgs) Handles MenuItemDealersDisconnectAll.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' 2- Create Request Object
        mServer.RequestDisconnectUsersInside(TreeViewAccounts.SelectedNode.Name, Me)

    End Sub

    ''' <summary>
    ''' Disconnects sessions by ID. With no dealers checked, the selected node is disconnected at
    ''' once; with checked dealers, the user must confirm first.
    ''' </summary>
    Private Sub MenuItemDealersDisconnectSession_Click(sender As Object, e As EventArgs) Handles MenuItemDealersDisconnectSession.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' 2- Create Request Object
        Dim Request As New DisconnectUsersModel
        ' The same request object serves both branches. It is filled either with the single
        ' selected ID or with the checked IDs.
        Request.UserIds = New List(Of Long)
        Dim checkedDealersList As List(Of Long) = mGeneral.GetCheckedDealersNodes()
        ' An empty checked list means a single-node action, which sends immediately without
        ' asking.
        If checkedDealersList.Count = 0 Then
            Request.UserIds.Add(TreeViewAccounts.SelectedNode.Name)
            mServer.RequestDisconnectUsers(Request, Me)
        Else
            ' Copies the checked IDs one by one into the request list. For example, checked
            ' dealers 3 and 7 produce UserIds {3, 7}.
            For Each dID As Long In checkedDealersList
                Request.UserIds.Add(dID)
            Next

            ' The prompt lists the checked dealers. Answering No discards the filled request.
            If mGeneral.Message(String.Format("{0} {1}?", My.Resources.GeneralStrings.DoYouWantToDisconnect, mGeneral.GetCheckedNodesConfirmationText(checkedDealersList)), My.Resources.GeneralStrings.DisconnectDealer, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = Windows.Forms.DialogResult.Yes Then
                mServer.RequestDisconnectUsers(Request, Me)

            End If
        End If
        ' Runs on every path, including after a No answer, so the request is always disposed.
        Request.Dispose()
    End Sub

    ''' <summary>
    ''' Client-side counterpart of disconnect-all. It sends the selected node's Name to
    ''' RequestDisconnectUsersInside.
    ''' </summary>
    Private Sub MenuItemClientsDisconnectAll_Click(sender As Object, e As EventArgs) Handles MenuItemClientsDisconnectAll.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' 2- Create Request Object
        mServer.RequestDisconnectUsersInside(TreeViewAccounts.SelectedNode.Name, Me)

    End Sub

    ''' <summary>
    ''' Client counterpart of the dealer session disconnect, with the same rule: checked clients
    ''' need confirmation, a single selected node does not.
    ''' </summary>
    Private Sub MenuItemClientsDisconnectSession_Click(sender As Object, e As EventArgs) Handles MenuItemClientsDisconnectSession.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' 2- Create Request Object
        Dim Request As New DisconnectUsersModel
        Request.UserIds = New List(Of Long)
        ' Checked clients override the selected node as the disconnect targets.
        Dim checkedClientsList As List(Of Long) = mGeneral.GetCheckedClientsNodes()
        If checkedClientsList.Count = 0 Then
            Request.UserIds.Add(TreeViewAccounts.SelectedNode.Name)
            mServer.RequestDisconnectUsers(Request, Me)
        Else
            For Each dID As Long In checkedClientsList
                Request.UserIds.Add(dID)
            Next
            ' The prompt names the checked clients. The request is sent only on Yes.
            If mGeneral.Message(String.Format("{0} {1}?", My.Resources.GeneralStrings.DoYouWantToDisconnect, mGeneral.GetCheckedNodesConfirmationText(checkedClientsList)), My.Resources.GeneralStrings.DisconnectClient, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = Windows.Forms.DialogResult.Yes Then

                mServer.RequestDisconnectUsers(Request, Me)

            End If
        End If
        ' Disposes the request whether or not it was sent.
        Request.Dispose()

    End Sub


    ''' <summary>
    ''' Opens the show/hide history form for the selected account's Name. Root nodes are rejected
    ''' first, as in every other menu handler.
    ''' </summary>
    Private Sub RadMenuItemHideHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemHideHistory.Click

        ' 1- Check Selected Node
        If TreeViewAccounts.SelectedNode Is Nothing Then Exit Sub
        If TreeViewAccounts.SelectedNode Is DealersNode Then Exit Sub
        If TreeViewAccounts.SelectedNode Is ClientsNode Then Exit Sub

        ' 2- Show Show Hide History Form
        frmShowHideHistory.ShowForm(TreeViewAccounts.SelectedNode.Name)

    End Sub

End Class
