Partial Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSubmit As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkLocked As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkIgnoreLiq As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkForceChangePW As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkDemo As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblFirstName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblLastName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtLastName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAccountID As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkOffice As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblTelePass As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtTelePass As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtMobile As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMobile As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCountry As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownTradingType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblTradingType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtFirstName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblCurrencyPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownGenericPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblGenericPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnHideNote As LinkLabel
    Friend WithEvents txtAccountID As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnEditClientGenericPolicies As LinkLabel
    Friend WithEvents btnEditClientCurrenciesPolicies As LinkLabel
    Friend WithEvents grpDealerInfo As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtDealerPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDealerPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDealerUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDealerUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownDealerCurPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblDealerCurPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownDealerGenPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblDealerGenericPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkIsMultiSession As Telerik.WinControls.UI.RadCheckBox

End Class
