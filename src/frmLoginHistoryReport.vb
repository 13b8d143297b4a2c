' Collects a login-history report request: selected users, a date range, an IP filter and a demo
' flag. The request goes to mServer, and the choices are saved in mGeneral for the next showing.
' ShowForm restores the last range and demo flag into the pickers. The Load handler builds the
' user drop-down wrapper and the IP list. The Opened/Closed pairs on each time picker keep the
' time of day when only the date is changed in the popup.
Imports System.Windows.Forms
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

Public Class frmLoginHistoryReport
    ''' <summary>
    ''' Shared by both pickers. Each Closed handler reads the value that the same picker's Opened
    ''' handler stored.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList

    Public Sub ShowForm(owner As IWin32Window)
        ' Restores the last submitted range, which BtnRequestReport_Click saves in mGeneral.
        TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        TPTrxToTime.Value = mGeneral.lastReportedToDate

        chkWithDemo.Checked = mGeneral.lastReportedWithDemo

        DisableEnablePickers()
        ' Calling this again while the form is open only refreshes the values and does not show it
        ' a second time.
        If Not Me.Visible Then Me.Show(owner)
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

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' Stops with a note when no user is selected in the drop-down.
        If ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilds the date down to whole seconds, so 10:15:30.750 is sent as 10:15:30.
        Dim FromDate As Date = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim ToDate As Date = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()
        ' A checked box replaces its bound with Date.MinValue or Date.MaxValue. The ALL entry is
        ' sent as an empty IP filter.
        mServer.RequestGetLoginHistoryReport(ReportDropDownObj?.usersList, CDate(IIf(chkFromBeginning.Checked, Date.MinValue, FromDate)), CDate(IIf(chkTilNow.Checked, Date.MaxValue, ToDate)), CStr(IIf(DropDownIPs.Text = My.Resources.GeneralStrings.ALL, "", DropDownIPs.Text)), chkWithDemo.Checked, Me)
        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)

        ' The typed dates are saved, not the open bounds, so the pickers come back with real
        ' dates.
        mGeneral.lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        mGeneral.lastReportedWithDemo = chkWithDemo.Checked
        mGeneral.lastReportedFromDate = FromDate
        mGeneral.lastReportedToDate = ToDate
    End Sub

    Public Sub FillIPs(Optional marketCurrencyId As Long = 0)
        ' Unbinding first lets the member names be set before the new binding is attached.
        DropDownIPs.DataSource = Nothing
        Dim iplist As New Dictionary(Of String, String)
        ' The empty key pairs with the ALL text that the request turns into an empty filter.
        iplist.Add("", My.Resources.GeneralStrings.ALL)
        DropDownIPs.DisplayMember = "Value"
        DropDownIPs.ValueMember = "Key"
        DropDownIPs.DataSource = New BindingSource(iplist, Nothing)

        iplist = Nothing
    End Sub

    Private Sub frmLoginHistoryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, False)

        FillIPs()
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
        ' Puts back the time read when the popup opened. If 14:30:00 on the 3rd becomes the 5th,
        ' the result is 14:30:00 on the 5th.
        TPTrxToTime.Value = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub
End Class
