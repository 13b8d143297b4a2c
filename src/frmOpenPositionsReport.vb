' A form for choosing filters for an open-positions report and sending the request: selected
' users, a currency or group, buy/sell type, a from/to range and a demo flag. ShowForm restores
' the last-used dates and demo flag before showing the form. Load builds the user, currency and
' type lists. The request click sends the filters with the form itself, freezes the button and
' stores the filters in mGeneral for the next ShowForm. The reportResult setter stores the
' returned rows, optionally nets them, binds them and unfreezes the button.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Public Class frmOpenPositionsReport
    ''' <summary>
    ''' Holds the time of day captured when a picker's popup opens, so closing the popup keeps that
    ''' time whatever day was picked; both pickers share this field.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan

    ''' <summary>
    ''' Built in Load; its usersList supplies the user ids that the request click checks and sends.
    ''' </summary>
    Public ReportDropDownObj As ReportCheckedDropDownList


    ''' <summary>
    ''' On the first call Load has not run yet, so the lists are empty and ValidateData disables the
    ''' button; filling the lists during Load raises TextChanged, which enables it again. On a form
    ''' that is already visible, a call only refreshes the restored values.
    ''' </summary>
    Public Sub ShowForm(owner As System.Windows.Forms.IWin32Window)
        TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        TPTrxToTime.Value = mGeneral.lastReportedToDate
        chkWithDemo.Checked = mGeneral.lastReportedWithDemo

        ValidateData()

        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.PnlCalculatedUsingFeederPrices, False)

        If Me.Visible = False Then
            Me.Show(owner)

        End If

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Only the request button changes: it is disabled while a request is outstanding and enabled
    ''' again once reportResult is set.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze

    End Sub

    ''' <summary>
    ''' Takes the report CallGetOpenPositionsReport fetched, as the orders report does: rows close
    ''' this form and fill the reports screen, none leave a note.
    ''' </summary>
    Public WriteOnly Property reportResult As MultiRows(Of OpenPositionsReportItem)
        Set(result As MultiRows(Of OpenPositionsReportItem))
            ' A Nothing result gets a generic retry note and is not disposed.
            If result IsNot Nothing Then
                If result.Success Then
                    ' When Data is Nothing, openPositionsReportDic keeps its earlier value, and
                    ' that value decides whether the form closes or shows the note.
                    If result.Data IsNot Nothing Then openPositionsReportDic = result.Data

                    If openPositionsReportDic IsNot Nothing AndAlso openPositionsReportDic.Count > 0 Then
                        ' Closing does not stop the steps below, so netting and binding still run.
                        Me.Close()
                    Else
                        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                    End If

                    ' The net table is rebuilt from the rows, netted per user, currency and type as the open history report nets its
                    ' rows: each row adds what is still open of it and that part's commission, as the row itself shows them.
                    If IsNetOpenPositions Then
                        netOpenPositionsReportDic = New Dictionary(Of String, NetOpenPositionsReportItem)
                        For Each item As OpenPositionsReportItem In openPositionsReportDic
                            ' User 5, currency 3 and type 1 give the key "U5C3T1"; the letters
                            ' keep, for example, user 1 with currency 23 apart from user 12 with
                            ' currency 3.
                            Dim key As String = "U" & item.UserId & "C" & item.PosCurrencyID & "T" & item.PosType
                            Dim amount As Decimal = item.OpenAmount - item.CloseAmount
                            ' OpenAmount 100, CloseAmount 40 and OpenCommission 10 give amount 60
                            ' and commission 60/100*10 = 6; an OpenAmount of 0 gives commission 0
                            ' instead of a division by zero.
                            Dim commission As Decimal = If(item.OpenAmount = 0, 0, amount / item.OpenAmount * item.OpenCommission)
                            If netOpenPositionsReportDic.ContainsKey(key) Then
                                Dim tempItem As NetOpenPositionsReportItem = netOpenPositionsReportDic.Item(key)
                                ' This is a weighted average price: 60 at 1.10 plus 40 at 1.20
                                ' gives (66+48)/100 = 1.14. When the amounts cancel to zero, the
                                ' price is left as it was, avoiding a division by zero.
                                If tempItem.OpenAmount + amount <> 0 Then
                                    tempItem.PosPrice = ((tempItem.OpenAmount * tempItem.PosPrice) + (amount * item.PosPrice)) / (tempItem.OpenAmount + amount)
                                End If
                                tempItem.OpenAmount += amount
                                tempItem.OpenCommission += commission
                            Else
                                ' The first row for a key sets the starting price, remaining
                                ' amount and commission.
                                netOpenPositionsReportDic.Add(key, New NetOpenPositionsReportItem With {.UserId = item.UserId, .PosCurrencyID = item.PosCurrencyID, .CurrencyName = item.CurrencyName, .PosType = item.PosType, .PosPrice = item.PosPrice, .OpenAmount = amount, .OpenCommission = commission})
                            End If
                        Next
                    End If

                    ' Binding runs for an empty result as well as a non-empty one.
                    BindOpenPositionsReport()
                Else
                    mGeneral.SetNote(lblNote, result.Message, False)
                End If
                ' The result is disposed only after its rows were read.
                result.Dispose()
            Else
                mGeneral.SetNote(lblNote, "Unable To Get Open Positions Report, Please Try Again Later.", False)
            End If

            ' Runs on every outcome, so the button never stays frozen after a response.
            FreezeUnFreezeControls(False)
        End Set
    End Property


    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' With no users selected, only a note is shown and no request is sent.
        If Me.ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub

        End If

        Dim fromDateTime As DateTime
        ' The picker values are rebuilt to whole seconds, dropping any fractional part.
        fromDateTime = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDateTime As DateTime
        toDateTime = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()

        ' "All" (value 0) is sent as an empty currency string. The type is the string key from
        ' FillTypes. "From beginning" and "Til now" replace the picked dates with
        ' DateTime.MinValue and DateTime.MaxValue.
        mServer.RequestGetOpenPositionsReport(Me.ReportDropDownObj?.usersList, IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue), DropDownType.SelectedValue, IIf(chkFromBeginning.Checked = True, DateTime.MinValue, fromDateTime), IIf(chkTilNow.Checked = True, DateTime.MaxValue, toDateTime), chkWithDemo.Checked, Me, Nothing)

        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)

        ' The stored dates are the picker values even when "From beginning" or "Til now" was
        ' checked, so ShowForm restores the pickers rather than the extremes. The user list is
        ' copied into a new list.
        mGeneral.lastReportedIds = New List(Of Long)(Me.ReportDropDownObj?.usersList)
        mGeneral.lastReportedWithDemo = chkWithDemo.Checked
        mGeneral.lastOpenPositionsReportCurrencyId = IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue)
        mGeneral.lastOpenPositionsReportType = DropDownType.SelectedValue
        mGeneral.lastReportedFromDate = fromDateTime
        mGeneral.lastReportedToDate = toDateTime

    End Sub

    Public Sub FillCurrencies()
        DropDownCurrencies.Items.Clear()

        ' Ordering by type id in descending order keeps groups and currencies in separate runs.
        Dim sortedList = From l In symbolsDic Order By l.Value.CurrencyTypeId Descending

        ' The "All" entry has value 0, which the request turns into an empty currency filter.
        Dim allLi As New RadListDataItem
        allLi.Value = 0
        allLi.Text = My.Resources.GeneralStrings.ALL
        DropDownCurrencies.Items.Add(allLi)
        For Each p In sortedList
            Dim li = New RadListDataItem
            li.Value = p.Value.CurrencyId

            If p.Value.CurrencyTypeId = CurrencyType_Enum.Group Then
                ' A group is listed only when at least one currency in symbolsDic is its child, so
                ' empty groups are skipped.
                If sortedList.Where(Function(child) child.Value.CurrencyTypeId = CurrencyType_Enum.Currency AndAlso CurrencyIsChild(child.Value.CurrencyId, p.Value.CurrencyId)).Count = 0 Then
                    li = Nothing
                    Continue For

                Else
                    li.Text = p.Value.CurrencyName + " (Group)"

                End If
            Else
                li.Text = p.Value.CurrencyName

            End If

            DropDownCurrencies.Items.Add(li)

        Next

        ' Setting the text to "All" raises TextChanged, which lets ValidateData see a non-empty
        ' currency.
        DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL
    End Sub


    Private Sub FillTypes()
        DropDownType.DataSource = Nothing

        Dim sources = New Dictionary(Of String, String)
        ' The keys become the strings "0", "1" and "2", so SelectedValue is a string.
        sources.Add(0, My.Resources.GeneralStrings.ALL)
        sources.Add(NewPosition_Enum.Buy, NewPosition_Enum.Buy.ToString)
        sources.Add(NewPosition_Enum.Sell, NewPosition_Enum.Sell.ToString)

        DropDownType.DisplayMember = "Value"
        DropDownType.ValueMember = "Key"
        ' Binding a dictionary yields key/value pairs: the name is shown, and the key string
        ' becomes SelectedValue.
        DropDownType.DataSource = New BindingSource(sources, Nothing)
        sources = Nothing

    End Sub


    Private Sub frmOpenPositionsReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ReportDropDownObj = New ReportCheckedDropDownList(Me.DropDownRequiredUsers, True)
        FillCurrencies()
        FillTypes()

        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle defaults to off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)

    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            If Me.Visible = True Then
                ' The setting is written back only while the form is visible.
                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed write does not reach the user.
            AddLog(String.Format("Error in {0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), LogType_Enum._Error, ex)

        End Try
    End Sub

    Public Sub ValidateData()
        ' If either the currency or the type text is empty, the request button is disabled.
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


    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()

    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()

    End Sub


    Private Sub DisableEnablePickers()
        ' A picker is disabled while its checkbox is checked, because the request replaces that
        ' date with DateTime.MinValue or DateTime.MaxValue.
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked

    End Sub


    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay

    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' If 14:30:15 was set before the popup opened, the new day is kept at 14:30:15 instead of
        ' the time the popup produced.
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)

    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay

    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        ' Works the same way for the from picker, restoring the time captured when its popup
        ' opened.
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)

    End Sub

End Class
