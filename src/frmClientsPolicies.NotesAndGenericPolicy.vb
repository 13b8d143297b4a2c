' Shows success or failure notes on the robo, account copier and agent commission labels, and runs
' the generic client policy tab. A double-click on a grid row, or
' FillDefaultSelectedGenericPolicy, loads a policy from clientGenericPoliciesDicc into the text
' boxes, drop-downs and the privilege table vClientGenericSelectedPolicyTable. If the policy's
' details are not loaded yet, they are requested from mServer instead. btnGenericAdd_Click reads
' those same controls and privilege rows back into a model for a create request, and delete works
' on the checked ids or on the loaded policy's id kept in GroupGenericSelectedPolicies.Tag. Max
' quantity uses -1 in data for an empty text box, in both directions.
Imports CyteTro.General
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports System.Linq
Imports Telerik.WinControls.Data
Imports Telerik.WinControls
Imports Telerik.WinControls.Layouts
Imports System.Collections.Generic

Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' Makes the robo note label visible with the given text. IsSuccess picks the success colors
    ''' and Success image; otherwise the failure colors and Warning image are used. The label stays
    ''' up until HideRoboNoteLabel runs.
    ''' </summary>
    Public Sub SetRoboNote(Text As String, IsSuccess As Boolean)

        lblRoboNote.Text = Text
        lblRoboNote.Visible = True

        If IsSuccess Then
            lblRoboNote.BackColor = SystemColors.SuccessBackcolor
            lblRoboNote.ForeColor = SystemColors.SuccessForecolor
            lblRoboNote.Image = My.Resources.Success
        Else
            lblRoboNote.BackColor = SystemColors.FailureBackcolor
            lblRoboNote.ForeColor = SystemColors.FailureForecolor
            lblRoboNote.Image = My.Resources.Warning
        End If

    End Sub

    ''' <summary>
    ''' Same scheme as SetRoboNote, applied to the account copier note label.
    ''' </summary>
    Public Sub SetAccountCopierNote(Text As String, IsSuccess As Boolean)

        lblAccountCopierNote.Text = Text
        lblAccountCopierNote.Visible = True

        If IsSuccess Then
            lblAccountCopierNote.BackColor = SystemColors.SuccessBackcolor
            lblAccountCopierNote.ForeColor = SystemColors.SuccessForecolor
            lblAccountCopierNote.Image = My.Resources.Success
        Else
            lblAccountCopierNote.BackColor = SystemColors.FailureBackcolor
            lblAccountCopierNote.ForeColor = SystemColors.FailureForecolor
            lblAccountCopierNote.Image = My.Resources.Warning
        End If

    End Sub

    ''' <summary>
    ''' Same scheme as SetRoboNote, applied to the agent commission note label.
    ''' </summary>
    Public Sub SetAgentCommissionNote(Text As String, IsSuccess As Boolean)

        lblAgentCommissionNote.Text = Text
        lblAgentCommissionNote.Visible = True

        If IsSuccess Then
            lblAgentCommissionNote.BackColor = SystemColors.SuccessBackcolor
            lblAgentCommissionNote.ForeColor = SystemColors.SuccessForecolor
            lblAgentCommissionNote.Image = My.Resources.Success
        Else
            lblAgentCommissionNote.BackColor = SystemColors.FailureBackcolor
            lblAgentCommissionNote.ForeColor = SystemColors.FailureForecolor
            lblAgentCommissionNote.Image = My.Resources.Warning
        End If

    End Sub

    ''' <summary>
    ''' Each hide link only delegates to the matching public Hide...NoteLabel method, so the same
    ''' hiding can also be triggered from code.
    ''' </summary>
    Private Sub btnGenericHideNote_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnGenericHideNote.LinkClicked

        HideGenericNoteLabel()

    End Sub

    Private Sub btnRoboHideNote_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnRoboHideNote.LinkClicked

        HideRoboNoteLabel()

    End Sub

    Private Sub btnAccountCopierHideNote_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnAccountCopierHideNote.LinkClicked

        HideAccountCopierNoteLabel()

    End Sub

    Private Sub btnAgentCommissionHideNote_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnAgentCommissionHideNote.LinkClicked

        HideAgentCommissionNoteLabel()

    End Sub

    ''' <summary>
    ''' Only visibility changes; the text, colors and image are left as they are, and the next
    ''' Set...Note call overwrites them.
    ''' </summary>
    Public Sub HideGenericNoteLabel()

        lblGenericNote.Visible = False

    End Sub

    Public Sub HideRoboNoteLabel()

        lblRoboNote.Visible = False

    End Sub

    Public Sub HideAccountCopierNoteLabel()

        lblAccountCopierNote.Visible = False

    End Sub

    Public Sub HideAgentCommissionNoteLabel()

        lblAgentCommissionNote.Visible = False

    End Sub

    ''' <summary>
    ''' A RowIndex of -1 (for example the header row) is ignored.
    ''' </summary>
    Private Sub dgrdGenericPolicies_CellDoubleClick(sender As System.Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdGenericPolicies.CellDoubleClick

        If e.RowIndex > -1 Then

            Dim vClientGenPolicy As ClientGenericPolicy = Nothing

            ' The row's PolicyId cell is the dictionary key. An id not present in
            ' clientGenericPoliciesDicc leaves vClientGenPolicy as Nothing, so the double-click
            ' does nothing.
            If clientGenericPoliciesDicc.ContainsKey(dgrdGenericPolicies.Rows(e.RowIndex).Cells(PoliciesColumns.PolicyId).Value) Then
                vClientGenPolicy = clientGenericPoliciesDicc(dgrdGenericPolicies.Rows(e.RowIndex).Cells(PoliciesColumns.PolicyId).Value)
            End If

            If vClientGenPolicy IsNot Nothing Then
                FillSelectedGenericPolicy(vClientGenPolicy)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns stored max quantity into text. -1 becomes an empty box; any other value is converted
    ''' to its string form, so 250 shows as "250". If an exception is logged, the empty string is
    ''' returned.
    ''' </summary>
    Private Function SetMaxQuantityTextValue(value As Decimal) As String

        Try
            If value = -1 Then
                Return String.Empty
            Else
                Return value
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " & Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Inverse of SetMaxQuantityTextValue: Nothing or empty text gives -1. Otherwise Val reads only
    ''' the leading numeric part, using "." as the decimal separator, so "12abc" gives 12 and "abc"
    ''' gives 0.
    ''' </summary>
    Private Function GetMaxQuantityTextValue(value As String) As Decimal

        Try
            If String.IsNullOrEmpty(value) Then
                Return -1
            Else
                Return Val(value)
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " & Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

        Return -1

    End Function

    ''' <summary>
    ''' Both margin call value and liquidation point must hold text CDec can parse. Otherwise a
    ''' note is shown and nothing is sent. policyIds stays Nothing because this request creates a
    ''' new policy.
    ''' </summary>
    Private Sub btnGenericAdd_Click(sender As Object, e As System.EventArgs) Handles btnGenericAdd.Click

        Dim vLiquidationPoint As Decimal
        Dim vMarginCallValue As Decimal
        Try
            ' CDec also throws on empty text, so a blank liquidation point blocks the add.
            ' FillDefaultSelectedGenericPolicy leaves that box blank, so the user must type a
            ' value first.
            vLiquidationPoint = CDec(txtLiquidationPoint.Text)
            vMarginCallValue = CDec(txtMarginCallValue.Text)
        Catch ex As Exception
            SetGenericNote(ex.Message, False)
            Exit Sub
        End Try

        ' The boolean privileges come from vClientGenericSelectedPolicyTable by ID; an ID with no
        ' row there reads as False. An empty max quantity box is sent as -1.
        Dim vClientGenericPolicyModel As New ClientGenericPolicyModel With {
            .policyIds = Nothing,
            .AutoLiquidation = GetGenericPrivilegeValueByID("autoLiquidation"),
            .DailyStatement = GetGenericPrivilegeValueByID("dailyStatement"),
            .EnableHedging = GetGenericPrivilegeValueByID("enableHedging"),
            .EnableGaldaRix = GetGenericPrivilegeValueByID("enableGaldaRix"),
            .SendMarginCallEmail = GetGenericPrivilegeValueByID("sendMarginCallEmail"),
            .HedgeOnMarginCall = GetGenericPrivilegeValueByID("hedgeOnMarginCall"),
            .PartialLiquidation = GetGenericPrivilegeValueByID("partialLiquidation"),
            .GmtOffset = DropDownGMTOffset.SelectedValue,
            .HedgeCalculationType = DropDownHedgeCalcType.SelectedValue,
            .CalculateOpenCommissionType = DropDownOpenCommissionHedge.SelectedValue,
            .CalculateCloseCommissionType = DropDownCloseCommissionHedge.SelectedValue,
            .OpenCommissionOnSameDayCloseId = DropDownOpenCommissionSameDay.SelectedValue,
            .CloseCommissionOnSameDayCloseId = DropDownCloseCommissionSameDay.SelectedValue,
            .LiquidationPoint = vLiquidationPoint,
            .LiquidationType = DropDownLiquidationType.SelectedValue,
            .MarginCallType = DropDownMarginCallType.SelectedValue,
            .MarginCallValue = vMarginCallValue,
            .MaxQuantityAllCurrencies = GetMaxQuantityTextValue(txtMaxQuantity.Text),
            .MonthlyStatement = GetGenericPrivilegeValueByID("monthlyStatement"),
            .PolicyName = txtGenericPolicyName.Text,
            .SlideNews = txtSlideNews.Text,
            .StatementFooter = txtStatementFooter.Text,
            .StatementHeader = txtStatementHeader.Text,
            .WeeklyStatement = GetGenericPrivilegeValueByID("weeklyStatement")
        }

        mServer.RequestCreateClientGenericPolicy(vClientGenericPolicyModel, Me)

        vClientGenericPolicyModel.Dispose()

        ' Disables the add, update and delete buttons that the dealer has rights to, once the
        ' create request has been sent.
        FreezeUnFreezeGenericControls(True)

        ResetGenericMenus()

    End Sub

    ''' <summary>
    ''' Only text is cleared here, including the drop-downs' text. The privilege table is left
    ''' untouched; callers clear it themselves.
    ''' </summary>
    Private Sub ClearGenericControls()

        txtGenericPolicyName.Text = String.Empty
        txtSlideNews.Text = String.Empty

        txtLiquidationPoint.Text = String.Empty
        txtMarginCallValue.Text = String.Empty
        txtMaxQuantity.Text = String.Empty

        txtStatementFooter.Text = String.Empty
        txtStatementHeader.Text = String.Empty

        DropDownGMTOffset.Text = String.Empty
        DropDownHedgeCalcType.Text = String.Empty
        DropDownOpenCommissionHedge.Text = String.Empty
        DropDownCloseCommissionHedge.Text = String.Empty
        DropDownOpenCommissionSameDay.Text = String.Empty
        DropDownCloseCommissionSameDay.Text = String.Empty
        DropDownLiquidationType.Text = String.Empty
        DropDownMarginCallType.Text = String.Empty

    End Sub

    Public Sub FillSelectedGenericPolicy(vClientGenPolicy As ClientGenericPolicy)

        ' Must run before the privilege rows are added. AddSelectedClientGenericPolicyToDataTable
        ' skips IDs already present, so without this the previous policy's flags would stay.
        vClientGenericSelectedPolicyTable.Clear()

        ClearGenericControls()

        ' Finds grid rows whose PolicyId cell equals this policy's id. The loop makes only the
        ' first match current, so the grid follows a policy loaded from code rather than by a
        ' click.
        Dim vSelectedRows = From Rows As GridViewRowInfo In dgrdGenericPolicies.Rows Where DirectCast(Rows, GridViewDataRowInfo).Cells(PoliciesColumns.PolicyId).Value = vClientGenPolicy.PolicyId

        For Each Row As Telerik.WinControls.UI.GridViewRowInfo In vSelectedRows
            If Row Is Nothing Then Exit For
            Row.IsCurrent = True
            Exit For
        Next

        ' Counts users of type Client or Office, and how many of them are assigned this generic
        ' policy.
        Dim vAllClientsCount As Long = 0
        Dim vUsersAssignedCount As Long = 0

        For Each vUser As User In usersDictionary.Values

            If vUser.UserTypeId = General.UsersTypes_Enum.Client Or vUser.UserTypeId = General.UsersTypes_Enum.Office Then

                vAllClientsCount = vAllClientsCount + 1

                If vUser.GenericPolicyId = vClientGenPolicy.PolicyId Then
                    vUsersAssignedCount = vUsersAssignedCount + 1
                End If

            End If

        Next

        ' Example: with 3 of 8 such users assigned, the percentage is Math.Round(3 / 8 * 100, 1) =
        ' 37.5. With no Client or Office users, 0 is shown instead of dividing by zero.
        GroupGenericSelectedPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vClientGenPolicy.PolicyName, vUsersAssignedCount, My.Resources.GeneralStrings.UsersAssignedToThisPolicy, If(vAllClientsCount > 0, Math.Round((vUsersAssignedCount / vAllClientsCount) * 100, 1), 0), My.Resources.GeneralStrings.OfUsers)
        ' The Tag holds the loaded policy id. btnGenericDelete_Click falls back to it when no
        ' policy is checked.
        GroupGenericSelectedPolicies.Tag = vClientGenPolicy.PolicyId

        txtGenericPolicyName.Text = vClientGenPolicy.PolicyName

        ' A Nothing GmtOffset is treated as details not yet loaded. Only the name is filled; the
        ' other fields stay cleared and the privilege table stays empty until the details arrive.
        If vClientGenPolicy.GmtOffset Is Nothing Then

            mServer.RequestGetGenericPolicyDetails(vClientGenPolicy.PolicyId, General.UsersTypes_Enum.Client, 0, False, Me)

        Else

            txtSlideNews.Text = vClientGenPolicy.SlideNews

            ' Each drop-down is set only when it has items; otherwise it keeps the blank text set
            ' by ClearGenericControls. The CStr conversions mean the drop-downs' values must match
            ' as strings.
            If DropDownGMTOffset.Items.Count > 0 Then DropDownGMTOffset.SelectedValue = vClientGenPolicy.GmtOffset
            If DropDownHedgeCalcType.Items.Count > 0 Then DropDownHedgeCalcType.SelectedValue = CStr(vClientGenPolicy.HedgeCalculationType)
            If DropDownOpenCommissionHedge.Items.Count > 0 Then DropDownOpenCommissionHedge.SelectedValue = CStr(vClientGenPolicy.OpenCalculationType)
            If DropDownCloseCommissionHedge.Items.Count > 0 Then DropDownCloseCommissionHedge.SelectedValue = CStr(vClientGenPolicy.CloseCalculationType)

            If DropDownOpenCommissionSameDay.Items.Count > 0 Then DropDownOpenCommissionSameDay.SelectedValue = CStr(vClientGenPolicy.OpenCommissionOnSameDayCloseId)
            If DropDownCloseCommissionSameDay.Items.Count > 0 Then DropDownCloseCommissionSameDay.SelectedValue = CStr(vClientGenPolicy.CloseCommissionOnSameDayCloseId)

            If DropDownLiquidationType.Items.Count > 0 Then DropDownLiquidationType.SelectedValue = CStr(vClientGenPolicy.LiquidationType)
            If DropDownMarginCallType.Items.Count > 0 Then DropDownMarginCallType.SelectedValue = CStr(vClientGenPolicy.MarginCallType)

            ' Decimal values go into the boxes through implicit string conversion.
            ' btnGenericAdd_Click parses them back with CDec.
            txtLiquidationPoint.Text = vClientGenPolicy.LiquidationPoint
            txtMarginCallValue.Text = vClientGenPolicy.MarginCallValue
            txtMaxQuantity.Text = SetMaxQuantityTextValue(vClientGenPolicy.MaxQuantityAllCurrencies)

            txtStatementFooter.Text = vClientGenPolicy.StatementFooter
            txtStatementHeader.Text = vClientGenPolicy.StatementHeader

            ' The IDs given here must match the ones btnGenericAdd_Click reads with
            ' GetGenericPrivilegeValueByID, or those flags would be sent as False.
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.EnableHedging, "enableHedging", vClientGenPolicy.EnableHedging)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.EnableGaldaRix, "enableGaldaRix", vClientGenPolicy.EnableGaldaRix)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.SendMarginCallEmail, "sendMarginCallEmail", vClientGenPolicy.SendMarginCallEmail)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.HedgeOnMarginCall, "hedgeOnMarginCall", vClientGenPolicy.HedgeOnMarginCall)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.PartialLiquidation, "partialLiquidation", vClientGenPolicy.PartialLiquidation)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.DailyStatement, "dailyStatement", vClientGenPolicy.DailyStatement)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.MonthlyStatement, "monthlyStatement", vClientGenPolicy.MonthlyStatement)
            AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.WeeklyStatement, "weeklyStatement", vClientGenPolicy.WeeklyStatement)

        End If

    End Sub

    ''' <summary>
    ''' Adds one privilege row unless a row with that ID exists. A duplicate is skipped, so the
    ''' first value added wins until the table is cleared.
    ''' </summary>
    Public Sub AddSelectedClientGenericPolicyToDataTable(PrivilegeName As String, PrivilegeID As String, Enabled As Boolean)

        Dim vPK(0) As Object
        vPK(0) = PrivilegeID
        ' Rows.Find with a one-element key requires the table's primary key to be a single column
        ' matching PrivilegeID.
        Dim vDR = vClientGenericSelectedPolicyTable.Rows.Find(vPK)

        If vDR Is Nothing Then

            vDR = vClientGenericSelectedPolicyTable.NewRow

            vDR("Privilege") = PrivilegeName
            vDR("Privilege ID") = PrivilegeID
            vDR("Enabled?") = Enabled

            vClientGenericSelectedPolicyTable.Rows.Add(vDR)

        Else        'ALREADY IN DATATABLE

            '//SKIP

        End If

    End Sub

    ''' <summary>
    ''' Deletes the checked policies or, when none are checked, the policy currently loaded in the
    ''' group box. With neither, only a note is shown.
    ''' </summary>
    Private Sub btnGenericDelete_Click(sender As Object, e As System.EventArgs) Handles btnGenericDelete.Click

        Dim vSelectedPolicyIds As List(Of Long) = GetSelectedGenericPolicyIds()

        If vSelectedPolicyIds.Count = 0 Then

            If GroupGenericSelectedPolicies.Tag Is Nothing Then

                SetGenericNote(My.Resources.GeneralStrings.SelectPolicy, False)
                Exit Sub

            Else
                vSelectedPolicyIds.Add(GroupGenericSelectedPolicies.Tag)
            End If

        End If

        ' The confirmation text is built from the selected ids and
        ' permessionedClientGenericPoliciesDicc. Nothing is sent unless the user answers Yes.
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & GetPoliciesCheckedNodesConfirmationText(vSelectedPolicyIds, permessionedClientGenericPoliciesDicc) & "] " & My.Resources.GeneralStrings.permanently & "?", My.Resources.GeneralStrings.ClientGenericPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

            FreezeUnFreezeGenericControls(True)

            ' The delete request runs on a Task, off the UI thread. The controls are frozen first,
            ' on the UI thread.
            Dim vTask As New Task(Sub() mServer.RequestDeleteSelectedClientGenericPolicies(vSelectedPolicyIds, Me))
            vTask.Start()

        End If

    End Sub

    ''' <summary>
    ''' Changes only the buttons the logged dealer's policy permits; the others keep their current
    ''' state. Update and delete share one permission. With no dealer policy loaded, nothing
    ''' changes.
    ''' </summary>
    Public Sub FreezeUnFreezeGenericControls(Freeze As Boolean)

        If loggedDealerGenericPolicy IsNot Nothing Then

            If loggedDealerGenericPolicy.CanCreateClientGenericPolicy Then btnGenericAdd.Enabled = Not (Freeze)

            If loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then btnGenericUpdate.Enabled = Not (Freeze)

            If loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then btnGenericDelete.Enabled = Not (Freeze)
        End If

    End Sub

    ''' <summary>
    ''' Returns the Enabled? value of the privilege row with this ID, or False when no row exists.
    ''' For example, all privileges read False while a policy's details are still pending.
    ''' </summary>
    Private Function GetGenericPrivilegeValueByID(PrivID As String) As Boolean

        Dim vReturn As Boolean = False

        Dim vPK(0) As Object
        vPK(0) = PrivID

        Dim vDR As DataRow = vClientGenericSelectedPolicyTable.Rows.Find(vPK)

        If vDR IsNot Nothing Then
            vReturn = vDR("Enabled?")
        End If

        Return vReturn

    End Function

    ''' <summary>
    ''' A selectedPolicyId above 0 overrides the grid's current row, but only when the grid has a
    ''' current row at all.
    ''' </summary>
    Public Sub FillDefaultSelectedGenericPolicy(Optional selectedPolicyId As Long = 0)

        If dgrdGenericPolicies.CurrentRow IsNot Nothing Then

            Dim vPolicyId As String

            If selectedPolicyId > 0 Then
                vPolicyId = selectedPolicyId
            Else
                vPolicyId = dgrdGenericPolicies.CurrentRow.Cells(PoliciesColumns.PolicyId).Value
            End If

            ' If the id is found, the policy is loaded and the method returns. A missing id falls
            ' through to the blank defaults below.
            If clientGenericPoliciesDicc.ContainsKey(vPolicyId) Then
                Dim vClientGenPolicy As ClientGenericPolicy = clientGenericPoliciesDicc(vPolicyId)

                FillSelectedGenericPolicy(vClientGenPolicy)
                Exit Sub
            End If

        End If

        ' Blank defaults: an empty group title, and a Nothing Tag so delete asks for a policy to
        ' be selected.
        vClientGenericSelectedPolicyTable.Clear()

        GroupGenericSelectedPolicies.Text = "[]"
        GroupGenericSelectedPolicies.Tag = Nothing

        txtGenericPolicyName.Text = ""
        txtSlideNews.Text = ""

        ' Each non-empty drop-down goes to its first item.
        If DropDownGMTOffset.Items.Count > 0 Then DropDownGMTOffset.SelectedIndex = 0
        If DropDownHedgeCalcType.Items.Count > 0 Then DropDownHedgeCalcType.SelectedIndex = 0

        If DropDownOpenCommissionHedge.Items.Count > 0 Then DropDownOpenCommissionHedge.SelectedIndex = 0
        If DropDownCloseCommissionHedge.Items.Count > 0 Then DropDownCloseCommissionHedge.SelectedIndex = 0

        If DropDownOpenCommissionSameDay.Items.Count > 0 Then DropDownOpenCommissionSameDay.SelectedIndex = 0
        If DropDownCloseCommissionSameDay.Items.Count > 0 Then DropDownCloseCommissionSameDay.SelectedIndex = 0

        If DropDownLiquidationType.Items.Count > 0 Then DropDownLiquidationType.SelectedIndex = 0
        If DropDownMarginCallType.Items.Count > 0 Then DropDownMarginCallType.SelectedIndex = 0

        ' Liquidation point starts empty and margin call value starts as "0". Max quantity starts
        ' empty, which stands for -1.
        txtLiquidationPoint.Text = ""
        txtMarginCallValue.Text = 0
        txtMaxQuantity.Text = SetMaxQuantityTextValue(-1)

        txtStatementFooter.Text = ""
        txtStatementHeader.Text = ""

        ' Every privilege starts as False. The table was cleared just above, so these rows are
        ' always added.
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.EnableHedging, "enableHedging", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.EnableGaldaRix, "enableGaldaRix", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.SendMarginCallEmail, "sendMarginCallEmail", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.HedgeOnMarginCall, "hedgeOnMarginCall", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.PartialLiquidation, "partialLiquidation", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.DailyStatement, "dailyStatement", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.MonthlyStatement, "monthlyStatement", False)
        AddSelectedClientGenericPolicyToDataTable(My.Resources.GeneralStrings.WeeklyStatement, "weeklyStatement", False)

    End Sub

End Class
