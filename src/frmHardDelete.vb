''' <summary>
''' A form that hard-deletes users once the logged-in user retypes their own password. It opens and
''' acts only for a super-root user, or for a root user with hard delete enabled, and this check is
''' repeated on click. After a Yes/No confirmation, the click deletes the checked client nodes if
''' there are any, or otherwise the single user id given to ShowForm. The chosen ids go to
''' mServer.RequestHardDeleteUsers.
''' </summary>
Public Class frmHardDelete

    ''' <summary>
    ''' This id is set by ShowForm and is used only when no client nodes are checked.
    ''' </summary>
    Public RequiredUserId As Long


    Public Sub ShowForm(owner As IWin32Window, requiredId As Long)

        If mGeneral.IsSuperRootUser OrElse (mGeneral.IsRootUser And mGeneral.EnableHardDelete) Then
            RequiredUserId = requiredId
            ' Clearing the box before validating means a password typed during an earlier opening
            ' does not carry over to this one.
            txtPassword.Text = String.Empty
            ValidateData()
            If Me.Visible = False Then
                Me.Show(owner)
            End If
        End If

    End Sub

    Private Sub btnHardDelete_Click(sender As Object, e As EventArgs) Handles btnHardDelete.Click
        If mGeneral.IsSuperRootUser OrElse (mGeneral.IsRootUser And mGeneral.EnableHardDelete) Then
            Dim list As List(Of Long) = mGeneral.GetCheckedClientsNodesWithoutChilds()

            ' Checked nodes take precedence over RequiredUserId. With two nodes checked, those two
            ' ids are sent and RequiredUserId is ignored.
            If (list.Count = 0) Then
                Dim tmpList As New List(Of Long)
                tmpList.Add(RequiredUserId)

                Dim ConfirmDelete As DialogResult = mGeneral.Message(
                String.Format("{0} {1}?", My.Resources.GeneralStrings.DoYouWantToHardDelete, mGeneral.GetUserNodeName(RequiredUserId, False, False)), My.Resources.GeneralStrings.DeleteUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Error)

                If ConfirmDelete = DialogResult.Yes Then
                    mServer.RequestHardDeleteUsers(tmpList, Me)
                End If
            Else
                Dim ConfirmDelete As DialogResult = mGeneral.Message(
                String.Format("{0} {1}?", My.Resources.GeneralStrings.DoYouWantToHardDelete, mGeneral.GetCheckedNodesConfirmationText(mGeneral.GetCheckedClientsNodes())), My.Resources.GeneralStrings.DeleteUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Error)

                If ConfirmDelete = DialogResult.Yes Then
                    mServer.RequestHardDeleteUsers(list, Me)
                End If
            End If
        End If

    End Sub

    Private Sub ValidateData()

        ' The button is enabled only while the typed text exactly equals the decrypted stored
        ' password, and this is rechecked on every keystroke.
        If Not txtPassword.Text = Encryption.decryptString(mGeneral.loggedUserPassword) Then
            btnHardDelete.Enabled = False
        Else
            btnHardDelete.Enabled = True
        End If

    End Sub

    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ValidateData()
    End Sub
End Class
