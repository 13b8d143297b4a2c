' Backs the dealer policies form's generic and currencies tabs. The generic side collects checked
' policy ids from a grid, flips the "Enabled?" column of a shared table, and enables Add/Update
' only when the required fields are filled and the logged dealer's generic policy grants the
' matching right. The currencies side shows one policy at a time. It binds two filtered clones of
' its currency details: CurrentDic is the one the user edits, and StaticCurrentDic is an untouched
' baseline. Update sends only the details that differ from that baseline. Add, Update and Delete
' pass the form to mServer requests, and the action buttons are disabled through
' FreezeUnFreezeCurrenciesControls(True).
Imports CyteTro.General
Imports CyteTro.My.Resources

Partial Public Class frmDealersPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Private Sub btnGenericHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnGenericHideNote.LinkClicked
        HideGenericNoteLabel()
    End Sub
    Sub HideGenericNoteLabel()
        lblGenericNote.Visible = False
    End Sub
    ''' <summary>
    ''' Returns list of Policy ID of checked nodes
    ''' </summary>
    ''' <returns>List(of long)</returns>
    ''' <remarks></remarks>
    Public Function GetSelectedGenericPolicyIds() As List(Of Long)
        ' The list follows grid row order and is empty when no row is selected.
        Dim lst As New List(Of Long)
        For Each rowView As Telerik.WinControls.UI.GridViewRowInfo In dgrdDealerGenericPolicies.Rows
            ' The DBNull test must come first because CBool on DBNull.Value throws
            ' InvalidCastException; a null Selected cell counts as unselected.
            If Not IsDBNull(rowView.Cells(SharedColumns.Selected).Value) AndAlso CBool(rowView.Cells(SharedColumns.Selected).Value) = True Then
                If lst.Count = 0 Then
                    lst.Add(CType(rowView.Cells(PoliciesColumns.PolicyId).Value, Long))
                Else
                    lst.Add(CType(rowView.Cells(PoliciesColumns.PolicyId).Value, Long))
                End If
            End If
        Next
        Return lst
    End Function
    Private Sub SelectUnSelectAllGenericPrivRows(IsSelect As Boolean)
        dgrdSelectedGenericPolicy.MasterView.TableSearchRow.Search("")
        ' Iterates the shared DataTable rather than the grid rows, so rows hidden by filtering or
        ' paging are changed too.
        For Each viewRow As DataRow In mGeneral.vDealerGenericSelectedPolicyTable.Rows
            viewRow("Enabled?") = IsSelect
        Next
    End Sub
    Private Sub RadMenuItemSelectPermessions_Click(sender As Object, e As EventArgs) Handles MenuItemSelectAllGenericPolicies2.Click
        ' The menu item's text doubles as the toggle state: when it reads SelectAll, every row is
        ' set True and the text becomes UnselectAll; otherwise the reverse.
        If MenuItemSelectAllGenericPolicies2.Text = GeneralStrings.SelectAll Then
            MenuItemSelectAllGenericPolicies2.Text = GeneralStrings.UnselectAll
            SelectUnSelectAllGenericPrivRows(True)
        Else
            MenuItemSelectAllGenericPolicies2.Text = GeneralStrings.SelectAll
            SelectUnSelectAllGenericPrivRows(False)
        End If
    End Sub
    ''' <summary>
    ''' An empty policy name or an empty GMT offset disables both buttons. When both are filled,
    ''' each button is enabled only if its permission is granted, and a button without permission
    ''' keeps whatever state it already had.
    ''' </summary>
    Sub ValidateGenericData()
        If txtGenericPolicyName.Text = String.Empty Or DropDownGMTOffset.Text = String.Empty Then
            btnGenericAdd.Enabled = False
            btnGenericUpdate.Enabled = False
        Else
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateDealerGenericPolicy Then
                btnGenericAdd.Enabled = True
            End If
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy Then
                btnGenericUpdate.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-checks the button state on every keystroke, so the buttons follow the text live.
    ''' </summary>
    Private Sub txtGenericPolicyName_TextChanged(sender As Object, e As EventArgs) Handles txtGenericPolicyName.TextChanged
        ValidateGenericData()
    End Sub
    Private Sub DropDownGMTOffset_TextChanged(sender As Object, e As EventArgs) Handles DropDownGMTOffset.TextChanged
        ValidateGenericData()
    End Sub
    Private Sub dgrdSelectedGenericPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdSelectedGenericPolicy.ContextMenuOpening
        ' Replaces the grid's built-in context menu with the generic policies menu.
        e.ContextMenu = RadContextMenuDealerGenPolicies2.DropDown
    End Sub
    Private Sub dgrdSelectedGenericPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdSelectedGenericPolicy.MouseClick
        ' Right-click shows the same menu at the click point, given in grid coordinates.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RadContextMenuDealerGenPolicies2.Show(dgrdSelectedGenericPolicy, e.X, e.Y)
        End If
    End Sub

#Region "New Design"
    Private Sub dgrdSelectedCurrenciesPolicy_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdSelectedCurrenciesPolicy.ContextMenuOpening
        ' The import/export menu is shared through mGeneral, and its actions use whatever grid and
        ' grouping button were last stored there. Assigning them here points the shared menu at
        ' this grid.
        e.ContextMenu = mGeneral.ImportExportContextMenu.DropDown
        mGeneral.ImportExportGridView = dgrdSelectedCurrenciesPolicy
        mGeneral.ImportExportGroupingButton = btnEnabledDisableGroupng
    End Sub
    Private Sub dgrdSelectedCurrenciesPolicy_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdSelectedCurrenciesPolicy.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mGeneral.ImportExportContextMenu.Show(dgrdSelectedCurrenciesPolicy, e.X, e.Y)
            mGeneral.ImportExportGridView = dgrdSelectedCurrenciesPolicy
            mGeneral.ImportExportGroupingButton = btnEnabledDisableGroupng
        End If
    End Sub
    ''' <summary>
    ''' Puts the toggle text and the row values back into agreement: text SelectAll, all rows False.
    ''' </summary>
    Private Sub ResetGenericMenus()
        MenuItemSelectAllGenericPolicies2.Text = GeneralStrings.SelectAll
        SelectUnSelectAllGenericPrivRows(False)
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCurrenciesCancel.Click
        Me.Close()
    End Sub
    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCurrenciesAdd.Click
        ' Without a selected parent the policy is created with parent id 0.
        Dim lParentId As Long = 0
        If DropDownParent.SelectedValue IsNot Nothing Then
            lParentId = CLng(DropDownParent.SelectedValue)
        End If
        ' A checked chkIsGroup makes the new entry a group; otherwise it is a plain policy.
        Dim vCreateDealerCurrencyPolicyModel As New CreateDealersCurrencyPolicyModel With {
            .PolicyName = txtCurrenciesPolicyName.Text,
            .ParentId = lParentId, .PolicyTypeId = IIf(chkIsGroup.Checked, PolicyTypeEnum.Group, PolicyTypeEnum.Policy)}
        ' The create request also carries every currency detail now in CurrentDic, including the
        ' user's edits, with an empty PolicyIds list.
        Dim vUpdateDealerCurrencyPolicyModel As New UpdateDealerCurrencyPolicyModel With {
           .PolicyIds = New List(Of Long), .UpdateDealerCurrencyPolicyDetailForm = New DisposableList(Of DealerCurrenciesPolicyDetails)(CurrentDic.Values.ToList)}

        mServer.RequestCreateDealerCurrenciesPolicy(vCreateDealerCurrencyPolicyModel, vUpdateDealerCurrencyPolicyModel, Me)
        vCreateDealerCurrencyPolicyModel.Dispose()
        vUpdateDealerCurrencyPolicyModel.Dispose()
        ' Disables Add, Update and Delete, but only the ones the logged dealer has permission to
        ' use.
        FreezeUnFreezeCurrenciesControls(True)
    End Sub
    ''' <summary>
    ''' Clones the policy twice so the grid edits one copy (CurrentDic) while the other
    ''' (StaticCurrentDic) stays as the baseline BtnUpdate_Click compares against. The diff can only
    ''' see edits if the two clones do not share detail objects.
    ''' </summary>
    Public Sub BindSelectedCurrenciesGridView(policy As DealerCurrenciesPolicy)
        Dim policyCopy As DealerCurrenciesPolicy = policy.Clone
        Dim policyClone As DealerCurrenciesPolicy = policy.Clone

        Dim currenciesDic As Dictionary(Of Long, DealerCurrenciesPolicyDetails) = policyCopy.CurrenciesPropsDic
        Dim clonedDic As Dictionary(Of Long, DealerCurrenciesPolicyDetails) = policyClone.CurrenciesPropsDic
        SelectedPolicyBindingSource = New SafeBindingSource
        ' A detail is kept when it is of type Currency, its id exists in symbolsDic, the symbol is
        ' marked Used or the system setting shows unused scripts, and it is not
        ' SuperRootCurrencyID. ToDictionary throws ArgumentException if two kept details share a
        ' CurrencyId.
        StaticCurrentDic = (From cur In clonedDic.Values Where cur.CurrencyType = CurrencyType_Enum.Currency And (symbolsDic.ContainsKey(cur.CurrencyId) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse symbolsDic(cur.CurrencyId).Used)) And cur.CurrencyId <> SuperRootCurrencyID).ToDictionary(Function(x) x.CurrencyId)
        CurrentDic = (From cur In currenciesDic.Values Where cur.CurrencyType = CurrencyType_Enum.Currency And (symbolsDic.ContainsKey(cur.CurrencyId) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse symbolsDic(cur.CurrencyId).Used)) And cur.CurrencyId <> SuperRootCurrencyID).ToDictionary(Function(x) x.CurrencyId)

        If CurrentDic Is Nothing Or SelectedPolicyBindingSource Is Nothing Then Return

        ' With no matching currencies the binding source gets no data source, so the grid shows no
        ' rows.
        If CurrentDic.Count = 0 Then
            SelectedPolicyBindingSource.DataSource = Nothing
        Else
            SelectedPolicyBindingSource.AllowNew = True
            SelectedPolicyBindingSource.DataSource = CurrentDic.Values
        End If
        ' A fresh SafeBindingSource is bound on every call, replacing the previous binding.
        dgrdSelectedCurrenciesPolicy.DataSource = SelectedPolicyBindingSource
    End Sub
    Public Sub FillSelectedCurrenciesPolicy(vDealerCurPolicy As DealerCurrenciesPolicy)
        dgrdSelectedCurrenciesPolicy.Rows.Clear()
        Dim totalUsers As Long = 0
        Dim totalUsersAssinged As Long = 0
        ' Only Dealer and Department users are counted. The percentage is assigned/total rounded
        ' to one decimal; for example, 3 of 8 users gives 37.5%, and zero counted users shows 0.
        For Each vUser As User In mGeneral.usersDictionary.Values
            If vUser.UserTypeId = UsersTypes_Enum.Dealer Or vUser.UserTypeId = UsersTypes_Enum.Department Then
                totalUsers += 1
                If vUser.CurrenciesPolicyId = vDealerCurPolicy.PolicyId Then totalUsersAssinged += 1
            End If
        Next
        GroupSelectedCurrenciesPolicies.Text = $"[{vDealerCurPolicy.PolicyName} - {totalUsersAssinged} {My.Resources.GeneralStrings.UsersAssignedToThisPolicy} ({If(totalUsers > 0, Math.Round((totalUsersAssinged / totalUsers) * 100, 1), 0.0)}% {My.Resources.GeneralStrings.OfUsers})]"
        ' Tag holds the shown policy's id. Delete and Update fall back to it when no tree node is
        ' checked, and Update uses it to look up the stored policy.
        GroupSelectedCurrenciesPolicies.Tag = vDealerCurPolicy.PolicyId
        txtCurrenciesPolicyName.Text = vDealerCurPolicy.PolicyName
        DropDownParent.SelectedValue = vDealerCurPolicy.ParentId
        chkIsGroup.Checked = If(vDealerCurPolicy.PolicyTypeId = PolicyTypeEnum.Group, True, False)
        GrpMultiEdit.Visible = False
        ' Groups have no currency details, so the grid is not bound for them.
        If vDealerCurPolicy.PolicyTypeId <> PolicyTypeEnum.Group Then 'policy is not group
            'Load policy details
            If vDealerCurPolicy.CurrenciesDetails Is Nothing Then
                ' When details are not yet loaded they are requested from the server, and this
                ' method does not bind the grid in that case.
                mServer.RequestGetCurrenciesPolicyDetails(vDealerCurPolicy.PolicyId, UsersTypes_Enum.Dealer, 0, Me)
            Else
                BindSelectedCurrenciesGridView(vDealerCurPolicy)
            End If
        End If
    End Sub
    Private Sub BtnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCurrenciesDelete.Click


        ' Checked tree nodes take priority; with none checked, the policy shown in the group box
        ' is used; with neither, a failure note is shown and nothing is deleted.
        Dim vSelectedPolicyIds As List(Of Long) = GetSelectedCurrenciesPolicyIds()
        If vSelectedPolicyIds.Count = 0 Then
            If GroupSelectedCurrenciesPolicies.Tag Is Nothing Then
                SetCurrenciesNote(GeneralStrings.SelectPolicy, False)
                Return
            Else
                vSelectedPolicyIds.Add(GroupSelectedCurrenciesPolicies.Tag)
            End If
        End If
        ' The confirmation text names the chosen policies, built from the permissioned policies
        ' dictionary.
        If mGeneral.Message($"{GeneralStrings.DoYouWantToDelete} [{mGeneral.GetPoliciesCheckedNodesConfirmationText(vSelectedPolicyIds, mGeneral.permessionedDealerCurrenciesPoliciesDicc)}] {GeneralStrings.permanently}", GeneralStrings.DealerCurrenciesPolicies, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            FreezeUnFreezeCurrenciesControls(True)
            ' Task.Start queues the delete request, so the click handler returns without waiting
            ' for it.
            Dim vTask As New Task(
                 Sub() mServer.RequestDeleteCurrenciesPolicy(vSelectedPolicyIds, Me))
            vTask.Start()
        End If

    End Sub
    ''' <summary>
    ''' Shows the note with success or failure colors and icon. The label stays visible until
    ''' HideCurrenciesNoteLabel hides it.
    ''' </summary>
    Public Sub SetCurrenciesNote(Text As String, IsSuccess As Boolean)
        lblCurrenciesNote.Text = Text
        lblCurrenciesNote.Visible = True
        If IsSuccess Then
            lblCurrenciesNote.BackColor = SystemColors.SuccessBackcolor
            lblCurrenciesNote.ForeColor = SystemColors.SuccessForecolor
            lblCurrenciesNote.Image = My.Resources.Success
        Else
            lblCurrenciesNote.BackColor = SystemColors.FailureBackcolor
            lblCurrenciesNote.ForeColor = SystemColors.FailureForecolor
            lblCurrenciesNote.Image = My.Resources.Warning

        End If
    End Sub
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCurrenciesUpdate.Click
        ' Uses the same selection fallback as delete: checked nodes first, then the shown policy,
        ' else a SelectPolicy note.
        Dim vSelectedEditPolicyIds As List(Of Long) = GetSelectedCurrenciesPolicyIds()
        If vSelectedEditPolicyIds.Count = 0 Then
            If GroupSelectedCurrenciesPolicies.Tag Is Nothing Then
                SetCurrenciesNote(GeneralStrings.SelectPolicy, False)
                Return
            Else
                vSelectedEditPolicyIds.Add(GroupSelectedCurrenciesPolicies.Tag)
            End If
        End If
        Dim vUpdatedDealerCurrencyPolicyList As New DisposableList(Of DealerCurrenciesPolicyDetails)
        ' Only currencies present in both dictionaries are compared. Each difference becomes a new
        ' detail carrying just CurrencyId and Visible, and these edits are sent for every selected
        ' policy id, not only the one shown.
        For Each vDealerCurrencyDetailsPolicy As DealerCurrenciesPolicyDetails In CurrentDic.Values
            If StaticCurrentDic.ContainsKey(vDealerCurrencyDetailsPolicy.CurrencyId) Then
                Dim diffCurVisibility = vDealerCurrencyDetailsPolicy.DiffProperties(StaticCurrentDic(vDealerCurrencyDetailsPolicy.CurrencyId))
                If diffCurVisibility IsNot Nothing Then
                    Dim vDealerCurrencyDetails As New DealerCurrenciesPolicyDetails With {
                            .CurrencyId = diffCurVisibility.currencyId,
                            .Visible = diffCurVisibility.visible}
                    vUpdatedDealerCurrencyPolicyList.Add(vDealerCurrencyDetails)
                End If
            End If
        Next
        Dim oldPolicy As DealerCurrenciesPolicy = Nothing
        ' Tag is looked up in the full dealerCurrenciesPoliciesDicc to obtain the stored name for
        ' rename detection.
        If GroupSelectedCurrenciesPolicies.Tag IsNot Nothing AndAlso mGeneral.dealerCurrenciesPoliciesDicc.ContainsKey(GroupSelectedCurrenciesPolicies.Tag) Then
            oldPolicy = mGeneral.dealerCurrenciesPoliciesDicc(GroupSelectedCurrenciesPolicies.Tag)
        End If

        ' Proceeds only if at least one visibility changed or the single shown policy's name was
        ' edited; otherwise the ChangeAnyValue note is shown.
        If vUpdatedDealerCurrencyPolicyList.Count > 0 OrElse (oldPolicy IsNot Nothing AndAlso oldPolicy.PolicyName <> txtCurrenciesPolicyName.Text) Then
            If mGeneral.Message($"{GeneralStrings.DoYouWantToUpdate} [{mGeneral.GetPoliciesCheckedNodesConfirmationText(vSelectedEditPolicyIds, mGeneral.permessionedDealerCurrenciesPoliciesDicc)}] ?",
                                GeneralStrings.DealerCurrenciesPolicies, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then


                ' PolicyName is sent only for a single-policy update whose name actually changed.
                ' For example, renaming "A" to "B" sends "B"; with two ids selected it sends
                ' Nothing even if the text differs.
                Dim vUpdateDealerCurrencyPolicyModel As New UpdateDealerCurrencyPolicyModel With {
                   .PolicyIds = vSelectedEditPolicyIds,
                    .PolicyName = If(vSelectedEditPolicyIds.Count > 1 OrElse oldPolicy Is Nothing, Nothing, IIf(oldPolicy.PolicyName = txtCurrenciesPolicyName.Text, Nothing, txtCurrenciesPolicyName.Text)),
                    .UpdateDealerCurrencyPolicyDetailForm = New DisposableList(Of DealerCurrenciesPolicyDetails)(vUpdatedDealerCurrencyPolicyList)}
                ' Without detail changes the detail list is sent as Nothing, so a rename-only
                ' update carries no currency details.
                If vUpdatedDealerCurrencyPolicyList.Count = 0 Then
                    vUpdateDealerCurrencyPolicyModel.UpdateDealerCurrencyPolicyDetailForm = Nothing
                End If
                mServer.RequestUpdateDealerCurrenciesPolicy(vUpdateDealerCurrencyPolicyModel, Me, New_Update_Enum._Update)
                vUpdateDealerCurrencyPolicyModel.Dispose()
                FreezeUnFreezeCurrenciesControls(True)
            End If

        Else
            SetCurrenciesNote(GeneralStrings.ChangeAnyValue, False)
        End If
    End Sub
    ''' <summary>
    ''' Returns list of Policy ID of checked nodes
    ''' </summary>
    ''' <returns>List(of long)</returns>
    ''' <remarks></remarks>
    Public Function GetSelectedCurrenciesPolicyIds() As List(Of Long)
        ' The root node is excluded because it is not a policy.
        Dim lst As New List(Of Long)
        For Each vRadTreeNode As Telerik.WinControls.UI.RadTreeNode In TreeViewDealerCurrencies.CheckedNodes
            If Not vRadTreeNode Is DealerCurrenciesRootNode Then


                ' The node Name holds the policy id; a non-numeric name would make CType throw
                ' InvalidCastException.
                lst.Add(CType(vRadTreeNode.Name, Long)) ' Policy Id
            End If
        Next
        Return lst
    End Function
    ''' <summary>
    ''' Each button is switched only when the matching permission is granted; otherwise its state is
    ''' left alone. Delete shares the update/delete permission with Update.
    ''' </summary>
    Public Sub FreezeUnFreezeCurrenciesControls(Freeze As Boolean)
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy Then
            btnCurrenciesAdd.Enabled = Not Freeze
        End If
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then
            btnCurrenciesUpdate.Enabled = Not Freeze
        End If
        If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then
            btnCurrenciesDelete.Enabled = Not Freeze
        End If
    End Sub
    ''' <summary>
    ''' Get Privilege value by it's ID
    ''' </summary>
    ''' <param name="PrivID"></param>
    ''' <returns>Boolean value</returns>
    ''' <remarks></remarks>
    Private Function GetCurrenciesPrivilegeValueByID(PrivID As String) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' An id of 0 or less, or one not found among the permissioned policies, falls back to a blank
    ''' default policy.
    ''' </summary>
    Sub FillDefaultSelectedCurrenciesPolicy(Optional selectedPolicyId As Long = 0)
        If selectedPolicyId > 0 Then
            If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(selectedPolicyId) Then
                Dim vPolicy As DealerCurrenciesPolicy = permessionedDealerCurrenciesPoliciesDicc(selectedPolicyId)
                FillSelectedCurrenciesPolicy(vPolicy)
                vPolicy = Nothing
            Else
                FillDefaultCurrenciesValues()
            End If
        Else
            FillDefaultCurrenciesValues()
        End If
    End Sub
    Private Sub FillDefaultCurrenciesValues()
        ' Builds an unsaved policy with one hidden detail per symbol, ignoring repeats of a
        ' CurrencyId.
        Dim vPolicy As New DealerCurrenciesPolicy
        Dim vVisible As Boolean = False ' default value is false
        For Each vSymbol As Currency In symbolsDic.Values
            If Not vPolicy.CurrenciesPropsDic.ContainsKey(vSymbol.CurrencyId) Then
                Dim vPolicyDetail As New DealerCurrenciesPolicyDetails()
                vPolicyDetail.CurrencyId = vSymbol.CurrencyId
                vPolicyDetail.Visible = vVisible
                vPolicy.CurrenciesPropsDic.Add(vPolicyDetail.CurrencyId, vPolicyDetail)
                vPolicyDetail = Nothing
            End If
        Next
        GroupSelectedCurrenciesPolicies.Text = "[]"
        ' Clearing Tag means Update and Delete with no checked nodes will show the SelectPolicy
        ' note.
        GroupSelectedCurrenciesPolicies.Tag = Nothing
        ' Emptying the name also runs ValidateCurrenciesData through TextChanged, which disables
        ' Add and Update.
        txtCurrenciesPolicyName.Text = ""
        If DropDownParent.Items.Count > 0 Then DropDownParent.SelectedIndex = 0
        chkIsGroup.Checked = False
        GrpMultiEdit.Visible = False

        ' Both baseline and edited dictionaries come from this same default policy.
        BindSelectedCurrenciesGridView(vPolicy)
    End Sub
    Sub FillMultiEditRow()
        dgrdMultiEdit.Rows.Clear()
        ' The multi-edit grid always holds exactly one row, starting with cVisible False.
        dgrdMultiEdit.Rows.AddNew().Cells("cVisible").Value = False
    End Sub
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnCurrenciesHideNote.LinkClicked
        HideCurrenciesNoteLabel()
    End Sub
    Sub HideCurrenciesNoteLabel()
        lblCurrenciesNote.Visible = False
    End Sub
    Private Sub dgrdMultiEdit_CellEndEdit(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdMultiEdit.CellEndEdit
        If dgrdMultiEdit.CurrentRow Is Nothing Or dgrdMultiEdit.CurrentColumn Is Nothing Then Exit Sub
        ' Applies the edited value to every detail currently marked isSelected. For example,
        ' setting cVisible True with three selected currencies makes all three visible, and Update
        ' then reports them as changes.
        Dim dic = CurrentDic.Values.Where(Function(x) x.isSelected = True).ToDictionary(Function(y) y.CurrencyId)
        Dim columnName = e.Column.Name
        ' Only the cVisible column is handled; edits to other columns are ignored.
        Select Case columnName
            Case "cVisible"
                For Each x In dic.Values
                    x.Visible = e.Value
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Same rule as ValidateGenericData, but only the policy name is required.
    ''' </summary>
    Sub ValidateCurrenciesData()
        If txtCurrenciesPolicyName.Text = String.Empty Then
            btnCurrenciesAdd.Enabled = False
            btnCurrenciesUpdate.Enabled = False

        Else
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy Then
                btnCurrenciesAdd.Enabled = True
            End If
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then
                btnCurrenciesUpdate.Enabled = True
            End If
        End If
    End Sub
    Private Sub txtPolicyName_TextChanged(sender As Object, e As EventArgs) Handles txtCurrenciesPolicyName.TextChanged
        ValidateCurrenciesData()
    End Sub
    Private Sub frmDealerCurrenciesPolicies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both grids get fixed 30-pixel rows when the form loads.
        dgrdSelectedCurrenciesPolicy.TableElement.RowHeight = 30
        dgrdMultiEdit.TableElement.RowHeight = 30
    End Sub
    ''' <summary>
    ''' The text is set from the grid's actual group count rather than the last click, so the button
    ''' reads EnableGrouping whenever no groups exist.
    ''' </summary>
    Sub ChangeEnableGroupingBtnText()
        If dgrdSelectedCurrenciesPolicy.Groups.Count > 0 Then
            btnEnabledDisableGroupng.Text = GeneralStrings.DisableGrouping
        Else
            btnEnabledDisableGroupng.Text = GeneralStrings.EnableGrouping
        End If
    End Sub
    Public Sub BtnEnabledDisableGroupng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnEnabledDisableGroupng.LinkClicked
        ' The button text is the toggle state. Enabling grouping clears old descriptors first so
        ' the grid is grouped only by cParentName.
        If btnEnabledDisableGroupng.Text = GeneralStrings.EnableGrouping Then
            dgrdSelectedCurrenciesPolicy.EnableGrouping = True
            ClearGroupDescriptor(dgrdSelectedCurrenciesPolicy)
            AddGroupDescriptor(dgrdSelectedCurrenciesPolicy, "cParentName", "")
        Else
            dgrdSelectedCurrenciesPolicy.EnableGrouping = False
        End If
        ChangeEnableGroupingBtnText()
    End Sub
    Private Sub dgrdSelectedCurrenciesPolicy_CreateCell(sender As Object, e As Telerik.WinControls.UI.GridViewCreateCellEventArgs) Handles dgrdSelectedCurrenciesPolicy.CreateCell
        ' Group header content cells are swapped for the custom dealers cell element; other cell
        ' types keep the default.
        If e.CellType Is GetType(Telerik.WinControls.UI.GridGroupContentCellElement) Then
            e.CellElement = New DealersCustomGridGroupContentCellElement(e.Column, e.Row)
        End If
    End Sub
    Private Sub dgrdSelectedCurrenciesPolicy_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdSelectedCurrenciesPolicy.CellValueChanged
        If e.Column.Name = "cSelected" Then
            ' Rows outside a group have no group parent and are skipped.
            Dim groupRow = TryCast(e.Row.Parent, Telerik.WinControls.UI.GridViewGroupRowInfo)
            If groupRow IsNot Nothing Then
                Dim anyUnselected = False
                ' The group row's Tag becomes True only when every child is selected. For example,
                ' with four children and one unchecked, Tag becomes False.
                For Each row As Telerik.WinControls.UI.GridViewRowInfo In groupRow.ChildRows
                    If CBool(row.Cells("cSelected").Value) = False Then
                        anyUnselected = True
                        Exit For
                    End If
                Next
                groupRow.Tag = Not anyUnselected
            End If
        End If
    End Sub
    Private Sub dgrdSelectedCurrenciesPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdSelectedCurrenciesPolicy.KeyDown
        ' The space key moves focus to the row's cSelected checkbox cell.
        If e.KeyCode = Keys.Space Then FocusOnCheckBoxCell(dgrdSelectedCurrenciesPolicy, "cSelected")
    End Sub

#End Region
End Class
