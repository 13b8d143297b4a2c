' Lets the user pick client policies from searchable lists and trees and copies the picks back
' into frmNewEditClient's own selectors. ShowForm is the entry point: it fills the generic list
' and the four policy trees, enables the robo, copier and agent groups from the logged dealer's
' rights, then shows the form. The filter boxes and trees share keyboard handlers, so Down moves
' from a box into its tree and Up on the first root node moves back. btnSubmit_Click writes the
' choices across only on submit, and Cancel closes without changing anything.
Imports Telerik.WinControls.UI

Public Class frmAdvancedAssignment

    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        Try

            '### UPDATING ###
            'currencies
            If Me.TreeViewClientCurrencies.SelectedNode IsNot Nothing Then
                ' The id of the chosen currency node is passed to both the currency and the
                ' mandatory-scripts dropdowns.
                frmNewEditClient.CurrencyPolicyDropDown.SelectValue(CLng(TreeViewClientCurrencies.SelectedNode.Name))
                frmNewEditClient.MandatoryScriptsPolicyDropDown.SelectValue(CLng(TreeViewClientCurrencies.SelectedNode.Name))
            End If

            'generic
            If Me.lvwGenericPolicy.SelectedItem IsNot Nothing AndAlso
               Me.lvwGenericPolicy.SelectedItem.Value IsNot Nothing Then

                ' SelectedItem.Value is the PolicyId, because FillGenericPolicies sets ValueMember
                ' to "Value.PolicyId".
                frmNewEditClient.DropDownGenericPolicy.SelectedValue = lvwGenericPolicy.SelectedItem.Value
            End If

            'robo
            If Me.TreeViewRobo.SelectedNode IsNot Nothing Then
                frmNewEditClient.RoboPolicyDropDown.SelectValue(CLng(TreeViewRobo.SelectedNode.Name))
            End If

            'copier
            If Me.TreeViewCopier.SelectedNode IsNot Nothing Then
                frmNewEditClient.CopierPolicyDropDown.SelectValue(CLng(TreeViewCopier.SelectedNode.Name))
            End If

            'agents
            If Me.TreeViewAgent.SelectedNode IsNot Nothing AndAlso
               GetPolicyType(CLng(TreeViewAgent.SelectedNode.Name), permessionedAgentCommissionPoliciesDicc) = General.PolicyTypeEnum.Policy Then
                ' The receiving method takes a list, so the single chosen id is wrapped as a
                ' one-element list of UserAgentCommissionPolicyAccountDTOS.
                Dim _UserAgentCommissionPolicyAccountDTOS As New List(Of UserAgentCommissionPolicyAccountDTOS)
                _UserAgentCommissionPolicyAccountDTOS.Add(New UserAgentCommissionPolicyAccountDTOS With {.AgentCommissionPolicyId = CLng(TreeViewAgent.SelectedNode.Name)})
                frmNewEditClient.SetFilledAgentCommissionPolicyAccountDTOS(_UserAgentCommissionPolicyAccountDTOS)
            End If

            ' Close is reached only when every step above succeeds. After an exception the error
            ' is logged and the form stays open.
            Me.Close()

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Binds the generic policies to the list view. It works on a copy of
    ''' mGeneral.permessionedClientGenericPoliciesDicc, so the list is not bound directly to the
    ''' shared dictionary.
    ''' </summary>
    Public Sub FillGenericPolicies()

        ' The old binding is cleared first. When there are no policies, the list stays empty
        ' instead of showing stale entries.
        Me.lvwGenericPolicy.DataSource = Nothing
        Dim tmpDictionary As Dictionary(Of Long, ClientGenericPolicy) = New Dictionary(Of Long, ClientGenericPolicy)(mGeneral.permessionedClientGenericPoliciesDicc)

        If tmpDictionary.Count = 0 Then
            tmpDictionary = Nothing
            Exit Sub
        End If

        ' A BindingSource over a dictionary yields KeyValuePair items, so both members reach into
        ' the pair's Value.
        lvwGenericPolicy.DisplayMember = "Value.PolicyName"
        lvwGenericPolicy.ValueMember = "Value.PolicyId"
        lvwGenericPolicy.DataSource = New BindingSource(tmpDictionary, Nothing)
        ' Selection is cleared after binding. Submit then leaves the generic policy unchanged
        ' unless the user picks one.
        lvwGenericPolicy.SelectedItem = Nothing
        tmpDictionary = Nothing

    End Sub

    Public Sub FillCurrencyPolicies()
        ' ShowForm runs this and the other three tree fillers at the same time on Task.Run
        ' threads. Each passes its own tree, dictionary and filter box to
        ' PolicyGrouping.FillPoliciesTree, along with this form.
        PolicyGrouping.FillPoliciesTree(TreeViewClientCurrencies, permessionedClientCurrenciesPoliciesDicc, False, False, False, Nothing, Me.txtClientCurrenciesFilter, Me)
    End Sub
    Public Sub FillRoboDealerPolicies()
        PolicyGrouping.FillPoliciesTree(TreeViewRobo, permessionedRoboDealerPoliciesDicc, False, False, False, Nothing, Me.txtRoboFilter, Me)
    End Sub

    Public Sub FillAccountCopierPolicies()
        PolicyGrouping.FillPoliciesTree(TreeViewCopier, permessionedAccountCopierPoliciesDicc, False, False, False, Nothing, Me.txtCopierFilter, Me)
    End Sub

    Public Sub FillAgentCommissionPolicies()
        PolicyGrouping.FillPoliciesTree(TreeViewAgent, permessionedAgentCommissionPoliciesDicc, False, False, False, Nothing, Me.txtAgentFilter, Me)
    End Sub

    ''' <summary>
    ''' Hides list items whose text does not contain the filter text, ignoring case. For example,
    ''' "eur" keeps "EUR Standard" visible and hides "USD Basic". Nothing is hidden when the filter
    ''' is empty, and null arguments do nothing.
    ''' </summary>
    Public Sub FilterPolicies(ByVal lvw As RadListView, ByVal txtFilter As RadTextBox)
        If lvw Is Nothing Then Exit Sub

        If txtFilter Is Nothing Then Exit Sub

        If txtFilter.Text = "" Then
            For Each item In lvw.Items
                item.Visible = True
            Next
        Else
            For Each item In lvw.Items
                If item.Text.ToLower.Contains(txtFilter.Text.ToLower) Then
                    item.Visible = True
                Else
                    item.Visible = False
                End If
            Next
        End If
    End Sub

