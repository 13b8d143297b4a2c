' Manages a client's list of agent commission policy and account pairs, keeping a string-keyed
' dictionary, a binding source and a Telerik grid in step. Each pair is keyed as
' "PolicyId#AccountId". Add, update, delete and clear all go through AddAgentPolicyToDictionary
' and DeleteAgentPolicyFromDictionary, so the dictionary and the binding source change together,
' and each change pushes the full value list back to frmNewEditClient. Selecting a pair stores its
' key in GroupSelectedPolicy.Tag, which Update and Delete read. ShowForm loads the list, shows the
' form and builds the policy dropdown before picking a default row.
Imports Telerik.WinControls.UI

Public Class frmAgentPolicyManager
    ''' <summary>
    ''' Keyed by "PolicyId#AccountId"; for example, policy 5 with account 1001 gives "5#1001". Every
    ''' lookup in this form rebuilds the key in this format.
    ''' </summary>
    Public agentPoliciesDic As New Dictionary(Of String, UserAgentCommissionPolicyAccountDTOS)
    ''' <summary>
    ''' Bound to the grid; its DataSource is Nothing whenever the dictionary is empty.
    ''' </summary>
    Public agentPoliciesBindingSource As New SafeBindingSource()
    ''' <summary>
    ''' Rebuilt on each FillAgentCommissionPolicies call; it stays Nothing until that first call, so
    ''' every reader here uses ?. or a null check.
    ''' </summary>
    Public AgentPolicyDropDown As AgentTreeViewDropDown

#Region "Methods"

    ''' <summary>
    ''' Rebuilds the dropdown preselected to selectedPolicyId, then tries to restore the value that
    ''' was selected before. ShowForm runs this on a background task, which is why the note goes
    ''' through InvokeIfRequired.
    ''' </summary>
    Public Sub FillAgentCommissionPolicies(selectedPolicyId As Long)
        Dim selected As Long = 0
        If AgentPolicyDropDown IsNot Nothing Then
            selected = AgentPolicyDropDown.SelectedValue
        End If

        AgentPolicyDropDown = New AgentTreeViewDropDown()
        AgentPolicyDropDown.InitializeTreeView(Me.AgentContainer,
                             Me.DropDownAgentCommissionPolicy, selectedPolicyId, Me)

        ' Zero means nothing was selected before, so there is nothing to restore and no note.
        If selected <> 0 Then
            ' If had selected, try to restore the same selection if it still exist
            If Not AgentPolicyDropDown.SelectValue(selected) Then
                Me.InvokeIfRequired(Sub() mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.AgentPolicyWasChanged, False))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while finalizingSystem is set; otherwise it points the grid at the binding
    ''' source.
    ''' </summary>
    Public Sub BindAgentPolicies()
        If finalizingSystem Then Return

        ' An empty dictionary detaches the data source rather than binding an empty collection;
        ' AddAgentPolicyToDictionary relies on this to rebind when the first entry arrives.
        If agentPoliciesDic.Count = 0 Then
            agentPoliciesBindingSource.DataSource = Nothing
        Else
            agentPoliciesBindingSource.AllowNew = True
            agentPoliciesBindingSource.DataSource = agentPoliciesDic.Values
        End If
        ' BeginUpdate and EndUpdate wrap the DataSource change so the grid is redrawn once.
        dgrdAgents.BeginUpdate()
        dgrdAgents.DataSource = agentPoliciesBindingSource
        dgrdAgents.EndUpdate()
    End Sub
    ''' <summary>
    ''' A pair whose key already exists is ignored, so duplicates never reach the grid.
    ''' </summary>
    Public Sub AddAgentPolicyToDictionary(agentPolicy As UserAgentCommissionPolicyAccountDTOS)
        If finalizingSystem Then Return

        If Not agentPoliciesDic.ContainsKey($"{agentPolicy.AgentCommissionPolicyId}#{agentPolicy.AgentCommissionAccountId}") Then
            agentPoliciesDic.Add($"{agentPolicy.AgentCommissionPolicyId}#{agentPolicy.AgentCommissionAccountId}", agentPolicy)
            ' With one entry the binding source had DataSource Nothing, so a full rebind is needed
            ' instead of Add.
            If agentPoliciesDic.Count = 1 Then
                BindAgentPolicies()
                Return
            End If
            agentPoliciesBindingSource.Add(agentPolicy)
        End If
    End Sub
    ''' <summary>
    ''' An unknown key is ignored.
    ''' </summary>
    Public Sub DeleteAgentPolicyFromDictionary(key As String)
        If finalizingSystem Then Return

        If agentPoliciesDic.ContainsKey(key) Then
            ' The item must be removed from the binding source before the dictionary entry,
            ' because the dictionary supplies the object to remove.
            agentPoliciesBindingSource.Remove(agentPoliciesDic(key))
            agentPoliciesDic.Remove(key)
            If agentPoliciesDic.Count = 0 Then
                agentPoliciesBindingSource.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the clicked row's pair by rebuilding its key from the two id cells and selects it.
    ''' </summary>
    Private Sub dgrdAgents_CellClick(sender As System.Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAgents.CellClick
        ' Negative row indexes are not data rows, so they are skipped.
        If e.RowIndex > -1 Then
            Dim agentPolicy As UserAgentCommissionPolicyAccountDTOS = Nothing
            If agentPoliciesDic.ContainsKey(dgrdAgents.Rows(e.RowIndex).Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value & "#" & dgrdAgents.Rows(e.RowIndex).Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value) Then
                agentPolicy = agentPoliciesDic(dgrdAgents.Rows(e.RowIndex).Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value & "#" & dgrdAgents.Rows(e.RowIndex).Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value)
            End If
            If agentPolicy IsNot Nothing Then
                FillSelectedAgentPolicy(agentPolicy)
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtAccount_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAccount.KeyPress
        DontAllowLettersOnTextKeyPress(txtAccount, sender, e)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub
    ''' <summary>
    ''' Builds a new pair from the dropdown and the account box; an existing key only shows the
    ''' AlreadyExist note.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim key As String = $"{Me.AgentPolicyDropDown?.SelectedValue}#{Me.txtAccount.Text}"
            If agentPoliciesDic.ContainsKey(key) Then
                SetNote(lblNote, $"{My.Resources.GeneralStrings.AlreadyExist}", False)
            Else
                Dim agentPolicy As New UserAgentCommissionPolicyAccountDTOS With {
                    .AgentCommissionPolicyId = Me.AgentPolicyDropDown?.SelectedValue,
                    .AgentCommissionAccountId = Me.txtAccount.Text
                }
                AddAgentPolicyToDictionary(agentPolicy)
                ' The full current list is pushed back after every change so frmNewEditClient
                ' holds the same pairs as the grid.
                frmNewEditClient.SetFilledAgentCommissionPolicyAccountDTOS(agentPoliciesDic.Values.ToList)
                FillSelectedAgentPolicy(agentPolicy)
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the selected pair by deleting its old key and adding a new one, since the key is
    ''' built from both ids and a pair is never edited in place.
    ''' </summary>
    Private Sub BtnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' Tag is set only by FillSelectedAgentPolicy, so Nothing means no pair has been
            ' selected yet.
            If GroupSelectedPolicy.Tag Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.SelectPolicy, False)
                Return
            End If

            If Message($"{My.Resources.GeneralStrings.DoYouWantToUpdate} [{GroupSelectedPolicy.Text}]  ?", My.Resources.GeneralStrings.AgentCommissionPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The selected pair may have been deleted since it was chosen, so its key is
                ' checked again.
                If agentPoliciesDic.ContainsKey(GroupSelectedPolicy.Tag) Then
                    Dim key As String = $"{Me.AgentPolicyDropDown?.SelectedValue}#{Me.txtAccount.Text}"
                    ' If neither id was changed, the new key equals the selected one and this
                    ' branch reports AlreadyExist.
                    If agentPoliciesDic.ContainsKey(key) Then
                        SetNote(lblNote, $"{My.Resources.GeneralStrings.AlreadyExist}", False)
                    Else
                        Dim agentPolicy As New UserAgentCommissionPolicyAccountDTOS With {
                            .AgentCommissionPolicyId = Me.AgentPolicyDropDown?.SelectedValue,
                            .AgentCommissionAccountId = Me.txtAccount.Text
                        }
                        DeleteAgentPolicyFromDictionary(GroupSelectedPolicy.Tag)
                        AddAgentPolicyToDictionary(agentPolicy)
                        frmNewEditClient.SetFilledAgentCommissionPolicyAccountDTOS(agentPoliciesDic.Values.ToList)
                        FillSelectedAgentPolicy(agentPolicy)
                    End If
                Else
                    SetNote(lblNote, $"{GroupSelectedPolicy.Text} {My.Resources.GeneralStrings.PolicyNotAvailable}", False)
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Try
            If GroupSelectedPolicy.Tag Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.SelectPolicy, False)
                Return
            End If
            If Message($"{My.Resources.GeneralStrings.DoYouWantToDelete} [{GroupSelectedPolicy.Text}] {My.Resources.GeneralStrings.permanently}", My.Resources.GeneralStrings.AgentCommissionPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                DeleteAgentPolicyFromDictionary(GroupSelectedPolicy.Tag)
                frmNewEditClient.SetFilledAgentCommissionPolicyAccountDTOS(agentPoliciesDic.Values.ToList)
                ' Moves the selection panel to whatever grid row is current after the removal.
                FillDefaultSelectedPolicy()
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the grid's current row, if it has one whose key is still in the dictionary.
    ''' </summary>
    Public Sub FillDefaultSelectedPolicy()
        If dgrdAgents.CurrentRow IsNot Nothing Then
            Dim key As String = dgrdAgents.CurrentRow.Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value & "#" & dgrdAgents.CurrentRow.Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value
            If agentPoliciesDic.ContainsKey(key) Then
                Dim agentPolicy As UserAgentCommissionPolicyAccountDTOS = agentPoliciesDic(key)
                FillSelectedAgentPolicy(agentPolicy)
            End If
        End If
    End Sub

    Public Sub FillSelectedAgentPolicy(agentDTO As UserAgentCommissionPolicyAccountDTOS)
        ' Only rows whose two id cells are non-null and numeric are compared; the first row
        ' matching both ids becomes current, and the loop exits after it.
        For Each v As GridViewRowInfo In (From row As GridViewRowInfo In dgrdAgents.Rows Where Not IsDBNull(row.Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value) AndAlso IsNumeric(row.Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value) AndAlso Not IsDBNull(row.Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value) AndAlso IsNumeric(row.Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value) AndAlso row.Cells(frmAgentPolicyManagerColumns.AgentCommissionPolicyId).Value = agentDTO.AgentCommissionPolicyId AndAlso row.Cells(frmAgentPolicyManagerColumns.AgentCommissionAccountId).Value = agentDTO.AgentCommissionAccountId)
            If v Is Nothing Then Exit For
            v.IsCurrent = True
            Exit For
        Next

        ' Text is shown to the user; Tag holds the dictionary key that Update and Delete use.
        GroupSelectedPolicy.Text = $"[{agentDTO.PolicyName} ~ {agentDTO.AgentCommissionAccountId}]"
        GroupSelectedPolicy.Tag = $"{agentDTO.AgentCommissionPolicyId}#{agentDTO.AgentCommissionAccountId}"
        Me.txtAccount.Text = agentDTO.AgentCommissionAccountId
        Me.AgentPolicyDropDown?.SelectValue(agentDTO.AgentCommissionPolicyId)
    End Sub

    ''' <summary>
    ''' Add and Update are enabled only when the account is non-empty and numeric and a policy text
    ''' is shown in the dropdown.
    ''' </summary>
    Public Sub ValidateData()
        If Me.txtAccount.Text = String.Empty Or
           Me.DropDownAgentCommissionPolicy.Text = String.Empty Or
           Not IsNumeric(Me.txtAccount.Text) Then
            Me.btnAdd.Enabled = False
            Me.btnUpdate.Enabled = False
        Else
            Me.btnAdd.Enabled = True
            Me.btnUpdate.Enabled = True
        End If
    End Sub

    Private Sub txtAccount_TextChanged(sender As Object, e As EventArgs) Handles txtAccount.TextChanged
        ValidateData()
    End Sub
    Private Sub DropDownAgentCommissionPolicy_PopupClosed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles DropDownAgentCommissionPolicy.PopupClosed
        ValidateData()
    End Sub
    ''' <summary>
    ''' Removes every pair after confirmation, then pushes the emptied list back to
    ''' frmNewEditClient.
    ''' </summary>
    Private Sub LinkLabelClearValues_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelClearValues.LinkClicked
        Try
            If Me.agentPoliciesDic.Count = 0 Then Return
            If Message(My.Resources.GeneralStrings.DoYouWantToDeleteAll, My.Resources.GeneralStrings.AgentCommissionPolicy, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Iterates over a copy of the keys, because removing entries while enumerating the
                ' live Keys collection would throw.
                For Each key As String In Me.agentPoliciesDic.Keys.ToList
                    DeleteAgentPolicyFromDictionary(key)
                Next
                frmNewEditClient.SetFilledAgentCommissionPolicyAccountDTOS(agentPoliciesDic.Values.ToList)
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Only dealer or department users get past the first check. The list is bound and shown before
    ''' the dropdown is built, and the default selection waits for that build.
    ''' </summary>
    Async Sub ShowForm(owner As IWin32Window, FilledDTOs As List(Of UserAgentCommissionPolicyAccountDTOS))
        Try

            If Not (CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) Or CheckUserTypeValidity(General.UsersTypes_Enum.Department)) Then Return
            ' ToDictionary throws on two DTOs with the same key; the Catch below logs it, and the
            ' form is then not shown.
            Me.agentPoliciesDic = New Dictionary(Of String, UserAgentCommissionPolicyAccountDTOS)(FilledDTOs.ToDictionary(Function(x) $"{x.AgentCommissionPolicyId}#{x.AgentCommissionAccountId}"))
            BindAgentPolicies()
            ValidateData()
            ' Show is skipped when the form is disposed or already visible, so a repeat call only
            ' reloads the data.
            If Not Me.IsDisposed AndAlso Not Me.Visible Then
                Me.Show(owner)
            End If
            Dim taskList As New List(Of Task)
            ' Passing 0 means no preselected policy.
            taskList.Add(Task.Run(Sub() FillAgentCommissionPolicies(0)))
            Await Task.WhenAll(taskList)
            ' These run after the await, so the dropdown exists and SelectValue in
            ' FillSelectedAgentPolicy can take effect; ValidateData runs again because the
            ' dropdown text may now be set.
            FillDefaultSelectedPolicy()
            ValidateData()
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub


End Class
