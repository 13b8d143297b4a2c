Partial Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkForceChangePW As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblFirstName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtFirstName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblLastName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtLastName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkDepartment As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtClientsTree As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblClientsTree As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDealersTree As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDealersTree As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownGenericPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblGenericPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCurrencyPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAddingTreesNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEditGenericPolicies As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEditCurrenciesPolicies As System.Windows.Forms.LinkLabel
    Friend WithEvents grpDLRGenericPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lvwDLRGenericPoliciesCanControl As Telerik.WinControls.UI.RadListView
    Friend WithEvents grpDLRCurrenciesPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpCLTCurrenciesPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpCLTGenericPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lvwCLTGenericPoliciesCanControl As Telerik.WinControls.UI.RadListView
    Friend WithEvents chkIsWhitelabel As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtMaxUsers As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkMultiSession As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents grpRoboDealerPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents chkDlrGen As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkCltGen As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkValidateMoneyBeforeEntry As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkValidateMoneyBeforeClose As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpAccountCopierPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents grpAgentCommissionPoliciesCanControl As Telerik.WinControls.UI.RadGroupBox
End Class
