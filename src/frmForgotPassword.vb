''' <summary>
''' A form that takes an email address and sends a forgot-password request through
''' mServer.RequestForgotPassword, passing the form itself along with the address. The Send button
''' is disabled while the address box is empty, and it is disabled again after a request is sent.
''' </summary>
Public Class frmForgotPassword

    Public Sub ShowForm(ByVal owner As IWin32Window, ByVal email As String)

        txtEmail.Text = email
        If Me.Visible = False Then
            Me.Show(owner)
        End If

        ' This check runs here as well as on TextChanged because assigning the same text again
        ' does not raise TextChanged.
        ValidateData()

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)

        btnSend.Enabled = Not Freeze

    End Sub

    Private Sub BtnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click

        mServer.RequestForgotPassword(txtEmail.Text, Me)
        ' Freezing only disables Send; any later edit to a non-empty address turns it back on
        ' through ValidateData.
        FreezeUnFreezeControls(True)

    End Sub

    Public Sub ValidateData()

        If txtEmail.Text = "" Then
            btnSend.Enabled = False
        Else
            btnSend.Enabled = True
        End If

    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged

        ValidateData()

    End Sub

End Class
