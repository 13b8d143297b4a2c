Partial Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Friend WithEvents RadTabbedFormControls As Telerik.WinControls.UI.RadTabbedFormControl
    Friend WithEvents TabClientGenericPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents btnGenericUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGenericCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGenericAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnGenericDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblGenericNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnGenericHideNote As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupGenericSelectedPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents DropDownGMTOffset As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblGMTOffset As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownHedgeCalcType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblHedgeCalcType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownLiquidationType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtMarginCallValue As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMarginCallValue As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtLiquidationPoint As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblLiqPoint As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblLiquidationType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtStatementFooter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblStatementFooter As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtStatementHeader As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtSlideNews As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtGenericPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblGenericPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblStatementHeader As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblSlideNews As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgrdGenericSelectedPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GroupClientGenericPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdGenericPolicies As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadContextMenuClientGenPolicies2 As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents MenuItemSelectAllClientGenericPolicies2 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents TabClientCurrenciesPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents GrpMultieditDgrd As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdMultiedit As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GrpPolicyName As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtCurrenciesPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblCurrenciesPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupCurrenciesSelectedPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdCurrenciesSelectedPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents DropDownParams As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents GroupClientCurrenciesPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblCurrenciesNote As Telerik.WinControls.UI.RadLabel
End Class
