' Offers robo dealer policies as a filterable tree in a popup editor and passes the chosen policy
' back. InitializeTreeView comes first: it installs the filter box and tree, fills the tree from
' the permessioned robo dictionary, and may add a node for a selected id outside it. SelectValue,
' called directly or from a node click, sets the editor text and SelectedValue. Besides dictionary
' ids, it also accepts -1 as a not-assigned entry. Key handlers move focus between box and tree.
Imports CyteTro.General
Imports CyteTro.mGeneral
Imports Telerik.WinControls.UI

Public Class RoboTreeViewDropDown
    Public WithEvents TreeViewRoboPolicies As New RadTreeView With {
         .Dock = DockStyle.Fill,
         .ImageList = frmDealersPolicies.ImageList1,
         .SortOrder = SortOrder.Ascending,
         .ShowLines = True
    }
    Public WithEvents txtFilter As New RadTextBox With {.Dock = DockStyle.Top, .ShowNullText = True, .NullText = My.Resources.GeneralStrings.SearchByPolicyName, .ShowClearButton = True}
    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    ''' <summary>
    ''' Stays 0 until SelectValue succeeds, which may also set it to -1.
    ''' </summary>
    Public SelectedValue As Long = 0

    Public Function SelectValue(ByVal policyId As Long) As Boolean
        Dim policy As RoboDealerPolicy = Nothing
        ' -1 passes even when roboDealerPoliciesDicc lacks it. In that case a policy named with
        ' the NotAssigned text and typed as Policy is built, so the group check below lets it
        ' through.
        If roboDealerPoliciesDicc?.ContainsKey(policyId) OrElse policyId = -1 Then
            If roboDealerPoliciesDicc?.ContainsKey(policyId) Then
                policy = roboDealerPoliciesDicc(policyId)
            Else
                policy = New RoboDealerPolicy With {.PolicyId = -1, .PolicyName = My.Resources.GeneralStrings.NotAssigned, .PolicyTypeId = PolicyTypeEnum.Policy}
            End If
            ' Example: a group id returns False. -1 or a policy id continues, but it still needs a
            ' node of that name and a set dropDown to return True.
            If policy.PolicyTypeId <> PolicyTypeEnum.Group Then
                Dim Node = TreeViewRoboPolicies.GetNodeByName(policyId)
                If Node IsNot Nothing AndAlso dropDown IsNot Nothing Then
                    ' Only the tree selection goes through InvokeIfRequired; the text and value
                    ' are assigned directly on the caller's thread.
                    TreeViewRoboPolicies.InvokeIfRequired(Sub()
                                                              TreeViewRoboPolicies.SelectedNode = Node
                                                              Node.Selected = True
                                                          End Sub)
                    dropDown.Text = Node.Text
                    SelectedValue = Node.Name
                    Return True
                Else
                    Node = Nothing
                End If
            End If
        End If
        policy = Nothing
        Return False
    End Function

    Public Sub InitializeTreeView(ByVal container As RadPopupContainer, ByVal dropDown As RadPopupEditor, ByVal selectedPolicyId As Long, ByVal callerForm As Form)
        callerForm.InvokeIfRequired(Sub()
                                        Me.dropDown = dropDown
                                        Me.container = container
                                        container.Controls.Clear()
                                        container.Controls.Add(txtFilter)
                                        container.Controls.Add(TreeViewRoboPolicies)
                                        ' Bringing the Fill tree to front makes it dock last, into
                                        ' the space below the top-docked filter box.
                                        TreeViewRoboPolicies.BringToFront()
                                    End Sub)
        ' Runs between the invokes so the node added below goes into the already filled tree.
        PolicyGrouping.FillPoliciesTree(TreeViewRoboPolicies, permessionedRoboDealerPoliciesDicc,
                                        False, False, False, Nothing, txtFilter, callerForm)
        callerForm.InvokeIfRequired(Sub()
                                        ' Both 0 and -1 are excluded here, because -1 is treated
                                        ' as not assigned in SelectValue instead. Only an
                                        ' unpermitted real id, say 42, gets a node labelled
                                        ' NoPrivPolicy.
                                        If selectedPolicyId <> 0 AndAlso
                                        selectedPolicyId <> -1 AndAlso
                                        Not permessionedRoboDealerPoliciesDicc.ContainsKey(selectedPolicyId) Then
                                            Dim policy = New RoboDealerPolicy With {
                                                      .PolicyId = selectedPolicyId,
                                                      .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy,
                                                      .PolicyTypeId = PolicyTypeEnum.Policy
                                                  }
                                            PolicyGrouping.FillNode(Nothing, policy, TreeViewRoboPolicies, False, False)
                                        End If
                                    End Sub)
    End Sub

    Private Sub TreeViewRoboPolicies_NodeMouseClick(ByVal sender As Object, ByVal e As RadTreeViewEventArgs) Handles TreeViewRoboPolicies.NodeMouseClick
        If Not e.Node Is Nothing Then
            ' A group node fails SelectValue, so the popup stays open.
            If SelectValue(e.Node.Name) Then
                dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
            End If
        End If
    End Sub

    Private Sub txtFilter_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewRoboPolicies.Focus()
        End If
    End Sub

    Private Sub TreeViewRoboPolicies_PreviewKeyDown(ByVal sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewRoboPolicies.PreviewKeyDown
        ' Up leaves the tree for the filter box only from the first root node, reversing the Down
        ' key in txtFilter_KeyUp.
        If e.KeyCode = Keys.Up AndAlso TreeViewRoboPolicies.SelectedNode IsNot Nothing AndAlso TreeViewRoboPolicies.SelectedNode.Parent Is Nothing AndAlso TreeViewRoboPolicies.SelectedNode.Index = 0 Then
            txtFilter.Focus()
        End If
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Clearing the box triggers TextChanged, which drops the tree filter.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewRoboPolicies.Filter = txtFilter.Text
    End Sub

End Class
