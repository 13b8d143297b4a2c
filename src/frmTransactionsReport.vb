' Collects the filters for a transactions report and sends them to the server through
' mServer.RequestGetLiveTransactionsReport. These filters are a date range, the users chosen in
' DropDownRequiredUsers, action, type, type detail, currency, IP, ticket, method, creator and a
' demo flag. Load builds the user picker wrapper and fills each dropdown with an "all" entry
' first, and choosing a type rebuilds the detail dropdown. ShowForm restores the last reported
' dates and demo flag from mGeneral before showing. Every dropdown's TextChanged runs
' ValidateData, and a request disables the button through FreezeUnFreezeControls(True) and records
' what was requested back into mGeneral.
Imports Telerik.WinControls.UI
Imports CyteTro.My.Resources

Public Class frmTransactionsReport

#Region "Definition"

    ''' <summary>
    ''' Shared by both time pickers: each Opened handler stores the picker's time of day here, and
    ''' the matching Closed handler writes it back onto the date picked in the popup.
    ''' </summary>
    Dim LastSelectedTimeSpan As TimeSpan

    ''' <summary>
    ''' Created in Load around DropDownRequiredUsers and stays Nothing until then; its usersList
    ''' supplies the user ids sent with each request.
    ''' </summary>
    Public ReportDropDownObj As ReportCheckedDropDownList

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Calling this on a form that is already visible only refreshes the restored values.
    ''' ValidateData and DisableEnablePickers run after the values are set, so the button and
    ''' pickers match them.
    ''' </summary>
    Public Sub ShowForm(ByVal owner As IWin32Window)

        TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        TPTrxToTime.Value = mGeneral.lastReportedToDate
        chkWithDemo.Checked = mGeneral.lastReportedWithDemo

        ValidateData()
        DisableEnablePickers()

        If Not Me.Visible Then Me.Show(owner)
    End Sub

    Private Sub DisableEnablePickers()
        ' The first "=" assigns and the second compares, so a picker is disabled while its
        ' checkbox is checked, because the request then sends Date.MinValue or Date.MaxValue
        ' instead of the picker value.
        TPTrxFromTime.Enabled = chkFromBeginning.Checked = False
        TPTrxToTime.Enabled = chkTilNow.Checked = False
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Only the request button is frozen; the filter dropdowns stay editable.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click

        ' An empty user selection stops here with a note and sends nothing.
        If ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If

        ' Rebuilding from the parts drops the fraction of a second, so a picker at 10:15:30.742 is
        ' sent as 10:15:30.000.
        Dim fromDate As New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim toDate As New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()

        ' Dictionary keys were stored as strings, so a SelectedValue of "0" compares equal to 0
        ' and the "all" entry is sent as an empty string. Ticket, IP and method are compared by
        ' their displayed text to GeneralStrings.ALL instead. IIf evaluates both branches and
        ' returns Object.
        mServer.RequestGetLiveTransactionsReport(ReportDropDownObj?.usersList,
                                                 IIf(chkFromBeginning.Checked, Date.MinValue, fromDate),
                                                 IIf(chkTilNow.Checked, Date.MaxValue, toDate),
                                                 IIf(DropDownTicket.Text = GeneralStrings.ALL, "", DropDownTicket.Text),
                                                 IIf(DropDownAction.SelectedValue = 0, "", DropDownAction.SelectedValue),
                                                 IIf(DropDownTrxType.SelectedValue = 0, "", DropDownTrxType.SelectedValue),
                                                 IIf(DropDownTrxTypeDetail.SelectedValue = 0, "", DropDownTrxTypeDetail.SelectedValue),
                                                 IIf(DropDownCurrencies.SelectedValue = 0, "", DropDownCurrencies.SelectedValue),
                                                 IIf(DropDownIP.Text = GeneralStrings.ALL, "", DropDownIP.Text),
                                                 IIf(DropDownCreatedBy.SelectedValue = 0, "", DropDownCreatedBy.SelectedValue),
                                                 chkWithDemo.Checked,
                                                 IIf(DropDownTrxMethod.Text = GeneralStrings.ALL, "", DropDownTrxMethod.Text), Me)
        ' The stored dates are the picker values even when a checkbox replaced them with MinValue
        ' or MaxValue, so ShowForm later restores real dates. The id list is copied, so later
        ' edits to usersList do not change lastReportedIds.
        mGeneral.SetNote(lblNote, GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)
        mGeneral.lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        mGeneral.lastReportedWithDemo = chkWithDemo.Checked
        mGeneral.lastReportedFromDate = fromDate
        mGeneral.lastReportedToDate = toDate
    End Sub

#Region "Dropdowns Fill & Creation"

    ''' <summary>
    ''' Clearing DataSource first lets the dropdown be rebound to the new list. The integer keys are
    ''' converted to strings because the dictionary is String to String. "Key" and "Value" bind to
    ''' each KeyValuePair's properties.
    ''' </summary>
    Private Sub FillActions()

        DropDownAction.DataSource = Nothing

        Dim ActionDic As New Dictionary(Of String, String)
        ActionDic.Add(0, GeneralStrings.ALL)
        ActionDic.Add(General.TrxLogAction_Enum._New, mGeneral.GetEnumDescription(General.TrxLogAction_Enum._New, True))
        ActionDic.Add(General.TrxLogAction_Enum._Update, mGeneral.GetEnumDescription(General.TrxLogAction_Enum._Update, True))
        ActionDic.Add(General.TrxLogAction_Enum._Delete, mGeneral.GetEnumDescription(General.TrxLogAction_Enum._Delete, True))

        DropDownAction.DisplayMember = "Value"
        DropDownAction.ValueMember = "Key"
        DropDownAction.DataSource = New BindingSource(ActionDic, Nothing)
        ActionDic = Nothing


    End Sub

    ''' <summary>
    ''' Changing the selection here triggers DropDownTrxType_SelectedIndexChanged, which rebuilds
    ''' the detail dropdown for the chosen type.
    ''' </summary>
    Private Sub FillTrxTypes()

        DropDownTrxType.DataSource = Nothing

        Dim TrxTypesDic As New Dictionary(Of String, String)
        TrxTypesDic.Add(0, GeneralStrings.ALL)
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._Entry, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._Entry, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._Liquidate, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._Liquidate, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._Money, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._Money, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._New, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._New, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._SLTP, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._SLTP, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._Cash, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._Cash, True))
        TrxTypesDic.Add(General.TrxLogTransTypes_Enum._Loan, mGeneral.GetEnumDescription(General.TrxLogTransTypes_Enum._Loan, True))
        DropDownTrxType.DisplayMember = "Value"
        DropDownTrxType.ValueMember = "Key"
        DropDownTrxType.DataSource = New BindingSource(TrxTypesDic, Nothing)
        TrxTypesDic = Nothing

    End Sub

    ''' <summary>
    ''' Apart from the "all" entry keyed 0, each key equals its display text. The request sends the
    ''' Text rather than the key, so only the displayed name matters.
    ''' </summary>
    Private Sub FillTrxMethods()

        DropDownTrxMethod.DataSource = Nothing

        Dim TrxMethodsDic As New Dictionary(Of String, String)
        TrxMethodsDic.Add(0, GeneralStrings.ALL)
        TrxMethodsDic.Add("CANCELED", "CANCELED")
        TrxMethodsDic.Add("ENTRY", "ENTRY")
        TrxMethodsDic.Add("FILLED", "FILLED")
        TrxMethodsDic.Add("HEDGE", "HEDGE")
        TrxMethodsDic.Add("LIQUIDATION", "LIQUIDATION")
        TrxMethodsDic.Add("LIVE", "LIVE")
        TrxMethodsDic.Add("MANUAL", "MANUAL")
        TrxMethodsDic.Add("SLTP", "SLTP")
        TrxMethodsDic.Add("TRANSFER", "TRANSFER")
        TrxMethodsDic.Add("CHECKOUT", "CHECKOUT")
        TrxMethodsDic.Add("CHARGES", "CHARGES")
        TrxMethodsDic.Add("SETTLEMENT", "SETTLEMENT")
        TrxMethodsDic.Add("EXPIRY", "EXPIRY")
        TrxMethodsDic.Add("MONEY SETTLEMENT", "MONEY SETTLEMENT")
        DropDownTrxMethod.DisplayMember = "Value"
        DropDownTrxMethod.ValueMember = "Key"
        DropDownTrxMethod.DataSource = New BindingSource(TrxMethodsDic, Nothing)
        TrxMethodsDic = Nothing

    End Sub

    ' Fill Dropdown again with new dic 
    Private Sub FillTickets()

        ' Only the "all" entry is listed, with the same string as key and text, so the request
        ' sends an empty ticket filter while it is shown.
        DropDownTicket.DataSource = Nothing

        Dim TicketsDic As New Dictionary(Of String, String)
        TicketsDic.Add(GeneralStrings.ALL, GeneralStrings.ALL)
        DropDownTicket.DisplayMember = "Value"
        DropDownTicket.ValueMember = "Key"
        DropDownTicket.DataSource = New BindingSource(TicketsDic, Nothing)
        TicketsDic = Nothing

    End Sub

    Private Sub FillIps()

        ' Apart from "all", only the server entry is listed, and the request sends the displayed
        ' text.
        DropDownIP.DataSource = Nothing

        Dim IpsDic As New Dictionary(Of String, String)
        IpsDic.Add(GeneralStrings.ALL, GeneralStrings.ALL)
        IpsDic.Add(cGeneralStrings.Server, cGeneralStrings.Server)
        DropDownIP.DisplayMember = "Value"
        DropDownIP.ValueMember = "Key"
        DropDownIP.DataSource = New BindingSource(IpsDic, Nothing)
        IpsDic = Nothing

    End Sub

    Private Sub FillTypeDetails()

        ' The detail keys come from a different enum for each type. Liquidate and New both offer
        ' Buy and Sell, shown by their enum names. Any other type, such as Cash, gets only the
        ' "all" entry. Each branch puts key 0 first so the request maps it to an empty filter.
        Dim selectedTrxTypeVal = DropDownTrxType.SelectedValue
        If selectedTrxTypeVal = General.TrxLogTransTypes_Enum._Entry Then
            DropDownTrxTypeDetail.DataSource = Nothing

            Dim EntryDic As New Dictionary(Of String, String)
            EntryDic.Add(0, GeneralStrings.ALL)
            EntryDic.Add(General.OrderType_Enum.BuyLimit, mGeneral.GetEnumDescription(General.OrderType_Enum.BuyLimit, True))
            EntryDic.Add(General.OrderType_Enum.BuyStop, mGeneral.GetEnumDescription(General.OrderType_Enum.BuyStop, True))
            EntryDic.Add(General.OrderType_Enum.SellLimit, mGeneral.GetEnumDescription(General.OrderType_Enum.SellLimit, True))
            EntryDic.Add(General.OrderType_Enum.SellStop, mGeneral.GetEnumDescription(General.OrderType_Enum.SellStop, True))

            DropDownTrxTypeDetail.DisplayMember = "Value"
            DropDownTrxTypeDetail.ValueMember = "Key"
            DropDownTrxTypeDetail.DataSource = New BindingSource(EntryDic, Nothing)
            EntryDic = Nothing


        ElseIf selectedTrxTypeVal = General.TrxLogTransTypes_Enum._Liquidate Then
            DropDownTrxTypeDetail.DataSource = Nothing

            Dim LiquidDic As New Dictionary(Of String, String)
            LiquidDic.Add(0, GeneralStrings.ALL)
            LiquidDic.Add(General.NewPosition_Enum.Buy, General.NewPosition_Enum.Buy.ToString)
            LiquidDic.Add(General.NewPosition_Enum.Sell, General.NewPosition_Enum.Sell.ToString)

            DropDownTrxTypeDetail.DisplayMember = "Value"
            DropDownTrxTypeDetail.ValueMember = "Key"
            DropDownTrxTypeDetail.DataSource = New BindingSource(LiquidDic, Nothing)
            LiquidDic = Nothing


        ElseIf selectedTrxTypeVal = General.TrxLogTransTypes_Enum._Money Then


            DropDownTrxTypeDetail.DataSource = Nothing

            Dim MoneyDic As New Dictionary(Of String, String)
            MoneyDic.Add(0, GeneralStrings.ALL)
            MoneyDic.Add(General.MoneyTransaction_Enum.Deposit, mGeneral.GetEnumDescription(General.MoneyTransaction_Enum.Deposit, True))
            MoneyDic.Add(General.MoneyTransaction_Enum.Withdrawal, mGeneral.GetEnumDescription(General.MoneyTransaction_Enum.Withdrawal, True))
            MoneyDic.Add(General.MoneyTransaction_Enum.Adjustment, mGeneral.GetEnumDescription(General.MoneyTransaction_Enum.Adjustment, True))
            MoneyDic.Add(General.MoneyTransaction_Enum.Credit_In, mGeneral.GetEnumDescription(General.MoneyTransaction_Enum.Credit_In, True))
            MoneyDic.Add(General.MoneyTransaction_Enum.Credit_Out, mGeneral.GetEnumDescription(General.MoneyTransaction_Enum.Credit_Out, True))

            DropDownTrxTypeDetail.DisplayMember = "Value"
            DropDownTrxTypeDetail.ValueMember = "Key"
            DropDownTrxTypeDetail.DataSource = New BindingSource(MoneyDic, Nothing)
            MoneyDic = Nothing


        ElseIf selectedTrxTypeVal = General.TrxLogTransTypes_Enum._New Then

            DropDownTrxTypeDetail.DataSource = Nothing

            Dim NewDic As New Dictionary(Of String, String)
            NewDic.Add(0, GeneralStrings.ALL)
            NewDic.Add(General.NewPosition_Enum.Buy, General.NewPosition_Enum.Buy.ToString)
            NewDic.Add(General.NewPosition_Enum.Sell, General.NewPosition_Enum.Sell.ToString)

            DropDownTrxTypeDetail.DisplayMember = "Value"
            DropDownTrxTypeDetail.ValueMember = "Key"
            DropDownTrxTypeDetail.DataSource = New BindingSource(NewDic, Nothing)
            NewDic = Nothing


        Else
            DropDownTrxTypeDetail.DataSource = Nothing

            Dim Dic As New Dictionary(Of String, String)
            Dic.Add(0, GeneralStrings.ALL)


            DropDownTrxTypeDetail.DisplayMember = "Value"
            DropDownTrxTypeDetail.ValueMember = "Key"
            DropDownTrxTypeDetail.DataSource = New BindingSource(Dic, Nothing)
            Dic = Nothing

        End If

    End Sub

    Public Sub FillCurrencies()

        ' This dropdown is filled through Items rather than DataSource, with the "all" item valued
        ' 0 so the request's zero test applies.
        DropDownCurrencies.Items.Clear()

        ' Deferred query: it is evaluated again for every group by the child check inside the
        ' loop.
        Dim sorted = From currency In symbolsDic Order By currency.Value.CurrencyTypeId Descending

        Dim Item As New Telerik.WinControls.UI.RadListDataItem
        Item.Value = 0
        Item.Text = GeneralStrings.ALL
        DropDownCurrencies.Items.Add(Item)
        For Each cur In sorted
            Dim currItm = New Telerik.WinControls.UI.RadListDataItem
            currItm.Value = cur.Value.CurrencyId
            ' A group is listed only if at least one Currency-type entry is its child according to
            ' CurrencyIsChild; empty groups are skipped.
            If cur.Value.CurrencyTypeId = General.CurrencyType_Enum.Group Then
                'if the group has no children
                If (From child In sorted Where child.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency AndAlso CurrencyIsChild(child.Value.CurrencyId, cur.Value.CurrencyId)).Count = 0 Then
                    currItm = Nothing
                    Continue For
                End If
                currItm.Text = cur.Value.CurrencyName & " (Group)"
            Else
                currItm.Text = cur.Value.CurrencyName
            End If
            DropDownCurrencies.Items.Add(currItm)
        Next

        ' Setting the text to "all" keeps it non-empty for ValidateData.
        DropDownCurrencies.Text = GeneralStrings.ALL

    End Sub

    Private Sub FillUsers()

        ' The "all" entry is a synthetic User with Id 0, added only to this local copy of the
        ' users.
        Dim tempLastUserId As Long = 0
        Dim admin As New User
        admin.Id = 0
        admin.UserName = GeneralStrings.ALL

        ' Remembers the current creator before rebinding so it can be checked against the
        ' refreshed user list.
        If DropDownCreatedBy.Items.Count > 0 And Not DropDownCreatedBy.SelectedValue Is Nothing Then tempLastUserId = DropDownCreatedBy.SelectedValue

        DropDownCreatedBy.DataSource = Nothing

        ' The copy keeps the synthetic entry out of mGeneral.usersDictionary. Add requires that
        ' the shared dictionary does not already contain id 0.
        Dim tempUsers As New Dictionary(Of Long, User)(mGeneral.usersDictionary)

        tempUsers.Add(admin.Id, admin)

        If tempUsers.Count = 0 Then
            tempUsers = Nothing
            Exit Sub
        End If


        ' The display and value paths reach into each KeyValuePair's User value.
        DropDownCreatedBy.DisplayMember = "Value.UserName"
        DropDownCreatedBy.ValueMember = "Value.Id"
        DropDownCreatedBy.DataSource = New BindingSource(tempUsers, Nothing)

        ' If the previously selected user is gone from the refreshed list, a note tells the user
        ' it changed.
        If tempLastUserId <> 0 Then
            If tempUsers.ContainsKey(tempLastUserId) Then
                DropDownCreatedBy.SelectedValue = tempLastUserId
            Else
                SetNote(lblNote, GeneralStrings.UserWasChanged, False)
            End If
        End If
        DropDownCreatedBy.SelectedValue = admin.Id

        tempUsers = Nothing

    End Sub

