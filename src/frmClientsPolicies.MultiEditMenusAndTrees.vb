' Edits made in the robo dealer, account copier and agent commission multi-edit grids are copied
' to every selected currency entry in the matching Current*Dic dictionary. Each edit dispatches on
' the edited column's name and then hides that tab's note label if it still shows the press-Enter
' prompt. The ContextMenuOpening and right-click handlers on the four selected-policy grids share
' one import/export context menu. They record the clicked grid and its grouping button in the
' shared ImportExportGridView and ImportExportGroupingButton fields. Each Fill*Tree method picks
' its policy set and retitles the tree's root node on the UI thread. It then passes that root node
' to PolicyGrouping.FillPoliciesTree.
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm
#Region "Robo Dealer Tab"

    Private Sub dgrdRoboMultiedit_CellEndEdit(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdRoboMultiedit.CellEndEdit

        ' Exits when the grid has no current row or column, so nothing is written. Or evaluates
        ' both sides, which is harmless here because both are plain Is Nothing tests.
        If dgrdRoboMultiedit.CurrentRow Is Nothing Or dgrdRoboMultiedit.CurrentColumn Is Nothing Then Exit Sub

        ' Only entries whose isSelected is True receive the edit; with none selected every loop
        ' below runs zero times. ToDictionary keys by CurrencyId, so two selected entries sharing
        ' a CurrencyId make it throw before anything is written.
        Dim selectedCurrencies As Dictionary(Of Long, RoboDealerPolicyDetails) = (From x In CurrentRoboDic.Values Where x.isSelected = True).ToDictionary(Function(y) y.CurrencyId)
        Dim col As String = e.Column.Name

        ' A column name not listed here leaves the entries untouched, but the note-label check
        ' below still runs.
        Select Case col
            Case "cMarketMode"
                For Each item In selectedCurrencies.Values
                    ' Enum.Parse reads the cell value as text, such as a member name of
                    ' RoboHandling_Enum. Text that is neither a member name nor a number makes it
                    ' throw, and so does an empty (Nothing) value.
                    item.MarketHandlingMode = [Enum].Parse(GetType(General.RoboHandling_Enum), e.Value)
                Next
            Case "cLimitMode"
                For Each item In selectedCurrencies.Values
                    item.LimitHandlingMode = [Enum].Parse(GetType(General.RoboHandling_Enum), e.Value)
                Next
            Case "cStopMode"
                For Each item In selectedCurrencies.Values
                    item.StopHandlingMode = [Enum].Parse(GetType(General.RoboHandling_Enum), e.Value)
                Next
            Case "cMarketValue"
                For Each item In selectedCurrencies.Values
                    ' The cell value is assigned without an explicit conversion and converts at
                    ' run time to the property's type; a value that cannot convert throws partway
                    ' through the loop, leaving earlier entries already changed.
                    item.MarketHandlingValue = e.Value
                Next
            Case "cLimitValue"
                For Each item In selectedCurrencies.Values
                    item.LimitHandlingValue = e.Value
                Next
            Case "cStopValue"
                For Each item In selectedCurrencies.Values
                    item.StopHandlingValue = e.Value
                Next
            Case "cMarketMarkup"
                For Each item In selectedCurrencies.Values
                    item.MarketHandlingMarkup = e.Value
                Next
            Case "cLimitMarkup"
                For Each item In selectedCurrencies.Values
                    item.LimitHandlingMarkup = e.Value
                Next
            Case "cStopMarkup"
                For Each item In selectedCurrencies.Values
                    item.StopHandlingMarkup = e.Value
                Next
        End Select

        ' The label is hidden only while it shows the PressEnterToFill prompt, so any other note
        ' text stays visible after an edit.
        If lblRoboNote.Text = My.Resources.GeneralStrings.PressEnterToFill Then
            HideRoboNoteLabel()
        End If

    End Sub

#End Region

#Region "Account Copier Tab"

    Private Sub dgrdAccountCopierMultiedit_CellEndEdit(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAccountCopierMultiedit.CellEndEdit

        If dgrdAccountCopierMultiedit.CurrentRow Is Nothing Or dgrdAccountCopierMultiedit.CurrentColumn Is Nothing Then Exit Sub

        ' Same selection rule as the robo grid: only isSelected entries, keyed by CurrencyId, so a
        ' duplicate CurrencyId among them throws.
        Dim selectedCurrencies As Dictionary(Of Long, AccountCopierPolicyDetails) = (From x In CurrentAccountCopierDic.Values Where x.isSelected = True).ToDictionary(Function(y) y.CurrencyId)
        Dim col As String = e.Column.Name

        Select Case col
            Case "cTypesToMirror"
                For Each item In selectedCurrencies.Values
                    ' TypesToMirror and OrdersToMirror are parsed by name from the cell text into
                    ' their General enums, with the same failure cases as the robo mode columns.
                    item.TypesToMirror = [Enum].Parse(GetType(General.TypesToMirror), e.Value)
                Next
            Case "cOrdersToMirror"
                For Each item In selectedCurrencies.Values
                    item.OrdersToMirror = [Enum].Parse(GetType(General.OrdersToMirror), e.Value)
                Next
            Case "cPercentageValue"
                For Each item In selectedCurrencies.Values
                    item.PercentageValue = e.Value
                Next
            Case "cSlippage"
                For Each item In selectedCurrencies.Values
                    item.Slippage = e.Value
                Next
            Case "cEnable"
                For Each item In selectedCurrencies.Values
                    ' Enable, SameDirection and OppositeMirrorIfCloseNotFound take the raw cell
                    ' value, so a checkbox cell's value is converted at run time to the property's
                    ' type.
                    item.Enable = e.Value
                Next
            Case "cSameDirection"
                For Each item In selectedCurrencies.Values
                    item.SameDirection = e.Value
                Next
            Case "cOppositeMirrorIfCloseNotFound"
                For Each item In selectedCurrencies.Values
                    item.OppositeMirrorIfCloseNotFound = e.Value
                Next
        End Select

        ' Same rule as the robo tab: the note is hidden only while it still shows the press-Enter
        ' prompt.
        If lblAccountCopierNote.Text = My.Resources.GeneralStrings.PressEnterToFill Then
            HideAccountCopierNoteLabel()
        End If

    End Sub

#End Region

#Region "Agent Commission Tab"

    Private Sub dgrdAgentCommissionMultiedit_CellEndEdit(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAgentCommissionMultiedit.CellEndEdit

        If dgrdAgentCommissionMultiedit.CurrentRow Is Nothing Or dgrdAgentCommissionMultiedit.CurrentColumn Is Nothing Then Exit Sub

        ' Only selected agent commission entries are changed; the CurrencyId key must be unique
        ' among them or ToDictionary throws.
        Dim selectedCurrencies As Dictionary(Of Long, AgentCommissionPolicyDetails) = (From x In CurrentAgentCommissionDic.Values Where x.isSelected = True).ToDictionary(Function(y) y.CurrencyId)
        Dim col As String = e.Column.Name

        Select Case col
            Case "cOpenCommission"
                For Each item In selectedCurrencies.Values
                    item.OpenCommissionValue = e.Value
                Next
            Case "cCloseCommission"
                For Each item In selectedCurrencies.Values
                    item.CloseCommissionValue = e.Value
                Next
            Case "cOpenCommissionType"
                For Each item In selectedCurrencies.Values
                    ' Both commission type columns parse the cell text into CommissionType_Enum;
                    ' the two value columns and BrokerCommission take the cell value as it is.
                    item.OpenCommissionType = [Enum].Parse(GetType(General.CommissionType_Enum), e.Value)
                Next
            Case "cCloseCommissionType"
                For Each item In selectedCurrencies.Values
                    item.CloseCommissionType = [Enum].Parse(GetType(General.CommissionType_Enum), e.Value)
                Next
            Case "cBrokerCommission"
                For Each item In selectedCurrencies.Values
                    item.BrokerCommission = e.Value
                Next
        End Select

        ' Hides the agent commission note only while it shows the press-Enter prompt.
        If lblAgentCommissionNote.Text = My.Resources.GeneralStrings.PressEnterToFill Then
            HideAgentCommissionNoteLabel()
        End If

    End Sub

#End Region

    Private Sub frmClientsPolicies_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Stores only whether the form is maximized, so a minimized or normal window is saved as
        ' False. Nothing is saved when systemSettings is Nothing.
        If systemSettings IsNot Nothing Then systemSettings.ClientsPoliciesIsMaximized = (Me.WindowState = FormWindowState.Maximized)
    End Sub

    Private Sub RadTabbedFormControls_TabRemoving(sender As Object, e As RadTabbedFormControlCancelEventArgs) Handles RadTabbedFormControls.TabRemoving
        ' Every tab removal is cancelled, so no tab of the tabbed form can be closed.
        e.Cancel = True
    End Sub

    Private Sub dgrdCurrenciesSelectedPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdCurrenciesSelectedPolicy.ContextMenuOpening
        ' Replaces the grid's own context menu with the shared import/export drop-down. It also
        ' records this grid and its grouping button as the menu's current target, overwriting
        ' whatever grid opened it before.
        e.ContextMenu = ImportExportContextMenu.DropDown
        ImportExportGridView = dgrdCurrenciesSelectedPolicy
        ImportExportGroupingButton = btnEnabledDisableGroupng
    End Sub

    Private Sub dgrdCurrenciesSelectedPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdCurrenciesSelectedPolicy.MouseClick
        If e.Button = MouseButtons.Right Then
            ' The menu opens at the click position relative to the grid. The same target fields as
            ' in ContextMenuOpening are set, so if both handlers run for one right-click they
            ' store identical values.
            ImportExportContextMenu.Show(dgrdCurrenciesSelectedPolicy, e.X, e.Y)
            ImportExportGridView = dgrdCurrenciesSelectedPolicy
            ImportExportGroupingButton = btnEnabledDisableGroupng
        End If
    End Sub

    Private Sub dgrdRoboSelectedPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdRoboSelectedPolicy.ContextMenuOpening
        ' Same pattern for the robo selected-policy grid, paired with its own grouping button.
        e.ContextMenu = ImportExportContextMenu.DropDown
        ImportExportGridView = dgrdRoboSelectedPolicy
        ImportExportGroupingButton = btnRoboEnabledDisableGroupng
    End Sub

    Private Sub dgrdRoboSelectedPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdRoboSelectedPolicy.MouseClick
        If e.Button = MouseButtons.Right Then
            ImportExportContextMenu.Show(dgrdRoboSelectedPolicy, e.X, e.Y)
            ImportExportGridView = dgrdRoboSelectedPolicy
            ImportExportGroupingButton = btnRoboEnabledDisableGroupng
        End If
    End Sub

    Private Sub dgrdAccountCopierSelectedPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdAccountCopierSelectedPolicy.ContextMenuOpening
        ' Same pattern for the account copier selected-policy grid and its grouping button.
        e.ContextMenu = ImportExportContextMenu.DropDown
        ImportExportGridView = dgrdAccountCopierSelectedPolicy
        ImportExportGroupingButton = btnAccountCopierEnabledDisableGroupng
    End Sub

    Private Sub dgrdAccountCopierSelectedPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdAccountCopierSelectedPolicy.MouseClick
        If e.Button = MouseButtons.Right Then
            ImportExportContextMenu.Show(dgrdAccountCopierSelectedPolicy, e.X, e.Y)
            ImportExportGridView = dgrdAccountCopierSelectedPolicy
            ImportExportGroupingButton = btnAccountCopierEnabledDisableGroupng
        End If
    End Sub

    Private Sub dgrdAgentCommissionSelectedPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdAgentCommissionSelectedPolicy.ContextMenuOpening
        ' Same pattern for the agent commission selected-policy grid and its grouping button.
        e.ContextMenu = ImportExportContextMenu.DropDown
        ImportExportGridView = dgrdAgentCommissionSelectedPolicy
        ImportExportGroupingButton = btnAgentCommissionEnabledDisableGroupng
    End Sub

    Private Sub dgrdAgentCommissionSelectedPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdAgentCommissionSelectedPolicy.MouseClick
        If e.Button = MouseButtons.Right Then
            ImportExportContextMenu.Show(dgrdAgentCommissionSelectedPolicy, e.X, e.Y)
            ImportExportGridView = dgrdAgentCommissionSelectedPolicy
            ImportExportGroupingButton = btnAgentCommissionEnabledDisableGroupng
        End If
    End Sub

    Private Sub InitializeClientCurrenciesNodes()
        ' The filter text is saved, cleared while the root is retitled, then put back. For a
        ' filter of EUR the box goes EUR, then empty, then EUR again and ends as it began.
        Dim lastTxt As String = txtClientCurrenciesFilter.Text
        txtClientCurrenciesFilter.Text = String.Empty
        ' GetNodeByName returns Nothing when the tree has no node named Root, and the next line
        ' would then throw.
        ClientCurrenciesRootNode = TreeViewClientCurrencies.GetNodeByName("Root")
        ' For company name ABC the root reads "ABC" followed by a space and the client currencies
        ' policies resource text.
        ClientCurrenciesRootNode.Text = SelectedBroker.CompanyName & String.Format(" {0}", My.Resources.GeneralStrings.ClientCurrenciesPolicies)
        txtClientCurrenciesFilter.Text = lastTxt
    End Sub

    Private Sub InitializeRoboNodes()
        Dim lastTxt As String = txtRoboFilter.Text
        txtRoboFilter.Text = String.Empty
        RoboRootNode = TreeViewRobo.GetNodeByName("Root")
        RoboRootNode.Text = SelectedBroker.CompanyName & String.Format(" {0}", My.Resources.GeneralStrings.RoboDealerPolicy)
        txtRoboFilter.Text = lastTxt
    End Sub

    Private Sub InitializeCopierNodes()
        Dim lastTxt As String = txtCopierFilter.Text
        txtCopierFilter.Text = String.Empty
        CopierRootNode = TreeViewCopier.GetNodeByName("Root")
        CopierRootNode.Text = SelectedBroker.CompanyName & String.Format(" {0}", My.Resources.GeneralStrings.AccountCopierPolicy)
        txtCopierFilter.Text = lastTxt
    End Sub

    Private Sub InitializeAgentNodes()
        Dim lastTxt As String = txtAgentFilter.Text
        txtAgentFilter.Text = String.Empty
        AgentRootNode = TreeViewAgent.GetNodeByName("Root")
        AgentRootNode.Text = SelectedBroker.CompanyName & String.Format(" {0}", My.Resources.GeneralStrings.AgentCommissionPolicy)
        txtAgentFilter.Text = lastTxt
    End Sub

    ''' <summary>
    ''' selectedPolicyId 0 means every permissioned policy; any other value limits the tree to that
    ''' single policy.
    ''' </summary>
    Public Sub FillClientCurrenciesTree(Optional selectedPolicyId As Long = 0)
        ' Does nothing while finalizingSystem is set, so no tree rebuild starts during shutdown.
        If finalizingSystem Then
            Exit Sub
        End If
        ' With 0, the permissioned dictionary itself is passed on. Otherwise a new dictionary is
        ' built with at most one entry; for an id such as 17 that is not permissioned it is empty.
        Dim Policies As Dictionary(Of Long, ClientCurrenciesPolicy) = If(selectedPolicyId = 0, permessionedClientCurrenciesPoliciesDicc, (From x As ClientCurrenciesPolicy In permessionedClientCurrenciesPoliciesDicc.Values Where x.PolicyId = selectedPolicyId).ToDictionary(Function(x) x.PolicyId))
        ' This must run before FillPoliciesTree because it sets ClientCurrenciesRootNode, which is
        ' passed in next. It sets controls, so it runs on the UI thread when ShowForm runs this
        ' fill (and the robo, copier and agent fills below) on a thread-pool thread.
        Me.InvokeIfRequired(AddressOf InitializeClientCurrenciesNodes)
        PolicyGrouping.FillPoliciesTree(Me.TreeViewClientCurrencies, Policies, False, False, False, ClientCurrenciesRootNode, txtClientCurrenciesFilter, Me)
    End Sub

    Public Sub FillRoboTree(Optional selectedPolicyId As Long = 0)
        If finalizingSystem Then
            Exit Sub
        End If
        ' Same selection as the client currencies tree: 0 passes every permissioned robo policy,
        ' any other id builds a dictionary with at most that one.
        Dim Policies As Dictionary(Of Long, RoboDealerPolicy) = If(selectedPolicyId = 0, permessionedRoboDealerPoliciesDicc, (From x As RoboDealerPolicy In permessionedRoboDealerPoliciesDicc.Values Where x.PolicyId = selectedPolicyId).ToDictionary(Function(x) x.PolicyId))
        ' Sets RoboRootNode on the UI thread before it is passed to FillPoliciesTree on the next
        ' line.
        Me.InvokeIfRequired(AddressOf InitializeRoboNodes)
        PolicyGrouping.FillPoliciesTree(Me.TreeViewRobo, Policies, False, False, False, RoboRootNode, txtRoboFilter, Me)
    End Sub

    Public Sub FillCopierTree(Optional selectedPolicyId As Long = 0)
        If finalizingSystem Then
            Exit Sub
        End If
        ' 0 passes every permissioned account copier policy; any other id narrows it to that
        ' policy or to none.
        Dim Policies As Dictionary(Of Long, AccountCopierPolicy) = If(selectedPolicyId = 0, permessionedAccountCopierPoliciesDicc, (From x As AccountCopierPolicy In permessionedAccountCopierPoliciesDicc.Values Where x.PolicyId = selectedPolicyId).ToDictionary(Function(x) x.PolicyId))
        ' Sets CopierRootNode, which the next call needs.
        Me.InvokeIfRequired(AddressOf InitializeCopierNodes)
        PolicyGrouping.FillPoliciesTree(Me.TreeViewCopier, Policies, False, False, False, CopierRootNode, txtCopierFilter, Me)
    End Sub

    ''' <summary>
    ''' Unlike the other fills, this one takes a list of ids, and Nothing means every permissioned
    ''' agent commission policy.
    ''' </summary>
    Public Sub FillAgentTree(Optional selectedPolicyId As List(Of Long) = Nothing)
        If finalizingSystem Then
            Exit Sub
        End If
        ' An empty list, unlike Nothing, gives an empty dictionary. Ids in the list that are not
        ' permissioned are skipped, and Contains scans the list once per policy.
        Dim Policies As Dictionary(Of Long, AgentCommissionPolicy) = If(selectedPolicyId Is Nothing, permessionedAgentCommissionPoliciesDicc, (From x As AgentCommissionPolicy In permessionedAgentCommissionPoliciesDicc.Values Where selectedPolicyId.Contains(x.PolicyId)).ToDictionary(Function(x) x.PolicyId))
        ' Sets AgentRootNode on the UI thread before it is handed to FillPoliciesTree below.
        Me.InvokeIfRequired(AddressOf InitializeAgentNodes)
        PolicyGrouping.FillPoliciesTree(Me.TreeViewAgent, Policies, False, False, False, AgentRootNode, txtAgentFilter, Me)
    End Sub

End Class
