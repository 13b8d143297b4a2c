' Keeps four policy trees (client currencies, robo dealer, account copier and agent commission) in
' step with their policies and lets the user move a policy to a new parent by dragging it. The
' Add…NodeToTree methods insert a new policy under the node named by its parent ID, or under the
' tree's root, and rebuild that tree's parent drop-down when the new policy is a group. For each
' tree, DragStarting and DragOverNode refuse drags that involve the root, leave the tree, or do
' not drop onto a node. DragEnding then works out the new parent from the permissioned policy
' dictionary, asks the user to confirm, and sends a transfer request to the server, but it cancels
' the local move on every path. Double-clicking a client-currency node passes its policy to
' FillSelectedCurrenciesPolicy.
Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Add Nodes"
    ''' <summary>
    ''' Adds a newly received client-currencies policy to its tree, but only while the form is
    ''' shown; when the form is hidden the call does nothing at all.
    ''' </summary>
    Public Sub AddClientCurrencyNodeToTree(policy As ClientCurrenciesPolicy)
        If Me.Visible Then
            ' The current filter text is kept and the box emptied, so the node is inserted into
            ' the tree with no filter text present; the same text is written back at the end of
            ' the method.
            Dim filter As String = txtClientCurrenciesFilter.Text
            txtClientCurrenciesFilter.Text = String.Empty
            ' Node names hold policy IDs as strings, so the parent node is found by converting
            ' ParentId with CStr; for example, ParentId 5 looks for the node named "5".
            Dim treeNode = TreeViewClientCurrencies.GetNodeByName(CStr(policy.ParentId))

            ' Found parent: the policy is filled in under it. Not found, for example because the
            ' parent is not in this tree: it is placed under the root node instead.
            If treeNode IsNot Nothing Then
                PolicyGrouping.FillNode(treeNode, policy, TreeViewClientCurrencies, False, True)
            Else
                PolicyGrouping.FillNode(ClientCurrenciesRootNode, policy, TreeViewClientCurrencies, False, True)
            End If
            ' Only groups are offered as parents, so the drop-down is rebuilt from every
            ' permissioned policy of type Group only when the new policy is itself a group.
            If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                PolicyGrouping.FillParentsInsideDropDown(DropDownParent, (From item In mGeneral.permessionedClientCurrenciesPoliciesDicc Where item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))
            End If
            ' Writes back the filter text saved at the start.
            txtClientCurrenciesFilter.Text = filter
        End If
    End Sub


    ''' <summary>
    ''' Same steps as AddClientCurrencyNodeToTree, applied to the robo dealer tree, its filter box,
    ''' its drop-down and the robo dealer policy dictionary.
    ''' </summary>
    Public Sub AddRoboNodeToTree(policy As RoboDealerPolicy)
        If Me.Visible Then
            Dim filter As String = txtRoboFilter.Text
            txtRoboFilter.Text = String.Empty
            Dim treeNode = TreeViewRobo.GetNodeByName(CStr(policy.ParentId))

            If treeNode IsNot Nothing Then
                PolicyGrouping.FillNode(treeNode, policy, TreeViewRobo, False, True)
            Else
                PolicyGrouping.FillNode(RoboRootNode, policy, TreeViewRobo, False, True)
            End If
            If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                PolicyGrouping.FillParentsInsideDropDown(DropDownRoboParent, (From item In mGeneral.permessionedRoboDealerPoliciesDicc Where item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))
            End If
            txtRoboFilter.Text = filter
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AddClientCurrencyNodeToTree, applied to the account copier tree, its filter
    ''' box, its drop-down and the account copier policy dictionary.
    ''' </summary>
    Public Sub AddCopierNodeToTree(policy As AccountCopierPolicy)
        If Me.Visible Then
            Dim filter As String = txtCopierFilter.Text
            txtCopierFilter.Text = String.Empty
            Dim treeNode = TreeViewCopier.GetNodeByName(CStr(policy.ParentId))

            If treeNode IsNot Nothing Then
                PolicyGrouping.FillNode(treeNode, policy, TreeViewCopier, False, True)
            Else
                PolicyGrouping.FillNode(CopierRootNode, policy, TreeViewCopier, False, True)
            End If
            If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                PolicyGrouping.FillParentsInsideDropDown(DropDownCopierParent, (From item In mGeneral.permessionedAccountCopierPoliciesDicc Where item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))
            End If
            txtCopierFilter.Text = filter
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AddClientCurrencyNodeToTree, applied to the agent commission tree, its filter
    ''' box, its drop-down and the agent commission policy dictionary.
    ''' </summary>
    Public Sub AddAgentNodeToTree(policy As AgentCommissionPolicy)
        If Me.Visible Then
            Dim filter As String = txtAgentFilter.Text
            txtAgentFilter.Text = String.Empty
            Dim treeNode = TreeViewAgent.GetNodeByName(CStr(policy.ParentId))

            If treeNode IsNot Nothing Then
                PolicyGrouping.FillNode(treeNode, policy, TreeViewAgent, False, True)
            Else
                PolicyGrouping.FillNode(AgentRootNode, policy, TreeViewAgent, False, True)
            End If
            If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                PolicyGrouping.FillParentsInsideDropDown(DropDownAgentParent, (From item In mGeneral.permessionedAgentCommissionPoliciesDicc Where item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))
            End If
            txtAgentFilter.Text = filter
        End If
    End Sub

