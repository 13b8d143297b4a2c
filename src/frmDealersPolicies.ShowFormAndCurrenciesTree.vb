' Drives the dealer policies tabbed form: ShowForm checks access and readiness, picks a visible
' tab and binds the generic policy grids on the UI thread. It then awaits a thread-pool fill of
' the currencies tree before the dropdown, multi-edit row and validation that read that data, and
' finally shows the form. ShowFormDealerCurrenciesFormInProccess keeps a second ShowForm from
' starting while one is running. permessionedDealerCurrenciesPoliciesDicc, looked up by node name,
' is the shared source for tree, dropdown and drag checks. The add, update and delete tree methods
' each blank the filter box, change nodes, then put the filter text back. Every drag-ending path
' cancels the tree's own move, and a confirmed drop is sent as a transfer request instead.
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Net.Http
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export
Imports System.Threading.Tasks
Imports Telerik.WinControls

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Declaring variables for Generic tabs"

#End Region


#Region "Grid View Events Generic policy"

    ''' <summary>
    ''' Space in the generic policies grid moves focus to its Selected checkbox cell, with the
    ''' column given by the PoliciesColumns value.
    ''' </summary>
    Private Sub dgrdGenericPolicies_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdDealerGenericPolicies.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(dgrdDealerGenericPolicies, PoliciesColumns.Selected)
        End If
    End Sub

    ''' <summary>
    ''' Same Space handling for the selected policy grid, found by the column name "Enabled?" that
    ''' ShowForm also styles.
    ''' </summary>
    Private Sub dgrdGenericSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdSelectedGenericPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(dgrdSelectedGenericPolicy, "Enabled?")
        End If
    End Sub
#End Region

#Region "Grid View Events Currencies policy"

    ''' <summary>
    ''' After a tick in cSelected, GrpMultiEdit is shown while at least one row is ticked and hidden
    ''' when none are.
    ''' </summary>
    Private Sub dgrdSelectedCurrenciesPolicy_ValueChanged(sender As Object, e As EventArgs) Handles dgrdSelectedCurrenciesPolicy.ValueChanged
        Try
            If dgrdSelectedCurrenciesPolicy.CurrentRow Is Nothing Or dgrdSelectedCurrenciesPolicy.CurrentColumn Is Nothing Then Exit Sub

            ' sender is typed Object, so EditorElement is resolved at run time; AndAlso means it
            ' is only read once sender is known to be a RadCheckBoxEditor.
            If TypeOf sender Is RadCheckBoxEditor AndAlso sender.EditorElement.Parent.ColumnInfo.Name = "cSelected" Then
                ' Ending the edit commits the new tick to the cell, so the loop below sees the
                ' value just toggled rather than the old one.
                dgrdSelectedCurrenciesPolicy.CurrentRow.Cells("cSelected").EndEdit()
                Dim flag As Boolean = False
                ' Stops at the first ticked row: for ticks False, True, False the flag becomes
                ' True on the second row; an empty grid leaves it False and the group hidden.
                For Each row In dgrdSelectedCurrenciesPolicy.Rows
                    If row.Cells("cSelected").Value = True Then
                        flag = True
                        Exit For
                    End If
                Next
                GrpMultiEdit.Visible = flag
            End If
        Catch ex As Exception
            ' The error is logged and not rethrown, so a failure leaves GrpMultiEdit as it was.
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The header checkbox sets every row at once, so visibility follows the header state directly
    ''' without scanning the rows.
    ''' </summary>
    Private Sub dgrdSelectedCurrenciesPolicy_HeaderCellToggleStateChanged(sender As Object, e As GridViewHeaderCellEventArgs) Handles dgrdSelectedCurrenciesPolicy.HeaderCellToggleStateChanged
        If e.Column IsNot Nothing AndAlso e.Column.Name = "cSelected" Then
            GrpMultiEdit.Visible = e.State = Enumerations.ToggleState.On
        End If
    End Sub

