Partial Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

    Friend WithEvents FPCanControl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkCanTransferMoney As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents FPCheckboxes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DropDownCurrencyPolicy As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents CurrencyPolicyContainer As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents TreeViewDealerCurrencies As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewClientCurrencies As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewRobo As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewCopier As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents TreeViewAgent As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtDealerCurrenciesFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtClientCurrenciesFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtRoboFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtCopierFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtAgentFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadPageView1 As Telerik.WinControls.UI.RadPageView
    Friend WithEvents PageDealerInfo As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents PageYesNo As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents PagePolicies As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents PageCanControl As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents txtMobile As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblEmail As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtEmail As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMobile As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtAddress As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAddress As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PageOthers As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents DropDownCountry As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtSecondPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblSecondPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblCurrency As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkCanTransferPosition As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents grpMultiEdit As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownMultiEdit As Telerik.WinControls.UI.RadCheckedDropDownList
    Friend WithEvents PageMandatoryFields As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents txtMandatoryUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMandatoryUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtMandatoryPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMandatoryPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownMandatoryCountry As Telerik.WinControls.UI.RadDropDownList
End Class