#Region " > ... GENERIC ... "
    Private Sub txtGenericFilter_TextChanged(sender As Object, e As EventArgs) Handles txtGenericFilter.TextChanged
        FilterPolicies(Me.lvwGenericPolicy, Me.txtGenericFilter)
    End Sub
#End Region

#Region " > ... FILTER ... "
    ''' <summary>
    ''' Pressing Down in a filter box moves focus into its tree. The same pattern repeats below for
    ''' the robo, copier and agent trees.
    ''' </summary>
    Private Sub txtClientCurrenciesFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtClientCurrenciesFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            Me.TreeViewClientCurrencies.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up on the first root node (no parent, index 0) has nowhere to go inside the tree, so focus
    ''' returns to the filter box. Up on any other node is left to the tree's normal handling.
    ''' </summary>
    Private Sub TreeViewClientCurrencies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewClientCurrencies.PreviewKeyDown
        'MANUAL SUPPORT FOR KEY UP
        If e.KeyCode = Keys.Up Then
            If Me.TreeViewClientCurrencies.SelectedNode IsNot Nothing Then
                If Me.TreeViewClientCurrencies.SelectedNode.Parent Is Nothing AndAlso
                   Me.TreeViewClientCurrencies.SelectedNode.Index = 0 Then
                    'FIRST NODE PARENT SELECTED AND TXTFILTER ISN'T-> GO TO FIILTER
                    Me.txtClientCurrenciesFilter.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtClientCurrenciesFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClientCurrenciesFilter.KeyPress
        ' Keys.Escape converts to the Escape character. Clearing the box raises TextChanged, which
        ' resets the tree filter and shows all nodes again.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.txtClientCurrenciesFilter.Clear()
        End If
    End Sub
    Private Sub txtClientCurrenciesFilter_TextChanged(sender As Object, e As EventArgs) Handles txtClientCurrenciesFilter.TextChanged
        ' Filtering is left to the tree's own Filter property, unlike the generic list, which uses
        ' FilterPolicies.
        Me.TreeViewClientCurrencies.Filter = Me.txtClientCurrenciesFilter.Text
    End Sub
    Private Sub txtRoboFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtRoboFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            Me.TreeViewRobo.Focus()
        End If
    End Sub
    Private Sub TreeViewRobo_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewRobo.PreviewKeyDown
        'MANUAL SUPPORT FOR KEY UP
        If e.KeyCode = Keys.Up Then
            If Me.TreeViewRobo.SelectedNode IsNot Nothing Then
                If Me.TreeViewRobo.SelectedNode.Parent Is Nothing AndAlso
                   Me.TreeViewRobo.SelectedNode.Index = 0 Then
                    'FIRST NODE PARENT SELECTED AND TXTFILTER ISN'T-> GO TO FIILTER
                    Me.txtRoboFilter.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtRoboFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRoboFilter.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.txtRoboFilter.Clear()
        End If
    End Sub
    Private Sub txtRoboFilter_TextChanged(sender As Object, e As EventArgs) Handles txtRoboFilter.TextChanged
        Me.TreeViewRobo.Filter = Me.txtRoboFilter.Text
    End Sub
    Private Sub txtCopierFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCopierFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            Me.TreeViewCopier.Focus()
        End If
    End Sub
    Private Sub TreeViewCopier_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewCopier.PreviewKeyDown
        'MANUAL SUPPORT FOR KEY UP
        If e.KeyCode = Keys.Up Then
            If Me.TreeViewCopier.SelectedNode IsNot Nothing Then
                If Me.TreeViewCopier.SelectedNode.Parent Is Nothing AndAlso
                   Me.TreeViewCopier.SelectedNode.Index = 0 Then
                    'FIRST NODE PARENT SELECTED AND TXTFILTER ISN'T-> GO TO FIILTER
                    Me.txtCopierFilter.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtCopierFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCopierFilter.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.txtCopierFilter.Clear()
        End If
    End Sub
    Private Sub txtCopierFilter_TextChanged(sender As Object, e As EventArgs) Handles txtCopierFilter.TextChanged
        Me.TreeViewCopier.Filter = Me.txtCopierFilter.Text
    End Sub
    Private Sub txtAgentFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAgentFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            Me.TreeViewAgent.Focus()
        End If
    End Sub
    Private Sub TreeViewAgent_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewAgent.PreviewKeyDown
        'MANUAL SUPPORT FOR KEY UP
        If e.KeyCode = Keys.Up Then
            If Me.TreeViewAgent.SelectedNode IsNot Nothing Then
                If Me.TreeViewAgent.SelectedNode.Parent Is Nothing AndAlso
                   Me.TreeViewAgent.SelectedNode.Index = 0 Then
                    'FIRST NODE PARENT SELECTED AND TXTFILTER ISN'T-> GO TO FIILTER
                    Me.txtAgentFilter.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtAgentFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAgentFilter.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.txtAgentFilter.Clear()
        End If
    End Sub
    Private Sub txtAgentFilter_TextChanged(sender As Object, e As EventArgs) Handles txtAgentFilter.TextChanged
        Me.TreeViewAgent.Filter = Me.txtAgentFilter.Text
    End Sub
