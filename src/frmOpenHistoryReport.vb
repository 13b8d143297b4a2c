' Collects filters for an open-history report (users, currency, buy/sell type, date range, demo
' and zero-commission flags) and sends the request through mServer, passing the form itself. Load
' builds the user-selection helper and fills the currency and type lists. ShowForm then restores
' the previous run's dates and demo flag from mGeneral and shows the form. The request button
' checks the users, sends the request, disables itself and stores the choices back into mGeneral
' for the next ShowForm. The date pickers keep their time of day across calendar popups through a
' single shared field.
Imports Telerik.WinControls.UI

Public Class frmOpenHistoryReport
    ''' <summary>
    ''' Time of day captured when either picker's popup opens and reapplied when it closes; both
    ''' pickers share it, since only one popup is open at a time.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    ''' <summary>
    ''' Created in Load, so it is Nothing before the form first loads, which is why callers use the
    ''' ?. operator.
    ''' </summary>
    Public ReportDropDownObj As ReportCheckedDropDownList

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs ValidateData after restoring values so the button state matches the dropdown texts;
    ''' calling it on a form already shown refreshes the values without showing it again.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window)
        TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        TPTrxToTime.Value = mGeneral.lastReportedToDate
        chkWithDemo.Checked = mGeneral.lastReportedWithDemo
        ValidateData()

        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.PnlCalculatedUsingFeederPrices, False)
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' With no users selected, it shows a note and sends nothing.
        If ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If
        ' Rebuilding from its parts drops the milliseconds, so 10:15:30.750 is sent and stored as
        ' 10:15:30.
        Dim trxTimeFrom As DateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim trxTimeTo As DateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()
        ' Currency value 0 is the "All" item and is sent as an empty string; the checkboxes
        ' replace the range ends with DateTime.MinValue or MaxValue, but the picker values, not
        ' these extremes, are saved below.
        mServer.RequestGetOpenHistoryReport(ReportDropDownObj?.usersList, CStr(IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue)), CStr(DropDownType.SelectedValue),
                                            CDate(IIf(chkFromBeginning.Checked, DateTime.MinValue, trxTimeFrom)), CDate(IIf(chkTilNow.Checked, DateTime.MaxValue, trxTimeTo)), chkWithDemo.Checked, chkIgnoreZeroCommission.Checked, Me)
        ' The button stays disabled after sending until FreezeUnFreezeControls is called with
        ' False.
        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)
        ' Copies the selection into a new list, so later changes in the dropdown leave the saved
        ' ids alone.
        mGeneral.lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        mGeneral.lastReportedWithDemo = chkWithDemo.Checked
        mGeneral.lastReportedFromDate = trxTimeFrom
        mGeneral.lastReportedToDate = trxTimeTo
    End Sub

    Public Sub FillCurrencies()
        DropDownCurrencies.Items.Clear()
        ' The query is deferred, so the Where inside the loop runs it over symbolsDic again for
        ' each group.
        Dim sortedDic = From kvp In mGeneral.symbolsDic Order By kvp.Value.CurrencyTypeId Descending
        Dim allItem As New Telerik.WinControls.UI.RadListDataItem
        allItem.Value = 0
        allItem.Text = My.Resources.GeneralStrings.ALL
        DropDownCurrencies.Items.Add(allItem)

        For Each kvp In sortedDic
            Dim item As New Telerik.WinControls.UI.RadListDataItem
            item.Value = kvp.Value.CurrencyId
            ' A group is listed only if at least one currency-type entry is its child according to
            ' CurrencyIsChild; otherwise it is skipped.
            If kvp.Value.CurrencyTypeId = General.CurrencyType_Enum.Group Then
                If sortedDic.Where(Function(child As KeyValuePair(Of Long, Currency))
                                       Return child.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency AndAlso mGeneral.CurrencyIsChild(child.Value.CurrencyId, kvp.Value.CurrencyId)
                                   End Function).Count = 0 Then
                    item = Nothing
                    Continue For
                Else
                    item.Text = kvp.Value.CurrencyName & " (Group)"
                End If
            Else
                item.Text = kvp.Value.CurrencyName
            End If
            DropDownCurrencies.Items.Add(item)
        Next
        ' Showing "All" gives the dropdown non-empty text, which ValidateData needs to enable the
        ' button.
        DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL
    End Sub

    Private Sub FillTypes()
        ' The dictionary has String keys, so the numbers and enum values become their numeric
        ' text; the request receives that text through CStr(SelectedValue).
        DropDownType.DataSource = Nothing
        Dim TypesDic = New Dictionary(Of String, String)()
        TypesDic.Add(0, My.Resources.GeneralStrings.ALL)
        TypesDic.Add(General.NewPosition_Enum.Buy, General.NewPosition_Enum.Buy.ToString)
        TypesDic.Add(General.NewPosition_Enum.Sell, General.NewPosition_Enum.Sell.ToString)

        DropDownType.DisplayMember = "Value"
        DropDownType.ValueMember = "Key"
        DropDownType.DataSource = New BindingSource(TypesDic, Nothing)
        TypesDic = Nothing
    End Sub

    Private Sub frmOpenHistoryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillCurrencies()
        FillTypes()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle defaults to off.
        ToggleMultiUser.Value = If(mGeneral.systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The form is not yet visible during Load, so setting the initial value there does not
            ' write back to the settings.
            If Me.Visible Then
                mGeneral.systemSettings.isMultiReport = ToggleMultiUser.Value
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the toggle keeps its new value.
            mGeneral.AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Sub ValidateData()
        ' The button is enabled only when both dropdowns show text.
        If DropDownCurrencies.Text = "" Or DropDownType.Text = "" Then
            btnRequestReport.Enabled = False
        Else
            btnRequestReport.Enabled = True
        End If
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownType_TextChanged(sender As Object, e As EventArgs) Handles DropDownType.TextChanged
        ValidateData()
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub
    ''' <summary>
    ''' A checked box only disables its picker; the picker keeps its value, which is still saved as
    ''' the last date.
    ''' </summary>
    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub
    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub
    ''' <summary>
    ''' Choosing a date in the calendar keeps the earlier time: 14:30:00 on the 3rd, changed to the
    ''' 5th, becomes the 5th at 14:30:00.
    ''' </summary>
    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub
    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub
End Class
