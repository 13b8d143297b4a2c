' Collects filters for a journal report and sends the request. ShowForm restores the previous date
' range and demo flag from the shared lastReported values, then shows the form. Load wraps the
' user dropdown and fills the action and action-type lists, where key 0 means all. The request
' button checks that a user is selected, builds the date bounds, calls RequestGetJournalReport
' with this form and disables itself through FreezeUnFreezeControls. The picker popup handlers
' keep the time of day when a new date is picked.
Imports System.Windows.Forms

Public Class frmJournalReport
    ''' <summary>
    ''' Holds the time of day captured when either picker popup opens, and that picker's close
    ''' handler puts it back.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList

    Public Sub ShowForm(owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo
        ' Runs after the values are restored so that each picker's enabled state matches its
        ' checkbox.
        DisableEnablePickers()
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestReport.Click
        ' If ReportDropDownObj is Nothing, the comparison gives Nothing, which If treats as False,
        ' so the request still goes ahead.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False) : Exit Sub
        End If
        ' Rebuilding from its parts drops the milliseconds, so 10:15:30.750 becomes 10:15:30.
        Dim FDate As New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim TDate As New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)
        FrmReports.SaveLayout()
        ' A checked box widens that bound to DateTime.MinValue or MaxValue. An action key of 0, or
        ' an IP text equal to ALL, is sent as an empty string, which applies no filter. IIf
        ' evaluates both of its branches.
        RequestGetJournalReport(ReportDropDownObj?.usersList,
                                         IIf(chkFromBeginning.Checked, DateTime.MinValue, FDate),
                                         IIf(chkTilNow.Checked, DateTime.MaxValue, TDate),
                                         IIf(DropDownAction.SelectedValue = 0, "", DropDownAction.SelectedValue),
                                         IIf(DropDownActionType.SelectedValue Is Nothing OrElse DropDownActionType.SelectedValue = 0, "", DropDownActionType.SelectedValue),
                                         IIf(DropDownIP.Text = My.Resources.GeneralStrings.ALL, "", DropDownIP.Text),
                                         chkWithDemo.Checked, Me)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)
        ' New List copies the ids, so later changes to the dropdown do not change the saved set.
        ' The picker dates are stored even when a checkbox overrode them, so ShowForm restores the
        ' picker values.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedFromDate = FDate
        lastReportedToDate = TDate
        lastReportedWithDemo = chkWithDemo.Checked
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
        ' The calendar pick can change the time, so the captured time is applied to the chosen
        ' date. For example, 14:30:00 on the 3rd, then picking the 5th, gives 14:30:00 on the 5th.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day,
                                         LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day,
                                         LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub frmJournalReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, False)

        FillActions()
        FillActionsTypes()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' Falls back to False when systemSettings is Nothing.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            If Me.Visible Then
                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub FillActions()
        Me.DropDownAction.DataSource = Nothing
        Dim DataSource As New Dictionary(Of String, String)
        ' The integer keys are turned into strings to fit the dictionary, so the SelectedValue of
        ' 0 is compared as a number when the request is made.
        DataSource.Add(0, My.Resources.GeneralStrings.ALL)
        DataSource.Add(General.TrxLogAction_Enum._New, GetEnumDescription(General.TrxLogAction_Enum._New, True))
        DataSource.Add(General.TrxLogAction_Enum._Update, GetEnumDescription(General.TrxLogAction_Enum._Update, True))
        DataSource.Add(General.TrxLogAction_Enum._Delete, GetEnumDescription(General.TrxLogAction_Enum._Delete, True))

        DropDownAction.DisplayMember = "Value"
        DropDownAction.ValueMember = "Key"
        ' A BindingSource over the dictionary exposes KeyValuePair items, which is why the Key and
        ' Value members are used.
        DropDownAction.DataSource = New BindingSource(DataSource, Nothing)
        DataSource = Nothing
    End Sub
    Private Sub FillActionsTypes()
        Me.DropDownActionType.DataSource = Nothing
        Dim DataSource As New Dictionary(Of String, String)
        DataSource.Add(0, My.Resources.GeneralStrings.ALL)
        ' Adds one entry per JournalEnum value, keyed by its integer and shown with its
        ' description.
        For Each item As General.JournalEnum In [Enum].GetValues(GetType(General.JournalEnum))
            DataSource.Add(CInt(item), GetEnumDescription(item, True))
        Next
        DropDownActionType.DisplayMember = "Value"
        DropDownActionType.ValueMember = "Key"
        DropDownActionType.DataSource = New BindingSource(DataSource, Nothing)
        DataSource = Nothing
    End Sub
End Class
