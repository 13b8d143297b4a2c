Partial Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Friend WithEvents btnCurrenciesHideNote As LinkLabel
    Friend WithEvents btnCurrenciesUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCurrenciesAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnEnabledDisableGroupng As LinkLabel
    Friend WithEvents RadTabbedFormControlTab1 As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents TabRoboPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents btnRoboDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnRoboUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnRoboClose As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnRoboAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblRoboNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnRoboHideNote As LinkLabel
    Friend WithEvents GrpRoboMultieditDgrd As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdRoboMultiedit As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnRoboEnabledDisableGroupng As LinkLabel
    Friend WithEvents GroupRoboSelectedPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdRoboSelectedPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents DropDownRoboParams As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents GrpRoboPolicyName As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtRoboPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblRoboPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupRoboPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents lblCloseCommissionHedge As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCloseCommissionHedge As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownOpenCommissionHedge As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblOpenCommissionHedge As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TabAccountCopierPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents btnAccountCopierDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAccountCopierUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAccountCopierClose As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAccountCopierAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblAccountCopierNote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnAccountCopierHideNote As LinkLabel
    Friend WithEvents GrpAccountCopierMultieditDgrd As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAccountCopierMultiedit As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnAccountCopierEnabledDisableGroupng As LinkLabel
    Friend WithEvents GroupAccountCopierSelectedPolicies As Telerik.WinControls.UI.RadGroupBox
End Class
