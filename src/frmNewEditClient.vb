' Declares the state of a Telerik RadForm that the Windows Forms designer manages: control
' references declared WithEvents, and typed fields for one client account's data, such as
' credentials, percentages, policy ids and many Boolean options. There are no methods here, so no
' control flow is set. Controls are placed in fields, and values live in the private v-prefixed
' fields. Public fields let outside code exchange policy ids, a tree node and drop-down objects
' with the form.
Imports System.Text.RegularExpressions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind through Handles clauses, and assigning another control to one
    ''' of these fields moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents CopierContainer As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents txtAccountCopierAccountId As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnEditAccountCopierPolicies As LinkLabel
    Friend WithEvents lblCopierPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCurrencies As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblCurrency As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkCanTransferPosition As Telerik.WinControls.UI.RadCheckBox
    ''' <summary>
    ''' A RadCheckedDropDownList lets the user check several items at once, unlike the
    ''' single-selection RadDropDownList fields.
    ''' </summary>
    Friend WithEvents DropDownMultiEdit As Telerik.WinControls.UI.RadCheckedDropDownList
    Friend WithEvents grpMultiEdit As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents PageMandatory As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents DropDownMandatoryCountry As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblMandatoryCountry As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownMandatoryGenPolicy As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblMandatoryGenPolicy As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' The popup editor opens the RadPopupContainer declared next as its drop-down area, so the two
    ''' work as a pair.
    ''' </summary>
    Friend WithEvents DropDownMandatoryScriptsPolicy As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents MandatoryScriptsPolicyContainer As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents btnMandatoryEditGenPolicy As LinkLabel
    Friend WithEvents lblMandatoryScriptsPolicy As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnMandatoryEditScriptsPolicy As LinkLabel
    Friend WithEvents lblMandatoryFirstName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtMandatoryFirstName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtMandatoryUsername As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMandatoryUsername As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtMandatoryPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMandatoryPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkEnableEntryOrders As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkIgnoreBlockTradeIfInLoss As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkSendEmail As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkMandatorySendEmail As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnAgentCommission As Telerik.WinControls.UI.RadButton
    Friend WithEvents chk2FA As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtInvestorPassword As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblInvestorPassword As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkIsVerified As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkMandatoryIsVerified As Telerik.WinControls.UI.RadCheckBox

    ''' <summary>
    ''' Being Public, code outside the class can assign or read this node. It holds Nothing until
    ''' something sets it.
    ''' </summary>
    Public CurrentNode As Telerik.WinControls.UI.RadTreeNode

    ''' <summary>
    ''' A Boolean field starts False, so names are treated as visible unless a caller sets it True.
    ''' </summary>
    Public cantSeeNames As Boolean

    Private vAccID As Long
    Private vFName As String
    Private vLName As String
    Private vEmail As String
    Private vMobile As String
    Private vCountry As String
    ''' <summary>
    ''' The String fields start as Nothing until assigned, so code that reads them before assignment
    ''' gets Nothing.
    ''' </summary>
    Private vUsername As String
    Private vPassword As String
    Private vSecondPassword As String
    Private vInvestorPassword As String
    Private vAddress As String
    Private vScriptSign As String
    Private vAccountPrefix As String
    ''' <summary>
    ''' Decimal holds the percentages exactly in base ten, avoiding the binary rounding that Double
    ''' would add.
    ''' </summary>
    Private vPercentage1 As Decimal
    Private vPercentage2 As Decimal
    Private vPercentage3 As Decimal
    Private vPercentage4 As Decimal
    Private vLoanPercentage As Decimal

    Private vForceChangePW As Boolean
    Private vIsOffice As Boolean
    ''' <summary>
    ''' Unlike the private backing fields around them, these four policy ids are Public, so code
    ''' outside the class can set or read them directly. Each starts at 0.
    ''' </summary>
    Public vGenPolicy As Long
    Public vCurPolicy As Long
    Public vRoboDealerPolicy As Long
    Public vAccountCopierPolicy As Long
    Private vLocked As Boolean
    Private vIgnoreLiq As Boolean
    Private vDemo As Boolean
    Private visWhiteLabel As Boolean
    Private visMultiSession As Boolean
    Private visClientExecution As Boolean
    Private vCanTransfeRMoney As Boolean
    Private vCanTransfeRPosition As Boolean
    Private visValidateMoneyBeforeEntry As Boolean
    Private visValidateMoneyBeforeClose As Boolean
    Private visCloseOnly As Boolean
    Private visNoSellAtLoss As Boolean
    Private vEnableEntryOrders As Boolean
    Private vIgnoreBlockTradeIfInLoss As Boolean
    Private vTwoFactorAuthenticationEnabled As Boolean
    Private visEnableCashDelivery As Boolean
    ''' <summary>
    ''' The maximum user count and the block-trade value are kept as String, so any arithmetic on
    ''' them needs parsing first.
    ''' </summary>
    Private vMaxUsers As String
    Private vTradingType As String
    Private vUserCurrencyId As Long
    Private vTelePass As String
    Private vBlockTradSec As String
    ''' <summary>
    ''' The list stays Nothing until an instance is created, so adding ids to it first requires a
    ''' New List.
    ''' </summary>
    Private vAccountCopierAccountIds As List(Of Long)

    ''' <summary>
    ''' These values are held apart from vUsername and vPassword, so a generated value and an
    ''' entered one can differ.
    ''' </summary>
    Private generatedUsername As String
    Private generatedPassword As String

    ''' <summary>
    ''' An enum field starts at the member whose value is 0 until it is assigned.
    ''' </summary>
    Private vNewOrUpdate As General.New_Update_Enum

    ''' <summary>
    ''' Both currency-tree fields share one type, and each holds its own reference.
    ''' </summary>
    Public CurrencyPolicyDropDown As ClientCurrenciesTreeViewDropDown
    Public MandatoryScriptsPolicyDropDown As ClientCurrenciesTreeViewDropDown
    Public RoboPolicyDropDown As RoboTreeViewDropDown
    Public CopierPolicyDropDown As CopierTreeViewDropDown

End Class
