''' <summary>
''' Collects a date range, a status filter and a set of users for the credit loans report, sends the
''' request to the server and later takes the returned rows. On load it builds the user drop-down
''' and status list and applies the stored multi-report setting. ShowForm restores the last reported
''' dates before showing the form. The request button checks the user selection, sends the request
''' with this form attached, freezes itself and stores the requested users and dates;
''' FillCreditLoanReportGridView unfreezes it and either closes the form or shows a note. Both time
''' pickers share one field to keep their time of day across calendar popups.
''' </summary>
Public Class frmCreditLoansReport
    ''' <summary>
    ''' Holds the time of day captured when either picker's popup opens, so that picker's Closed
    ''' handler can put it back after a date is chosen.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList
    Public Sub ShowForm(ByVal owner As IWin32Window)
        Me.TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        Me.TPTrxToTime.Value = mGeneral.lastReportedToDate
        ' Runs after the dates are restored so the checkboxes, not the restored values, decide
        ' which pickers are editable.
        DisableEnablePickers()
        ' Calling ShowForm on an already visible form only refreshes the dates and picker states.
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub FillStatus()
        DropDownStatus.DataSource = Nothing
        Dim statusList As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' Key 0 is the "all" entry; BtnRequestReport_Click turns a selected value of 0 into an
        ' empty status string.
        statusList.Add(0, My.Resources.GeneralStrings.ALL)
        statusList.Add(General.CashRequestCreditLoanStatus_Enum.Pending, General.CashRequestCreditLoanStatus_Enum.Pending.ToString)
        statusList.Add(General.CashRequestCreditLoanStatus_Enum.Accepted, General.CashRequestCreditLoanStatus_Enum.Accepted.ToString)
        statusList.Add(General.CashRequestCreditLoanStatus_Enum.Conditional, General.CashRequestCreditLoanStatus_Enum.Conditional.ToString)
        statusList.Add(General.CashRequestCreditLoanStatus_Enum.Rejected, General.CashRequestCreditLoanStatus_Enum.Rejected.ToString)

        Me.DropDownStatus.DisplayMember = "Value"
        Me.DropDownStatus.ValueMember = "Key"
        ' Binding the dictionary through a BindingSource exposes its pairs, so "Key" and "Value"
        ' set above resolve to each pair's key and text.
        Me.DropDownStatus.DataSource = New BindingSource(statusList, Nothing)
        statusList = Nothing
    End Sub

    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Takes the rows CallGetCreditLoansReport fetched, as CallGetCashRequestsReport does for the
    ''' cash requests report: rows close this form and fill the reports screen, none leave a note.
    ''' </summary>
    Public Sub FillCreditLoanReportGridView(result As MultiRows(Of CreditLoanReportItem))
        If result IsNot Nothing Then
            If result.Success Then
                If result.Data IsNot Nothing Then
                    ' When Data is Nothing the previous contents of creditLoansReportDic are kept
                    ' and used below.
                    creditLoansReportDic = result.Data
                End If

                If creditLoansReportDic.Count > 0 Then
                    Me.Close()
                Else
                    mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                End If
                ' Binds on both branches, so an empty result still refreshes the reports screen.
                BindCreditLoansReport()
            Else
                mGeneral.SetNote(lblNote, result.Message, False)
            End If

            result.Dispose()
        Else
            mGeneral.SetNote(lblNote, "Unable To Get Loan Requests Report, Please Try Again Later.", False)
        End If

        ' Reached on every path, so the request button is re-enabled after success, failure or a
        ' missing result.
        FreezeUnFreezeControls(False)
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' If ReportDropDownObj is Nothing the comparison yields Nothing, which If treats as false,
        ' so only an empty user list stops here.
        If ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilding the value truncates it to whole seconds, e.g. 10:15:30.500 becomes 10:15:30.
        Dim fromDate As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month,
                                                TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour,
                                                TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)

        Dim toDate As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month,
                                               TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour,
                                               TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()

        ' A status of 0 (all) is sent as an empty string; any other choice sends the selected key.
        Dim st As String = IIf(DropDownStatus.SelectedValue = 0, "", DropDownStatus.SelectedValue)

        ' Checked boxes replace the bounds with Date.MinValue or Date.MaxValue, giving an
        ' open-ended range.
        mServer.RequestGetCreditLoansReport(ReportDropDownObj?.usersList, If(chkFromBeginning.Checked, Date.MinValue, fromDate), If(chkTilNow.Checked, Date.MaxValue, toDate), st, Me)

        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)
        ' Copies the selection, so later changes in the drop-down do not alter the stored ids.
        mGeneral.lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        ' The picker dates are stored even when a checkbox made the range open-ended, so ShowForm
        ' restores real dates, not the extremes.
        mGeneral.lastReportedFromDate = fromDate
        mGeneral.lastReportedToDate = toDate
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the newly picked date with the time captured on open, e.g. a value at 14:30:00
        ' with a new day picked stays at 14:30:00 on that day.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        ' Same as the to-picker: the chosen date keeps the time captured when the popup opened.
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub frmCreditLoansReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillStatus()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle defaults to False.
        ToggleMultiUser.Value = If(mGeneral.systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The form is not yet visible when the load handler sets the toggle, so only changes
            ' made while the form is shown are written back to the settings.
            If Me.Visible Then
                mGeneral.systemSettings.isMultiReport = ToggleMultiUser.Value
            End If

        Catch ex As Exception
            ' Failures are logged rather than raised, so a toggle change never interrupts the
            ' form.
            mGeneral.AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
