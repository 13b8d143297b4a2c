' Code-behind for the dealer edit form that controls which inputs a user can change or see. The
' cancel button closes the form. One routine locks a long list of editable controls when the
' logged dealer's generic policy forbids updating all fields. Another shows the max-users box and
' white-label checkbox only for a super root user with the department box checked.
Imports System.Net.Mail
Imports Telerik.WinControls.UI

Partial Public Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closes the form directly, with no validation or prompt in this handler.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing changes when the policy is Nothing or canUpdateAllFields is True; it only disables
    ''' and never re-enables controls.
    ''' </summary>
    Private Sub CheckCanUpdateAllFields()
        If loggedDealerGenericPolicy IsNot Nothing Then
            If Not loggedDealerGenericPolicy.canUpdateAllFields Then
                txtFirstName.Enabled = False
                txtLastName.Enabled = False
                txtUsername.Enabled = False
                txtEmail.Enabled = False
                DropDownCountry.Enabled = False
                DropDownCurrencies.Enabled = False
                txtMobile.Enabled = False
                DropDownGenericPolicy.Enabled = False
                DropDownCurrencyPolicy.Enabled = False
                txtAddress.Enabled = False
                chkIsWhitelabel.Enabled = False
                txtMaxUsers.Enabled = False
                chkDepartment.Enabled = False
                chkForceChangePW.Enabled = False
                chkMultiSession.Enabled = False
                chkValidateMoneyBeforeClose.Enabled = False
                chkEnableEntryOrders.Enabled = False
                chk2FA.Enabled = False
                chkCanTransferMoney.Enabled = False
                chkCanTransferPosition.Enabled = False
                chkValidateMoneyBeforeEntry.Enabled = False
                txtClientsTree.Enabled = False
                txtDealersTree.Enabled = False
                TreeViewClientCurrencies.Enabled = False
                lvwCLTGenericPoliciesCanControl.Enabled = False
                TreeViewRobo.Enabled = False
                TreeViewCopier.Enabled = False
                TreeViewAgent.Enabled = False
                TreeViewDealerCurrencies.Enabled = False
                lvwDLRGenericPoliciesCanControl.Enabled = False
                chkCltGen.Enabled = False
                chkDlrGen.Enabled = False
                txtSecondPassword.Enabled = False
            End If
        End If
    End Sub

    Private Sub HandleWhiteLabemVisibility()

        ' Reads the department checkbox at call time; for example, a super root user with it
        ' unchecked gets both controls hidden.
        Dim isVisible As Boolean = IsSuperRootUser() AndAlso chkDepartment.Checked
        txtMaxUsers.Visible = isVisible
        chkIsWhitelabel.Visible = isVisible

    End Sub
End Class
