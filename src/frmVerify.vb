''' <summary>
''' Verifies an account from an email and a token; the verify button stays enabled only while both
''' fields are non-empty, rechecked on each text change. Verifying sends a VerifyAccountModel
''' through RequestVerifyAccount with this form as owner, then disables the button through
''' FreezeUnFreezeControls, while resending the token needs only the email.
''' </summary>
Public Class frmVerify

    Public Sub ShowForm(ByVal owner As IWin32Window, ByVal email As String)
        ' Setting the email raises TextChanged, so ValidateData runs and sets the button state.
        txtEmail.Text = email
        If Not Me.Visible Then Me.Show(owner)
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked

        HideNoteLabel(lblNote)
    End Sub
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)

        btnVerify.Enabled = Not Freeze
    End Sub

    Private Sub BtnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click
        Dim vr = New VerifyAccountModel With {.Email = txtEmail.Text, .Token = txtToken.Text}
        RequestVerifyAccount(vr, Me)
        ' The model is disposed as soon as RequestVerifyAccount returns.
        vr.Dispose()

        FreezeUnFreezeControls(True)
    End Sub

    Private Sub BtnResendToken_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnResendToken.LinkClicked
        ' Without an email, only a note is shown and nothing is sent.
        If txtEmail.Text = "" Then
            SetNote(lblNote, My.Resources.GeneralStrings.EnterRegisteredEmailToSendtoken, False)
            Exit Sub
        End If
        RequestResendVerificationToken(txtEmail.Text, Me)
    End Sub

    Public Sub ValidateData()
        ' Either field empty disables the button; for example, a filled email with an empty token
        ' gives Enabled = False.
        If txtEmail.Text = "" Or txtToken.Text = "" Then
            btnVerify.Enabled = False
        Else
            btnVerify.Enabled = True
        End If
    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        ValidateData()
    End Sub

    Private Sub txtToken_TextChanged(sender As Object, e As EventArgs) Handles txtToken.TextChanged
        ValidateData()
    End Sub
End Class
