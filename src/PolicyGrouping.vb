' Builds policy hierarchies in Telerik RadTreeView controls and hosts them in popup editors as
' searchable drop-downs. Each drop-down class puts a filter box and a tree into a popup container.
' It fills the tree from a permission-filtered dictionary through PolicyGrouping. On click it
' accepts only non-group nodes, copying the node text to the editor and its id to SelectedValue.
' PolicyGrouping clears the tree and adds each policy with FillPolicyIntoTree, which inserts a
' missing parent before its child so members sit under their groups; FillNode creates the actual
' nodes. UI work goes through InvokeIfRequired on the caller form, and the filter text is cleared
' during a rebuild and restored afterwards.
Imports Telerik.WinControls.UI

''' <summary>
''' One instance serves one popup editor. dropDown and container are set by InitializeTreeView, and
''' SelectValue cannot succeed before that because it requires dropDown.
''' </summary>
Public Class CopierTreeViewDropDown
    ''' <summary>
    ''' FillNode gives nodes the image keys "Group" and "Policy", which are looked up in the image
    ''' list shared from frmDealersPolicies.
    ''' </summary>
    Public WithEvents TreeViewCopierPolicies As New RadTreeView With {.Dock = DockStyle.Fill, .ImageList = My.Forms.frmDealersPolicies.ImageList1, .SortOrder = SortOrder.Ascending, .ShowLines = True}
    Public WithEvents txtFilter As New RadTextBox With {.Dock = DockStyle.Top, .ShowNullText = True, .NullText = My.Resources.GeneralStrings.SearchByPolicyName, .ShowClearButton = True}

    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    ''' <summary>
    ''' Stays 0 until a selection succeeds; -1 is the "not assigned" entry.
    ''' </summary>
    Public SelectedValue As Long = 0

    ''' <summary>
    ''' Accepts an id only if it is in the full AccountCopierPoliciesDicc or is -1, and only if the
    ''' tree also has a node with that id as its name. If the dictionary is Nothing, the ?. test
    ''' yields Nothing, which If treats as False, so only -1 can pass.
    ''' </summary>
    Public Function SelectValue(policyId As Long) As Boolean
        Dim vPolicy As AccountCopierPolicy = Nothing
        If AccountCopierPoliciesDicc?.ContainsKey(policyId) OrElse policyId = -1 Then
            If AccountCopierPoliciesDicc?.ContainsKey(policyId) Then
                vPolicy = AccountCopierPoliciesDicc(policyId)
            Else
                ' Placeholder so that -1 passes the group check below as an ordinary policy.
                vPolicy = New AccountCopierPolicy With {.PolicyId = -1, .PolicyName = My.Resources.GeneralStrings.NotAssigned, .PolicyTypeId = General.PolicyTypeEnum.Policy}
            End If
           
                ' Groups are only containers. Returning False keeps the popup open when a group is
                ' clicked.
                If vPolicy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    Return False
                Else

                    ' Nodes are named with the policy id (see FillNode). A -1 node exists here
                    ' because FillPoliciesTree adds "not assigned" for the copier dictionary.
                    Dim treeNode As RadTreeNode = TreeViewCopierPolicies.GetNodeByName(policyId.ToString)
                    If treeNode IsNot Nothing AndAlso dropDown IsNot Nothing Then
                        TreeViewCopierPolicies.InvokeIfRequired(Sub()
                                                                    TreeViewCopierPolicies.SelectedNode = treeNode
                                                                    treeNode.Selected = True
                                                                End Sub)
                        dropDown.Text = treeNode.Text
                        ' The node name equals the requested id, so SelectedValue ends up as
                        ' policyId.
                        SelectedValue = CLng(treeNode.Name)
                        Return True
                    End If
                    treeNode = Nothing
                End If


        End If
        vPolicy = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Order matters: controls are attached first, then the tree is rebuilt, then a placeholder is
    ''' added for a preselected policy that the user may not see. Id 0 and id -1 never get the
    ''' placeholder.
    ''' </summary>
    Public Sub InitializeTreeView(container As RadPopupContainer, dropDown As RadPopupEditor, selectedPolicyId As Long, callerForm As Form)
        callerForm.InvokeIfRequired(Sub()

                                        Me.dropDown = dropDown
                                        Me.container = container
                                        ' Clearing ensures the container shows only this filter
                                        ' box and this tree, even if it held other content before.
                                        container.Controls.Clear()
                                        container.Controls.Add(txtFilter)
                                        container.Controls.Add(TreeViewCopierPolicies)
                                        ' The tree is brought to the front so that it docks last:
                                        ' the top-docked filter keeps its strip and the
                                        ' Fill-docked tree takes the rest.
                                        TreeViewCopierPolicies.BringToFront()
                                    End Sub)

        ' isCanControl is False and no root node is passed, so the whole tree is rebuilt and gets
        ' a "not assigned" node.
        PolicyGrouping.FillPoliciesTree(TreeViewCopierPolicies, permessionedAccountCopierPoliciesDicc, False, False, False, Nothing, txtFilter, callerForm)

        callerForm.InvokeIfRequired(Sub()
                                        If selectedPolicyId <> 0 AndAlso selectedPolicyId <> -1 AndAlso permessionedAccountCopierPoliciesDicc.ContainsKey(selectedPolicyId) = False Then
                                            ' Example: id 42 is in AccountCopierPoliciesDicc but
                                            ' not in the permissioned dictionary. A top-level node
                                            ' named "42" is added, so SelectValue(42) can still
                                            ' find it and show it in the editor.
                                            PolicyGrouping.FillNode(Nothing, New AccountCopierPolicy With {.PolicyId = selectedPolicyId, .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy, .PolicyTypeId = General.PolicyTypeEnum.Policy}, TreeViewCopierPolicies, False, False)
                                        End If
                                    End Sub)
    End Sub
    Private Sub TreeViewCopierPolicies_NodeMouseClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewCopierPolicies.NodeMouseClick
        If e.Node Is Nothing Then Exit Sub
        ' The node name is a string and is implicitly converted to Long. The popup closes only
        ' when the selection succeeded, so clicking a group leaves it open.
        If SelectValue(e.Node.Name) Then
            dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
        End If
    End Sub

    Private Sub txtFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        ' Down arrow in the filter box moves the keyboard into the tree.
        If e.KeyCode = Keys.Down Then TreeViewCopierPolicies.Focus()
    End Sub

    Private Sub TreeViewCopierPolicies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewCopierPolicies.PreviewKeyDown
        ' Up arrow on the first top-level node sends focus back to the filter box. Together with
        ' the KeyUp handler above, this lets the user move both ways by keyboard.
        If e.KeyCode = Keys.Up AndAlso TreeViewCopierPolicies.SelectedNode IsNot Nothing AndAlso TreeViewCopierPolicies.SelectedNode.Parent Is Nothing AndAlso TreeViewCopierPolicies.SelectedNode.Index = 0 Then
            txtFilter.Focus()
        End If
    End Sub

    Private Sub txtFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Escape empties the filter, and TextChanged then removes the tree filter.
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' Every keystroke re-filters the tree by node text.
        TreeViewCopierPolicies.Filter = txtFilter.Text
    End Sub
End Class
''' <summary>
''' Works the same as CopierTreeViewDropDown but over the agent commission dictionaries.
''' FillPoliciesTree adds no "not assigned" node for permessionedAgentCommissionPoliciesDicc, so the
''' tree holds no -1 node and SelectValue(-1) returns False here.
''' </summary>
Public Class AgentTreeViewDropDown
    Public WithEvents TreeViewAgentPolicies As New RadTreeView With {.Dock = DockStyle.Fill, .ImageList = My.Forms.frmDealersPolicies.ImageList1, .SortOrder = SortOrder.Ascending, .ShowLines = True}
    Public WithEvents txtFilter As New RadTextBox With {.Dock = DockStyle.Top, .ShowNullText = True, .NullText = My.Resources.GeneralStrings.SearchByPolicyName, .ShowClearButton = True}

    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    Public SelectedValue As Long = 0

    Public Function SelectValue(policyId As Long) As Boolean
        Dim vPolicy As AgentCommissionPolicy = Nothing
        If AgentCommissionPoliciesDicc?.ContainsKey(policyId) OrElse policyId = -1 Then
            If AgentCommissionPoliciesDicc?.ContainsKey(policyId) Then
                vPolicy = AgentCommissionPoliciesDicc(policyId)
            Else
                vPolicy = New AgentCommissionPolicy With {.PolicyId = -1, .PolicyName = My.Resources.GeneralStrings.NotAssigned, .PolicyTypeId = General.PolicyTypeEnum.Policy}
            End If
           
                If vPolicy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                    Return False
                Else

                    Dim treeNode As RadTreeNode = TreeViewAgentPolicies.GetNodeByName(policyId.ToString)
                    If treeNode IsNot Nothing AndAlso dropDown IsNot Nothing Then
                        TreeViewAgentPolicies.InvokeIfRequired(Sub()
                                                                    TreeViewAgentPolicies.SelectedNode = treeNode
                                                                    treeNode.Selected = True
                                                                End Sub)
                        dropDown.Text = treeNode.Text
                        SelectedValue = CLng(treeNode.Name)
                        Return True
                    End If
                    treeNode = Nothing
                End If


        End If
        vPolicy = Nothing
        Return False
    End Function

    Public Sub InitializeTreeView(container As RadPopupContainer, dropDown As RadPopupEditor, selectedPolicyId As Long, callerForm As Form)
        callerForm.InvokeIfRequired(Sub()
                                        Me.dropDown = dropDown
                                        Me.container = container
                                        container.Controls.Clear()
                                        container.Controls.Add(txtFilter)
                                        container.Controls.Add(TreeViewAgentPolicies)
                                        TreeViewAgentPolicies.BringToFront()
                                    End Sub)
        ' This dictionary is one of those that FillPoliciesTree excludes from the "not assigned"
        ' entry.
        PolicyGrouping.FillPoliciesTree(TreeViewAgentPolicies, permessionedAgentCommissionPoliciesDicc, False, False, False, Nothing, txtFilter, callerForm)

        callerForm.InvokeIfRequired(Sub()
                                        ' Same rule as the copier version: only a real id the user
                                        ' may not see gets a placeholder node.
                                        If selectedPolicyId <> 0 AndAlso selectedPolicyId <> -1 AndAlso permessionedAgentCommissionPoliciesDicc.ContainsKey(selectedPolicyId) = False Then
                                            PolicyGrouping.FillNode(Nothing, New AgentCommissionPolicy With {.PolicyId = selectedPolicyId, .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy, .PolicyTypeId = General.PolicyTypeEnum.Policy}, TreeViewAgentPolicies, False, False)
                                        End If
                                    End Sub)
    End Sub
    Private Sub TreeViewAgentPolicies_NodeMouseClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewAgentPolicies.NodeMouseClick
        If e.Node Is Nothing Then Exit Sub
        If SelectValue(e.Node.Name) Then
            dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
        End If
    End Sub

    Private Sub txtFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        If e.KeyCode = Keys.Down Then TreeViewAgentPolicies.Focus()
    End Sub

    Private Sub TreeViewAgentPolicies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewAgentPolicies.PreviewKeyDown
        If e.KeyCode = Keys.Up AndAlso TreeViewAgentPolicies.SelectedNode IsNot Nothing AndAlso TreeViewAgentPolicies.SelectedNode.Parent Is Nothing AndAlso TreeViewAgentPolicies.SelectedNode.Index = 0 Then
            txtFilter.Focus()
        End If
    End Sub

    Private Sub txtFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewAgentPolicies.Filter = txtFilter.Text
    End Sub
