''' <summary>
''' Modeless shortcuts window whose deals labels appear only for dealer or department users, closed
''' by a link.
''' </summary>
Public Class frmShortcuts
#Region "Public functions"

    Public Shadows Sub ShowForm(ByVal owner As IWin32Window)
        If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            Me.lblDealsDesc.Visible = False
            Me.lblDealsVal.Visible = False
        Else
            Me.lblDealsDesc.Visible = True
            Me.lblDealsVal.Visible = True
        End If
        ' Labels refresh on every call, and a window that is already open is left as it is.
        If Not Me.Visible Then Me.Show(owner)
    End Sub
#End Region

    Private Sub btnClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Me.Close()
    End Sub
End Class
