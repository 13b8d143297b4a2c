Imports System.ComponentModel
Public Class frmLock
    ''' <summary>
    ''' Counts the remaining unlock tries; ShowForm resets it to 3, and each wrong password in
    ''' btnUnlock_Click takes one away.
    ''' </summary>
    Private Attempt As Integer = 3

    Public Sub ShowForm(owner As IWin32Window)
        Attempt = 3
        txtPassword.Text = String.Empty
        lblNote.Text = My.Resources.GeneralStrings.LockNote
        systemIsLocked = True
        ' ShowDialog is called only when the form is hidden, because showing an already visible
        ' form modally throws.
        If Not Me.Visible Then
            Me.ShowDialog(owner)
        End If
    End Sub

    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        ' Retry is the default, so the Closing handler cancels the close unless a branch below
        ' sets OK or Abort.
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        If systemSettings IsNot Nothing Then
            Dim Success As Boolean = (decryptString(loggedUserPassword) = txtPassword.Text)
            If Success Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Attempt -= 1
                ' Starting from 3, the third wrong entry brings Attempt to 0 and sets Abort, which
                ' lets the dialog close.
                If Attempt = 0 Then
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                Else
                    lblNote.Text = My.Resources.GeneralStrings.IncorrectPassword + ", (" + CStr(Attempt) + ") " + My.Resources.GeneralStrings.AttemptsLeft
                    txtPassword.Text = String.Empty
                End If
            End If
        End If
    End Sub

    Private Sub btnLand_Click(sender As Object, e As EventArgs) Handles btnLand.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmLock_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' The result is copied before any cancel, so even Retry reaches lockDialogResult.
        lockDialogResult = Me.DialogResult
        If Me.DialogResult = Windows.Forms.DialogResult.Retry Then
            e.Cancel = True
        End If
    End Sub
End Class
