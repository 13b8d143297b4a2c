' Controls which fields on the client edit form can be used. The three ShowHide helpers switch the
' copier, agent and robo control groups on or off. CheckCanUpdateAllFields disables nearly every
' field when the logged dealer's generic policy forbids full updates. HandleWhiteLabemVisibility
' shows the white-label fields only to a super-root user when chkOffice is checked.
' CheckCanUpdateAllFields only ever sets Enabled to False, so a ShowHide call with True made after
' it would turn the copier, agent or robo controls back on.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite the names, these helpers set Enabled and not Visible, so the controls stay on screen
    ''' but greyed out.
    ''' </summary>
    Private Sub ShowHideCopierControls(isShow As Boolean)
        DropDownAccountCopierPolicy.Enabled = isShow
        btnEditAccountCopierPolicies.Enabled = isShow
        txtAccountCopierAccountId.Enabled = isShow
    End Sub
    Private Sub ShowHideAgentControls(isShow As Boolean)
        btnAgentCommission.Enabled = isShow
        btnEditAgentCommissionPolicies.Enabled = isShow
    End Sub
    Private Sub ShowHideRoboControls(isShow As Boolean)
        DropDownRoboPolicy.Enabled = isShow
        btnEditRoboPolicies.Enabled = isShow
    End Sub

    Private Sub CheckCanUpdateAllFields()
        ' When no policy is loaded, nothing is disabled and every field keeps its current state.
        If mGeneral.loggedDealerGenericPolicy Is Nothing Then Return

        ' This branch only disables fields. When canUpdateAllFields is True, nothing is
        ' re-enabled, so fields disabled elsewhere stay disabled.
        If Not mGeneral.loggedDealerGenericPolicy.canUpdateAllFields Then
            txtFirstName.Enabled = False
            txtLastName.Enabled = False
            txtAccountID.Enabled = False
            txtUsername.Enabled = False
            txtEmail.Enabled = False
            DropDownCountry.Enabled = False
            txtMobile.Enabled = False
            txtTelePass.Enabled = False
            DropDownTradingType.Enabled = False
            DropDownCurrencies.Enabled = False
            DropDownGenericPolicy.Enabled = False
            DropDownCurrencyPolicy.Enabled = False
            DropDownRoboPolicy.Enabled = False
            DropDownAccountCopierPolicy.Enabled = False
            txtBlockTrade.Enabled = False
            txtAccountCopierAccountId.Enabled = False
            ' btnEditAgentCommissionPolicies, btnEditRoboPolicies and btnEditAccountCopierPolicies
            ' are not in this list, so they keep whatever state the ShowHide helpers gave them.
            btnAgentCommission.Enabled = False
            txtPercentage1.Enabled = False
            txtPercentage2.Enabled = False
            txtPercentage3.Enabled = False
            txtPercentage4.Enabled = False
            txtLoanPercentage.Enabled = False
            txtAddress.Enabled = False
            txtScriptSign.Enabled = False
            txtAccountPrefix.Enabled = False
            chkIsWhitelabel.Enabled = False
            txtMaxUsers.Enabled = False
            chkLocked.Enabled = False
            chkIgnoreLiq.Enabled = False
            chkOffice.Enabled = False
            chkDemo.Enabled = False
            chkForceChangePW.Enabled = False
            chkIsMultiSession.Enabled = False
            chkClientExecution.Enabled = False
            chkCanTransferMoney.Enabled = False
            chkCanTransferPosition.Enabled = False
            chkValidateMoneyBeforeClose.Enabled = False
            chkValidateMoneyBeforeEntry.Enabled = False
            chkCloseOnly.Enabled = False
            chkNoSellAtLoss.Enabled = False
            chkEnableEntryOrders.Enabled = False
            chkIgnoreBlockTradeIfInLoss.Enabled = False
            chk2FA.Enabled = False
            chkEnableCashDelivery.Enabled = False
            btnAdvancedPolicyAssignment.Enabled = False
            txtSecondPassword.Enabled = False
            txtInvestorPassword.Enabled = False
        End If

    End Sub

    Private Sub HandleWhiteLabemVisibility()
        ' Both conditions must hold: a super-root user with chkOffice unchecked sees neither
        ' field.
        Dim show As Boolean = mGeneral.IsSuperRootUser() AndAlso chkOffice.Checked
        txtMaxUsers.Visible = show
        chkIsWhitelabel.Visible = show
    End Sub

End Class
