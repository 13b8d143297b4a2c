''' <summary>
''' Shows a web page in this form, reusing the same window if it is already open.
''' </summary>
Public Class frmBrowser

#Region "Methods"
    Public Sub ShowForm(owner As IWin32Window, Link As String, caption As String)
        ' In VB, Nothing compares equal to "", so a null link also returns early.
        If Link = "" Then Exit Sub
        Me.Text = caption
        WebBrowserWhatsNew.Navigate(Link)
        If Not Me.Visible Then Me.Show(owner)
    End Sub
#End Region

End Class