End Class
''' <summary>
''' dic parameters are late-bound. They must expose Values, ContainsKey and Item, with entries that
''' have PolicyId, ParentId, PolicyTypeId and PolicyNameWithId.
''' </summary>
Public Class PolicyGrouping

    Public Shared Sub FillPoliciesTree(treeView As RadTreeView, dic As Object, isCanControl As Boolean, isSuperDealer As Boolean, checkedByDefault As Boolean, RootNode As RadTreeNode, txtFilter As RadTextBox, callerForm As Form)
        Try
            If dic Is Nothing Then Exit Sub
            ' Clearing the filter below lets the drop-down TextChanged handlers drop the tree
            ' filter during the rebuild. The saved text is written back at the end, which filters
            ' the new nodes again.
            Dim filterText = txtFilter.Text
            callerForm.InvokeIfRequired(Sub()

                                            txtFilter.Text = String.Empty

                                            treeView.BeginUpdate()
                                            ' With a RootNode, only that node's children are
                                            ' replaced and the rest of the tree is kept.
                                            If RootNode Is Nothing Then
                                                treeView.Nodes.Clear()
                                            Else
                                                RootNode.Nodes.Clear()
                                            End If
                                        End Sub)


            ' The order of Values does not matter: FillPolicyIntoTree inserts parents on demand
            ' and skips ids that already have a node.
            For Each vPolicy In dic.Values
                PolicyGrouping.FillPolicyIntoTree(vPolicy, dic, treeView, checkedByDefault, RootNode)
            Next

            callerForm.InvokeIfRequired(Sub()
                                            If RootNode Is Nothing Then
                                                ' The -1 entry depends on the flags. With
                                                ' isCanControl, it appears only as "super dealer"
                                                ' for a super dealer. Otherwise it appears as "not
                                                ' assigned", unless dic is one of the three listed
                                                ' dictionaries.
                                                If isCanControl Then
                                                    If isSuperDealer Then
                                                        PolicyGrouping.FillNode(Nothing, New AgentCommissionPolicy With {.PolicyId = -1, .PolicyName = My.Resources.GeneralStrings.SuperDealer, .PolicyTypeId = General.PolicyTypeEnum.Policy}, treeView, checkedByDefault, False)
                                                    End If
                                                ElseIf dic IsNot permessionedClientCurrenciesPoliciesDicc And dic IsNot permessionedDealerCurrenciesPoliciesDicc And dic IsNot permessionedAgentCommissionPoliciesDicc Then
                                                    ' Built as AgentCommissionPolicy whatever the
                                                    ' dictionary type. FillNode is late-bound and reads
                                                    ' only the properties.
                                                    PolicyGrouping.FillNode(Nothing, New AgentCommissionPolicy With {.PolicyId = -1, .PolicyName = My.Resources.GeneralStrings.NotAssigned, .PolicyTypeId = General.PolicyTypeEnum.Policy}, treeView, checkedByDefault, False)
                                                End If
                                            End If

                                            treeView.EndUpdate()
                                            txtFilter.Text = filterText
                                        End Sub)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the policy's node already exists or was just added. Example: dic holds 1
    ''' (parent 1), 5 (parent 1) and 9 (parent 5), and 9 comes first. No node "5" exists, so the
    ''' code recurses on 5, then on 1. Policy 1 is self-parented and becomes a top-level node. The
    ''' retry places 5 under 1, then 9 under 5. Later visits to 1 and 5 exit early.
    ''' </summary>
    Public Shared Function FillPolicyIntoTree(vPolicy As Object, dic As Object, treeView As RadTreeView, checkedByDefault As Boolean, RootNode As RadTreeNode) As Boolean
        Dim res As Boolean = False
        ' Node names are policy ids, so an existing node means this policy is already placed.
        If treeView.GetNodeByName(vPolicy.PolicyId) IsNot Nothing Then
            res = True
            Return res
        End If
        Dim ParentNode As RadTreeNode = treeView.GetNodeByName(vPolicy.ParentId)
        If ParentNode Is Nothing Then
            ' A policy that is its own parent is top level: it goes under RootNode, or at the tree
            ' root when RootNode is Nothing.
            If vPolicy.ParentId = vPolicy.PolicyId Then
                res = PolicyGrouping.FillNode(RootNode, vPolicy, treeView, checkedByDefault, False)
            ElseIf dic.ContainsKey(vPolicy.ParentId) Then
                ' The parent is known but not yet in the tree, so the parent is placed first and
                ' the child is retried. If the parent fails, the child is not added and res stays
                ' False.
                Dim ParentPolicy As Object = dic.Item(vPolicy.ParentId)
                If PolicyGrouping.FillPolicyIntoTree(ParentPolicy, dic, treeView, checkedByDefault, RootNode) Then
                    res = PolicyGrouping.FillPolicyIntoTree(vPolicy, dic, treeView, checkedByDefault, RootNode)
                End If
            Else
                ' A policy whose parent is missing from dic is placed at the top level instead of
                ' being dropped.
                Return PolicyGrouping.FillNode(RootNode, vPolicy, treeView, checkedByDefault, False)
            End If
        Else
            res = PolicyGrouping.FillNode(ParentNode, vPolicy, treeView, checkedByDefault, False)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns False only while IsClosing, and then adds no node. A Nothing ParentNode adds the
    ''' node at the tree root. shouldExpand needs a non-Nothing ParentNode; every shown call passes
    ''' False.
    ''' </summary>
    Public Shared Function FillNode(ParentNode As RadTreeNode, vPolicy As Object, treeView As RadTreeView, checkedByDefault As Boolean, shouldExpand As Boolean) As Boolean
        Dim res As Boolean = False
        If IsClosing Then Return False
        Dim node As RadTreeNode

        ' PolicyId is converted to a string for the node name, which matches the lookups by
        ' policyId.ToString and by e.Node.Name.
        Dim key As String = vPolicy.PolicyId
        Dim value As String = vPolicy.PolicyNameWithId
        If vPolicy.PolicyTypeId = General.PolicyTypeEnum.Group Then
            If ParentNode Is Nothing Then
                node = treeView.Nodes.Add(key, value, "Group")
            Else
                node = ParentNode.Nodes.Add(key, value, "Group")
            End If
            res = True
        Else
            If ParentNode Is Nothing Then
                node = treeView.Nodes.Add(key, value, "Policy")
            Else
                node = ParentNode.Nodes.Add(key, value, "Policy")
            End If
            res = True
        End If
        ' Every node added in one rebuild shares the same check state.
        node.Checked = checkedByDefault
        If shouldExpand Then ParentNode.Expand()
        ' Self-parented (top-level) nodes start expanded.
        If vPolicy.PolicyId = vPolicy.ParentId Then node.Expand()
        Return res
    End Function
    ''' <summary>
    ''' Binds the dictionary entries to the list. Display and value paths go through Value because
    ''' each bound item is a key/value pair. The earlier selection is reapplied after rebinding; for
    ''' example, a selection of 7 before the call is selected again afterwards.
    ''' </summary>
    Public Shared Sub FillParentsInsideDropDown(list As RadDropDownList, dic As Object)
        Try
            Dim selected As Long = -1
            If list.SelectedValue IsNot Nothing Then selected = list.SelectedValue
            list.DisplayMember = "Value.PolicyName"
            list.ValueMember = "Value.PolicyId"
            list.DataSource = dic
            ' Only non-negative ids are restored, so having no earlier selection, or -1, leaves
            ' the list on whatever the new binding selects.
            If selected > -1 Then
                list.SelectedValue = selected
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
