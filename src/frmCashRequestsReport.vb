' Lets the user pick users, a transaction time range and a request status, then sends a cash
' requests report request and waits for the result. ShowForm restores the last reported range into
' the pickers. Load builds the user drop-down wrapper and the status list. The request button
' checks the user selection, builds the range, starts the request with this form as the caller and
' disables itself until FreezeUnFreezeControls(False) is called. The range and users are then
' saved in shared variables that ShowForm reads the next time the form is opened.
Imports Telerik.WinControls.UI

Public Class frmCashRequestsReport

    ''' <summary>
    ''' Time of day captured when a picker's popup opens, so the Closed handler can put it back
    ''' after the date changes.
    ''' </summary>
    Dim LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList
    Public Sub ShowForm(ByVal owner As System.Windows.Forms.IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        DisableEnablePickers()
        If Not Me.Visible Then Me.Show(owner)
    End Sub

    Private Sub FillStatus()

        DropDownStatus.DataSource = Nothing
        Dim StatusList As New Dictionary(Of String, String)
        ' Keys are stored as strings. Key 0 is the "all statuses" entry, which the request handler
        ' turns into an empty status filter.
        StatusList.Add(0, My.Resources.GeneralStrings.ALL)
        StatusList.Add(CashRequestCreditLoanStatus_Enum.Pending, CashRequestCreditLoanStatus_Enum.Pending.ToString)
        StatusList.Add(CashRequestCreditLoanStatus_Enum.Accepted, CashRequestCreditLoanStatus_Enum.Accepted.ToString)
        StatusList.Add(CashRequestCreditLoanStatus_Enum.Conditional, CashRequestCreditLoanStatus_Enum.Conditional.ToString)
        StatusList.Add(CashRequestCreditLoanStatus_Enum.Rejected, CashRequestCreditLoanStatus_Enum.Rejected.ToString)

        DropDownStatus.DisplayMember = "Value"
        DropDownStatus.ValueMember = "Key"
        DropDownStatus.DataSource = New BindingSource(StatusList, Nothing)

        StatusList = Nothing

    End Sub

    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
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


    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click

        ' Stops only when a user list exists and is empty.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilds the value from its parts, which drops any milliseconds. For example,
        ' 10:15:30.750 becomes 10:15:30.
        Dim TrxFromDateAndTime As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim TrxToDateAndTime As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        ' In the call below, a ticked "from beginning" box sends DateTime.MinValue and a ticked
        ' "til now" box sends DateTime.MaxValue instead of the picker value. A status value of 0
        ' sends an empty string.
        My.Forms.FrmReports.SaveLayout()

        '' start request
        RequestGetCashRequestsReport(ReportDropDownObj?.usersList, IIf(chkFromBeginning.Checked, DateTime.MinValue, TrxFromDateAndTime), IIf(chkTilNow.Checked, DateTime.MaxValue, TrxToDateAndTime), IIf(DropDownStatus.SelectedValue = 0, "", DropDownStatus.SelectedValue), Me)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        ' The button stays disabled until the report flow calls FreezeUnFreezeControls(False).
        FreezeUnFreezeControls(True)


        ' Copies the list so that later changes to the drop-down selection do not change the saved
        ' ids.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        ' The picker values are saved even when a checkbox overrode them, so ShowForm restores
        ' these values.
        lastReportedFromDate = TrxFromDateAndTime
        lastReportedToDate = TrxToDateAndTime

    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub


    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the newly chosen date but restores the time captured on open. For example, opening
        ' at 2:30:00 PM and picking a new day gives that day at 2:30:00 PM.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub


    Private Sub frmCashRequestsReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillStatus()

        'tooltip message
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote

        'setting-----------------------------
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The setting is written only while the form is visible. Any error is logged with the
            ' method name rather than raised.
            If Not Me.Visible Then Exit Sub

            'setting ------------------
            systemSettings.isMultiReport = ToggleMultiUser.Value
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