#End Region

#Region "Form Events"


    ''' <summary>
    ''' The saved flag is read back by ShowForm when it sets WindowState.
    ''' </summary>
    Private Sub frmDealersPolicies_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If systemSettings IsNot Nothing Then
            systemSettings.DealersPoliciesIsMaximized = Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Cancelling every removal keeps the user from closing any tab of the form.
    ''' </summary>
    Private Sub RadTabbedFormControls_TabRemoving(sender As Object, e As RadTabbedFormControlCancelEventArgs) Handles RadTabbedFormControls.TabRemoving
        e.Cancel = True
    End Sub

#End Region


#Region "Show Form"

    ''' <summary>
    ''' Async Sub returns to the caller at the Await, so the flag stays set across the tree fill and
    ''' blocks a second call until the end; each early Exit Sub clears it so a later call can
    ''' proceed.
    ''' </summary>
    Public Async Sub ShowForm(owner As IWin32Window, Optional selectedGenericPolicyId As Long = 0, Optional selectedCurrenciesPolicyId As Long = 0, Optional isGeneric As Boolean = True)
        If ShowFormDealerCurrenciesFormInProccess Then
            Exit Sub
        End If

        ShowFormDealerCurrenciesFormInProccess = True

        ' And evaluates both checks; only users valid as Dealer or as Department get past.
        If Not CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            ShowFormDealerCurrenciesFormInProccess = False
            Exit Sub
        End If

        ' Or does not short-circuit, so both Configure methods run even when systemIsReady is
        ' False; any False result shows a please-wait message instead of the form.
        If Not systemIsReady Or Not ConfigureDealerGenericPolicyForm() Or Not ConfigureDealerCurrenciesPolicyForm() Then
            ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
            ShowFormDealerCurrenciesFormInProccess = False
            Exit Sub
        End If

        'Nothing to show if both tabs are hidden
        If TabDealerGenericPolicies.Item.Visibility <> ElementVisibility.Visible And TabDealerCurrenciesPolicies.Item.Visibility <> ElementVisibility.Visible Then
            ShowFormDealerCurrenciesFormInProccess = False
            Exit Sub
        End If

        'Select the requested tab if it is visible
        If isGeneric Then
            ' When the requested tab is hidden the other one is chosen; the check above ensures at
            ' least one of them is visible.
            If TabDealerGenericPolicies.Item.Visibility = ElementVisibility.Visible Then
                TabbedFormControl.SelectedTab = TabDealerGenericPolicies
            Else
                TabbedFormControl.SelectedTab = TabDealerCurrenciesPolicies
            End If
        ElseIf TabDealerCurrenciesPolicies.Item.Visibility = ElementVisibility.Visible Then
            TabbedFormControl.SelectedTab = TabDealerCurrenciesPolicies
        Else
            TabbedFormControl.SelectedTab = TabDealerGenericPolicies
        End If

        ' The generic tab is fully set up synchronously before the Await, on the UI thread.
        BindDealerGenericPoliciesGridView(selectedGenericPolicyId)
        dgrdSelectedGenericPolicy.DataSource = vDealerGenericSelectedPolicyTable
        ' These column names must match the columns of vDealerGenericSelectedPolicyTable bound
        ' just above.
        dgrdSelectedGenericPolicy.Columns("Privilege ID").IsVisible = False
        dgrdSelectedGenericPolicy.Columns("Privilege").HeaderTextAlignment = ContentAlignment.MiddleLeft
        dgrdSelectedGenericPolicy.Columns("Enabled?").HeaderTextAlignment = ContentAlignment.MiddleLeft
        dgrdSelectedGenericPolicy.Columns("Privilege").ReadOnly = True
        dgrdDealerGenericPolicies.BestFitColumns()
        FillGMTOffset(DropDownGMTOffset)
        ResetGenericMenus()
        FillDefaultSelectedGenericPolicy(selectedGenericPolicyId)
        ' The sort is added after the default selection is filled.
        dgrdSelectedGenericPolicy.SortDescriptors.Add("Privilege", ListSortDirection.Ascending)
        ValidateGenericData()

        ' FillDealerCurrenciesTree runs on a thread-pool thread. The steps after the Await run
        ' only once it has finished, because the dropdown, multi-edit row and validation below
        ' read the filled data. A fill that throws is logged here, so the form is still shown and
        ' the flag cleared below.
        Try
            Await Task.WhenAll(New List(Of Task) From {Task.Run(Sub() FillDealerCurrenciesTree(selectedCurrenciesPolicyId))})
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

        ' Runs only after the tree fill has finished, whether it succeeded or was logged as
        ' failed.
        FillDefaultSelectedCurrenciesPolicy(selectedCurrenciesPolicyId)
        ' Only Group policies become parent choices, copied into a new dictionary with the same
        ' keys; AddDealerCurrencyNodeToTree refreshes the dropdown with the same filter.
        PolicyGrouping.FillParentsInsideDropDown(DropDownParent, permessionedDealerCurrenciesPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))
        FillMultiEditRow()
        ValidateCurrenciesData()
        ChangeEnableGroupingBtnText()

        If systemSettings IsNot Nothing Then
            ' Restores the maximized state saved in frmDealersPolicies_Closing.
            Me.WindowState = IIf(systemSettings.DealersPoliciesIsMaximized, FormWindowState.Maximized, FormWindowState.Normal)
        End If

        ' This tab is collapsed on every show.
        RadTabbedFormControlTab1.Item.Visibility = ElementVisibility.Collapsed
        SetCurrenciesNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)
        SetGenericNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)

        ' The form may be disposed while the fill was awaited; when it is already visible, a
        ' repeat call only refreshes its data.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then
            Me.Show(owner)
        End If

        ' Cleared last so the whole sequence, including the Await, counts as in progress.
        ShowFormDealerCurrenciesFormInProccess = False
    End Sub

#End Region


#Region "Dealer Currencies Methods"


    ''' <summary>
    ''' Runs on the UI thread through InvokeIfRequired. DealerCurrenciesRootNode, found by the name
    ''' "Root", is the reference the drag handlers compare against.
    ''' </summary>
    Private Sub InitializeDealerCurrenciesNodes()
        Dim currentFilterText As String = txtDealerCurrenciesFilter.Text

        ' Clearing fires txtDealerCurrenciesFilter_TextChanged, which lifts the tree filter while
        ' the root is changed; restoring the text reapplies it.
        txtDealerCurrenciesFilter.Text = String.Empty

        '--------------------------------------
        'Initialize Groups and Policies Root
        DealerCurrenciesRootNode = TreeViewDealerCurrencies.GetNodeByName("Root")
        DealerCurrenciesRootNode.Text = SelectedBroker.CompanyName & $" {My.Resources.GeneralStrings.DealerCurrenciesPolicies}"

        txtDealerCurrenciesFilter.Text = currentFilterText
    End Sub
    ''' <summary>
    ''' With selectedPolicyId 0 the dictionary itself is passed; otherwise a new dictionary keyed by
    ''' PolicyId leaves that one policy out, e.g. policies 1, 2, 3 with id 2 give 1 and 3.
    ''' </summary>
    Public Sub FillDealerCurrenciesTree(Optional selectedPolicyId As Long = 0)
        'Dont fill tree if system is restarting
        If finalizingSystem Then
            ' No tree is built while finalizingSystem is set.
            Exit Sub
        End If

        Dim filteredList As Dictionary(Of Long, DealerCurrenciesPolicy)
        If selectedPolicyId = 0 Then
            'Fill all policies
            filteredList = permessionedDealerCurrenciesPoliciesDicc
        Else
            'Get all data except selected node
            filteredList = permessionedDealerCurrenciesPoliciesDicc.Values.Where(Function(x) x.PolicyId <> selectedPolicyId).ToDictionary(Function(x) x.PolicyId)
        End If

        ' The filter box and the root node are controls, so they are set on the UI thread when
        ' ShowForm runs this fill on a thread-pool thread.
        Me.InvokeIfRequired(AddressOf InitializeDealerCurrenciesNodes)

        'Fill Groups and Policies
        PolicyGrouping.FillPoliciesTree(TreeViewDealerCurrencies, filteredList, False, False, False, DealerCurrenciesRootNode, txtDealerCurrenciesFilter, Me)
    End Sub
    ''' <summary>
    ''' Adds one policy node under its parent group, or under the root when no node is named by its
    ''' ParentId. Nothing happens while the form is hidden.
    ''' </summary>
    Public Sub AddDealerCurrencyNodeToTree(policy As DealerCurrenciesPolicy)
        If Me.Visible = False Then
            Exit Sub
        End If

        Dim currentFilterText As String = txtDealerCurrenciesFilter.Text

        txtDealerCurrenciesFilter.Text = String.Empty

        'Get the node by the name of ParentId (the prent policy)
        Dim parentNode As RadTreeNode = TreeViewDealerCurrencies.GetNodeByName(policy.ParentId)
        If parentNode IsNot Nothing Then
            PolicyGrouping.FillNode(parentNode, policy, TreeViewDealerCurrencies, False, True)
        Else
            PolicyGrouping.FillNode(DealerCurrenciesRootNode, policy, TreeViewDealerCurrencies, False, True)
        End If

        'Add parent to dropdown if the node is Group
        If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
            ' The parent dropdown is rebuilt only when a Group was added, since only groups can be
            ' parents.
            Dim m_dic = permessionedDealerCurrenciesPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value)
            PolicyGrouping.FillParentsInsideDropDown(DropDownParent, m_dic)
        End If

        txtDealerCurrenciesFilter.Text = currentFilterText
    End Sub
    ''' <summary>
    ''' A drag may go on only between non-root nodes that both sit under DealerCurrenciesRootNode
    ''' and only when dropped as a child node.
    ''' </summary>
    Private Sub TreeViewDealerCurrencies_DragOverNode(sender As Object, e As RadTreeViewDragCancelEventArgs) Handles TreeViewDealerCurrencies.DragOverNode
        'Prevent any problems if the source or target node is null or the target is the same as the source or any is DealerCurrenciesRootNode
        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is DealerCurrenciesRootNode OrElse e.TargetNode Is DealerCurrenciesRootNode Then
            e.Cancel = True
            Exit Sub
        End If

        'Don't allow transfer if nodes have different root parent
        If Not (e.Node.RootNode Is DealerCurrenciesRootNode And e.TargetNode.RootNode Is DealerCurrenciesRootNode) Then
            e.Cancel = True
            Exit Sub
        End If

        'Don't allow node change if position is not as child node
        If e.DropPosition <> DropPosition.AsChildNode Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub TreeViewDealerCurrencies_DragStarting(sender As Object, e As RadTreeViewDragCancelEventArgs) Handles TreeViewDealerCurrencies.DragStarting
        ' Or evaluates both sides; comparing a Nothing TargetNode with Is is still valid, and a
        ' drag of the root is refused at the start.
        If e.Node Is DealerCurrenciesRootNode Or e.TargetNode Is DealerCurrenciesRootNode Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Every path sets e.Cancel, so the tree never moves the node here; a confirmed drop is sent
    ''' through RequestTransferDealerCurrencyPolicy and the tree is left as it was.
    ''' </summary>
    Private Sub TreeViewDealerCurrencies_DragEnding(sender As Object, e As RadTreeViewDragCancelEventArgs) Handles TreeViewDealerCurrencies.DragEnding
        'Check source-target if not null
        Dim targetNodePolicy As DealerCurrenciesPolicy = Nothing
        Dim targetNodeParentId As String = ""
        Dim targetNodeParent As RadTreeNode = Nothing

        If e.Node Is Nothing OrElse e.TargetNode Is Nothing OrElse e.Node Is DealerCurrenciesRootNode OrElse e.TargetNode Is DealerCurrenciesRootNode Then
            e.Cancel = True
            Exit Sub
        End If

        'Get target node
        If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(e.TargetNode.Name) Then
            targetNodePolicy = permessionedDealerCurrenciesPoliciesDicc(e.TargetNode.Name)
        End If

        If Not targetNodePolicy Is Nothing Then
            'Check if targetNodePolicy is Policy or group and defining targetNodeParentId and targetNodeParent
            If targetNodePolicy.PolicyTypeId = General.PolicyTypeEnum.Policy Then
                targetNodeParentId = targetNodePolicy.ParentId
                targetNodeParent = TreeViewDealerCurrencies.GetNodeByName(targetNodeParentId)
            Else
                targetNodeParentId = targetNodePolicy.PolicyId
                targetNodeParent = TreeViewDealerCurrencies.GetNodeByName(targetNodeParentId)
            End If
        Else
            e.Cancel = True
            SetNote(lblCurrenciesNote, My.Resources.GeneralStrings.ParentNotExist, False)
            Exit Sub
        End If

        'Check if e.Node policy parent is equal targetNodeParentId then not allow transfer
        Dim policy As DealerCurrenciesPolicy = Nothing

        If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(e.Node.Name) Then
            policy = permessionedDealerCurrenciesPoliciesDicc(e.Node.Name)
        End If

        If Not policy Is Nothing Then
            ' A drop into the group the node already belongs to is cancelled silently, with no
            ' prompt or request.
            If policy.ParentId = targetNodeParentId Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            e.Cancel = True
            SetNote(lblCurrenciesNote, My.Resources.GeneralStrings.PolicyNotAvailable, False)
            Exit Sub
        End If

        'Ask user if he is sure about transfer node
        Dim targetNodeText As String
        ' When no node is named by the target parent id, the prompt shows the NoPrivNode text as
        ' the destination.
        If Not targetNodeParent Is Nothing Then
            targetNodeText = targetNodeParent.Text
        Else
            targetNodeText = My.Resources.GeneralStrings.NoPrivNode
        End If

        Dim permanentlyTransfer As DialogResult = Message(My.Resources.GeneralStrings.DoYouWantToTransfer & " [" & e.Node.Text & "] " & My.Resources.GeneralStrings._To & " [" & targetNodeText & "] " & My.Resources.GeneralStrings.permanently,
                                                      My.Resources.GeneralStrings.DealerCurrenciesPolicies,
                                                      MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

        If permanentlyTransfer = Windows.Forms.DialogResult.Yes Then

            e.Cancel = True

            ' PolicyId is the dragged node's name; the model is disposed once the request call
            ' returns.
            Dim p As New TransferPolicyModel With {
                .PolicyId = e.Node.Name,
                .ToParentID = targetNodeParentId
            }
            RequestTransferDealerCurrencyPolicy(p, Me)
            p.Dispose()
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking a known policy loads it via FillSelectedCurrenciesPolicy; the root and names
    ''' missing from the dictionary are ignored.
    ''' </summary>
    Private Sub TreeViewDealerCurrencies_NodeMouseDoubleClick(sender As Object, e As RadTreeViewEventArgs) Handles TreeViewDealerCurrencies.NodeMouseDoubleClick

        If e.Node Is Nothing OrElse e.Node Is DealerCurrenciesRootNode Then
            Exit Sub
        End If

        Dim policy As DealerCurrenciesPolicy = Nothing

        If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(e.Node.Name) Then
            policy = permessionedDealerCurrenciesPoliciesDicc(e.Node.Name)
        End If

        If Not policy Is Nothing Then
            FillSelectedCurrenciesPolicy(policy)
        End If
    End Sub
    Private Sub TreeViewDealerCurrencies_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewDealerCurrencies.PreviewKeyDown
        ' Up on the first top-level node sends focus back to the filter box, pairing with Down in
        ' txtDealerCurrenciesFilter_KeyUp.
        If e.KeyCode = Keys.Up Then
            If Not TreeViewDealerCurrencies.SelectedNode Is Nothing Then
                If TreeViewDealerCurrencies.SelectedNode.Parent Is Nothing Then
                    If TreeViewDealerCurrencies.SelectedNode.Index = 0 Then
                        txtDealerCurrenciesFilter.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub TreeViewDealerCurrencies_NodeExpandedChanging(sender As Object, e As Telerik.WinControls.UI.RadTreeViewCancelEventArgs) Handles TreeViewDealerCurrencies.NodeExpandedChanging
        ' Nodes cannot be expanded or collapsed while the drag-drop service is working.
        e.Cancel = TreeViewDealerCurrencies.TreeViewElement.DragDropService.State = RadServiceState.Working
    End Sub
    ''' <summary>
    ''' Only the text and icon of an existing node change; its position stays, and an id with no
    ''' node is ignored. Skipped while the form is hidden.
    ''' </summary>
    Public Sub UpdateDealerCurrencyNodeInTree(policy As DealerCurrenciesPolicy)
        If Me.Visible = False Then
            Exit Sub
        End If

        Dim currentFilterText As String = txtDealerCurrenciesFilter.Text

        txtDealerCurrenciesFilter.Text = String.Empty

        'Get the node by the name by PolicyId (the policy which edited)
        Dim node As RadTreeNode = TreeViewDealerCurrencies.GetNodeByName(policy.PolicyId)

        'Update node name or type
        If node IsNot Nothing Then
            node.Text = policy.PolicyNameWithId
            If policy.PolicyTypeId = General.PolicyTypeEnum.Group Then
                node.ImageKey = "Group"
            Else
                node.ImageKey = "Policy"
            End If
        End If

        txtDealerCurrenciesFilter.Text = currentFilterText
    End Sub
    ''' <summary>
    ''' Skipped while the form is hidden; the filter is lifted around the lookup as in the other
    ''' tree methods.
    ''' </summary>
    Public Sub DeleteDealerCurrencyNodeFromTree(policyId As String)
        If Me.Visible = False Then
            Exit Sub
        End If

        Dim currentFilterText As String = txtDealerCurrenciesFilter.Text

        txtDealerCurrenciesFilter.Text = String.Empty

        'Delete all nodes begining from passed node
        Dim node As RadTreeNode = TreeViewDealerCurrencies.GetNodeByName(policyId)
        If node IsNot Nothing Then
            ' Removing the node also removes every child node under it.
            node.Remove()
        End If

        txtDealerCurrenciesFilter.Text = currentFilterText
    End Sub
    Private Sub txtDealerCurrenciesFilter_TextChanged(sender As Object, e As EventArgs) Handles txtDealerCurrenciesFilter.TextChanged
        ' Runs on each change, including the clear and restore done by the tree methods.
        Me.TreeViewDealerCurrencies.Filter = txtDealerCurrenciesFilter.Text
    End Sub

    Private Sub txtDealerCurrenciesFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDealerCurrenciesFilter.KeyUp
        If e.KeyCode = Keys.Down Then
            TreeViewDealerCurrencies.Focus()
        End If
    End Sub
    Private Sub txtDealerCurrenciesFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDealerCurrenciesFilter.KeyPress
        ' Escape clears the box, which through TextChanged also clears the tree filter.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            txtDealerCurrenciesFilter.Clear()
        End If
    End Sub


#End Region


End Class
