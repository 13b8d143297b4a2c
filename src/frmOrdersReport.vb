' Collects the options for an orders report (users, date range, currency, order type and demo
' flag) and sends a request for it. ShowForm restores the dates and demo flag that the last
' request saved into shared lastReported values, then re-checks the request button and the
' pickers. Load builds the user drop-down and fills the currency and order-type lists. A request
' click sends RequestGetOrdersReport, freezes the request button and saves the chosen options back
' into that shared state for the next ShowForm.
Imports Telerik.WinControls.UI

Public Class frmOrdersReport

    ''' <summary>
    ''' Time of day saved when a picker popup opens. Both pickers reuse it, and each Opened handler
    ''' overwrites it before the matching Closed handler reads it.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList

    ''' <summary>
    ''' Can be called while the form is already visible; it then only refreshes the values and does
    ''' not call Show again.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window)
        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo
        ValidateData()
        DisableEnablePickers()

        If Not Me.Visible Then
            Show(owner)
        End If
    End Sub

    ''' <summary>
    ''' A picker is disabled while its open-ended box is checked, because the request then sends
    ''' DateTime.MinValue or MaxValue instead of that picker's value.
    ''' </summary>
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

    ''' <summary>
    ''' Only the request button is toggled. It is public so that other code can re-enable it.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' With no users selected, a note is shown and nothing is sent.
        If ReportDropDownObj?.usersList.Count = 0 Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilding the value drops the milliseconds, so 10:15:30.750 becomes 10:15:30.
        Dim fromDate As New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDate As New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()
        ' The item with value 0 (ALL) is sent as an empty currency string. Checked boundary boxes
        ' replace the dates with DateTime.MinValue or DateTime.MaxValue.
        RequestGetOrdersReport(ReportDropDownObj?.usersList, IIf(chkFromBeginning.Checked, DateTime.MinValue, fromDate), IIf(chkTilNow.Checked, DateTime.MaxValue, toDate), IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue), DropDownOrderType.SelectedValue, chkWithDemo.Checked, Me, Nothing)
        SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)

        ' The button stays frozen after sending so the same report cannot be requested again until
        ' the button is re-enabled.
        FreezeUnFreezeControls(True)

        ' A new list is made so that later changes in the drop-down do not change the saved ids.
        ' The saved dates are the picker values even when an open-ended box was checked.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
        lastReportedFromDate = fromDate
        lastReportedToDate = toDate
        lastOrdersReportCurrencyId = IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue)
        lastOrdersReportType = DropDownOrderType.SelectedValue
    End Sub

    ''' <summary>
    ''' Keys are strings, so ALL is stored under "0" and each order type under its enum value. The
    ''' list binds Key as the value and Value as the text.
    ''' </summary>
    Private Sub FillOrdersTypes()
        DropDownOrderType.DataSource = Nothing
        Dim dt As New Dictionary(Of String, String)
        dt.Add(0, My.Resources.GeneralStrings.ALL)
        dt.Add(General.OrderType_Enum.BuyLimit, GetEnumDescription(General.OrderType_Enum.BuyLimit, True))
        dt.Add(General.OrderType_Enum.BuyStop, GetEnumDescription(General.OrderType_Enum.BuyStop, True))
        dt.Add(General.OrderType_Enum.SellLimit, GetEnumDescription(General.OrderType_Enum.SellLimit, True))
        dt.Add(General.OrderType_Enum.SellStop, GetEnumDescription(General.OrderType_Enum.SellStop, True))
        dt.Add(General.OrderType_Enum.SLTP, GetEnumDescription(General.OrderType_Enum.SLTP, True))
        DropDownOrderType.DisplayMember = "Value"
        DropDownOrderType.ValueMember = "Key"
        DropDownOrderType.DataSource = New BindingSource(dt, Nothing)
        dt = Nothing
    End Sub

    ''' <summary>
    ''' ALL, with value 0, comes first. The other symbols follow in descending CurrencyTypeId order.
    ''' A group is listed with a "(Group)" suffix only when at least one Currency-type entry is its
    ''' child according to CurrencyIsChild.
    ''' </summary>
    Public Sub FillCurrencies()
        DropDownCurrencies.Items.Clear()

        Dim orderedList = From KeyValue In symbolsDic Order By KeyValue.Value.CurrencyTypeId Descending

        Dim i As New RadListDataItem
        i.Value = 0
        i.Text = My.Resources.GeneralStrings.ALL
        DropDownCurrencies.Items.Add(i)

        For Each currency In orderedList

            Dim RadItem As New RadListDataItem
            RadItem.Value = currency.Value.CurrencyId

            If currency.Value.CurrencyTypeId = General.CurrencyType_Enum.Group Then

                ' A group with no child currency is dropped, so it cannot be selected.
                If orderedList.Where(Function(child) child.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency AndAlso CurrencyIsChild(child.Value.CurrencyId, currency.Value.CurrencyId)).Count = 0 Then
                    RadItem = Nothing
                Else
                    RadItem.Text = currency.Value.CurrencyName & " (Group)"
                End If

            Else
                RadItem.Text = currency.Value.CurrencyName
            End If

            If RadItem IsNot Nothing Then DropDownCurrencies.Items.Add(RadItem)
        Next

        ' Showing ALL leaves the text non-empty, so ValidateData can enable the request button.
        DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL

    End Sub

    Private Sub frmOrdersReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ReportDropDownObj stays Nothing until the form loads.
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillCurrencies()

        FillOrdersTypes()

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote

        ' If(..., False) uses False when systemSettings is Nothing.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The Visible check stops the value set during Load from being written back to the
            ' settings. Errors are logged, not rethrown.
            If Me.Visible Then systemSettings.isMultiReport = ToggleMultiUser.Value
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub ValidateData()
        ' The button is enabled only when both drop-downs show text.
        If DropDownCurrencies.Text = "" Or DropDownOrderType.Text = "" Then
            btnRequestReport.Enabled = False
        Else
            btnRequestReport.Enabled = True
        End If
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownOrderType_TextChanged(sender As Object, e As EventArgs) Handles DropDownOrderType.TextChanged
        ValidateData()
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        ' This time is put back on close, so picking a new date keeps the old time. For example,
        ' 14:30:00 on the 3rd becomes 14:30:00 on the 9th.
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        ' Same as the To picker: the date comes from the popup and the time of day from the value
        ' saved when it opened.
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

End Class
