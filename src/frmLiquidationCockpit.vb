' Lets the user view, add, update and delete liquidation rules, which close positions or cover
' them on another account when Equity, Margin Level or Total PnL crosses a point. Rules live in
' three shared dictionaries, one per parameter. rulesDic is their union keyed by
' "parameter##operation##point", and it feeds both the grid and the next-rule drop-down. Each
' change goes through AddRuleToDictionary or DeleteRuleFromDictionary, which keep rulesDic, the
' shared dictionaries, the binding source and the log in step. ShowForm must run first, because it
' fills the drop-downs and builds rulesDic before anything reads them.
Imports Telerik.WinControls.UI
Imports CyteTro.General

Public Class frmLiquidationCockpit

    ''' <summary>
    ''' Flat view of every rule, keyed by generateRuleKey. It is rebuilt by BindRulesGridView, so it
    ''' must stay in step with EquityRules, PnlRules and MarginLevelRules.
    ''' </summary>
    Public rulesDic As New Dictionary(Of String, LiquidationRule)

    ''' <summary>
    ''' Drop-downs are filled before the grid is bound, and FillNextRules runs after binding because
    ''' it lists the entries of rulesDic. Calling this again on a visible form refreshes it without
    ''' showing it a second time.
    ''' </summary>
    Public Sub ShowForm()
        FillParams()
        FillOperations()
        FillDirections()
        BindRulesGridView()
        BindLiquidationCockpitLogs()
        FillNextRules()
        ValidateData()
        dgrdRules.AllowSearchRow = systemSettings.SearchEnabled
        dgrdRules.EnableGrouping = systemSettings.GroupingEnabled
        ' A cover rule whose UserId is not in usersDictionary points at a user outside the current
        ' permissions. Such rules are collected into a separate dictionary so that deleting them
        ' does not change the collection being looped over.
        Dim rulesWithWrongAccountId = rulesDic.Where(Function(rule) rule.Value.Action = LiquidationCockpitAction_Enum.CoverPositions AndAlso Not usersDictionary?.ContainsKey(rule.Value.UserId)).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        If rulesWithWrongAccountId.Count > 0 Then
            ' If the user declines, the method returns before Show. The form then opens only if it
            ' was already visible.
            Dim result = mGeneral.Message("Please note that you have some rules that covering positions to users whom outside of your permissions, and in order to open this form, we have to delete them, press YES to proceed.", "Liquidation Cockpit", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info)
            If result = Windows.Forms.DialogResult.Yes Then
                For Each ruleToDelete In rulesWithWrongAccountId.Keys
                    DeleteRuleFromDictionary(ruleToDelete)
                    ' A deleted rule may still be the next rule of others. Those links are reset
                    ' to None rather than blocking the delete, unlike BtnDelete_Click.
                    For Each rule In rulesDic.Values
                        If rule.NextRule = ruleToDelete Then
                            rule.NextRule = NoneNextRuleKey
                        End If
                    Next
                Next
            Else
                Return
            End If
        End If
        ' Restores the maximized state that frmLiquidationCockpit_Closing saved.
        If systemSettings IsNot Nothing Then Me.WindowState = IIf(systemSettings.LiquidationCockpitIsMaximized, FormWindowState.Maximized, FormWindowState.Normal)
        DropDownNextRule.DropDownListElement.DropDownWidth = DropDownNextRule.Width * 2
        If loggedUserBaseCurrency IsNot Nothing AndAlso loggedUserCurrencyId > 1 Then SetNote(lblNote, My.Resources.GeneralStrings.LiquidationCockpitBaseCurrencyMsg, False)
        If Me.Visible = False Then
            Me.Show(frmMDI)
        End If

    End Sub

    Public Sub BindRulesGridView()
        ' Rules are split by parameter across three shared dictionaries and merged here. Union on
        ' key/value pairs keeps distinct pairs, and ToDictionary then requires the keys to be
        ' distinct.
        rulesDic = EquityRules.Union(PnlRules).Union(MarginLevelRules).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        ' An empty rule set clears the data source instead of binding an empty collection.
        ' AddRuleToDictionary relies on this: when the count reaches one it calls this method
        ' again.
        If rulesDic.Count = 0 Then
            LiquidationRulesBindingSource.DataSource = Nothing
        Else
            LiquidationRulesBindingSource.AllowNew = True
            LiquidationRulesBindingSource.DataSource = rulesDic.Values
        End If
        dgrdRules.DataSource = LiquidationRulesBindingSource
    End Sub

    Private Sub dgrdRules_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdRules.CellClick
        If e.RowIndex > -1 Then
            ' Rebuilds the rule key from the row's Parameter, Operation and Point cells. It only
            ' finds the rule if those cell values turn into the same strings as the rule's own
            ' fields.
            Dim key As String = generateRuleKey(e.Row.Cells(frmLiquidationCockpitColumns.Parameter).Value, e.Row.Cells(frmLiquidationCockpitColumns.Operation).Value, e.Row.Cells(frmLiquidationCockpitColumns.Point).Value)
            FillRule(key)
        End If
    End Sub

    ''' <summary>
    ''' Loads the rule with this key into the edit panel and marks it as selected by storing the key
    ''' in grpSelectedRule.Tag. An unknown key leaves the panel as it was but still re-checks the
    ''' buttons.
    ''' </summary>
    Private Sub FillRule(key As String)

        If rulesDic.ContainsKey(key) Then
            Dim rule = rulesDic(key)
            grpSelectedRule.Text = GenerateLiquidationRuleName(rule)
            grpSelectedRule.Tag = key
            ' Runs after Tag is set, so the drop-down leaves out the newly selected rule and a
            ' rule cannot be chosen as its own next rule.
            FillNextRules()
            ' CStr gives the same string form as the enum keys added in FillParams, FillOperations
            ' and FillDirections, so SelectedValue matches a list item.
            DropDownParams.SelectedValue = CStr(rule.Parameter)
            DropDownOperations.SelectedValue = CStr(rule.Operation)
            txtPoint.Text = rule.Point
            txtPercentage.Text = rule.Percentage
            txtAccountId.Text = rule.AccountId
            DropDownDirection.SelectedValue = CStr(rule.Direction)
            DropDownNextRule.SelectedValue = SetNextRuleValue(rule.NextRule)
            ChkCancelWhenApplied.Checked = rule.CancelAllRulesWhenApplied
            If rule.Action = LiquidationCockpitAction_Enum.ClosePositions Then
                rdClosePositions.IsChecked = True
            Else
                rdCoverPositions.IsChecked = True
            End If

            chkEnabled.Checked = rule.Enabled
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Gives the stored next-rule key back in regenerated form when that rule still exists. A key
    ''' that points at a deleted rule falls back to None.
    ''' </summary>
    Private Function SetNextRuleValue(nextRuleKey As String) As String
        If rulesDic.ContainsKey(nextRuleKey) Then
            Return generateRuleKey(rulesDic(nextRuleKey).Parameter, rulesDic(nextRuleKey).Operation, rulesDic(nextRuleKey).Point)
        Else
            Return NoneNextRuleKey
        End If
    End Function

    ''' <summary>
    ''' Key format: for example, parameter p, operation o and point 1500 give "p##o##1500". Two
    ''' rules with the same three values collide, which is why adding such a rule is refused.
    ''' </summary>
    Private Function generateRuleKey(parameter As String, operation As String, point As String) As String
        Return parameter & "##" & operation & "##" & point
    End Function

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim parameter As LiquidationRuleParam_Enum = CType(DropDownParams.SelectedValue, LiquidationRuleParam_Enum)
        Dim operation As LiquidationRuleOperation_Enum = CType(DropDownOperations.SelectedValue, LiquidationRuleOperation_Enum)
        ' CDbl reads the point with the current culture, the same way ValidateData checks it.
        Dim point As Double = CDbl(txtPoint.Text)
        Dim enabled As Boolean = chkEnabled.Checked
        ' These defaults apply to close-position rules: a 100 percentage, Same direction, no next
        ' rule, and zero account and user ids. Only cover rules read the covering fields.
        Dim percentage As Double = 100
        Dim cancellAllRulesWhenApplied As Boolean = False
        Dim accountId, userId As Long
        Dim direction As CoveringDirection_Enum = CoveringDirection_Enum.Same
        Dim nextRuleKey As String = NoneNextRuleKey
        Dim accountUser As User

        If rdCoverPositions.IsChecked = True Then
            ' The text is converted to Double and Long implicitly. ValidateData has already made
            ' sure these fields are numeric before Add is enabled.
            percentage = txtPercentage.Text
            cancellAllRulesWhenApplied = ChkCancelWhenApplied.Checked
            accountId = txtAccountId.Text
            direction = DropDownDirection.SelectedValue
            nextRuleKey = DropDownNextRule.SelectedValue
            accountUser = GetUserByAccountId(accountId)
            ' GetUserByAccountId returning Nothing is treated as an account outside the user's
            ' permissions, so no rule is created.
            If accountUser Is Nothing Then
                Message("Entered account is not within your permission.", "Liquidation Cockpit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                frmMDI.Select()
                Return
            Else
                userId = accountUser.Id
            End If
        End If
        Dim rule As New LiquidationRule With {
          .Point = point,
          .Enabled = enabled,
          .Operation = operation,
          .Parameter = parameter,
          .AccountId = accountId,
          .Percentage = percentage,
          .Action = IIf(rdClosePositions.IsChecked, LiquidationCockpitAction_Enum.ClosePositions, LiquidationCockpitAction_Enum.CoverPositions),
          .UserId = userId,
          .Direction = direction,
          .CancelAllRulesWhenApplied = cancellAllRulesWhenApplied,
          .NextRule = nextRuleKey
        }
        ' A duplicate key or a self-referencing next rule is rejected inside AddRuleToDictionary
        ' with a note, not here.
        AddRuleToDictionary(rule)
        frmMDI.SetCockpitImage()
        accountUser = Nothing
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If grpSelectedRule.Tag IsNot Nothing Then
            Dim ruleKey As String = grpSelectedRule.Tag
            ' Deletion is blocked while another rule names this one as its next rule, so the chain
            ' never points at a missing key.
            Dim anyRuleAssignedToBeNextRule = rulesDic.Values.Where(Function(rule) rule.NextRule = ruleKey)
            If anyRuleAssignedToBeNextRule.Count > 0 Then
                Message("You cannot delete this rule since there is some rules that assigning it to be activated as next rule.", "Liquidation Cockpit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                frmMDI.Select()
                Exit Sub
            End If
            Dim prompt = Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & grpSelectedRule.Text & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.LiquidationCockpit, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            frmMDI.Select()
            If prompt = Windows.Forms.DialogResult.Yes Then
                DeleteRuleFromDictionary(ruleKey)
                frmMDI.SetCockpitImage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' An update is done as delete plus add under a key that may have changed. Every next-rule
    ''' reference to the old key is then moved to the new one.
    ''' </summary>
    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        If grpSelectedRule.Tag IsNot Nothing Then
            Dim ruleKey As String = grpSelectedRule.Tag
            Dim prompt = Message(My.Resources.GeneralStrings.DoYouWantToUpdate & " [" & grpSelectedRule.Text & "]?", My.Resources.GeneralStrings.LiquidationCockpit, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            frmMDI.Select()
            If prompt = Windows.Forms.DialogResult.Yes Then
                Dim percentage As Double = 100
                Dim cancellAllRulesWhenApplied As Boolean = False
                Dim accountId, userId As Long
                Dim direction As CoveringDirection_Enum = CoveringDirection_Enum.Same
                Dim nextRuleKey As String = NoneNextRuleKey
                Dim accountUser As User

                If rdCoverPositions.IsChecked = True Then
                    percentage = txtPercentage.Text
                    cancellAllRulesWhenApplied = ChkCancelWhenApplied.Checked
                    accountId = txtAccountId.Text
                    direction = DropDownDirection.SelectedValue
                    nextRuleKey = DropDownNextRule.SelectedValue
                    accountUser = GetUserByAccountId(accountId)
                    If accountUser Is Nothing Then
                        Message("Entered account is not within your permission.", "Liquidation Cockpit", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                        frmMDI.Select()
                        Exit Sub
                    Else
                        userId = accountUser.Id
                    End If
                End If
                ' The selected key may no longer exist, for example after the startup purge. In
                ' that case only a note is shown.
                If rulesDic.ContainsKey(ruleKey) Then
                    Dim parameter As LiquidationRuleParam_Enum = rulesDic(ruleKey).Parameter
                    Dim updatedRule = New LiquidationRule With {
                        .Enabled = chkEnabled.Checked,
                        .Operation = DropDownOperations.SelectedValue,
                        .Parameter = DropDownParams.SelectedValue,
                        .Point = CDbl(txtPoint.Text),
                        .AccountId = accountId,
                        .Percentage = percentage,
                        .Action = IIf(rdClosePositions.IsChecked, LiquidationCockpitAction_Enum.ClosePositions, LiquidationCockpitAction_Enum.CoverPositions),
                        .UserId = userId,
                        .Direction = direction,
                        .CancelAllRulesWhenApplied = cancellAllRulesWhenApplied,
                        .NextRule = nextRuleKey
                    }

                    ' The new key comes from the edited values, so changing parameter, operation
                    ' or point gives the rule a new identity. For example, moving the point from
                    ' 500 to 400 changes "...##500" into "...##400".
                    Dim updatedRuleKey = generateRuleKey(updatedRule.Parameter, updatedRule.Operation, updatedRule.Point)
                    ' The same self-reference check as in AddRuleToDictionary. It runs here first
                    ' so the old rule is not deleted before the add is refused.
                    If updatedRuleKey = updatedRule.NextRule Then
                        SetNote(lblNote, "You cannot assign next rule to itself.", False)
                        Exit Sub
                    End If
                    ' A clash with a different existing rule is refused. When the key is
                    ' unchanged, the old entry is deleted first, so the add does not report it as
                    ' already existing.
                    If rulesDic.ContainsKey(updatedRuleKey) AndAlso ruleKey <> updatedRuleKey Then
                        SetNote(lblNote, My.Resources.GeneralStrings.AlreadyExist, False)
                    Else
                        DeleteRuleFromDictionary(ruleKey)
                        AddRuleToDictionary(updatedRule)
                        ' This runs after the add, so references to the old key are redirected to
                        ' updatedRuleKey. Without it, dependent rules would fall back to None in
                        ' SetNextRuleValue.
                        For Each rule In rulesDic.Values
                            If rule.NextRule = ruleKey Then rule.NextRule = updatedRuleKey
                        Next
                    End If
                Else
                    SetNote(lblNote, My.Resources.GeneralStrings.RuleNotAvailable, False)
                End If
                frmMDI.SetCockpitImage()
                accountUser = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables Add and Update only when parameter and operation are chosen and the point is numeric
    ''' and not zero. Cover rules also need a direction, a next rule, a numeric account id and a
    ''' percentage above zero. OrElse stops before CDbl is called on text that is not numeric.
    ''' </summary>
    Public Sub ValidateData()
        If DropDownParams.Text = "" OrElse DropDownOperations.Text = "" OrElse
            Not IsNumeric(txtPoint.Text) OrElse CDbl(txtPoint.Text) = 0 OrElse
            (rdCoverPositions.IsChecked AndAlso (DropDownDirection.Text = "" OrElse DropDownNextRule.Text = "" OrElse Not IsNumeric(txtAccountId.Text) OrElse Not IsNumeric(txtPercentage.Text) OrElse CDbl(txtPercentage.Text) <= 0)) Then
            btnAdd.Enabled = False
            btnUpdate.Enabled = False
        Else
            btnAdd.Enabled = True
            btnUpdate.Enabled = True
        End If
    End Sub

    Public Sub FillParams()
        DropDownParams.DataSource = Nothing
        ' Dictionary keys are the enum values converted to String, and they become the
        ' ValueMember. SelectedValue is therefore a string that is cast back to the enum in
        ' BtnAdd_Click.
        Dim items As New Dictionary(Of String, String)
        items.Add(LiquidationRuleParam_Enum.Equity, GetEnumDescription(LiquidationRuleParam_Enum.Equity, True))
        items.Add(LiquidationRuleParam_Enum.MarginLevel, GetEnumDescription(LiquidationRuleParam_Enum.MarginLevel, True))
        items.Add(LiquidationRuleParam_Enum.Total_Pnl, GetEnumDescription(LiquidationRuleParam_Enum.Total_Pnl, True))
        DropDownParams.DisplayMember = "Value"
        DropDownParams.ValueMember = "Key"
        DropDownParams.DataSource = New BindingSource(items, Nothing)
        items = Nothing
    End Sub

    Public Sub FillOperations()
        DropDownOperations.DataSource = Nothing
        Dim items As New Dictionary(Of String, String)
        items.Add(LiquidationRuleOperation_Enum.MoreThan, GetEnumDescription(LiquidationRuleOperation_Enum.MoreThan, True))
        items.Add(LiquidationRuleOperation_Enum.LessThan, GetEnumDescription(LiquidationRuleOperation_Enum.LessThan, True))
        DropDownOperations.DisplayMember = "Value"
        DropDownOperations.ValueMember = "Key"
        DropDownOperations.DataSource = New BindingSource(items, Nothing)
        items = Nothing
    End Sub

    Public Sub FillDirections()
        DropDownDirection.DataSource = Nothing
        Dim items As New Dictionary(Of String, String)
        items.Add(CoveringDirection_Enum.Same, CoveringDirection_Enum.Same.ToString)
        items.Add(CoveringDirection_Enum.Opposite, CoveringDirection_Enum.Opposite.ToString)
        DropDownDirection.DisplayMember = "Value"
        DropDownDirection.ValueMember = "Key"
        DropDownDirection.DataSource = New BindingSource(items, Nothing)
        items = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the next-rule choices with None always at index 0, followed by every rule except
    ''' the one whose key is in grpSelectedRule.Tag. Resetting the selection to 0 means a rule
    ''' loaded afterwards must set its own next rule, as FillRule does.
    ''' </summary>
    Public Sub FillNextRules()
        DropDownNextRule.Items.Clear()
        Dim ruleKey As String = String.Empty
        If grpSelectedRule.Tag IsNot Nothing Then
            ruleKey = grpSelectedRule.Tag
        End If
        Dim itemNone As New Telerik.WinControls.UI.RadListDataItem
        itemNone.Text = NoneNextRuleKey
        itemNone.Value = NoneNextRuleKey
        DropDownNextRule.Items.Add(itemNone)
        For Each rule In rulesDic
            If rule.Key <> ruleKey Then
                Dim item As New Telerik.WinControls.UI.RadListDataItem
                item.Text = GenerateLiquidationRuleName(rule.Value)
                item.Value = rule.Key
                DropDownNextRule.Items.Add(item)
            End If
        Next
        DropDownNextRule.SelectedIndex = 0
    End Sub

    Private Sub DropDownOperations_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownOperations.SelectedIndexChanged
        ValidateData()
    End Sub

    Private Sub DropDownParams_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownParams.SelectedIndexChanged
        ValidateData()
    End Sub

    Private Sub txtPoint_TextChanged(sender As Object, e As EventArgs) Handles txtPoint.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' The single path for adding a rule. It checks for self-reference and duplicates, logs a
    ''' CREATE entry, files the rule under its parameter's shared dictionary, updates the grid and
    ''' then selects the new rule.
    ''' </summary>
    Public Sub AddRuleToDictionary(rule As LiquidationRule)
        Dim key = generateRuleKey(rule.Parameter, rule.Operation, rule.Point)
        If key = rule.NextRule Then
            SetNote(lblNote, "You cannot assign next rule to itself.", False)
            Exit Sub
        End If
        If Not rulesDic.ContainsKey(key) Then
            rulesDic.Add(key, rule)
            AddLiquidationCockpitLog(New LiquidationCockpitLog With {.LogTime = AppNow, .LogText = String.Format("CREATE: {0} / {1}", GenerateLiquidationRuleName(rule), IIf(rule.Enabled, "Enabled", "Disabled"))})
            Select Case rule.Parameter
                ' The shared dictionary must be updated before BindRulesGridView below. That
                ' method rebuilds rulesDic from these three dictionaries, so skipping this would
                ' drop the new rule.
                Case LiquidationRuleParam_Enum.Equity : EquityRules.Add(key, rule)
                Case LiquidationRuleParam_Enum.MarginLevel : MarginLevelRules.Add(key, rule)
                Case LiquidationRuleParam_Enum.Total_Pnl : PnlRules.Add(key, rule)
            End Select

            ' The first rule needs a full rebind because the binding source's DataSource was
            ' cleared while it was empty. Later rules are appended to the existing binding source.
            If rulesDic.Count = 1 Then
                BindRulesGridView()
            Else
                LiquidationRulesBindingSource.Add(rule)
            End If

            FillNextRules()
            FillRule(key)
        Else
            SetNote(lblNote, My.Resources.GeneralStrings.AlreadyExist, False)
        End If
    End Sub

    ''' <summary>
    ''' Removes a rule everywhere it is held and logs a DELETE entry. It does not check or repair
    ''' next-rule references; its callers handle that.
    ''' </summary>
    Public Sub DeleteRuleFromDictionary(key As String)
        If rulesDic.ContainsKey(key) Then
            ' Read before removal, because rulesDic(key) is no longer available once the entry is
            ' gone.
            Dim parameter As LiquidationRuleParam_Enum = rulesDic(key).Parameter
            AddLiquidationCockpitLog(New LiquidationCockpitLog With {.LogTime = AppNow, .LogText = String.Format("DELETE: {0} / {1}", GenerateLiquidationRuleName(rulesDic(key)), IIf(rulesDic(key).Enabled, "Enabled", "Disabled"))})

            ' Removed from the binding source first, while rulesDic(key) still returns the same
            ' object that was bound.
            LiquidationRulesBindingSource.Remove(rulesDic(key))

            rulesDic.Remove(key)
            Select Case parameter
                Case LiquidationRuleParam_Enum.Equity : EquityRules.Remove(key)
                Case LiquidationRuleParam_Enum.MarginLevel : MarginLevelRules.Remove(key)
                Case LiquidationRuleParam_Enum.Total_Pnl : PnlRules.Remove(key)
            End Select

            ' Matches the empty case in BindRulesGridView, so a later first add triggers a full
            ' rebind.
            If rulesDic.Count = 0 Then LiquidationRulesBindingSource.DataSource = Nothing
            FillNextRules()
        End If
    End Sub

    Private Sub rdClosePositions_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rdClosePositions.ToggleStateChanged
        ValidateData()
        ShowHideCoveringFields()
    End Sub

    Private Sub rdCoverPositions_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles rdCoverPositions.ToggleStateChanged
        ValidateData()
        ShowHideCoveringFields()
    End Sub

    Private Sub txtAccountId_TextChanged(sender As Object, e As EventArgs) Handles txtAccountId.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownDirection_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownDirection.SelectedIndexChanged
        ValidateData()
    End Sub

    Private Sub DropDownNextRule_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownNextRule.SelectedIndexChanged
        ValidateData()
    End Sub

    Private Sub txtPercentage_TextChanged(sender As Object, e As EventArgs) Handles txtPercentage.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Covering fields are shown only for cover-position rules. The note explains whichever action
    ''' is selected.
    ''' </summary>
    Private Sub ShowHideCoveringFields()
        lblAccountNumber.Visible = rdCoverPositions.IsChecked
        txtAccountId.Visible = rdCoverPositions.IsChecked
        lblPercentage.Visible = rdCoverPositions.IsChecked
        txtPercentage.Visible = rdCoverPositions.IsChecked
        lblDirection.Visible = rdCoverPositions.IsChecked
        DropDownDirection.Visible = rdCoverPositions.IsChecked
        lblNextRule.Visible = rdCoverPositions.IsChecked
        DropDownNextRule.Visible = rdCoverPositions.IsChecked
        ChkCancelWhenApplied.Visible = rdCoverPositions.IsChecked
        If rdClosePositions.IsChecked Then
            SetNote(lblNote, My.Resources.GeneralStrings.CockpitDesc, False)
        Else
            SetNote(lblNote, My.Resources.GeneralStrings.CockpitCoveringDesc, False)
        End If
    End Sub

    ''' <summary>
    ''' Saves the maximized state so that ShowForm can restore it the next time.
    ''' </summary>
    Private Sub frmLiquidationCockpit_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If systemSettings IsNot Nothing Then
            systemSettings.LiquidationCockpitIsMaximized = (Me.WindowState = FormWindowState.Maximized)
        End If
    End Sub
End Class