#End Region

    Private Sub frmTransactionsReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Created before the fills so requests always have the wrapper once the form has loaded.
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        FillCurrencies()
        FillActions()
        ' Binding the types here also fills the detail dropdown through the type's
        ' SelectedIndexChanged handler.
        FillTrxTypes()
        FillUsers()
        FillIps()
        FillTickets()
        FillTrxMethods()
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle defaults to off. Setting it here does not write
        ' the setting back, because the ValueChanged handler exits while the form is not yet
        ' visible.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)

    End Sub
    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' Only changes made after the form is shown are saved to systemSettings.
            If Not Me.Visible Then Exit Sub
            systemSettings.isMultiReport = ToggleMultiUser.Value
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub DropDownTrxType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownTrxType.SelectedIndexChanged

        ' The detail list is rebuilt only when the type dropdown has items and a selected value.
        If DropDownTrxType.Items.Count > 0 And Not DropDownTrxType.SelectedValue Is Nothing Then FillTypeDetails()

    End Sub

    ''' <summary>
    ''' The button is enabled only when all eight dropdowns show text, and the plain Or evaluates
    ''' every test. Because this sets the button directly, a text change while a request is pending
    ''' turns the button back on.
    ''' </summary>
    Public Sub ValidateData()

        If DropDownCurrencies.Text = "" _
            Or DropDownAction.Text = "" _
            Or DropDownCreatedBy.Text = "" _
            Or DropDownTrxType.Text = "" _
            Or DropDownTrxTypeDetail.Text = "" _
            Or DropDownIP.Text = "" _
            Or DropDownTicket.Text = "" _
            Or DropDownTrxMethod.Text = "" Then

            btnRequestReport.Enabled = False
            Exit Sub
        End If

        btnRequestReport.Enabled = True
    End Sub

    ''' <summary>
    ''' Each dropdown's TextChanged handler below routes to ValidateData.
    ''' </summary>
    Private Sub DropDownAction_TextChanged(sender As Object, e As EventArgs) Handles DropDownAction.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownTrxType_TextChanged(sender As Object, e As EventArgs) Handles DropDownTrxType.TextChanged
        ValidateData()
    End Sub
    Private Sub DropDownTrxMethod_TextChanged(sender As Object, e As EventArgs) Handles DropDownTrxMethod.TextChanged
        ValidateData()
    End Sub
    Private Sub DropDownTrxTypeDetail_TextChanged(sender As Object, e As EventArgs) Handles DropDownTrxTypeDetail.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCreatedBy_TextChanged(sender As Object, e As EventArgs) Handles DropDownCreatedBy.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownIP_TextChanged(sender As Object, e As EventArgs) Handles DropDownIP.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownTicket_TextChanged(sender As Object, e As EventArgs) Handles DropDownTicket.TextChanged
        ValidateData()
    End Sub


    ''' <summary>
    ''' Both checkboxes re-run DisableEnablePickers so each picker's enabled state follows its
    ''' checkbox.
    ''' </summary>
    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        ' Captured when the popup opens so the time survives a date chosen in the calendar.
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the picked date with the stored time: a picker at 14:30:00 whose popup selects the
        ' 5th ends as the 5th at 14:30:00, without fractions of a second.
        TPTrxToTime.Value = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

#End Region


End Class
