' Drives grouping, checkbox selection and a few text hooks for the form's "selected policy" grids:
' currencies, robo, account copier and agent commission, plus the two generic grids for the Space
' key. For grouping, the link label's text acts as the state: a click reads the text, turns
' grouping on (regrouping by cParentName) or off, and then the matching Change...BtnText method
' recomputes the text from the grid's actual group count. Ticking a cSelected cell stores a
' Boolean "all children ticked" flag in the parent group row's Tag. It also shows that grid's
' multi-edit group box while at least one row is ticked, and the header checkbox shows or hides
' the same box directly. Text edits on the statement and news boxes revalidate the generic data,
' and starting an edit in a multi-edit grid sets that tab's note to the press-Enter hint.
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Commissions Multiedit CheckBox"
    ''' <summary>
    ''' The text comes from how many groups the grid currently has, not from its EnableGrouping
    ''' flag. One or more groups offers DisableGrouping. Zero groups offers EnableGrouping, which
    ''' happens both when grouping is off and when grouping produced no groups.
    ''' </summary>
    Public Sub ChangeRoboEnableGroupingBtnText()
        If Me.dgrdRoboSelectedPolicy.Groups.Count > 0 Then
            btnRoboEnabledDisableGroupng.Text = My.Resources.GeneralStrings.DisableGrouping
        Else
            btnRoboEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping
        End If
    End Sub
    ''' <summary>
    ''' Account copier counterpart of the robo method above: the link text depends only on whether
    ''' dgrdAccountCopierSelectedPolicy has at least one group.
    ''' </summary>
    Public Sub ChangeAccountCopierEnableGroupingBtnText()
        If Me.dgrdAccountCopierSelectedPolicy.Groups.Count > 0 Then
            btnAccountCopierEnabledDisableGroupng.Text = My.Resources.GeneralStrings.DisableGrouping
        Else
            btnAccountCopierEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping
        End If
    End Sub
    ''' <summary>
    ''' Agent commission counterpart: the link text depends only on whether
    ''' dgrdAgentCommissionSelectedPolicy has at least one group.
    ''' </summary>
    Public Sub ChangeAgentCommissionEnableGroupingBtnText()
        If Me.dgrdAgentCommissionSelectedPolicy.Groups.Count > 0 Then
            btnAgentCommissionEnabledDisableGroupng.Text = My.Resources.GeneralStrings.DisableGrouping
        Else
            btnAgentCommissionEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping
        End If
    End Sub
    ''' <summary>
    ''' The current link text decides the branch. Only an exact match with EnableGrouping turns
    ''' grouping on, and any other text, including DisableGrouping, switches it off.
    ''' </summary>
    Public Sub BtnEnabledDisableGroupng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnEnabledDisableGroupng.LinkClicked
        If btnEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping Then
            dgrdCurrenciesSelectedPolicy.EnableGrouping = True
            ' Clearing the descriptors before adding the cParentName one means repeated enabling
            ' always leaves exactly one grouping level instead of stacking descriptors.
            ClearGroupDescriptor(dgrdCurrenciesSelectedPolicy)
            AddGroupDescriptor(dgrdCurrenciesSelectedPolicy, "cParentName", "")
        Else
            dgrdCurrenciesSelectedPolicy.EnableGrouping = False
        End If
        ' Refreshing the text last lets it reflect the grouping state produced by the branch
        ' above, so the next click takes the opposite branch.
        ChangeEnableGroupingBtnText()
    End Sub
    ''' <summary>
    ''' Same toggle as the currencies link, applied to the robo grid through the mGeneral helpers.
    ''' It regroups by cParentName when the text reads EnableGrouping and otherwise disables
    ''' grouping.
    ''' </summary>
    Public Sub btnRoboEnabledDisableGroupng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnRoboEnabledDisableGroupng.LinkClicked
        If Me.btnRoboEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping Then
            Me.dgrdRoboSelectedPolicy.EnableGrouping = True
            mGeneral.ClearGroupDescriptor(Me.dgrdRoboSelectedPolicy)
            mGeneral.AddGroupDescriptor(Me.dgrdRoboSelectedPolicy, "cParentName", "")
        Else
            Me.dgrdRoboSelectedPolicy.EnableGrouping = False
        End If
        ChangeRoboEnableGroupingBtnText()
    End Sub

    ''' <summary>
    ''' Same toggle for the account copier grid. The closing text refresh must target this grid's
    ''' link, or the next click would read stale text.
    ''' </summary>
    Public Sub btnAccountCopierEnabledDisableGroupng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnAccountCopierEnabledDisableGroupng.LinkClicked
        If Me.btnAccountCopierEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping Then
            Me.dgrdAccountCopierSelectedPolicy.EnableGrouping = True
            mGeneral.ClearGroupDescriptor(Me.dgrdAccountCopierSelectedPolicy)
            mGeneral.AddGroupDescriptor(Me.dgrdAccountCopierSelectedPolicy, "cParentName", "")
        Else
            Me.dgrdAccountCopierSelectedPolicy.EnableGrouping = False
        End If
        ChangeAccountCopierEnableGroupingBtnText()
    End Sub

    ''' <summary>
    ''' Same toggle for the agent commission grid, regrouping by cParentName or disabling grouping,
    ''' then refreshing its own link text.
    ''' </summary>
    Public Sub btnAgentCommissionEnabledDisableGroupng_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnAgentCommissionEnabledDisableGroupng.LinkClicked
        If Me.btnAgentCommissionEnabledDisableGroupng.Text = My.Resources.GeneralStrings.EnableGrouping Then
            Me.dgrdAgentCommissionSelectedPolicy.EnableGrouping = True
            mGeneral.ClearGroupDescriptor(Me.dgrdAgentCommissionSelectedPolicy)
            mGeneral.AddGroupDescriptor(Me.dgrdAgentCommissionSelectedPolicy, "cParentName", "")
        Else
            Me.dgrdAgentCommissionSelectedPolicy.EnableGrouping = False
        End If
        ChangeAgentCommissionEnableGroupingBtnText()
    End Sub


    ''' <summary>
    ''' Only group content cells are swapped for the custom element. For every other cell type
    ''' e.CellElement is left unset, so the grid builds its default cell.
    ''' </summary>
    Private Sub dgrdCurrenciesSelectedPolicy_CreateCell(sender As Object, e As Telerik.WinControls.UI.GridViewCreateCellEventArgs) Handles dgrdCurrenciesSelectedPolicy.CreateCell
        If e.CellType Is GetType(GridGroupContentCellElement) Then
            e.CellElement = New ClientsCustomGridGroupContentCellElement(e.Column, e.Row)
        End If
    End Sub

    ''' <summary>
    ''' The robo grid gets its own custom group content cell type, built from the same column and
    ''' row the grid passes in.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_CreateCell(sender As Object, e As Telerik.WinControls.UI.GridViewCreateCellEventArgs) Handles dgrdRoboSelectedPolicy.CreateCell
        If e.CellType Is GetType(GridGroupContentCellElement) Then
            e.CellElement = New RoboCustomGridGroupContentCellElement(e.Column, e.Row)
        End If
    End Sub

    ''' <summary>
    ''' The account copier grid likewise substitutes its own group content cell type and leaves
    ''' other cells to the grid.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_CreateCell(sender As Object, e As Telerik.WinControls.UI.GridViewCreateCellEventArgs) Handles dgrdAccountCopierSelectedPolicy.CreateCell
        If e.CellType Is GetType(GridGroupContentCellElement) Then
            e.CellElement = New AccountCopierCustomGridGroupContentCellElement(e.Column, e.Row)
        End If
    End Sub

    ''' <summary>
    ''' The agent commission grid substitutes its own group content cell type and leaves other cells
    ''' to the grid.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_CreateCell(sender As Object, e As Telerik.WinControls.UI.GridViewCreateCellEventArgs) Handles dgrdAgentCommissionSelectedPolicy.CreateCell
        If e.CellType Is GetType(GridGroupContentCellElement) Then
            e.CellElement = New AgentCommissionCustomGridGroupContentCellElement(e.Column, e.Row)
        End If
    End Sub
    ''' <summary>
    ''' Only changes to the cSelected column count. The edited row's parent is a group row only
    ''' while grouping is on; otherwise TryCast yields Nothing and no Tag is touched.
    ''' </summary>
    Private Sub dgrdCurrenciesSelectedPolicy_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdCurrenciesSelectedPolicy.CellValueChanged
        If e.Column.Name = "cSelected" Then
            Dim group As GridViewGroupRowInfo = TryCast(e.Row.Parent, GridViewGroupRowInfo)
            If group IsNot Nothing Then
                ' This flag turns True on the first unticked child, so the group's Tag ends up
                ' True only when every child is ticked.
                Dim anyUnchecked As Boolean = False
                For Each row As GridViewRowInfo In group.ChildRows
                    ' CBool turns a cell holding Nothing into False, so an unset checkbox counts
                    ' as unticked. For children ticked, ticked, unticked, the loop stops at the
                    ' third and Tag becomes False. A group with no child rows gets True.
                    If Not CBool(row.Cells("cSelected").Value) Then
                        anyUnchecked = True
                        Exit For
                    End If
                Next
                group.Tag = Not anyUnchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the currencies handler: after a cSelected change, the parent group's Tag
    ''' becomes True only if every child row is ticked.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdRoboSelectedPolicy.CellValueChanged
        If e.Column.Name = "cSelected" Then
            Dim group As GridViewGroupRowInfo = TryCast(e.Row.Parent, GridViewGroupRowInfo)
            If group IsNot Nothing Then
                Dim anyUnchecked As Boolean = False
                For Each row As GridViewRowInfo In group.ChildRows
                    If Not CBool(row.Cells("cSelected").Value) Then
                        anyUnchecked = True
                        Exit For
                    End If
                Next
                group.Tag = Not anyUnchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Account copier version of the same rule; rows outside a group are ignored.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAccountCopierSelectedPolicy.CellValueChanged
        If e.Column.Name = "cSelected" Then
            Dim group As GridViewGroupRowInfo = TryCast(e.Row.Parent, GridViewGroupRowInfo)
            If group IsNot Nothing Then
                Dim anyUnchecked As Boolean = False
                For Each row As GridViewRowInfo In group.ChildRows
                    If Not CBool(row.Cells("cSelected").Value) Then
                        anyUnchecked = True
                        Exit For
                    End If
                Next
                group.Tag = Not anyUnchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Agent commission version of the same rule; rows outside a group are ignored.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_CellValueChanged(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAgentCommissionSelectedPolicy.CellValueChanged
        If e.Column.Name = "cSelected" Then
            Dim group As GridViewGroupRowInfo = TryCast(e.Row.Parent, GridViewGroupRowInfo)
            If group IsNot Nothing Then
                Dim anyUnchecked As Boolean = False
                For Each row As GridViewRowInfo In group.ChildRows
                    If Not CBool(row.Cells("cSelected").Value) Then
                        anyUnchecked = True
                        Exit For
                    End If
                Next
                group.Tag = Not anyUnchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Space on this grid hands off to FocusOnCheckBoxCell with the name of the grid's checkbox
    ''' column.
    ''' </summary>
    Private Sub dgrdCurrenciesSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdCurrenciesSelectedPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdCurrenciesSelectedPolicy, "cSelected")
        End If
    End Sub
    ''' <summary>
    ''' The generic policies grid names its checkbox column through PoliciesColumns.Selected rather
    ''' than a literal.
    ''' </summary>
    Private Sub dgrdGenericPolicies_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdGenericPolicies.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdGenericPolicies, PoliciesColumns.Selected)
        End If
    End Sub
    ''' <summary>
    ''' The generic selected-policy grid uses the "Enabled?" column as its checkbox column.
    ''' </summary>
    Private Sub dgrdGenericSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdGenericSelectedPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdGenericSelectedPolicy, "Enabled?")
        End If
    End Sub
    ''' <summary>
    ''' The robo grid routes Space to its cSelected column.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdRoboSelectedPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdRoboSelectedPolicy, "cSelected")
        End If
    End Sub
    ''' <summary>
    ''' The account copier grid routes Space to its cSelected column.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdAccountCopierSelectedPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdAccountCopierSelectedPolicy, "cSelected")
        End If
    End Sub
    ''' <summary>
    ''' The agent commission grid routes Space to its cSelected column.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdAgentCommissionSelectedPolicy.KeyDown
        If e.KeyCode = Keys.Space Then
            FocusOnCheckBoxCell(Me.dgrdAgentCommissionSelectedPolicy, "cSelected")
        End If
    End Sub
    ''' <summary>
    ''' The grid raises this while an editor is active, and sender is that editor. Only a
    ''' RadCheckBoxEditor in the cSelected column gets past the checks, and its column is reached
    ''' through a late-bound EditorElement.Parent chain.
    ''' </summary>
    Private Sub dgrdCurrenciesSelectedPolicy_ValueChanged(sender As Object, e As EventArgs) Handles dgrdCurrenciesSelectedPolicy.ValueChanged
        Dim aIsSelected As Boolean
        Try
            ' With no current row or column there is no cell being edited, so nothing is
            ' recomputed.
            If dgrdCurrenciesSelectedPolicy.CurrentRow Is Nothing Or dgrdCurrenciesSelectedPolicy.CurrentColumn Is Nothing Then Exit Sub
            If TypeOf sender Is RadCheckBoxEditor Then
                If sender.EditorElement.Parent.ColumnInfo.Name = "cSelected" Then
                    ' Ending the edit first commits the checkbox value into the cell, so the scan
                    ' below sees the current row's new state rather than its old one.
                    dgrdCurrenciesSelectedPolicy.CurrentRow.Cells("cSelected").EndEdit()
                    aIsSelected = False
                    ' The scan stops at the first ticked row. If the only ticked row is the
                    ' current one and it has just been unticked, no row matches, aIsSelected stays
                    ' False and the multi-edit box is hidden.
                    For Each clientRow As GridViewRowInfo In dgrdCurrenciesSelectedPolicy.Rows
                        If clientRow.Cells("cSelected").Value = True Then
                            aIsSelected = True
                            Exit For
                        End If
                    Next
                    GrpMultieditDgrd.Visible = aIsSelected
                End If
            End If
        Catch ex As Exception
            ' Any failure is logged with this method's name instead of propagating out of the grid
            ' event.
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Robo version of the same flow: commit the edit, scan for any ticked cSelected row, and show
    ''' GrpRoboMultieditDgrd only when one exists.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_ValueChanged(sender As Object, e As EventArgs) Handles dgrdRoboSelectedPolicy.ValueChanged
        Dim aIsSelected As Boolean
        Try
            If dgrdRoboSelectedPolicy.CurrentRow Is Nothing Or dgrdRoboSelectedPolicy.CurrentColumn Is Nothing Then Exit Sub
            If TypeOf sender Is RadCheckBoxEditor Then
                If sender.EditorElement.Parent.ColumnInfo.Name = "cSelected" Then
                    dgrdRoboSelectedPolicy.CurrentRow.Cells("cSelected").EndEdit()
                    aIsSelected = False
                    For Each clientRow As GridViewRowInfo In dgrdRoboSelectedPolicy.Rows
                        If clientRow.Cells("cSelected").Value = True Then
                            aIsSelected = True
                            Exit For
                        End If
                    Next
                    GrpRoboMultieditDgrd.Visible = aIsSelected
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Account copier version of the same flow, driving GrpAccountCopierMultieditDgrd.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_ValueChanged(sender As Object, e As EventArgs) Handles dgrdAccountCopierSelectedPolicy.ValueChanged
        Dim aIsSelected As Boolean
        Try
            If dgrdAccountCopierSelectedPolicy.CurrentRow Is Nothing Or dgrdAccountCopierSelectedPolicy.CurrentColumn Is Nothing Then Exit Sub
            If TypeOf sender Is RadCheckBoxEditor Then
                If sender.EditorElement.Parent.ColumnInfo.Name = "cSelected" Then
                    dgrdAccountCopierSelectedPolicy.CurrentRow.Cells("cSelected").EndEdit()
                    aIsSelected = False
                    For Each clientRow As GridViewRowInfo In dgrdAccountCopierSelectedPolicy.Rows
                        If clientRow.Cells("cSelected").Value = True Then
                            aIsSelected = True
                            Exit For
                        End If
                    Next
                    GrpAccountCopierMultieditDgrd.Visible = aIsSelected
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Agent commission version of the same flow, driving GrpAgentCommissionMultieditDgrd.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_ValueChanged(sender As Object, e As EventArgs) Handles dgrdAgentCommissionSelectedPolicy.ValueChanged
        Dim aIsSelected As Boolean
        Try
            If dgrdAgentCommissionSelectedPolicy.CurrentRow Is Nothing Or dgrdAgentCommissionSelectedPolicy.CurrentColumn Is Nothing Then Exit Sub
            If TypeOf sender Is RadCheckBoxEditor Then
                If sender.EditorElement.Parent.ColumnInfo.Name = "cSelected" Then
                    dgrdAgentCommissionSelectedPolicy.CurrentRow.Cells("cSelected").EndEdit()
                    aIsSelected = False
                    For Each clientRow As GridViewRowInfo In dgrdAgentCommissionSelectedPolicy.Rows
                        If clientRow.Cells("cSelected").Value = True Then
                            aIsSelected = True
                            Exit For
                        End If
                    Next
                    GrpAgentCommissionMultieditDgrd.Visible = aIsSelected
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The header checkbox sets visibility straight from its own state without scanning rows. Only
    ''' ToggleState.On shows the multi-edit box, and Off or Indeterminate hide it.
    ''' </summary>
    Private Sub dgrdCurrenciesSelectedPolicy_HeaderCellToggleStateChanged(sender As Object, e As GridViewHeaderCellEventArgs) Handles dgrdCurrenciesSelectedPolicy.HeaderCellToggleStateChanged
        If e.Column IsNot Nothing Then
            If e.Column.Name = "cSelected" Then
                Me.GrpMultieditDgrd.Visible = (e.State = ToggleState.On)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Robo header checkbox: On shows GrpRoboMultieditDgrd, any other state hides it.
    ''' </summary>
    Private Sub dgrdRoboSelectedPolicy_HeaderCellToggleStateChanged(sender As Object, e As GridViewHeaderCellEventArgs) Handles dgrdRoboSelectedPolicy.HeaderCellToggleStateChanged
        If e.Column IsNot Nothing Then
            If e.Column.Name = "cSelected" Then
                Me.GrpRoboMultieditDgrd.Visible = (e.State = ToggleState.On)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Account copier header checkbox: On shows its multi-edit box, any other state hides it.
    ''' </summary>
    Private Sub dgrdAccountCopierSelectedPolicy_HeaderCellToggleStateChanged(sender As Object, e As GridViewHeaderCellEventArgs) Handles dgrdAccountCopierSelectedPolicy.HeaderCellToggleStateChanged
        If e.Column IsNot Nothing Then
            If e.Column.Name = "cSelected" Then
                Me.GrpAccountCopierMultieditDgrd.Visible = (e.State = ToggleState.On)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Agent commission header checkbox: On shows its multi-edit box, any other state hides it.
    ''' </summary>
    Private Sub dgrdAgentCommissionSelectedPolicy_HeaderCellToggleStateChanged(sender As Object, e As GridViewHeaderCellEventArgs) Handles dgrdAgentCommissionSelectedPolicy.HeaderCellToggleStateChanged
        If e.Column IsNot Nothing Then
            If e.Column.Name = "cSelected" Then
                Me.GrpAgentCommissionMultieditDgrd.Visible = (e.State = ToggleState.On)
            End If
        End If
    End Sub
