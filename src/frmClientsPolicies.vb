' Declares the controls and form-level state of a Telerik tabbed form, as the designer-generated
' part of a partial class deriving from RadTabbedForm. The state fields come in parallel sets, one
' per policy kind (client currencies, robo dealer, account copier, agent commission). Each set
' pairs a public binding source, a public dictionary keyed by Long, a public root tree node and a
' private dictionary of the same type. Two of the sets also keep a private enum field for the
' current parameter type. Because the class is partial, every other part of the same class shares
' these members.
Imports DAL
Imports Telerik.WinControls.UI
Imports System.Windows.Forms
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Enumerations
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Telerik.WinControls.Data
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Drawing
Imports Telerik.WinControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    'Required by the Telerik Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is a Friend field declared WithEvents, so methods in any part of the class can
    ''' attach to its events with Handles clauses. Assigning a new control to the field moves those
    ''' handlers over to it.
    ''' </summary>
    Friend WithEvents dgrdAccountCopierSelectedPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GrpAccountCopierPolicyName As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtAccountCopierPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAccountCopierPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupAccountCopierPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TabAgentCommissionPolicies As Telerik.WinControls.UI.RadTabbedFormControlTab
    Friend WithEvents btnAgentCommissionDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAgentCommissionUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAgentCommissionClose As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAgentCommissionAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblAgentCommissionNote As Telerik.WinControls.UI.RadLabel
    ''' <summary>
    ''' Unlike most controls here, this is a standard Windows Forms LinkLabel rather than a Telerik
    ''' control, so its properties and events follow the Windows Forms API.
    ''' </summary>
    Friend WithEvents btnAgentCommissionHideNote As LinkLabel
    Friend WithEvents GrpAgentCommissionMultieditDgrd As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAgentCommissionMultiedit As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnAgentCommissionEnabledDisableGroupng As LinkLabel
    Friend WithEvents GroupAgentCommissionSelectedPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents dgrdAgentCommissionSelectedPolicy As Telerik.WinControls.UI.RadGridView
    Friend WithEvents GrpAgentCommissionPolicyName As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents txtAgentCommissionPolicyName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblAgentCommissionPolicyName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupAgentCommissionPolicies As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents TreeViewClientCurrencies As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents txtClientCurrenciesFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TreeViewRobo As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents txtRoboFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TreeViewCopier As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents txtCopierFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TreeViewAgent As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents txtAgentFilter As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents DropDownParent As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblParent As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownRoboParent As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkRoboIsGroup As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadCheckBox1 As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblRoboParent As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCopierParent As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkCopierIsGroup As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblCopierParent As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownAgentParent As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkAgentIsGroup As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblAgentParent As Telerik.WinControls.UI.RadLabel
    Friend WithEvents chkIsGroup As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblCloseCommissionSameDay As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownCloseCommissionSameDay As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents DropDownOpenCommissionSameDay As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblOpenCommissionSameDay As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DropDownMarginCallType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblMarginCallType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PageViewGenericPolicy As Telerik.WinControls.UI.RadPageView
    Friend WithEvents PageGeneralInfo As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents PageTradingProperties As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents PageYesNo As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents txtMaxQuantity As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblMaxQuantity As Telerik.WinControls.UI.RadLabel

#Region "Attributes"
    Public SelectedPolicyBindingSource As SafeBindingSource
    ''' <summary>
    ''' Keyed by Long, so each key maps to at most one details object. Dictionary.Add throws on a
    ''' duplicate key and the indexer throws KeyNotFoundException for an absent one, while assigning
    ''' through the indexer replaces an existing entry.
    ''' </summary>
    Public CurrentDic As Dictionary(Of Long, ClientCurrenciesPolicyDetails)
    ''' <summary>
    ''' Root node fields are Public and hold Nothing until assigned, so reading one before that
    ''' gives a null reference.
    ''' </summary>
    Public ClientCurrenciesRootNode As RadTreeNode
    ''' <summary>
    ''' Declared with Dim at class level, this field is Private, unlike the Public dictionary of the
    ''' same type above it. Code outside the class can reach CurrentDic but not this one, and the
    ''' form can keep two separate dictionaries of client currency policy details.
    ''' </summary>
    Dim StaticCurrentDic As Dictionary(Of Long, ClientCurrenciesPolicyDetails)
    ''' <summary>
    ''' As an enum, this is a value-type field, so it starts at the enum's zero value rather than
    ''' Nothing until assigned.
    ''' </summary>
    Dim CurrentParam As General.ParametersTypes_Enum
    Public SelectedRoboPolicyBindingSource As SafeBindingSource
    Public CurrentRoboDic As Dictionary(Of Long, RoboDealerPolicyDetails)
    Public RoboRootNode As RadTreeNode
    Dim StaticCurrentRoboDic As Dictionary(Of Long, RoboDealerPolicyDetails)
    ''' <summary>
    ''' Follows the same pattern as CurrentParam, but its type is the separate robo dealer parameter
    ''' enum.
    ''' </summary>
    Dim CurrentRoboParam As General.RoboDealerParametersTypes_Enum
    ''' <summary>
    ''' The account copier set has no current-parameter enum field, unlike the client currencies and
    ''' robo dealer sets.
    ''' </summary>
    Public SelectedAccountCopierPolicyBindingSource As SafeBindingSource
    Public CurrentAccountCopierDic As Dictionary(Of Long, AccountCopierPolicyDetails)
    Public CopierRootNode As RadTreeNode
    Dim StaticCurrentAccountCopierDic As Dictionary(Of Long, AccountCopierPolicyDetails)
    ''' <summary>
    ''' The agent commission set mirrors the account copier set: a binding source, a Long-keyed
    ''' dictionary, a root node and a private dictionary, with no parameter enum.
    ''' </summary>
    Public SelectedAgentCommissionPolicyBindingSource As SafeBindingSource
    Public CurrentAgentCommissionDic As Dictionary(Of Long, AgentCommissionPolicyDetails)
    Public AgentRootNode As RadTreeNode
    Dim StaticCurrentAgentCommissionDic As Dictionary(Of Long, AgentCommissionPolicyDetails)
#End Region

End Class