#End Region

#Region "Drag & Drop Operations"
    ''' <summary>
    ''' Runs while a node is held over another one and decides whether the drop is allowed there.
    ''' Setting e.Cancel rejects the position.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_DragOverNode(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewClientCurrencies.DragOverNode
        ' A drag needs both a dragged node and a target, and neither of them may be the root.
        If (e.Node Is Nothing) OrElse (e.TargetNode Is Nothing) OrElse (e.Node Is ClientCurrenciesRootNode) OrElse (e.TargetNode Is ClientCurrenciesRootNode) Then
            e.Cancel = True
        ElseIf Not (e.Node.RootNode Is ClientCurrenciesRootNode And e.TargetNode.RootNode Is ClientCurrenciesRootNode) Then
            e.Cancel = True
        ElseIf Not e.DropPosition = Telerik.WinControls.UI.DropPosition.AsChildNode Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' The root node can never be the node that is dragged.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_DragStarting(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewClientCurrencies.DragStarting
        If e.Node Is ClientCurrenciesRootNode Or e.TargetNode Is ClientCurrenciesRootNode Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs when the node is released. Every path sets e.Cancel = True, so the tree control never
    ''' moves the node itself. A move is only ever requested from the server after the user confirms
    ''' it.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_DragEnding(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewClientCurrencies.DragEnding
        Dim parentPolicy As ClientCurrenciesPolicy = Nothing
        Dim newParentId As String = ""
        Dim newParentNode As Telerik.WinControls.UI.RadTreeNode = Nothing

        ' Perform basic checks
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is ClientCurrenciesRootNode OrElse e.TargetNode Is ClientCurrenciesRootNode Then
            e.Cancel = True
            Exit Sub
        Else
            ' The target node's name is parsed as a Long policy ID. A target that is not in the
            ' permissioned dictionary leaves parentPolicy as Nothing, and the drop is refused with
            ' a ParentNotExist note.
            If mGeneral.permessionedClientCurrenciesPoliciesDicc.ContainsKey(CLng(e.TargetNode.Name)) Then parentPolicy = mGeneral.permessionedClientCurrenciesPoliciesDicc(CLng(e.TargetNode.Name))
            If parentPolicy IsNot Nothing Then
                ' Dropping onto a plain policy means "put it beside this one", so the new parent
                ' is the target's own parent. Dropping onto a group makes that group the new
                ' parent. Example: target policy 12 with ParentId 5 gives "5", and target group 5
                ' also gives "5".
                If parentPolicy.PolicyTypeId = General.PolicyTypeEnum.Policy Then
                    newParentId = CStr(parentPolicy.ParentId)
                    ' This can return Nothing when no node has that name, for example when the
                    ' parent is not shown in this tree. The message then uses NoPrivNode as the
                    ' parent's name.
                    newParentNode = TreeViewClientCurrencies.GetNodeByName(newParentId)
                Else
                    newParentId = CStr(parentPolicy.PolicyId)
                    newParentNode = TreeViewClientCurrencies.GetNodeByName(newParentId)
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblCurrenciesNote, My.Resources.GeneralStrings.ParentNotExist, False)
                Exit Sub
            End If
            'Only allow transfer if new parent ID is different from current parent ID
            Dim originalPolicy As ClientCurrenciesPolicy = Nothing
            ' The dragged policy must also be in the permissioned dictionary; otherwise the drop
            ' is refused with a PolicyNotAvailable note.
            If mGeneral.permessionedClientCurrenciesPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then originalPolicy = mGeneral.permessionedClientCurrenciesPoliciesDicc(CLng(e.Node.Name))
            If originalPolicy IsNot Nothing Then
                ' The comparison converts the ID string to Double. If the parent would not change,
                ' the drop is cancelled quietly. Example: policy 12 under 5 dropped onto sibling
                ' policy 13, also under 5, gives new parent 5, so no prompt is shown.
                If originalPolicy.ParentId = CDbl(newParentId) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblCurrenciesNote, My.Resources.GeneralStrings.PolicyNotAvailable, False)
                Exit Sub
            End If

            Dim newParentName As String
            ' Name shown in the confirmation prompt; it falls back to NoPrivNode when the parent
            ' node was not found.
            newParentName = If(newParentNode IsNot Nothing, newParentNode.Text, My.Resources.GeneralStrings.NoPrivNode)

            ' The prompt joins resource strings with the dragged node's text and the new parent's
            ' name in brackets. Only a Yes answer leads to a server request.
            If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & newParentName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.ClientCurrenciesPolicies, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True ' Node not transferred yet serverside
                ' Request server to change node serverside
                Dim transferClientCurrencyPolicyModel As New TransferPolicyModel With {
                    .PolicyId = CLng(e.Node.Name),
                    .ToParentID = CLng(newParentId)
                }
                ' Sends the policy ID and the target parent ID, with this form as the second
                ' argument. The model is disposed as soon as the call returns.
                mServer.RequestTransferClientCurrencyPolicy(transferClientCurrencyPolicyModel, Me)
                transferClientCurrencyPolicyModel.Dispose()
            Else
                ' No answer: the drop is cancelled and nothing is sent.
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the client-currencies DragOverNode, checked against RoboRootNode.
    ''' </summary>
    Private Sub TreeViewRobo_DragOverNode(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewRobo.DragOverNode
        If (e.Node Is Nothing) OrElse (e.TargetNode Is Nothing) OrElse (e.Node Is RoboRootNode) OrElse (e.TargetNode Is RoboRootNode) Then
            e.Cancel = True
        ElseIf Not (e.Node.RootNode Is RoboRootNode And e.TargetNode.RootNode Is RoboRootNode) Then
            e.Cancel = True
        ElseIf Not e.DropPosition = Telerik.WinControls.UI.DropPosition.AsChildNode Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The robo root node can never be the node that is dragged.
    ''' </summary>
    Private Sub TreeViewRobo_DragStarting(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewRobo.DragStarting
        If e.Node Is RoboRootNode Or e.TargetNode Is RoboRootNode Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Same flow as the client-currencies DragEnding, using the robo dealer dictionary, lblRoboNote
    ''' and RequestTransferRoboPolicy. The local move is cancelled on every path.
    ''' </summary>
    Private Sub TreeViewRobo_DragEnding(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewRobo.DragEnding
        Dim parentPolicy As RoboDealerPolicy = Nothing
        Dim newParentId As String = ""
        Dim newParentNode As Telerik.WinControls.UI.RadTreeNode = Nothing

        ' Perform basic checks
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is RoboRootNode OrElse e.TargetNode Is RoboRootNode Then
            e.Cancel = True
            Exit Sub
        Else
            If mGeneral.permessionedRoboDealerPoliciesDicc.ContainsKey(CLng(e.TargetNode.Name)) Then parentPolicy = mGeneral.permessionedRoboDealerPoliciesDicc(CLng(e.TargetNode.Name))
            If parentPolicy IsNot Nothing Then
                ' A plain policy target hands over its own parent; a group target becomes the
                ' parent itself.
                If parentPolicy.PolicyTypeId = General.PolicyTypeEnum.Policy Then
                    newParentId = CStr(parentPolicy.ParentId)
                    newParentNode = TreeViewRobo.GetNodeByName(newParentId)
                Else
                    newParentId = CStr(parentPolicy.PolicyId)
                    newParentNode = TreeViewRobo.GetNodeByName(newParentId)
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblRoboNote, My.Resources.GeneralStrings.ParentNotExist, False)
                Exit Sub
            End If
            'Only allow transfer if new parent ID is different from current parent ID
            Dim originalPolicy As RoboDealerPolicy = Nothing
            If mGeneral.permessionedRoboDealerPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then originalPolicy = mGeneral.permessionedRoboDealerPoliciesDicc(CLng(e.Node.Name))
            If originalPolicy IsNot Nothing Then
                ' Same parent as before: cancel quietly, without a prompt.
                If originalPolicy.ParentId = CDbl(newParentId) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblRoboNote, My.Resources.GeneralStrings.PolicyNotAvailable, False)
                Exit Sub
            End If

            Dim newParentName As String
            newParentName = If(newParentNode IsNot Nothing, newParentNode.Text, My.Resources.GeneralStrings.NoPrivNode)

            If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & newParentName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.RoboDealerPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True ' Node not transferred yet serverside
                ' Request server to change node serverside
                Dim transferRoboPolicyModel As New TransferPolicyModel With {
                    .PolicyId = CLng(e.Node.Name),
                    .ToParentID = CLng(newParentId)
                }
                ' The request model is disposed right after this call returns.
                mServer.RequestTransferRoboPolicy(transferRoboPolicyModel, Me)
                transferRoboPolicyModel.Dispose()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the client-currencies DragOverNode, checked against CopierRootNode.
    ''' </summary>
    Private Sub TreeViewCopier_DragOverNode(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewCopier.DragOverNode
        If (e.Node Is Nothing) OrElse (e.TargetNode Is Nothing) OrElse (e.Node Is CopierRootNode) OrElse (e.TargetNode Is CopierRootNode) Then
            e.Cancel = True
        ElseIf Not (e.Node.RootNode Is CopierRootNode And e.TargetNode.RootNode Is CopierRootNode) Then
            e.Cancel = True
        ElseIf Not e.DropPosition = Telerik.WinControls.UI.DropPosition.AsChildNode Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The copier root node can never be the node that is dragged.
    ''' </summary>
    Private Sub TreeViewCopier_DragStarting(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewCopier.DragStarting
        If e.Node Is CopierRootNode Or e.TargetNode Is CopierRootNode Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Same flow as the client-currencies DragEnding, using the account copier dictionary,
    ''' lblAccountCopierNote and RequestTransferCopierPolicy. The local move is cancelled on every
    ''' path.
    ''' </summary>
    Private Sub TreeViewCopier_DragEnding(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewCopier.DragEnding
        Dim parentPolicy As AccountCopierPolicy = Nothing
        Dim newParentId As String = ""
        Dim newParentNode As Telerik.WinControls.UI.RadTreeNode = Nothing

        ' Perform basic checks
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is CopierRootNode OrElse e.TargetNode Is CopierRootNode Then
            e.Cancel = True
            Exit Sub
        Else
            If mGeneral.permessionedAccountCopierPoliciesDicc.ContainsKey(CLng(e.TargetNode.Name)) Then parentPolicy = mGeneral.permessionedAccountCopierPoliciesDicc(CLng(e.TargetNode.Name))
            If parentPolicy IsNot Nothing Then
                ' A plain policy target hands over its own parent; a group target becomes the
                ' parent itself.
                If parentPolicy.PolicyTypeId = General.PolicyTypeEnum.Policy Then
                    newParentId = CStr(parentPolicy.ParentId)
                    newParentNode = TreeViewCopier.GetNodeByName(newParentId)
                Else
                    newParentId = CStr(parentPolicy.PolicyId)
                    newParentNode = TreeViewCopier.GetNodeByName(newParentId)
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblAccountCopierNote, My.Resources.GeneralStrings.ParentNotExist, False)
                Exit Sub
            End If
            'Only allow transfer if new parent ID is different from current parent ID
            Dim originalPolicy As AccountCopierPolicy = Nothing
            If mGeneral.permessionedAccountCopierPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then originalPolicy = mGeneral.permessionedAccountCopierPoliciesDicc(CLng(e.Node.Name))
            If originalPolicy IsNot Nothing Then
                ' Same parent as before: cancel quietly, without a prompt.
                If originalPolicy.ParentId = CDbl(newParentId) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblAccountCopierNote, My.Resources.GeneralStrings.PolicyNotAvailable, False)
                Exit Sub
            End If

            Dim newParentName As String
            newParentName = If(newParentNode IsNot Nothing, newParentNode.Text, My.Resources.GeneralStrings.NoPrivNode)

            If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & newParentName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.AccountCopierPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True ' Node not transferred yet serverside
                ' Request server to change node serverside
                Dim transferCopierPolicyModel As New TransferPolicyModel With {
                    .PolicyId = CLng(e.Node.Name),
                    .ToParentID = CLng(newParentId)
                }
                ' The request model is disposed right after this call returns.
                mServer.RequestTransferCopierPolicy(transferCopierPolicyModel, Me)
                transferCopierPolicyModel.Dispose()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the client-currencies DragOverNode, checked against AgentRootNode.
    ''' </summary>
    Private Sub TreeViewAgent_DragOverNode(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewAgent.DragOverNode
        If (e.Node Is Nothing) OrElse (e.TargetNode Is Nothing) OrElse (e.Node Is AgentRootNode) OrElse (e.TargetNode Is AgentRootNode) Then
            e.Cancel = True
        ElseIf Not (e.Node.RootNode Is AgentRootNode And e.TargetNode.RootNode Is AgentRootNode) Then
            e.Cancel = True
        ElseIf Not e.DropPosition = Telerik.WinControls.UI.DropPosition.AsChildNode Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The agent root node can never be the node that is dragged.
    ''' </summary>
    Private Sub TreeViewAgent_DragStarting(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewAgent.DragStarting
        If e.Node Is AgentRootNode Or e.TargetNode Is AgentRootNode Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Same flow as the client-currencies DragEnding, using the agent commission dictionary,
    ''' lblAgentCommissionNote and RequestTransferAgentPolicy. The local move is cancelled on every
    ''' path.
    ''' </summary>
    Private Sub TreeViewAgent_DragEnding(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewDragCancelEventArgs) Handles TreeViewAgent.DragEnding
        Dim parentPolicy As AgentCommissionPolicy = Nothing
        Dim newParentId As String = ""
        Dim newParentNode As Telerik.WinControls.UI.RadTreeNode = Nothing

        ' Perform basic checks
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is AgentRootNode OrElse e.TargetNode Is AgentRootNode Then
            e.Cancel = True
            Exit Sub
        Else
            If mGeneral.permessionedAgentCommissionPoliciesDicc.ContainsKey(CLng(e.TargetNode.Name)) Then parentPolicy = mGeneral.permessionedAgentCommissionPoliciesDicc(CLng(e.TargetNode.Name))
            If parentPolicy IsNot Nothing Then
                ' A plain policy target hands over its own parent; a group target becomes the
                ' parent itself.
                If parentPolicy.PolicyTypeId = General.PolicyTypeEnum.Policy Then
                    newParentId = CStr(parentPolicy.ParentId)
                    newParentNode = TreeViewAgent.GetNodeByName(newParentId)
                Else
                    newParentId = CStr(parentPolicy.PolicyId)
                    newParentNode = TreeViewAgent.GetNodeByName(newParentId)
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblAgentCommissionNote, My.Resources.GeneralStrings.ParentNotExist, False)
                Exit Sub
            End If
            'Only allow transfer if new parent ID is different from current parent ID
            Dim originalPolicy As AgentCommissionPolicy = Nothing
            If mGeneral.permessionedAgentCommissionPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then originalPolicy = mGeneral.permessionedAgentCommissionPoliciesDicc(CLng(e.Node.Name))
            If originalPolicy IsNot Nothing Then
                ' Same parent as before: cancel quietly, without a prompt.
                If originalPolicy.ParentId = CDbl(newParentId) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
                mGeneral.SetNote(lblAgentCommissionNote, My.Resources.GeneralStrings.PolicyNotAvailable, False)
                Exit Sub
            End If

            Dim newParentName As String
            newParentName = If(newParentNode IsNot Nothing, newParentNode.Text, My.Resources.GeneralStrings.NoPrivNode)

            If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & newParentName & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.AgentCommissionPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True ' Node not transferred yet serverside
                ' Request server to change node serverside
                Dim transferAgentPolicyModel As New TransferPolicyModel With {
                    .PolicyId = CLng(e.Node.Name),
                    .ToParentID = CLng(newParentId)
                }
                ' The request model is disposed right after this call returns.
                mServer.RequestTransferAgentPolicy(transferAgentPolicyModel, Me)
                transferAgentPolicyModel.Dispose()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

#Region "Double Click Operations"

    ''' <summary>
    ''' Double-clicking a node other than the root looks up its policy by the ID held in the node's
    ''' name.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles TreeViewClientCurrencies.NodeMouseDoubleClick
        Dim selectedPolicy As ClientCurrenciesPolicy = Nothing
        If e.Node IsNot Nothing AndAlso e.Node IsNot ClientCurrenciesRootNode Then
            ' A node whose ID is not in the permissioned dictionary is ignored and shows no note.
            ' Only a policy that is found is passed on to FillSelectedCurrenciesPolicy.
            If mGeneral.permessionedClientCurrenciesPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then selectedPolicy = mGeneral.permessionedClientCurrenciesPoliciesDicc(CLng(e.Node.Name))
            If selectedPolicy IsNot Nothing Then
                FillSelectedCurrenciesPolicy(selectedPolicy)
            End If
        End If
    End Sub

#End Region

End Class
