' Builds a closed-positions report request from the chosen users, currency, date range and
' commission filters. Load creates the user dropdown and the currency list, which the request
' handler reads. ShowForm restores the dates and demo flag saved by the last request, revalidates,
' and shows the form. A request saves its settings into shared last-reported values for the next
' ShowForm and disables the request button through FreezeUnFreezeControls. The picker popup
' handlers keep each picker's time of day while its calendar changes the date.
Imports Telerik.WinControls.UI

Public Class frmClosedPositionsReport
    ''' <summary>
    ''' Time of day captured when either picker's popup opens and written back when it closes; both
    ''' pickers share this one field.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList
    ''' <summary>
    ''' Calling this while the form is already visible refreshes the restored fields without showing
    ''' it again.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo
        ValidateData()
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
    Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub
    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' An empty user selection shows a note and sends nothing.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If
        ' Rebuilding from parts drops fractions of a second, so 10:15:30.750 becomes 10:15:30.
        Dim lastSelectedFromDate As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim lastSelectedToDate As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)
        FrmReports.SaveLayout()
        ' Currency value 0 is the ALL item and is sent as an empty string; the open-ended
        ' checkboxes swap the picker bounds for Date.MinValue or Date.MaxValue.
        RequestGetClosedPositionsReport(ReportDropDownObj?.usersList, IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue), IIf(chkFromBeginning.Checked = True, Date.MinValue, lastSelectedFromDate), IIf(chkTilNow.Checked = True, Date.MaxValue, lastSelectedToDate), chkWithDemo.Checked, chkIgnoreZeroOpenCommission.Checked, chkIgnoreZeroCloseCommission.Checked, chkIgnoreZeroOpenCloseCommission.Checked, Me)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)
        'Set the last selected dates , currncy and with demo for future reports
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
        ' The picker values are saved even when an open-ended checkbox replaced them in the
        ' request.
        lastReportedFromDate = lastSelectedFromDate
        lastReportedToDate = lastSelectedToDate
        lastClosedPositionsReportCurrencyId = IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue)
    End Sub
    Sub FillCurrencies()
        DropDownCurrencies.Items.Clear()
        ' Descending CurrencyTypeId order decides display order after the ALL item, which is
        ' always first with value 0.
        Dim sorted = From cp In symbolsDic Order By cp.Value.CurrencyTypeId Descending
        Dim itemALL As New RadListDataItem() With {.Value = 0, .Text = My.Resources.GeneralStrings.ALL}
        DropDownCurrencies.Items.Add(itemALL)
        Dim item As RadListDataItem
        For Each cpi In sorted
            item = New RadListDataItem() With {.Value = cpi.Value.CurrencyId}
            If cpi.Value.CurrencyTypeId = General.CurrencyType_Enum.Group Then
                ' A group is listed only if at least one Currency-type entry is its child per
                ' CurrencyIsChild; the query runs again for each group.
                If Enumerable.Count(From child In sorted Where child.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency AndAlso CurrencyIsChild(child.Value.CurrencyId, cpi.Value.CurrencyId)) = 0 Then
                    item = Nothing
                    Continue For
                End If
                item.Text = cpi.Value.CurrencyName + " (Group)"
            Else
                item.Text = cpi.Value.CurrencyName
            End If
            DropDownCurrencies.Items.Add(item)
        Next

        ' Setting the text to ALL makes ValidateData see non-empty text and enable the request
        ' button.
        DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL
    End Sub
    Private Sub frmClosedPositionsReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillCurrencies()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' A missing systemSettings leaves the toggle off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)

    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' Changes made while hidden, such as the value set during Load, are not written back;
            ' only changes made while the form is shown are saved to the settings.
            If Not Me.Visible Then Exit Sub
            systemSettings.isMultiReport = ToggleMultiUser.Value

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Sub ValidateData()

        ' The request button is enabled only when the currency box shows some text.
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

    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the new date but restores the earlier time, e.g. 14:30:00 on the 3rd, then picking
        ' the 5th gives 14:30:00 on the 5th.
        TPTrxToTime.Value = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

End Class
