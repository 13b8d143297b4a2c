' Gathers the settings for a trade book report and sends them through RequestGetTradeBookReport,
' passing the form itself along with the checked users, currency filter, date range, demo flag and
' commission and settlement filters. ShowForm restores the dates and demo flag from shared
' globals, and the request handler writes them back after each request. Once a request is sent,
' the request button stays disabled until FreezeUnFreezeControls(False) is called. The date
' pickers keep the time of day that was set before their popup opened, so choosing a day in the
' calendar changes only the date.
Imports Telerik.WinControls.UI
Imports CyteTro.General
Imports System.Net.Mail
Imports System.Web

Public Class frmTradeBookReport
    Public ReportDropDownObj As ReportCheckedDropDownList
    ''' <summary>
    ''' Holds the time of day read when either picker's popup opens, and is applied again when that
    ''' popup closes.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan

    ''' <summary>
    ''' Loads the previously used values, then validates so the request button matches the currency
    ''' text before the form appears.
    ''' </summary>
    Public Sub ShowForm(ByVal owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo
        ValidateData()
        ' Show is called only for a hidden form; a visible one just gets the refreshed values.
        If Not Me.Visible Then
            Me.Show(owner)
        End If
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
        ' An empty user selection shows a note and returns before anything is requested or saved.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Return
        End If

        ' Rebuilding the value drops any fraction of a second, so 10:15:30.750 becomes 10:15:30.
        Dim fromDate As New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDate As New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()
        ' A currency value of 0 (the "All" item) is sent as an empty string. The open-ended
        ' checkboxes replace the picker values with Date.MinValue or Date.MaxValue.
        RequestGetTradeBookReport(ReportDropDownObj?.usersList, CStr(IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue)),
                                  CDate(IIf(chkFromBeginning.Checked, Date.MinValue, fromDate)), CDate(IIf(chkTilNow.Checked, Date.MaxValue, toDate)), chkWithDemo.Checked,
                                  chkIgnoreZeroOpenCommission.Checked, chkIgnoreZeroCloseCommission.Checked, chkIgnoreZeroOpenCloseCommission.Checked, chkIgnoreSettlementRecords.Checked,
                                  Me)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        ' The button stays off while the report is generated.
        FreezeUnFreezeControls(True)

        'Save last used settings in global vars
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        ' The saved dates are always the picker values, even when an open-ended checkbox replaced
        ' them in the request.
        lastReportedWithDemo = chkWithDemo.Checked
        lastReportedFromDate = fromDate
        lastReportedToDate = toDate
    End Sub
    Public Sub FillCurrencies()
        DropDownCurrencies.Items.Clear()
        ' Entries are ordered by currency type, descending.
        Dim l1 = From l In symbolsDic Order By l.Value.CurrencyTypeId Descending
        Dim item As New RadListDataItem()
        item.Value = 0 ' we want to be able to filter all tickets (with all symbols)
        item.Text = My.Resources.GeneralStrings.ALL
        DropDownCurrencies.Items.Add(item)
        For Each s In l1
            item = New RadListDataItem()
            item.Value = s.Value.CurrencyId
            ' A group is listed only if at least one currency-type entry is its child according to
            ' CurrencyIsChild, and its label gets a "(Group)" suffix.
            If s.Value.CurrencyTypeId = CurrencyType_Enum.Group Then
                If (l1.Where(Function(child) child.Value.CurrencyTypeId = CurrencyType_Enum.Currency AndAlso CurrencyIsChild(child.Value.CurrencyId, s.Value.CurrencyId)).Count = 0) Then
                    item = Nothing
                    Continue For
                End If
                item.Text = s.Value.CurrencyName & " (Group)"
            Else
                item.Text = s.Value.CurrencyName
            End If
            DropDownCurrencies.Items.Add(item)
        Next
        ' Selecting "All" gives the text a value, so ValidateData can enable the button through
        ' TextChanged.
        DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL
    End Sub

    Private Sub frmTradeBookReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillCurrencies()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' Falls back to single-user mode when systemSettings is Nothing.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try

            ' The toggle writes back to the settings only while the form is visible. Any error is
            ' logged instead of raised.
            If Me.Visible Then
                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If

        Catch ex As Exception
            AddLog($"Error in {Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only an empty currency text blocks the request.
    ''' </summary>
    Sub ValidateData()
        If DropDownCurrencies.Text = "" Then
            btnRequestReport.Enabled = False
        Else
            btnRequestReport.Enabled = True
        End If
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    ''' <summary>
    ''' A ticked open-ended checkbox disables its picker, since that bound is ignored in the
    ''' request.
    ''' </summary>
    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the day chosen in the popup with the time saved on opening: a value of 2:30:00 PM
        ' stays 2:30:00 PM on the new day.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub
End Class
