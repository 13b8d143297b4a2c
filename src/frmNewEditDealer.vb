' Partial form class, built on a Telerik RadForm, that declares the form's labels, dropdowns,
' popup editor, link labels and checkboxes, plus private fields that hold a record's text values,
' flags and lists of policy IDs. The constructor builds the controls through InitializeComponent,
' and Dispose releases the designer's component container before the base form cleans up.
Imports CyteTro.General

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewEditDealer
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial class can attach to these
    ''' controls with Handles clauses.
    ''' </summary>
    Friend WithEvents lblMandatoryCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownMandatoryGenPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblMandatoryGenPolicy As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' The popup editor shows the contents of the popup container declared on the next line.
    ''' </summary>
    Friend WithEvents DropDownMandatoryScriptsPolicy As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents MandatoryScriptsPolicyContainer As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents btnMandatoryEditGenPolicy As System.Windows.Forms.LinkLabel
    Friend WithEvents lblMandatoryScriptsPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnMandatoryEditScriptsPolicy As System.Windows.Forms.LinkLabel
    Friend WithEvents lblMandatoryFirstName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtMandatoryFirstName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkEnableEntryOrders As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chk2FA As Telerik.WinControls.UI.RadCheckBox

    Public CurrentNode As Telerik.WinControls.UI.RadTreeNode
    Private _NewOrUpdate As General.New_Update_Enum
    Public cantSeeNames As Boolean
    ''' <summary>
    ''' Both dictionaries are created with the form, so they start empty rather than Nothing.
    ''' </summary>
    Public DealersTree As New Dictionary(Of String, String)
    Public ClientsTree As New Dictionary(Of String, String)

    Private vFName As String
    Private vLName As String
    Private vEmail As String
    Private vMobile As String
    Private vCountry As String
    Private vuserCurrencyId As Long
    Private vUsername As String
    Private vPassword As String
    Private vSecondPassword As String
    Private vInvestorPassword As String
    ''' <summary>
    ''' Unlike the policy lists below, these two lists have no New, so they stay Nothing until
    ''' something assigns them.
    ''' </summary>
    Private vClientsTree As List(Of Long)
    Private vDealersTree As List(Of Long)
    Private vAddress As String
    Private vForceChangePW As Boolean
    Private vIsDepartment As Boolean
    Private visWhiteLabel As Boolean
    Private visMultiSession As Boolean
    Private visValidateMoneyBeforeEntry As Boolean
    Private visValidateMoneyBeforeClose As Boolean
    Private vEnableEntryOrders As Boolean
    Private vTwoFactorAuthenticationEnabled As Boolean
    Private vCanTransferMoney As Boolean
    Private vCanTransferPosition As Boolean
    Private vMaxUsers As String
    ''' <summary>
    ''' These two policy IDs are Public, while the other staged values are Private.
    ''' </summary>
    Public vGenPolicy As Long
    Public vCurPolicy As Long
    ''' <summary>
    ''' Seven policy-ID lists, created empty at construction.
    ''' </summary>
    Private vDealerGenericPoliciesCanControl As New List(Of Long)
    Private vDealerCurrenciesPoliciesCanControl As New List(Of Long)
    Private vClientGenericPoliciesCanControl As New List(Of Long)
    Private vClientCurrenciesPoliciesCanControl As New List(Of Long)
    Private vRoboDealerPoliciesCanControl As New List(Of Long)
    Private vAccountCopierPoliciesCanControl As New List(Of Long)
    Private vAgentCommissionPoliciesCanControl As New List(Of Long)

    ''' <summary>
    ''' A second set of seven lists covering the same seven policy kinds, also created empty.
    ''' </summary>
    Private senttClientCurCanControl As New List(Of Long)
    Private senttDealerGenCanControl As New List(Of Long)
    Private senttDealerCurCanControl As New List(Of Long)
    Private senttClientGenCanControl As New List(Of Long)
    Private senttRoboDealerCanControl As New List(Of Long)
    Private senttAccountCopierCanControl As New List(Of Long)
    Private senttAgentCommissionCanControl As New List(Of Long)

    Private generatedUsername As String
    Private generatedPassword As String

    ''' <summary>
    ''' No instance is created here, so both fields are Nothing until assigned.
    ''' </summary>
    Private CurrencyPolicyDropDown As DealerCurrenciesTreeViewDropDown
    Private MandatoryScriptsPolicyDropDown As DealerCurrenciesTreeViewDropDown

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because it creates those
    ''' controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False, managed objects are left alone, and components is Nothing
            ' if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
