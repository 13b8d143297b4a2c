' Wires four policy tree views (client currencies, robo dealer, account copier, agent commission)
' to their filter text boxes and keeps their nodes in step with policy edits. Each tree node's
' Name holds the policy id as text, which the double-click handlers turn into a Long key for the
' permissioned policy dictionaries, and which the Update and Delete methods use to find the node.
' Typing in a box sets the matching tree's Filter, Down and Up keys move focus between box and
' tree, and Escape clears the box. The public Update and Delete methods clear the filter, change
' the node, then write the saved filter text back, so TextChanged applies the filter again.
Imports Telerik.WinControls.UI

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' The root check runs before CLng, so the root node's Name is never converted. Any other
    ''' node's Name is read as a Long key; if the permissioned dictionary has no such key, for
    ''' example a node named "42" with no entry 42, pPolicy stays Nothing and the double-click does
    ''' nothing.
    ''' </summary>
    Private Sub TreeViewRobo_NodeMouseDoubleClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewRobo.NodeMouseDoubleClick
        If e.Node IsNot Nothing AndAlso e.Node IsNot RoboRootNode Then
            Dim pPolicy As RoboDealerPolicy = Nothing
            If permessionedRoboDealerPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then pPolicy = permessionedRoboDealerPoliciesDicc(CLng(e.Node.Name))
            If pPolicy IsNot Nothing Then
                FillSelectedRoboPolicy(pPolicy)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the robo tree, against the account copier dictionary, with its root node
    ''' skipped.
    ''' </summary>
    Private Sub TreeViewCopier_NodeMouseDoubleClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewCopier.NodeMouseDoubleClick
        If e.Node IsNot Nothing AndAlso e.Node IsNot CopierRootNode Then
            Dim pPolicy As AccountCopierPolicy = Nothing
            If permessionedAccountCopierPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then pPolicy = permessionedAccountCopierPoliciesDicc(CLng(e.Node.Name))
            If pPolicy IsNot Nothing Then
                FillSelectedAccountCopierPolicy(pPolicy)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the robo tree, against the agent commission dictionary, with its root node
    ''' skipped.
    ''' </summary>
    Private Sub TreeViewAgent_NodeMouseDoubleClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewAgent.NodeMouseDoubleClick
        If e.Node IsNot Nothing AndAlso e.Node IsNot AgentRootNode Then
            Dim pPolicy As AgentCommissionPolicy = Nothing
            If permessionedAgentCommissionPoliciesDicc.ContainsKey(CLng(e.Node.Name)) Then pPolicy = permessionedAgentCommissionPoliciesDicc(CLng(e.Node.Name))
            If pPolicy IsNot Nothing Then
                FillSelectedAgentCommissionPolicy(pPolicy)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on every text change, including the ones the Update and Delete methods make by clearing
    ''' and restoring the box, so the filter follows the box text.
    ''' </summary>
    Private Sub txtClientCurrenciesFilter_TextChanged(sender As Object, e As EventArgs) Handles txtClientCurrenciesFilter.TextChanged
        TreeViewClientCurrencies.Filter = txtClientCurrenciesFilter.Text
    End Sub
    Private Sub txtRoboFilter_TextChanged(sender As Object, e As EventArgs) Handles txtRoboFilter.TextChanged
        TreeViewRobo.Filter = txtRoboFilter.Text
    End Sub
    Private Sub txtCopierFilter_TextChanged(sender As Object, e As EventArgs) Handles txtCopierFilter.TextChanged
        TreeViewCopier.Filter = txtCopierFilter.Text
    End Sub
    Private Sub txtAgentFilter_TextChanged(sender As Object, e As EventArgs) Handles txtAgentFilter.TextChanged
        TreeViewAgent.Filter = txtAgentFilter.Text
    End Sub
    Private Sub txtClientCurrenciesFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtClientCurrenciesFilter.KeyUp
        ' Down moves from the filter box into the tree. With the tree's PreviewKeyDown handler, Up
        ' on the first top-level node comes back here.
        If e.KeyCode = Keys.Down Then
            TreeViewClientCurrencies.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns focus to the box only when the selected node has no parent and Index 0, which makes
    ''' it the first top-level node. Up on a child node, or on a later root such as Index 1, stays
    ''' in the tree and moves as usual.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewClientCurrencies.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewClientCurrencies.SelectedNode IsNot Nothing AndAlso TreeViewClientCurrencies.SelectedNode.Parent Is Nothing AndAlso TreeViewClientCurrencies.SelectedNode.Index = 0 Then
            txtClientCurrenciesFilter.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Cancels any expand or collapse while the drag-drop service is working, so nodes do not open
    ''' or close under the cursor during a drag. When no drag is running, Cancel is set to False and
    ''' the change goes ahead.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_NodeExpandedChanging(sender As Object, e As RadTreeViewCancelEventArgs) Handles TreeViewClientCurrencies.NodeExpandedChanging
        e.Cancel = (TreeViewClientCurrencies.TreeViewElement.DragDropService.State = Telerik.WinControls.RadServiceState.Working)
    End Sub
    ''' <summary>
    ''' Same Down-to-tree focus move as the client currencies box.
    ''' </summary>
    Private Sub txtRoboFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtRoboFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewRobo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns to the robo filter box under the same first-top-level-node rule as the client
    ''' currencies tree.
    ''' </summary>
    Private Sub TreeViewRobo_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewRobo.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewRobo.SelectedNode IsNot Nothing AndAlso TreeViewRobo.SelectedNode.Parent Is Nothing AndAlso TreeViewRobo.SelectedNode.Index = 0 Then
            txtRoboFilter.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Blocks expand and collapse during a drag, as in the client currencies tree.
    ''' </summary>
    Private Sub TreeViewRobo_NodeExpandedChanging(sender As Object, e As RadTreeViewCancelEventArgs) Handles TreeViewRobo.NodeExpandedChanging
        e.Cancel = (TreeViewRobo.TreeViewElement.DragDropService.State = Telerik.WinControls.RadServiceState.Working)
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
    Private Sub TreeViewCopier_NodeExpandedChanging(sender As Object, e As RadTreeViewCancelEventArgs) Handles TreeViewCopier.NodeExpandedChanging
        e.Cancel = (TreeViewCopier.TreeViewElement.DragDropService.State = Telerik.WinControls.RadServiceState.Working)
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
    Private Sub TreeViewAgent_NodeExpandedChanging(sender As Object, e As RadTreeViewCancelEventArgs) Handles TreeViewAgent.NodeExpandedChanging
        e.Cancel = (TreeViewAgent.TreeViewElement.DragDropService.State = Telerik.WinControls.RadServiceState.Working)
    End Sub
    ''' <summary>
    ''' Does nothing while the form is hidden. Otherwise the filter text is saved and cleared, the
    ''' node is renamed and its icon set, and the saved text is then written back, so the filter is
    ''' applied again to the new node text. If no node matches, nothing is renamed, but the filter
    ''' is still restored.
    ''' </summary>
    Public Sub UpdateClientCurrencyNodeInTree(policy As ClientCurrenciesPolicy)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtClientCurrenciesFilter.Text
            txtClientCurrenciesFilter.Text = String.Empty
            ' The id is turned into the same string used as the node Name, so PolicyId 42 finds
            ' the node named "42".
            Dim policyNode As RadTreeNode = TreeViewClientCurrencies.GetNodeByName(CStr(policy.PolicyId))
            If policyNode IsNot Nothing Then
                policyNode.Text = policy.PolicyNameWithId
                ' Group policies get the "Group" image key, and every other policy type gets
                ' "Policy".
                If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    policyNode.ImageKey = "Group"
                Else
                    policyNode.ImageKey = "Policy"
                End If
            End If

            txtClientCurrenciesFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same save, clear, edit and restore steps as the client currencies version, applied to the
    ''' robo tree and its filter box.
    ''' </summary>
    Public Sub UpdateRoboNodeInTree(policy As RoboDealerPolicy)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtRoboFilter.Text
            txtRoboFilter.Text = String.Empty
            Dim policyNode As RadTreeNode = TreeViewRobo.GetNodeByName(CStr(policy.PolicyId))
            If policyNode IsNot Nothing Then
                policyNode.Text = policy.PolicyNameWithId
                If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    policyNode.ImageKey = "Group"
                Else
                    policyNode.ImageKey = "Policy"
                End If
            End If

            txtRoboFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the client currencies update, applied to the account copier tree.
    ''' </summary>
    Public Sub UpdateCopierNodeInTree(policy As AccountCopierPolicy)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtCopierFilter.Text
            txtCopierFilter.Text = String.Empty
            Dim policyNode As RadTreeNode = TreeViewCopier.GetNodeByName(CStr(policy.PolicyId))
            If policyNode IsNot Nothing Then
                policyNode.Text = policy.PolicyNameWithId
                If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    policyNode.ImageKey = "Group"
                Else
                    policyNode.ImageKey = "Policy"
                End If
            End If

            txtCopierFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the client currencies update, applied to the agent commission tree.
    ''' </summary>
    Public Sub UpdateAgentNodeInTree(policy As AgentCommissionPolicy)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtAgentFilter.Text
            txtAgentFilter.Text = String.Empty
            Dim policyNode As RadTreeNode = TreeViewAgent.GetNodeByName(CStr(policy.PolicyId))
            If policyNode IsNot Nothing Then
                policyNode.Text = policy.PolicyNameWithId
                If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    policyNode.ImageKey = "Group"
                Else
                    policyNode.ImageKey = "Policy"
                End If
            End If

            txtAgentFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Takes the id already as the node Name string. It removes the node between clearing and
    ''' restoring the filter, and it does nothing while the form is hidden. An id with no matching
    ''' node leaves the tree unchanged.
    ''' </summary>
    Public Sub DeleteClientCurrencyNodeFromTree(policyId As String)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtClientCurrenciesFilter.Text
            txtClientCurrenciesFilter.Text = String.Empty

            Dim policyNode As RadTreeNode = TreeViewClientCurrencies.GetNodeByName(policyId)
            If policyNode IsNot Nothing Then policyNode.Remove()

            txtClientCurrenciesFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same removal steps as the client currencies version, for the robo tree.
    ''' </summary>
    Public Sub DeleteRoboNodeFromTree(policyId As String)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtRoboFilter.Text
            txtRoboFilter.Text = String.Empty

            Dim policyNode As RadTreeNode = TreeViewRobo.GetNodeByName(policyId)
            If policyNode IsNot Nothing Then policyNode.Remove()

            txtRoboFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same removal steps as the client currencies version, for the account copier tree.
    ''' </summary>
    Public Sub DeleteCopierNodeFromTree(policyId As String)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtCopierFilter.Text
            txtCopierFilter.Text = String.Empty

            Dim policyNode As RadTreeNode = TreeViewCopier.GetNodeByName(policyId)
            If policyNode IsNot Nothing Then policyNode.Remove()

            txtCopierFilter.Text = pCurrentTxt
        End If
    End Sub
    ''' <summary>
    ''' Same removal steps as the client currencies version, for the agent commission tree.
    ''' </summary>
    Public Sub DeleteAgentNodeFromTree(policyId As String)
        If Me.Visible Then
            Dim pCurrentTxt As String = txtAgentFilter.Text
            txtAgentFilter.Text = String.Empty

            Dim policyNode As RadTreeNode = TreeViewAgent.GetNodeByName(policyId)
            If policyNode IsNot Nothing Then policyNode.Remove()

            txtAgentFilter.Text = pCurrentTxt
        End If
    End Sub
    Private Sub txtClientCurrenciesFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClientCurrenciesFilter.KeyPress
        ' Clearing the box fires TextChanged, which also removes the tree filter.
        If (e.KeyChar = Convert.ToChar(Keys.Escape)) Then
            txtClientCurrenciesFilter.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Escape clears the robo box, and TextChanged then updates its tree filter.
    ''' </summary>
    Private Sub txtRoboFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRoboFilter.KeyPress
        If (e.KeyChar = Convert.ToChar(Keys.Escape)) Then
            txtRoboFilter.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Escape clears the copier box, and TextChanged then updates its tree filter.
    ''' </summary>
    Private Sub txtCopierFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCopierFilter.KeyPress
        If (e.KeyChar = Convert.ToChar(Keys.Escape)) Then
            txtCopierFilter.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Escape clears the agent box, and TextChanged then updates its tree filter.
    ''' </summary>
    Private Sub txtAgentFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAgentFilter.KeyPress
        If (e.KeyChar = Convert.ToChar(Keys.Escape)) Then
            txtAgentFilter.Clear()
        End If
    End Sub
End Class
