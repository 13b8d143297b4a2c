' Lets the user request a users-details report for the users checked in a drop-down list, with or
' without demo entries. On load, the drop-down is wrapped in a ReportCheckedDropDownList and the
' multi-report toggle is read from systemSettings. The request button saves the reports layout,
' sends the request with this form as owner, shows a progress note and disables itself through
' FreezeUnFreezeControls. The submitted ids and demo choice are kept in lastReportedIds and
' lastReportedWithDemo, and ShowForm restores the checkbox from the latter.
Imports Telerik.WinControls.UI


Public Class frmUsersDetailsReport


    Public Sub ShowForm(ByVal owner As IWin32Window)
        chkWithDemo.Checked = lastReportedWithDemo
        If Not Me.Visible Then Me.Show(owner)
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked

        HideNoteLabel(lblNote)
    End Sub
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)

        btnRequestReport.Enabled = Not Freeze
    End Sub

    Public ReportDropDownObj As ReportCheckedDropDownList


    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' An empty selection stops here with a note and sends no request.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Return
        End If
        FrmReports.SaveLayout()

        RequestGetUsersDetailsReport(ReportDropDownObj?.usersList, chkWithDemo.Checked, Me)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)

        ' A new list is built from the selection, so later edits to the drop-down's list don't
        ' change the stored ids.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, False)

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle starts off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try

            ' Toggle changes made while the form is hidden are not written to systemSettings.
            If Visible Then

                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
