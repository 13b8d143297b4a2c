Imports Telerik.WinControls.UI

''' <summary>
''' Asks for the financial standings history of the users chosen in the navigator between two
''' dates; the rows go to the reports screen (BindFinancialStandingsHistoryReport).
''' </summary>
Public Class frmFinancialStandingsHistoryReport
    Dim LastSelectedTimeSpan As TimeSpan

    Public ReportDropDownObj As ReportCheckedDropDownList

    ''' <summary>
    ''' Restores the pickers to the dates of the last request, which BtnRequestReport_Click stores,
    ''' then sets their enabled state from the two checkboxes.
    ''' </summary>
    Public Sub ShowForm(ByVal owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate

        DisableEnablePickers()

        If (Me.Visible = False) Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub DisableEnablePickers()
        ' Each picker is enabled only while its checkbox is unchecked, because a checked box
        ' replaces that bound with an open one when the report is requested.
        TPTrxFromTime.Enabled = chkFromBeginning.Checked = False
        TPTrxToTime.Enabled = chkTilNow.Checked = False
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRequestReport.Click
        ' Stops before any request when no user is checked in the navigator dropdown.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilding the value from its parts drops the milliseconds, so a picker showing
        ' 10:15:30.750 gives 10:15:30.
        Dim fromDate As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDate As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()
        ' A checked box sends DateTime.MinValue or DateTime.MaxValue in place of the picker value,
        ' leaving that side of the range open. IIf returns Object, so CDate turns it back into a
        ' date.
        RequestGetFinancialStandingsHistoryReport(ReportDropDownObj?.usersList, CDate(IIf(chkFromBeginning.Checked, DateTime.MinValue, fromDate)), CDate(IIf(chkTilNow.Checked, DateTime.MaxValue, toDate)), Me)

        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)

        ' The request button stays disabled until FreezeUnFreezeControls(False) is called.
        FreezeUnFreezeControls(True)

        ' The id list is copied, so later checks in the dropdown do not change the saved ids. The
        ' saved dates are the picker values even when a checkbox sent an open bound.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedFromDate = fromDate
        lastReportedToDate = toDate
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        ' The time of day is kept when the popup opens, so a day picked in the calendar cannot
        ' change it.
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Rebuilds the value from the picked day and the kept time, so a value at 14:30:00 moved
        ' two days later is still 14:30:00.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub frmFinancialStandingsHistoryReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' ReportDropDownObj stays Nothing until Load runs, which is why the click handler reads it
        ' with ?.
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' With no settings loaded, the toggle starts off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' This assignment runs while the form is still hidden during Load, so the Visible
            ' check keeps it from writing the setting back; only later changes are saved.
            If Me.Visible = True Then systemSettings.isMultiReport = ToggleMultiUser.Value
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
