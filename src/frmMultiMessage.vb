''' <summary>
''' Shows a titled message in a non-modal window; simple messages get half height.
''' </summary>
Public Class frmMultiMessage

    Public Sub ShowForm(ByVal owner As IWin32Window, ByVal message As String, ByVal title As String, Optional ByVal isSimpleMessage As Boolean = False)

        Me.Text = title
        txtMessage.Text = message
        'Resize
        If isSimpleMessage = True Then
            ' CInt rounds halves to even, so a height of 301 becomes 150.
            Me.Height = CInt(Me.Height / 2)
        End If

        ' If the form is already open, a repeat call only updates its text.
        If Me.Visible = False Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub okRadButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okRadButton.Click
        Me.Close()
    End Sub
End Class
