' Manages marketplace items and branches from two tabs of one page view. ShowForm checks the user
' type and system readiness, then binds the grids, the branch checklist and the currency list from
' shared collections in mGeneral, hiding any tab the logged policy does not allow. Clicking a grid
' row copies that record into the editors, and every edit event reruns ValidateData, which enables
' Add, Update and Delete for the active tab. The button handlers build request models from the
' editors and pass them, with this form, to mServer after freezing the buttons;
' FreezeUnFreezeControls(False) later recomputes them through ValidateData.
Imports System.Reflection
Imports Telerik.WinControls.UI

Public Class FrmGaldaRixManager

#Region "Form Operations"
    ''' <summary>
    ''' Binding must come before ValidateData, because validation reads the currency selection and
    ''' the checked branches that the bind calls set up.
    ''' </summary>
    Public Sub ShowForm()
        Try
            'To ensure logged-in user is a dealer or department 
            If Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then Exit Sub

            ' `Or` does not short-circuit, so both conditions are read; when either fails, only a
            ' wait message is shown and nothing is bound or displayed.
            If Not mGeneral.systemIsReady Or mGeneral.loggedDealerGenericPolicy Is Nothing Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Exit Sub
            End If

            ' Either bind call may collapse its tab and call SelectFirstVisibleTab, which closes
            ' the form when no tab is left visible.
            BindSouqItemsGridView()

            BindSouqBranchesGridView()

            BindScriptsDropDown()

            ' Raising the upper limits lets FillItemInfo load stored values of any size without
            ' the spin editors limiting them.
            txtWeight.Maximum = Decimal.MaxValue
            txtVAT.Maximum = Decimal.MaxValue
            txtPremium.Maximum = Decimal.MaxValue
            txtDeliveryCharges.Maximum = Decimal.MaxValue
            txtMakingCharges.Maximum = Decimal.MaxValue

            ' Only premium may go negative; ValidateData matches this by checking premium for
            ' being numeric only, while weight must be above zero and VAT, delivery and making
            ' charges at least zero.
            txtPremium.Minimum = Decimal.MinValue

            ValidateData()

            ' Showing only when hidden lets a second ShowForm call on an open form simply rebind
            ' and revalidate.
            If Not Me.Visible Then Me.Show(My.Forms.frmMDI)

        Catch ex As Exception
            ' Errors are logged with the current method's name, read by reflection, and swallowed,
            ' so the form stays in whatever state it reached.
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The data source is cleared before the members are set so the new Display and Value members
    ''' apply on rebinding; each entry's Value is a branch Id, which the Add and Update handlers
    ''' check against souqBranchesDic and FillItemInfo matches to an item's available branches.
    ''' </summary>
    Private Sub BindDropDownListBranches()
        Try
            DropDownListBranches.DataSource = Nothing
            DropDownListBranches.DisplayMember = "Name"
            DropDownListBranches.ValueMember = "Id"
            DropDownListBranches.DataSource = mGeneral.BranchesBindingList
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the currency list while keeping the user's choice: the current value is remembered,
    ''' the list is refilled from symbolsDic, and the value is restored if it is still a key in the
    ''' filtered set, otherwise a note tells the user the currency changed.
    ''' </summary>
    Private Sub BindScriptsDropDown()
        Try
            Dim loadedValueMember As Long = 0
            ' A result of 0 means nothing was selected, which later skips the restore step; `And`
            ' evaluates both operands here.
            If DropDownCurrencies.Items.Count > 0 And Not DropDownCurrencies.SelectedValue Is Nothing Then loadedValueMember = CLng(DropDownCurrencies.SelectedValue)

            DropDownCurrencies.DataSource = Nothing

            'Restrict DropDown list
            Dim filteredDic As Dictionary(Of Long, Currency) = (From Cur In mGeneral.symbolsDic
                                                                Where Cur.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency And Cur.Value.Used And Cur.Value.CurrencyId <> mGeneral.SuperRootCurrencyID).ToDictionary(Function(x) x.Key, Function(y) y.Value)

            ' With no qualifying currency the list stays unbound, since its data source was
            ' already cleared, so SelectedValue is Nothing and ValidateData keeps Add disabled on
            ' the items tab.
            If filteredDic.Count = 0 Then filteredDic = Nothing : Exit Sub

            ' The BindingSource wraps dictionary entries as key/value pairs, so the member paths
            ' go through Value to reach the currency's fields.
            DropDownCurrencies.DisplayMember = "Value.CurrencyName"
            DropDownCurrencies.ValueMember = "Value.CurrencyId"
            DropDownCurrencies.DataSource = New BindingSource(filteredDic, Nothing)

            If loadedValueMember <> 0 Then
                If filteredDic.ContainsKey(loadedValueMember) Then
                    DropDownCurrencies.SelectedValue = loadedValueMember
                Else
                    mGeneral.SetNote(Me.lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)
                End If
            End If
            filteredDic = Nothing
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' If the policy is Nothing, `?.` yields Nothing, which the If treats as false, so the items
    ''' tab is collapsed in that case as well.
    ''' </summary>
    Friend Sub BindSouqItemsGridView()
        Try
            If mGeneral.loggedDealerGenericPolicy?.CanControlSoukItems Then
                Me.dgrdItems.DataSource = mGeneral.ItemsBindingList
            Else
                ItemsPageViewPage.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                SelectFirstVisibleTab()
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects pages in their collection order, so the first page still visible wins; closing is
    ''' the fallback when the user may see neither tab.
    ''' </summary>
    Private Sub SelectFirstVisibleTab()
        For Each Page As Telerik.WinControls.UI.RadPageViewPage In Me.GaldaRixPageView.Pages
            If Page.Item.Visibility = Telerik.WinControls.ElementVisibility.Visible Then
                Me.GaldaRixPageView.SelectedPage = Page
                Exit Sub
            End If
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' The branch checklist is bound whatever the branch permission is, because the items tab uses
    ''' it to choose an item's available branches.
    ''' </summary>
    Friend Sub BindSouqBranchesGridView()
        Try
            If mGeneral.loggedDealerGenericPolicy?.CanControlBranches Then
                Me.dgrdBranches.DataSource = mGeneral.BranchesBindingList
            Else
                BranchesPageViewPage.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
                SelectFirstVisibleTab()
            End If
            BindDropDownListBranches()
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Buttons are frozen before the request and this method never unfreezes them;
    ''' FreezeUnFreezeControls(False), which is Public, re-enables them through ValidateData.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            FreezeUnFreezeControls(True)
            If GaldaRixPageView.SelectedPage Is ItemsPageViewPage Then
                FreezeUnFreezeControls(True)

                Dim listItemAvailableBranches As New List(Of Long)
                ' Checked branches that are no longer keys in souqBranchesDic are skipped
                ' silently, so the request only carries known branch ids.
                For Each item As RadCheckedListDataItem In DropDownListBranches.CheckedItems
                    If mGeneral.souqBranchesDic.ContainsKey(CLng(item.Value)) Then listItemAvailableBranches.Add(CLng(item.Value))
                Next

                ' Parsing relies on ValidateData having already checked the numeric fields with
                ' IsNumeric; only the item code is trimmed, while name, description and image URL
                ' are sent as typed.
                mServer.RequestCreateGaldaRixItem(New SouqItemForm With {.AvailableBranchesId = listItemAvailableBranches,
                                                                  .CurrencyId = CLng(DropDownCurrencies.SelectedValue),
                                                                  .ItemCode = txtCode.Text.Trim,
                                                                  .ItemDeliveryCharges = Decimal.Parse(txtDeliveryCharges.Text),
                                                                  .ItemDescription = txtDescription.Text,
                                                                  .ItemImageUrl = txtImageUrl.Text,
                                                                  .ItemIsEnabled = chxEnabled.Checked,
                                                                  .ItemMakingCharges = Decimal.Parse(txtMakingCharges.Text),
                                                                  .ItemName = txtItemName.Text,
                                                                  .ItemPremium = Decimal.Parse(txtPremium.Text),
                                                                  .ItemVat = Decimal.Parse(txtVAT.Text),
                                                                  .ItemWeight = Decimal.Parse(txtWeight.Text)}, Me)

            ElseIf GaldaRixPageView.SelectedPage Is BranchesPageViewPage Then
                ' Branch name and address are trimmed, matching the trimmed checks ValidateData
                ' used to enable Add.
                mServer.RequestCreateGaldaRixBranch(New SouqBranchForm With {.Name = txtBranchName.Text.Trim, .Address = txtAddress.Text.Trim}, Me)
            End If

        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Recomputes the three buttons for the active tab. AndAlso short-circuits, so CDbl only runs
    ''' once IsNumeric has passed; for example, a weight of "0" passes IsNumeric but fails "&gt; 0",
    ''' so Add stays disabled. On the branches tab the same rules apply with only name and address
    ''' required.
    ''' </summary>
    Private Sub ValidateData()
        Try
            If GaldaRixPageView.SelectedPage Is ItemsPageViewPage Then
                ' The item form counts as complete only with a name, currency, code, valid
                ' numbers, at least one checked branch, a description and an image URL.
                btnAdd.Enabled = txtItemName.Text.Trim <> "" AndAlso DropDownCurrencies.SelectedValue <> Nothing AndAlso
                    txtCode.Text.Trim <> "" AndAlso
                    IsNumeric(txtWeight.Text.Trim) AndAlso CDbl(txtWeight.Text.Trim) > 0 AndAlso
                    IsNumeric(txtVAT.Text.Trim) AndAlso CDbl(txtVAT.Text.Trim) >= 0 AndAlso
                    IsNumeric(txtPremium.Text.Trim) AndAlso
                    IsNumeric(txtDeliveryCharges.Text.Trim) AndAlso CDbl(txtDeliveryCharges.Text.Trim) >= 0 AndAlso
                    IsNumeric(txtMakingCharges.Text.Trim) AndAlso CDbl(txtMakingCharges.Text.Trim) >= 0 AndAlso
                    DropDownListBranches.CheckedItems IsNot Nothing AndAlso DropDownListBranches.CheckedItems.Count > 0 AndAlso
                    txtDescription.Text.Trim <> "" AndAlso txtImageUrl.Text.Trim <> ""

                ' Update needs a selected row and a complete form, since it sends every field;
                ' Delete needs only the selected row.
                btnUpdate.Enabled = dgrdItems.SelectedRows.Count > 0 AndAlso btnAdd.Enabled
                btnDelete.Enabled = dgrdItems.SelectedRows.Count > 0


            ElseIf GaldaRixPageView.SelectedPage Is BranchesPageViewPage Then
                btnAdd.Enabled = txtBranchName.Text.Trim <> "" AndAlso
                txtAddress.Text.Trim <> ""

                btnUpdate.Enabled = dgrdBranches.SelectedRows.Count > 0 AndAlso btnAdd.Enabled
                btnDelete.Enabled = dgrdBranches.SelectedRows.Count > 0

            Else
                ' Any other page disables every action, as there is no editor set to read from.
                btnAdd.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False

            End If
        Catch ex As Exception
            ' On any failure all actions are disabled, so no request can be built from input that
            ' was not validated.
            btnAdd.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each edit handler from here on reruns ValidateData so the buttons follow the input as it is
    ''' typed.
    ''' </summary>
    Private Sub txtBranchName_TextChanged(sender As Object, e As EventArgs) Handles txtBranchName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged
        ValidateData()
    End Sub

    Private Sub GaldaRixPageView_SelectedPageChanged(sender As Object, e As EventArgs) Handles GaldaRixPageView.SelectedPageChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Freezing disables all three buttons. Unfreezing first enables them and then lets
    ''' ValidateData narrow them, so a button only stays enabled when the current input allows it,
    ''' or is disabled if validation throws.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)

        btnAdd.Enabled = Not Freeze
        btnUpdate.Enabled = Not Freeze
        btnDelete.Enabled = Not Freeze

        If Not Freeze Then
            ValidateData()
        End If
    End Sub

    Private Sub btnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' RowIndex -1 is the header row. The id is read from the first cell; if parsing fails it stays
    ''' 0, and FillBranchInfo ignores unknown ids, so the editors keep their text.
    ''' </summary>
    Private Sub dgrdBranches_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdBranches.CellClick
        Try
            If e.RowIndex > -1 Then
                Dim BranchesIds As Long = 0
                Long.TryParse(CStr(e.Row.Cells.Item(0).Value), BranchesIds)

                FillBranchInfo(BranchesIds)
                ValidateData()
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the branch's name and address into the editors; their TextChanged handlers revalidate
    ''' as each one is set.
    ''' </summary>
    Private Sub FillBranchInfo(branchId As Long)
        Try
            If mGeneral.souqBranchesDic.ContainsKey(branchId) Then

                txtBranchName.Text = mGeneral.souqBranchesDic.Item(branchId).Name
                txtAddress.Text = mGeneral.souqBranchesDic.Item(branchId).Address
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The id to update comes from the first selected grid row, not from the record last loaded
    ''' into the editors, so the editors' current contents are applied to that row's id. Buttons are
    ''' frozen only after the user answers Yes, so answering No leaves them unchanged.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            If GaldaRixPageView.SelectedPage Is ItemsPageViewPage Then
                If dgrdItems.SelectedRows.Count > 0 Then
                    Dim ItemId As Long = 0
                    Long.TryParse(CStr(dgrdItems.SelectedRows.Item(0).Cells.Item(0).Value), ItemId)

                    ' The lookup guard runs first, so the confirmation dialog is never shown for
                    ' an id missing from souqItemsDic.
                    If mGeneral.souqItemsDic.ContainsKey(ItemId) AndAlso mGeneral.Message(
                        String.Format("{0} {1} {2} ?", My.Resources.GeneralStrings.DoYouWantToUpdate, My.Resources.GeneralStrings.Item, mGeneral.souqItemsDic.Item(ItemId).Name), String.Format("{0} {1}", My.Resources.GeneralStrings.Item, mGeneral.souqItemsDic.Item(ItemId).Name), MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then

                        Dim listItemAvailableBranches As New List(Of Long)
                        For Each item As RadCheckedListDataItem In DropDownListBranches.CheckedItems
                            If mGeneral.souqBranchesDic.ContainsKey(CLng(item.Value)) Then listItemAvailableBranches.Add(CLng(item.Value))
                        Next

                        FreezeUnFreezeControls(True)
                        ' The update model carries a list of forms; here it always holds exactly
                        ' one, built from the editors plus the filtered branch ids.
                        mServer.RequestUpdateGaldaRixItem(New UpdateSouqItemModel With {.UpdateSoukItemForms = New DisposableList(Of SouqItemForm) From {
                                                        New SouqItemForm With {.Id = ItemId,
                                                        .CurrencyId = CLng(DropDownCurrencies.SelectedValue),
                                                        .ItemCode = txtCode.Text,
                                                        .ItemDeliveryCharges = CDec(txtDeliveryCharges.Text),
                                                        .ItemDescription = txtDescription.Text,
                                                        .ItemImageUrl = txtImageUrl.Text,
                                                        .ItemIsEnabled = chxEnabled.Checked,
                                                        .ItemMakingCharges = CDec(txtMakingCharges.Text),
                                                        .ItemName = txtItemName.Text,
                                                        .ItemPremium = CDec(txtPremium.Text),
                                                        .ItemVat = CDec(txtVAT.Text),
                                                        .ItemWeight = CDec(txtWeight.Text),
                                                        .AvailableBranchesId = listItemAvailableBranches}}}, Me)

                    End If
                End If
            ElseIf GaldaRixPageView.SelectedPage Is BranchesPageViewPage AndAlso dgrdBranches.SelectedRows.Count > 0 Then
                ' Branches follow the same pattern as items: read the id from the selected row,
                ' confirm by name, then freeze and send one trimmed form.
                Dim BranchesId As Long = 0
                Long.TryParse(CStr(dgrdBranches.SelectedRows.Item(0).Cells.Item(0).Value), BranchesId)

                If mGeneral.souqBranchesDic.ContainsKey(BranchesId) AndAlso mGeneral.Message(
                        String.Format("{0} {1} {2} ?", My.Resources.GeneralStrings.DoYouWantToUpdate, My.Resources.GeneralStrings.Branch, mGeneral.souqBranchesDic.Item(BranchesId).Name), String.Format("{0} {1}", My.Resources.GeneralStrings.Branch, mGeneral.souqBranchesDic.Item(BranchesId).Name), MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then

                    FreezeUnFreezeControls(True)
                    mServer.RequestUpdateGaldaRixBranch(New UpdateSouqBranchModel With {.UpdateBranchForms = New DisposableList(Of SouqBranchForm) From {
                            New SouqBranchForm With {.Id = BranchesId, .Name = txtBranchName.Text.Trim, .Address = txtAddress.Text.Trim}}}, Me)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletion mirrors the update flow: it requires a known id and a Yes answer, then sends a
    ''' one-element id list after freezing the buttons.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If GaldaRixPageView.SelectedPage Is ItemsPageViewPage Then
                If dgrdItems.SelectedRows.Count > 0 Then
                    Dim ItemId As Long = 0
                    Long.TryParse(CStr(dgrdItems.SelectedRows.Item(0).Cells.Item(0).Value), ItemId)

                    If mGeneral.souqItemsDic.ContainsKey(ItemId) AndAlso mGeneral.Message(
                        String.Format("{0} {1} {2} ?", My.Resources.GeneralStrings.DoYouWantToDelete, My.Resources.GeneralStrings.Item, mGeneral.souqItemsDic.Item(ItemId).Name), String.Format("{0} {1}", My.Resources.GeneralStrings.Item, mGeneral.souqItemsDic.Item(ItemId).Name), MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then

                        ' The delete model takes a list of ids, so a single deletion is wrapped in
                        ' a one-element list.
                        Dim deleteForm As New DeleteSouqItemModel
                        deleteForm.SoukItemsIds = New List(Of Long) From {ItemId}

                        FreezeUnFreezeControls(True)
                        mServer.RequestDeleteGaldaRixItem(deleteForm, Me)
                    End If
                End If
            ElseIf GaldaRixPageView.SelectedPage Is BranchesPageViewPage AndAlso dgrdBranches.SelectedRows.Count > 0 Then
                Dim BranchesId As Long = 0
                Long.TryParse(CStr(dgrdBranches.SelectedRows.Item(0).Cells.Item(0).Value), BranchesId)

                If mGeneral.souqBranchesDic.ContainsKey(BranchesId) AndAlso mGeneral.Message(
                        String.Format("{0} {1} {2} ?", My.Resources.GeneralStrings.DoYouWantToDelete, My.Resources.GeneralStrings.Branch, mGeneral.souqBranchesDic.Item(BranchesId).Name), String.Format("{0} {1}", My.Resources.GeneralStrings.Branch, mGeneral.souqBranchesDic.Item(BranchesId).Name), MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.Yes Then

                    Dim deleteForm As New DeleteSouqBranchModel
                    deleteForm.BranchesIds = New List(Of Long) From {BranchesId}

                    FreezeUnFreezeControls(True)
                    mServer.RequestDeleteGaldaRixBranch(deleteForm, Me)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    Private Sub txtItemName_TextChanged(sender As Object, e As EventArgs) Handles txtItemName.TextChanged
        ValidateData()
    End Sub


    ''' <summary>
    ''' Validation is skipped only when a value is selected that is not a key in symbolsDic; with an
    ''' empty list or no selection it still runs, which keeps Add disabled.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged
        If DropDownCurrencies.Items.Count > 0 And Not DropDownCurrencies.SelectedValue Is Nothing Then
            Dim selectedCurrency As Currency = Nothing
            If mGeneral.symbolsDic.ContainsKey(CLng(DropDownCurrencies.SelectedValue)) Then
                selectedCurrency = mGeneral.symbolsDic.Item(CLng(DropDownCurrencies.SelectedValue))
            End If
            If selectedCurrency Is Nothing Then
                Exit Sub
            End If
        End If
        ValidateData()
    End Sub


    ''' <summary>
    ''' Text changes are handled as well as index changes, so the buttons also follow typing in the
    ''' currency box.
    ''' </summary>
    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' The spin editors raise ValueChanged rather than TextChanged, so each numeric field has its
    ''' own handler.
    ''' </summary>
    Private Sub txtWeight_ValueChanged(sender As Object, e As EventArgs) Handles txtWeight.ValueChanged
        ValidateData()
    End Sub

    Private Sub txtVAT_ValueChanged(sender As Object, e As EventArgs) Handles txtVAT.ValueChanged
        ValidateData()
    End Sub


    Private Sub txtPremium_ValueChanged(sender As Object, e As EventArgs) Handles txtPremium.ValueChanged
        ValidateData()
    End Sub

    Private Sub txtDeliveryCharges_ValueChanged(sender As Object, e As EventArgs) Handles txtDeliveryCharges.ValueChanged
        ValidateData()
    End Sub

    Private Sub txtMakingCharges_ValueChanged(sender As Object, e As EventArgs) Handles txtMakingCharges.ValueChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Checking or unchecking a branch changes the "at least one branch" rule, so Add and Update
    ''' are recomputed.
    ''' </summary>
    Private Sub DropDownListBranches_ItemCheckedChanged(sender As Object, e As RadCheckedListDataItemEventArgs) Handles DropDownListBranches.ItemCheckedChanged
        ValidateData()
    End Sub

    Private Sub txtImageUrl_TextChanged(sender As Object, e As EventArgs) Handles txtImageUrl.TextChanged
        ValidateData()
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) Handles txtCode.TextChanged
        ValidateData()
    End Sub


    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        ValidateData()
    End Sub


    ''' <summary>
    ''' Works like the branch grid: the header row is ignored, the id comes from the first cell, and
    ''' unknown ids leave the editors unchanged.
    ''' </summary>
    Private Sub dgrdItems_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellClick
        Try
            If e.RowIndex > -1 Then
                Dim ItemId As Long = 0
                Long.TryParse(CStr(e.Row.Cells.Item(0).Value), ItemId)

                FillItemInfo(ItemId)
                ValidateData()
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Copies one item into the editors. Each assignment fires that control's change handler, so
    ''' ValidateData runs many times here, and the caller runs it once more after everything is set.
    ''' </summary>
    Private Sub FillItemInfo(ItemId As Long)
        Try
            If mGeneral.souqItemsDic.ContainsKey(ItemId) Then
                chxEnabled.Checked = mGeneral.souqItemsDic.Item(ItemId).IsEnabled
                txtItemName.Text = mGeneral.souqItemsDic.Item(ItemId).Name
                ' The currency is chosen by the item's ScriptId, which only takes effect if that
                ' value is present in the filtered currency list.
                DropDownCurrencies.SelectedValue = mGeneral.souqItemsDic.Item(ItemId).ScriptId
                txtCode.Text = mGeneral.souqItemsDic.Item(ItemId).Code
                txtWeight.Text = CStr(mGeneral.souqItemsDic.Item(ItemId).Weight)
                txtVAT.Text = CStr(mGeneral.souqItemsDic.Item(ItemId).VAT)
                txtPremium.Text = CStr(mGeneral.souqItemsDic.Item(ItemId).Premium)
                txtDeliveryCharges.Text = CStr(mGeneral.souqItemsDic.Item(ItemId).DeliveryCharges)
                txtMakingCharges.Text = CStr(mGeneral.souqItemsDic.Item(ItemId).MakingCharges)

                ' Every branch entry is set explicitly, either checked or unchecked, so checks
                ' left over from a previously loaded item are cleared; the cast is needed because
                ' the list's items are exposed as the base type.
                For Each item As RadListDataItem In DropDownListBranches.Items
                    If mGeneral.souqItemsDic.Item(ItemId).ListAvailableBranches.Contains(CLng(item.Value)) Then
                        CType(item, RadCheckedListDataItem).Checked = True
                    Else
                        CType(item, RadCheckedListDataItem).Checked = False
                    End If
                Next

                txtDescription.Text = mGeneral.souqItemsDic.Item(ItemId).Description
                txtImageUrl.Text = mGeneral.souqItemsDic.Item(ItemId).ImageUrl

                txtWeight.DecimalPlaces = txtWeight.DecimalPlaces
                txtWeight.Increment = txtWeight.Increment
                txtVAT.DecimalPlaces = txtVAT.DecimalPlaces
                txtVAT.Increment = txtVAT.Increment
                txtPremium.DecimalPlaces = txtPremium.DecimalPlaces
                txtPremium.Increment = txtPremium.Increment
                txtDeliveryCharges.DecimalPlaces = txtDeliveryCharges.DecimalPlaces
                txtDeliveryCharges.Increment = txtDeliveryCharges.Increment
                txtMakingCharges.DecimalPlaces = txtMakingCharges.DecimalPlaces
                txtMakingCharges.Increment = txtMakingCharges.Increment
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodBase.GetCurrentMethod.Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region


End Class
