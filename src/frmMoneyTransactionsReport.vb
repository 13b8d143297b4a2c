' Dialog that collects users, a date range and a demo flag, then asks for a money transactions
' report. ShowForm fills the pickers from the shared lastReported values, and the request button
' writes the chosen values back to them, so the next opening shows the previous request. The user
' list comes from ReportDropDownObj, which is only created in the Load handler.
Imports Telerik.WinControls.UI

Public Class frmMoneyTransactionsReport
    Dim LastSelectedTimeSpan As TimeSpan

    Public ReportDropDownObj As ReportCheckedDropDownList

    Public Sub ShowForm(ByVal owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo

        DisableEnablePickers()

        If (Me.Visible = False) Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub DisableEnablePickers()
        ' Each right-hand side is a comparison, so a picker is enabled only while its checkbox is
        ' unchecked.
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
        ' When ReportDropDownObj is Nothing, the comparison yields Nothing, which the If treats as
        ' False, so the request is not blocked.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilding from parts drops sub-second precision and leaves Kind as Unspecified, e.g.
        ' 10:15:30.750 becomes 10:15:30.000.
        Dim fromDate As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDate As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        frmReports.SaveLayout()
        ' IIf evaluates both branches and returns Object, hence the CDate. A checked "from
        ' beginning" box sends DateTime.MinValue, and a checked "til now" box sends
        ' DateTime.MaxValue, in place of the picker dates.
        RequestGetMoneyTransactionReport(ReportDropDownObj?.usersList, CDate(IIf(chkFromBeginning.Checked, DateTime.MinValue, fromDate)), CDate(IIf(chkTilNow.Checked, DateTime.MaxValue, toDate)), chkWithDemo.Checked, Me)

        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)

        ' Disables the request button until FreezeUnFreezeControls(False) is called.
        FreezeUnFreezeControls(True)

        'save settings(those affect generating the report) of last report call
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
        ' The picker values are stored, not MinValue or MaxValue, so ShowForm can always put a
        ' real date back into the pickers.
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
        ' Both pickers share LastSelectedTimeSpan, and each Opened overwrites it before that
        ' picker's Closed reads it.
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the time from before the popup on whatever day was picked, e.g. 14:30:00 on the
        ' 3rd, then picking the 10th, gives 14:30:00 on the 10th.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub frmMoneyTransactionsReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' With no systemSettings the toggle starts off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The Visible check stops the assignment made in Load from being saved back to the
            ' settings.
            If Me.Visible = True Then systemSettings.isMultiReport = ToggleMultiUser.Value
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
