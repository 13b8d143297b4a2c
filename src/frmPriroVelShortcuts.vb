' Shows this form modelessly over an owner window; clicking its close link closes it.
Imports Telerik.WinControls
Public Class frmPriroVelShortcuts

    Public Sub ShowForm(owner As System.Windows.Forms.IWin32Window)
        ' Repeated calls leave an already visible form untouched instead of showing it again.
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub btnClose_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Me.Close()
    End Sub

End Class
