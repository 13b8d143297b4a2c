' Builds the client-policies tabbed form and the helpers that set up its controls: the
' constructor, commission-or-premium captions, enum-backed drop-downs, per-tab show and hide
' logic, and a coloured status note. Much of the behaviour reads shared settings from mGeneral,
' including feature switches and the logged dealer's generic policy, which decide which tabs a
' dealer may see. Each Hide method collapses one tab and then moves the selection to the first
' visible tab, so the form is not left on a hidden page. Show methods only restore visibility and
' never change the selection.
Imports Telerik.WinControls
Imports System.Collections.Generic
Imports Telerik.WinControls.UI
Imports System.ComponentModel
Imports System.Drawing
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports System.Web

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Public Sub New()
        ' This call is required by the designer.
        Call InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AllowAero = False
    End Sub

    ''' <summary>
    ''' Captions of six grid columns and four labels switch between premium and commission wording
    ''' based on mGeneral.CommissionAsPremium; the column lookups are by name, so they must match
    ''' the names given to the grid's columns.
    ''' </summary>
    Private Sub ApplyCommissionAsPremium()
        ' When the flag is True, a column such as cOpenCommissionValue is captioned with the
        ' OpenPremValue text; otherwise it shows OpenComValue.
        If mGeneral.CommissionAsPremium = True Then
            dgrdCurrenciesSelectedPolicy.Columns("cCloseCommissionType").HeaderText = My.Resources.GeneralStrings.ClosePremType
            dgrdCurrenciesSelectedPolicy.Columns("cClosedCommissionValue").HeaderText = My.Resources.GeneralStrings.ClosePremValue
            dgrdCurrenciesSelectedPolicy.Columns("cOpenCommissionType").HeaderText = My.Resources.GeneralStrings.OpenPremType
            dgrdCurrenciesSelectedPolicy.Columns("cOpenCommissionValue").HeaderText = My.Resources.GeneralStrings.OpenPremValue
            dgrdCurrenciesSelectedPolicy.Columns("cIntraDayCommissionType").HeaderText = My.Resources.GeneralStrings.IntraDayPremType
            dgrdCurrenciesSelectedPolicy.Columns("cIntraDayCommissionValue").HeaderText = My.Resources.GeneralStrings.IntraDayPRemValue


            lblOpenCommissionHedge.Text = My.Resources.GeneralStrings.OpenPremiumCalculationOnCloseByHedge
            lblCloseCommissionHedge.Text = My.Resources.GeneralStrings.ClosePremiumCalculationOnCloseByHedge

            lblOpenCommissionSameDay.Text = My.Resources.GeneralStrings.OpenPremiumCalculationOnCloseSameDay
            lblCloseCommissionSameDay.Text = My.Resources.GeneralStrings.ClosePremiumCalculationOnCloseSameDay
        Else
            dgrdCurrenciesSelectedPolicy.Columns("cCloseCommissionType").HeaderText = My.Resources.GeneralStrings.CloseComType
            dgrdCurrenciesSelectedPolicy.Columns("cClosedCommissionValue").HeaderText = My.Resources.GeneralStrings.CloseComValue
            dgrdCurrenciesSelectedPolicy.Columns("cOpenCommissionType").HeaderText = My.Resources.GeneralStrings.OpenComType
            dgrdCurrenciesSelectedPolicy.Columns("cOpenCommissionValue").HeaderText = My.Resources.GeneralStrings.OpenComValue
            dgrdCurrenciesSelectedPolicy.Columns("cIntraDayCommissionType").HeaderText = My.Resources.GeneralStrings.IntraDayComType
            dgrdCurrenciesSelectedPolicy.Columns("cIntraDayCommissionValue").HeaderText = My.Resources.GeneralStrings.IntraDayComValue

            lblOpenCommissionHedge.Text = My.Resources.GeneralStrings.OpenCommissionCalculationOnCloseByHedge
            lblCloseCommissionHedge.Text = My.Resources.GeneralStrings.CloseCommissionCalculationOnCloseByHedge

            lblOpenCommissionSameDay.Text = My.Resources.GeneralStrings.OpenCommissionCalculationOnCloseSameDay
            lblCloseCommissionSameDay.Text = My.Resources.GeneralStrings.CloseCommissionCalculationOnCloseSameDay
        End If
    End Sub

    ''' <summary>
    ''' The open and close hedge drop-downs both list the three hedge calculation choices, each
    ''' showing localized text while its selected value is the enum member.
    ''' </summary>
    Public Sub FillCloseCalculationTypesOnCloseByHedge()
        ' Clearing the old source first lets the method be called again to rebind without leftover
        ' items.
        DropDownOpenCommissionHedge.DataSource = Nothing
        DropDownCloseCommissionHedge.DataSource = Nothing

        Dim ds As New Dictionary(Of General.HedgeCalculationType_Enum, String)
        ds.Add(General.HedgeCalculationType_Enum.Dont_Compute_Hedge_Positions, My.Resources.GeneralStrings.DontComputeHedgePositions)
        ds.Add(General.HedgeCalculationType_Enum.Compute_One_of_Two_Hedge_Positions, My.Resources.GeneralStrings.ComputeOneofTwoHedgePositions)
        ds.Add(General.HedgeCalculationType_Enum.Compute_Both_Hedge_Positions, My.Resources.GeneralStrings.ComputeBothHedgePositions)
        ' DisplayMember and ValueMember are set before DataSource so the binding picks up the
        ' Value text for display and the Key enum as the value.
        DropDownOpenCommissionHedge.DisplayMember = "Value"
        DropDownOpenCommissionHedge.ValueMember = "Key"
        ' Each drop-down gets its own BindingSource over the same dictionary, so choosing an item
        ' in one does not move the current position of the other.
        DropDownOpenCommissionHedge.DataSource = New BindingSource(ds, Nothing)

        DropDownCloseCommissionHedge.DisplayMember = "Value"
        DropDownCloseCommissionHedge.ValueMember = "Key"
        DropDownCloseCommissionHedge.DataSource = New BindingSource(ds, Nothing)
        ' Only the local reference is dropped; both BindingSources still hold the dictionary they
        ' were given.
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Same binding pattern as the hedge drop-downs, here offering the Full, Half and Zero choices
    ''' for the same-day open and close pair.
    ''' </summary>
    Public Sub FillCloseCalculationTypesOnCloseSameDay()
        DropDownOpenCommissionSameDay.DataSource = Nothing
        DropDownCloseCommissionSameDay.DataSource = Nothing

        Dim ds As New Dictionary(Of General.SameDayCloseCalculationType_Enum, String)
        ds.Add(General.SameDayCloseCalculationType_Enum.Full, My.Resources.GeneralStrings.Full)
        ds.Add(General.SameDayCloseCalculationType_Enum.Half, My.Resources.GeneralStrings.Half)
        ds.Add(General.SameDayCloseCalculationType_Enum.Zero, My.Resources.GeneralStrings.Zero)
        DropDownOpenCommissionSameDay.DisplayMember = "Value"
        DropDownOpenCommissionSameDay.ValueMember = "Key"
        DropDownOpenCommissionSameDay.DataSource = New BindingSource(ds, Nothing)

        DropDownCloseCommissionSameDay.DisplayMember = "Value"
        DropDownCloseCommissionSameDay.ValueMember = "Key"
        DropDownCloseCommissionSameDay.DataSource = New BindingSource(ds, Nothing)
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Collapsing the tab alone could leave it selected, so the loop then selects the first tab in
    ''' the Tabs collection that is still visible.
    ''' </summary>
    Public Sub HideGenericTab()
        Me.TabClientGenericPolicies.Item.Visibility = ElementVisibility.Collapsed

        For Each tabPage As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
            ' If no tab is visible, the loop ends without changing the selection.
            If tabPage.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = tabPage
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The tab becomes visible unless a dealer generic policy exists and grants neither create nor
    ''' update/delete rights for client generic policies; with no dealer policy loaded, it is shown.
    ''' </summary>
    Public Sub ShowGenericTab()

        If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then
            ' Both permissions must be False to keep the tab hidden; either one alone is enough to
            ' show it.
            If mGeneral.loggedDealerGenericPolicy.CanCreateClientGenericPolicy = False And mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy = False Then
                Exit Sub
            End If
        End If

        Me.TabClientGenericPolicies.Item.Visibility = ElementVisibility.Visible
    End Sub

    ''' <summary>
    ''' Works like HideGenericTab, but collapses the robo tab.
    ''' </summary>
    Public Sub HideRoboTab()
        Me.TabRoboPolicies.Item.Visibility = ElementVisibility.Collapsed

        For Each tabPage As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
            If tabPage.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = tabPage
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The robo tab needs mGeneral.EnableRobo first; after that, the same dealer permission rule
    ''' applies, using the robo create and update/delete rights.
    ''' </summary>
    Public Sub ShowRoboTab()
        If mGeneral.EnableRobo = True Then
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then
                If mGeneral.loggedDealerGenericPolicy.CanCreateRoboDealerPolicy = False And mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy = False Then
                    Exit Sub
                End If
            End If

            Me.TabRoboPolicies.Item.Visibility = ElementVisibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Works like HideGenericTab, but collapses the account copier tab.
    ''' </summary>
    Public Sub HideAccountCopierTab()
        Me.TabAccountCopierPolicies.Item.Visibility = ElementVisibility.Collapsed

        For Each tabPage As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
            If tabPage.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = tabPage
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shown only when mGeneral.EnableAccountCopier is set and the dealer policy, if one exists,
    ''' grants at least one of the two account copier rights.
    ''' </summary>
    Public Sub ShowAccountCopierTab()
        If mGeneral.EnableAccountCopier Then
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then
                If mGeneral.loggedDealerGenericPolicy.CanCreateAccountCopierPolicy = False And mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy = False Then
                    Exit Sub
                End If
            End If

            Me.TabAccountCopierPolicies.Item.Visibility = ElementVisibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Works like HideGenericTab, but collapses the agent commission tab.
    ''' </summary>
    Public Sub HideAgentCommissionTab()
        Me.TabAgentCommissionPolicies.Item.Visibility = ElementVisibility.Collapsed

        For Each tabPage As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
            If tabPage.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = tabPage
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gated by mGeneral.EnableAgentCommission, then by the agent commission create or
    ''' update/delete rights when a dealer policy exists.
    ''' </summary>
    Public Sub ShowAgentCommissionTab()
        If mGeneral.EnableAgentCommission Then
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then
                If mGeneral.loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy = False And mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy = False Then
                    Exit Sub
                End If
            End If

            Me.TabAgentCommissionPolicies.Item.Visibility = ElementVisibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Works like HideGenericTab, but collapses the client currencies tab.
    ''' </summary>
    Public Sub HideCurrenciesTab()
        Me.TabClientCurrenciesPolicies.Item.Visibility = ElementVisibility.Collapsed

        For Each tabPage As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
            If tabPage.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = tabPage
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' No feature switch applies here; only the client currency create and update/delete rights of
    ''' a loaded dealer policy can keep this tab hidden.
    ''' </summary>
    Public Sub ShowCurrenciesTab()
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then
            If mGeneral.loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy = False And mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy = False Then
                Exit Sub
            End If
        End If

        Me.TabClientCurrenciesPolicies.Item.Visibility = ElementVisibility.Visible
    End Sub

    ''' <summary>
    ''' Cancel on the generic tab closes the whole form, not just the tab.
    ''' </summary>
    Private Sub btnGenericCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenericCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the given message on the generic tab's note label, and IsSuccess picks the colour pair
    ''' and icon.
    ''' </summary>
    Public Sub SetGenericNote(Text As String, IsSuccess As Boolean)
        lblGenericNote.Text = Text
        ' The label is made visible on every call, so it also appears when it was hidden before.
        lblGenericNote.Visible = True

        ' A True value uses the success colours with the Success image; False uses the failure
        ' colours with the Warning image.
        If IsSuccess Then
            lblGenericNote.BackColor = SystemColors.SuccessBackcolor
            lblGenericNote.ForeColor = SystemColors.SuccessForecolor
            lblGenericNote.Image = My.Resources.Success
        Else
            lblGenericNote.BackColor = SystemColors.FailureBackcolor
            lblGenericNote.ForeColor = SystemColors.FailureForecolor
            lblGenericNote.Image = My.Resources.Warning
        End If
    End Sub

End Class
