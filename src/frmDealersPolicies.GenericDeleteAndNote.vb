' Handles the generic-policy part of the dealer policies form: collecting chosen privileges into a
' table, deleting selected policies and showing a status note. Deletion uses the checked ids, or
' else the id held in the group's Tag, and asks for confirmation. It then freezes the generic
' controls and runs on a background task.
Imports Telerik.WinControls

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Public Sub AddSelectedDealerGenericPolicyToDataTable(ByVal PrivilegeName As String, ByVal PrivilegeID As String, ByVal Enabled As Boolean)
        ' Find looks up by primary key, so the table must be keyed on the privilege id. An id
        ' already present is left unchanged, including its Enabled value.
        Dim dr As DataRow = vDealerGenericSelectedPolicyTable.Rows.Find({PrivilegeID})

        If dr Is Nothing Then
            dr = vDealerGenericSelectedPolicyTable.NewRow()
            dr("Privilege") = PrivilegeName
            dr("Privilege ID") = PrivilegeID
            dr("Enabled?") = Enabled

            vDealerGenericSelectedPolicyTable.Rows.Add(dr)

        End If
    End Sub

    Private Sub btnGenericDelete_Click(sender As Object, e As EventArgs) Handles btnGenericDelete.Click
        Dim selectedIds = GetSelectedGenericPolicyIds()

        If selectedIds.Count = 0 Then
            ' With nothing checked, the group's Tag supplies a single id. CLng throws if the Tag
            ' can't convert to a number.
            If GroupSelectedGenericPolicies.Tag Is Nothing Then
                SetGenericNote(My.Resources.GeneralStrings.SelectPolicy, False)
                Exit Sub
            Else
                selectedIds.Add(CLng(GroupSelectedGenericPolicies.Tag))
            End If
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & GetPoliciesCheckedNodesConfirmationText(selectedIds, permessionedDealerGenericPoliciesDicc) & "] " &
      My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.DealerGenericPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
            ' Controls are frozen before the task starts, and the deletion then runs off the UI
            ' thread.
            FreezeUnFreezeGenericControls(True)
            Dim delGenericThread As New Task(
      Sub()

          ' The deletion gets the form itself along with the id list.
          Dim deletion As New GenericPoliciesDeletion With {.PolicyIds = selectedIds, .Form = Me}
          deletion.DeleteGenericPolicies()

      End Sub)
            delGenericThread.Start()
        End If
    End Sub

    Public Sub SetGenericNote(ByVal Text As String, IsSuccess As Boolean)
        lblGenericNote.Text = Text
        lblGenericNote.Visible = True

        If IsSuccess Then
            lblGenericNote.BackColor = SystemColors.SuccessBackcolor
            lblGenericNote.ForeColor = SystemColors.SuccessForecolor
            lblGenericNote.Image = My.Resources.Success
        Else
            lblGenericNote.BackColor = SystemColors.FailureBackcolor
            lblGenericNote.ForeColor = SystemColors.FailureForecolor
            lblGenericNote.Image = My.Resources.Warning
        End If
    End Sub
End Class
