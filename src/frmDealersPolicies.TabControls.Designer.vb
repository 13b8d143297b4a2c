Partial Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Friend WithEvents RadTabbedFormControls As Telerik.WinControls.UI.RadTabbedFormControl
    Friend WithEvents TabDealerGenericPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TabDealerCurrenciesPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents lblGenericNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnGenericHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnGenericUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGenericCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGenericAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupSelectedGenericPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownGMTOffset As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtSlideNews As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtGenericPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblGenericPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblGMTOffset As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSlideNews As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdSelectedGenericPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnGenericDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents GroupDealerGenericPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdDealerGenericPolicies As Telerik.WinControls.UI.RadGridView
    Friend WithEvents MenuItemSelectAllGenericPolicies2 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadContextMenuDealerGenPolicies2 As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents GrpMultiEdit As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdMultiEdit As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GroupDealerCurrenciesPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents GroupSelectedCurrenciesPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtCurrenciesPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblCurrenciesPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdSelectedCurrenciesPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents lblCurrenciesNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnCurrenciesHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCurrenciesUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnEnabledDisableGroupng As System.Windows.Forms.LinkLabel
    Friend WithEvents RadTabbedFormControlTab1 As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TreeViewDealerCurrencies As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents txtDealerCurrenciesFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DropDownParent As Telerik.WinControls.UI.RadDropDownList
End Class
