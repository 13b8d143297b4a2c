''' <summary>
''' Shows a message modally over an owner window after playing the failure sound; OK resets the
''' shared last price date and closes.
''' </summary>
Public Class frmTopMostMessage


    Public Sub ShowForm(owner As IWin32Window, ByVal message As String)
        lblNote.Text = message
        mGeneral.PlaySound(General.Sounds_Enum.Failed)

        ' If the form is already open, only the label text updates, since ShowDialog cannot be
        ' called on a visible form.
        If Not Me.Visible Then
            Me.ShowDialog(owner)
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        mGeneral.lastPriceDate = DateTime.MaxValue
        Me.Close()
    End Sub
End Class