#End Region

    ''' <summary>
    ''' Async Sub, so callers cannot await it. The shared flag in mGeneral turns away any call that
    ''' arrives while a previous one is still loading.
    ''' </summary>
    Public Async Sub ShowForm(owner As IWin32Window)


        If mGeneral.ShowFormAdvancePolicyAssignmentFormInProccess Then
            Exit Sub
        End If
        mGeneral.ShowFormAdvancePolicyAssignmentFormInProccess = True


        Dim taskList As New List(Of Task)

        'FILL GENERIC POLICIES
        FillGenericPolicies()

        taskList.Add(Task.Run(Sub()
                                  FillCurrencyPolicies()
                              End Sub))

        taskList.Add(Task.Run(Sub()
                                  FillRoboDealerPolicies()
                              End Sub))

        taskList.Add(Task.Run(Sub()
                                  FillAccountCopierPolicies()
                              End Sub))

        taskList.Add(Task.Run(Sub()
                                  FillAgentCommissionPolicies()
                              End Sub))

        ' Awaiting all four tasks means the group enabling and Show below run only after every
        ' tree is filled. In WinForms the code after Await resumes on the UI thread.
        Await Task.WhenAll(taskList)


        ' Each group needs three things to be enabled: a logged dealer policy, the matching
        ' per-dealer right, and the global Enable flag. If any one is missing, the group stays
        ' disabled.
        If (loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.canAssignRoboPolicy) AndAlso EnableRobo Then
            Me.grpRoboPolicy.Enabled = True
        Else
            Me.grpRoboPolicy.Enabled = False
        End If

        If (loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.canAssignAccountCopierPolicy) AndAlso EnableAccountCopier Then
            Me.grpAccountCopierPolicy.Enabled = True
        Else
            Me.grpAccountCopierPolicy.Enabled = False
        End If

        If (loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.canAssignAgentCommissionPolicy) AndAlso EnableAgentCommission Then
            Me.grpAgentCommissionPolicy.Enabled = True
        Else
            Me.grpAgentCommissionPolicy.Enabled = False
        End If

        ' The form may have been closed and disposed during the await, or already shown by an
        ' earlier call. Show runs only when it is neither.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then
            Me.Show(owner)
        End If

        ' Clearing the flag lets the next ShowForm call load the form again.
        mGeneral.ShowFormAdvancePolicyAssignmentFormInProccess = False

    End Sub

End Class
