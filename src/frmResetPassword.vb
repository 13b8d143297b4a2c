''' <summary>
''' Collects a username, reset token and a new password entered twice, and sends them as a
''' reset-password request. Each text box change re-runs ValidateData, which gates the Send button
''' on all four fields being filled. Clicking Send builds the model, hands it to mServer together
''' with this form, and then freezes Send.
''' </summary>
Public Class frmResetPassword

#Region "Set Value & Get Value"

    ''' <summary>
    ''' Shows the form only if it is hidden, then re-checks the fields so Send matches any text
    ''' already present.
    ''' </summary>
    Public Sub ShowForm(owner As Windows.Forms.IWin32Window)
        If Visible = False Then Show(owner)
        ValidateData()
    End Sub

#End Region


#Region "Form Control"

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Passing False re-enables Send even when a field is empty, because ValidateData is not re-run
    ''' here.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnSend.Enabled = Not Freeze
    End Sub

#End Region


#Region "--Then Login--"
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click

        Dim mData As New ResetPasswordModel With {
            .Username = txtUsername.Text,
            .Token = txtToken.Text,
            .Password = txtNewPassword.Text,
            .ConfirmPassword = txtConfirmPassword.Text
        }

        ' Send is frozen only after this call returns.
        mServer.RequestResetPassword(mData, Me)
        mData.Dispose()

        'Called function of form
        Me.FreezeUnFreezeControls(True)
    End Sub

#End Region


#Region "User Validate"

    Public Sub ValidateData()
        ' A field holding only spaces counts as filled, so " " in every box enables Send.
        If txtUsername.Text = "" Or txtToken.Text = "" Or txtNewPassword.Text = "" Or txtConfirmPassword.Text = "" Then
            btnSend.Enabled = False
        Else
            btnSend.Enabled = True
        End If
    End Sub

    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        ValidateData()
    End Sub

    Private Sub txtToken_TextChanged(sender As Object, e As EventArgs) Handles txtToken.TextChanged
        ValidateData()
    End Sub

    Private Sub txtNewPassword_TextChanged(sender As Object, e As EventArgs) Handles txtNewPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub txtConfirmPassword_TextChanged(sender As Object, e As EventArgs) Handles txtConfirmPassword.TextChanged
        ValidateData()
    End Sub


#End Region


End Class