#End Region

#Region "Statement Footer/Header "
    ''' <summary>
    ''' ValidateGenericData runs on every text change, so each keystroke in the footer triggers
    ''' revalidation.
    ''' </summary>
    Private Sub txtStatementFooter_TextChanged(sender As Object, e As EventArgs) Handles txtStatementFooter.TextChanged
        ValidateGenericData()
    End Sub

    ''' <summary>
    ''' The header box shares the same revalidation as the footer.
    ''' </summary>
    Private Sub txtStatementHeader_TextChanged(sender As Object, e As EventArgs) Handles txtStatementHeader.TextChanged
        ValidateGenericData()
    End Sub
#End Region

#Region "Slide News "
    ''' <summary>
    ''' The slide news text also revalidates the generic data on each change.
    ''' </summary>
    Private Sub txtSlideNews_TextChanged(sender As Object, e As EventArgs) Handles txtSlideNews.TextChanged
        ValidateGenericData()
    End Sub
#End Region

    ''' <summary>
    ''' As soon as a cell edit starts in the currencies multi-edit grid, its note switches to the
    ''' PressEnterToFill hint.
    ''' </summary>
    Private Sub dgrdMultiedit_CellBeginEdit(sender As Object, e As GridViewCellCancelEventArgs) Handles dgrdMultiedit.CellBeginEdit
        SetCurrenciesNote(My.Resources.GeneralStrings.PressEnterToFill, False)
    End Sub

    ''' <summary>
    ''' The robo multi-edit grid shows the same hint through its own note setter.
    ''' </summary>
    Private Sub dgrdRoboMultiedit_CellBeginEdit(sender As Object, e As GridViewCellCancelEventArgs) Handles dgrdRoboMultiedit.CellBeginEdit
        SetRoboNote(My.Resources.GeneralStrings.PressEnterToFill, False)
    End Sub

    ''' <summary>
    ''' The account copier multi-edit grid shows the hint through its own note setter.
    ''' </summary>
    Private Sub dgrdAccountCopierMultiedit_CellBeginEdit(sender As Object, e As GridViewCellCancelEventArgs) Handles dgrdAccountCopierMultiedit.CellBeginEdit
        SetAccountCopierNote(My.Resources.GeneralStrings.PressEnterToFill, False)
    End Sub

    ''' <summary>
    ''' The agent commission multi-edit grid shows the hint through its own note setter.
    ''' </summary>
    Private Sub dgrdAgentCommissionMultiedit_CellBeginEdit(sender As Object, e As GridViewCellCancelEventArgs) Handles dgrdAgentCommissionMultiedit.CellBeginEdit
        SetAgentCommissionNote(My.Resources.GeneralStrings.PressEnterToFill, False)
    End Sub
End Class
