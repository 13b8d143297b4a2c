''' <summary>
''' Modal dialog that shows the terms page from the config folder and enables Accept only while the
''' checkbox is ticked. Accepting sets an OK result, locks the controls and passes the form to
''' mServer.RequestAcceptTerms. The Closing handler keeps the form open while the result stays OK.
''' </summary>
Public Class frmAcceptTerms

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub ShowForm()
        ' If this file is missing, the browser stays blank and the dialog still opens.
        Dim termsFilePath As String = mGeneral.ConfigPath & "\ARKEULATermsandConditions.html"

        If System.IO.File.Exists(termsFilePath) Then
            Me.WebBrowserTerms.Navigate(termsFilePath)
        End If

        ' ShowDialog on an already visible form would throw, so the form is shown only while
        ' hidden.
        If Me.Visible = False Then
            btnAcceptTerms.Enabled = chkAcceptTerms.Checked
            Me.ShowDialog()
        End If
    End Sub

    Private Sub chkAcceptTerms_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkAcceptTerms.ToggleStateChanged
        If chkAcceptTerms.Checked = True Then
            btnAcceptTerms.Enabled = True
        Else
            btnAcceptTerms.Enabled = False
        End If
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnAcceptTerms.Enabled = Not Freeze
        chkAcceptTerms.Enabled = Not Freeze
    End Sub

    Private Sub btnAcceptTerms_Click(sender As Object, e As EventArgs) Handles btnAcceptTerms.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' Locking the controls stops a second click from sending another request.
        Me.FreezeUnFreezeControls(True)
        mServer.RequestAcceptTerms(Me)
    End Sub

    Private Sub frmAcceptTerms_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' On a modal form, setting the result to OK starts a close, so cancelling here keeps the
        ' dialog open until the result changes.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub
End Class
