' Presents dealer currencies policies as a searchable tree in a popup editor and reports the
' chosen one back. InitializeTreeView must be called before anything else. It places the filter
' box and tree in the popup container, fills the tree from the permessioned dealer dictionary and,
' if needed, adds a node for a selected id outside it. SelectValue, reached directly or through a
' node click, updates the editor text and SelectedValue, and key handlers pass focus between box
' and tree.
Imports CyteTro.General
Imports CyteTro.mGeneral
Imports Telerik.WinControls.UI

Public Class DealerCurrenciesTreeViewDropDown
    Public WithEvents TreeViewDealerCurrenciesPolicies As New RadTreeView With {
         .Dock = DockStyle.Fill,
         .ImageList = frmDealersPolicies.ImageList1,
         .SortOrder = SortOrder.Ascending,
         .ShowLines = True
    }
    Public WithEvents txtFilter As New RadTextBox With {.Dock = DockStyle.Top, .ShowNullText = True, .NullText = My.Resources.GeneralStrings.SearchByPolicyName, .ShowClearButton = True}
    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    ''' <summary>
    ''' Keeps 0 until a call to SelectValue succeeds.
    ''' </summary>
    Public SelectedValue As Long = 0

    ''' <summary>
    ''' Succeeds only when three things hold: the id is a non-group entry of
    ''' dealerCurrenciesPoliciesDicc, the tree has a node with that name, and dropDown has been set
    ''' by InitializeTreeView. When it returns False, no state changes.
    ''' </summary>
    Public Function SelectValue(ByVal policyId As Long) As Boolean
        If dealerCurrenciesPoliciesDicc?.ContainsKey(policyId) AndAlso
            dealerCurrenciesPoliciesDicc(policyId).PolicyTypeId <> PolicyTypeEnum.Group Then
            Dim Node = TreeViewDealerCurrenciesPolicies.GetNodeByName(policyId)
            If Node IsNot Nothing AndAlso dropDown IsNot Nothing Then
                ' Only the selection goes through InvokeIfRequired; the text and value assignments
                ' below run directly on the caller's thread.
                TreeViewDealerCurrenciesPolicies.InvokeIfRequired(Sub()
                                                              TreeViewDealerCurrenciesPolicies.SelectedNode = Node
                                                              Node.Selected = True
                                                          End Sub)
                dropDown.Text = Node.Text
                SelectedValue = Node.Name
                Return True
            Else
                Node = Nothing
            End If
        End If
        Return False
    End Function

    Public Sub InitializeTreeView(ByVal container As RadPopupContainer, ByVal dropDown As RadPopupEditor,
                                  ByVal selectedPolicyId As Long, ByVal callerForm As Form)
        callerForm.InvokeIfRequired(Sub()
                                        Me.dropDown = dropDown
                                        Me.container = container
                                        ' Clearing first leaves only this box and tree in a
                                        ' container that may be reused.
                                        container.Controls.Clear()
                                        container.Controls.Add(txtFilter)
                                        container.Controls.Add(TreeViewDealerCurrenciesPolicies)
                                        ' The front-most docked control is laid out last, so the
                                        ' Fill tree takes whatever space the top-docked box
                                        ' leaves.
                                        TreeViewDealerCurrenciesPolicies.BringToFront()
                                    End Sub)
        PolicyGrouping.FillPoliciesTree(TreeViewDealerCurrenciesPolicies, permessionedDealerCurrenciesPoliciesDicc,
                                        False, False, False, Nothing, txtFilter, callerForm)
        callerForm.InvokeIfRequired(Sub()
                                        ' Example: a selectedPolicyId of 7 that is missing from
                                        ' the permessioned dictionary gets a policy node labelled
                                        ' NoPrivPolicy after the fill. An id of 0, or a permitted
                                        ' id, adds nothing.
                                        If selectedPolicyId <> 0 AndAlso Not permessionedDealerCurrenciesPoliciesDicc.ContainsKey(selectedPolicyId) Then
                                            Dim policy = New DealerCurrenciesPolicy With {
                                                       .PolicyId = selectedPolicyId,
                                                       .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy,
                                                       .PolicyTypeId = PolicyTypeEnum.Policy
                                                   }
                                            PolicyGrouping.FillNode(Nothing, policy, TreeViewDealerCurrenciesPolicies, False, False)
                                        End If
                                    End Sub)
    End Sub

    Private Sub TreeViewDealerCurrenciesPolicies_NodeMouseClick(ByVal sender As Object, ByVal e As RadTreeViewEventArgs) Handles TreeViewDealerCurrenciesPolicies.NodeMouseClick
        If Not e.Node Is Nothing Then
            ' The popup closes only on success, so it stays open when a group node is clicked.
            If SelectValue(e.Node.Name) Then
                dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
            End If
        End If
    End Sub

    Private Sub txtFilter_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewDealerCurrenciesPolicies.Focus()
        End If
    End Sub

    Private Sub TreeViewDealerCurrenciesPolicies_PreviewKeyDown(ByVal sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewDealerCurrenciesPolicies.PreviewKeyDown
        ' Only the first root node sends Up back to the filter box, so Up anywhere else still
        ' moves within the tree.
        If e.KeyCode = Keys.Up AndAlso TreeViewDealerCurrenciesPolicies.SelectedNode IsNot Nothing AndAlso TreeViewDealerCurrenciesPolicies.SelectedNode.Parent Is Nothing AndAlso TreeViewDealerCurrenciesPolicies.SelectedNode.Index = 0 Then
            txtFilter.Focus()
        End If
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Clearing the box fires TextChanged, which removes the tree filter.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewDealerCurrenciesPolicies.Filter = txtFilter.Text
    End Sub
End Class
