' Shows client currencies policies as a filterable tree inside a popup editor and writes the
' picked policy back to it. InitializeTreeView must run first: it puts the filter box and tree in
' the popup container, fills the tree, and may add a node for a current choice that lies outside
' the permessioned set. SelectValue sets the editor text and SelectedValue, and it runs either
' when called directly or on a node click. Key handlers move focus between the box and the tree.
Imports CyteTro.General
Imports CyteTro.mGeneral
Imports Telerik.WinControls.UI

Public Class ClientCurrenciesTreeViewDropDown
    Public WithEvents TreeViewClientCurrenciesPolicies As New RadTreeView With {
         .Dock = DockStyle.Fill,
         .ImageList = frmDealersPolicies.ImageList1,
         .SortOrder = SortOrder.Ascending,
         .ShowLines = True
    }
    Public WithEvents txtFilter As New RadTextBox With {.Dock = DockStyle.Top, .ShowNullText = True, .NullText = My.Resources.GeneralStrings.SearchByPolicyName, .ShowClearButton = True}
    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    ''' <summary>
    ''' Stays 0 until SelectValue succeeds.
    ''' </summary>
    Public SelectedValue As Long = 0

    ''' <summary>
    ''' Returns True only for a non-group entry of clientCurrenciesPoliciesDicc that has a node of
    ''' that name, and only once InitializeTreeView has set dropDown. Otherwise nothing changes, so
    ''' group nodes can't be chosen.
    ''' </summary>
    Public Function SelectValue(ByVal policyId As Long) As Boolean
        If clientCurrenciesPoliciesDicc?.ContainsKey(policyId) AndAlso
            clientCurrenciesPoliciesDicc(policyId).PolicyTypeId <> PolicyTypeEnum.Group Then
            Dim Node = TreeViewClientCurrenciesPolicies.GetNodeByName(policyId)
            If Node IsNot Nothing AndAlso dropDown IsNot Nothing Then
                ' Only the tree selection goes through InvokeIfRequired; the editor text and
                ' SelectedValue below are assigned directly on the calling thread.
                TreeViewClientCurrenciesPolicies.InvokeIfRequired(Sub()
                                                              TreeViewClientCurrenciesPolicies.SelectedNode = Node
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

    Public Sub InitializeTreeView(ByVal container As RadPopupContainer, ByVal dropDown As RadPopupEditor, ByVal selectedPolicyId As Long, ByVal callerForm As Form)
        callerForm.InvokeIfRequired(Sub()
                                        Me.dropDown = dropDown
                                        Me.container = container
                                        container.Controls.Clear()
                                        container.Controls.Add(txtFilter)
                                        container.Controls.Add(TreeViewClientCurrenciesPolicies)
                                        ' Docking is laid out from the back of the z-order, so
                                        ' bringing the Fill tree to front lets it take the space
                                        ' left under the top-docked filter box.
                                        TreeViewClientCurrenciesPolicies.BringToFront()
                                    End Sub)
        ' Runs between the two invokes so the placeholder step below works on the already filled
        ' tree.
        PolicyGrouping.FillPoliciesTree(TreeViewClientCurrenciesPolicies, permessionedClientCurrenciesPoliciesDicc,
                                        False, False, False, Nothing, txtFilter, callerForm)
        callerForm.InvokeIfRequired(Sub()
                                        ' Example: id 0 adds nothing, and neither does id 42 when
                                        ' it is in the permessioned dictionary. If 42 is absent, a
                                        ' policy node labelled with the NoPrivPolicy text is added
                                        ' so the current choice still appears.
                                        If selectedPolicyId <> 0 AndAlso Not permessionedClientCurrenciesPoliciesDicc.ContainsKey(selectedPolicyId) Then
                                            Dim policy = New ClientCurrenciesPolicy With {
                                                       .PolicyId = selectedPolicyId,
                                                       .PolicyName = My.Resources.GeneralStrings.NoPrivPolicy,
                                                       .PolicyTypeId = PolicyTypeEnum.Policy
                                                   }
                                            PolicyGrouping.FillNode(Nothing, policy, TreeViewClientCurrenciesPolicies, False, False)
                                        End If
                                    End Sub)
    End Sub

    Private Sub TreeViewClientCurrenciesPolicies_NodeMouseClick(ByVal sender As Object, ByVal e As RadTreeViewEventArgs) Handles TreeViewClientCurrenciesPolicies.NodeMouseClick
        If Not e.Node Is Nothing Then
            ' A group node makes SelectValue return False, which leaves the popup open.
            If SelectValue(e.Node.Name) Then
                dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
            End If
        End If
    End Sub

    Private Sub txtFilter_KeyUp(ByVal sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewClientCurrenciesPolicies.Focus()
        End If
    End Sub

    Private Sub TreeViewClientCurrenciesPolicies_PreviewKeyDown(ByVal sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewClientCurrenciesPolicies.PreviewKeyDown
        ' Up on the first root node hands focus back to the filter box, the reverse of Down in
        ' txtFilter_KeyUp.
        If e.KeyCode = Keys.Up AndAlso TreeViewClientCurrenciesPolicies.SelectedNode IsNot Nothing AndAlso TreeViewClientCurrenciesPolicies.SelectedNode.Parent Is Nothing AndAlso TreeViewClientCurrenciesPolicies.SelectedNode.Index = 0 Then
            txtFilter.Focus()
        End If
    End Sub

    Private Sub txtFilter_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Clearing the box raises TextChanged, which empties the tree filter.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        TreeViewClientCurrenciesPolicies.Filter = txtFilter.Text
    End Sub


End Class
