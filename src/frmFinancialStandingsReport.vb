' A dialog for picking users from a checked drop-down and requesting a financial standings report,
' with options to include demo data and totals. Load wraps the drop-down in a
' ReportCheckedDropDownList and sets the multi-report toggle from the system settings. ShowForm
' restores the last-used checkbox values and shows the form without blocking its owner. A request
' sends the selected user ids and options, then disables the request button until
' FreezeUnFreezeControls(False) is called, and records the ids and options in shared last-reported
' variables.
Imports Telerik.WinControls.UI

Public Class frmFinancialStandingsReport
    Public ReportDropDownObj As ReportCheckedDropDownList

    Public Sub ShowForm(owner As IWin32Window)
        chkWithDemo.Checked = lastReportedWithDemo
        chkWithTotals.Checked = lastReportedWithTotals

        If Me.Visible = False Then Me.Show(owner)
    End Sub


    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        Call HideNoteLabel(lblNote)
    End Sub
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)

        If Freeze = True Then
            btnRequestReport.Enabled = False
        Else
            btnRequestReport.Enabled = True
        End If

    End Sub
    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' With no selected users, only a note is shown and no request is sent.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Return
        End If
        FrmReports.SaveLayout()
        lastReportedWithTotals = chkWithTotals.Checked

        RequestGetFinancialStandingsReport(ReportDropDownObj?.usersList, chkWithDemo.Checked, chkWithTotals.Checked, False, Me, Nothing)

        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        Call FreezeUnFreezeControls(True)
        ' The ids are copied into a new list, so later changes to the drop-down's list don't alter
        ' the recorded set.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' A missing settings object or unset value falls back to single-user mode.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The toggle writes back to the settings only while the form is visible.
            If Me.Visible = True Then
                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
