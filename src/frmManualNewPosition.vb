' Lets a dealer open a manual position for a user or edit one that is already open, then sends the
' request through mServer. ShowForm checks the user type and dealer policy, fills the dropdowns
' and stores the mode in btnAdd.Tag. A new position starts at AppNow; an edit loads the stored
' values from the user's open positions or, failing that, from history. Field-change handlers
' re-run ValidateData to gate the Add button, and a currency or side change reloads the price and
' the allowed amounts. BtnAdd_Click reads btnAdd.Tag to send either a create request or an update
' holding only the fields that changed.
Imports log4net
Imports System.Data.SqlClient
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Public Class frmManualNewPosition

    ''' <summary>
    ''' Fallback user for a new position, used when DropDownUsers has no selection; ShowForm sets it
    ''' on every call.
    ''' </summary>
    Public RequiredUserID As String
    ''' <summary>
    ''' Ticket of the position being edited, set by ShowForm in update mode and read back by
    ''' BtnAdd_Click to find the stored position again.
    ''' </summary>
    Public UpdatedPositionId As String

    ''' <summary>
    ''' Per-deal amount bounds for the selected currency, written by FillAmounts and read by
    ''' ValidateData.
    ''' </summary>
    Dim currentCurrencyMinPD As Decimal
    Dim currentCurrencyMaxPD As Decimal

    ''' <summary>
    ''' Time of day saved when the picker popup opens, so it can be put back when the popup closes.
    ''' </summary>
    Dim LastSelectedTimeSpan As TimeSpan
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is sent unless a currency is selected. The branch comes from btnAdd.Tag, which
    ''' ShowForm sets to Add or Update.
    ''' </summary>
    Private Sub BtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If DropDownCurrencies.SelectedValue IsNot Nothing Then
            ' Building the value from its parts keeps the picker's time down to the millisecond
            ' and gives a DateTime whose Kind is Unspecified.
            Dim vPosDate As DateTime = New DateTime(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, TPTrxTime.Value.Hour, TPTrxTime.Value.Minute, TPTrxTime.Value.Second, TPTrxTime.Value.Millisecond)
            If btnAdd.Tag = cGeneralStrings.Add Then
                Dim ManualNewMarketModel As New ManualNewMarketModel
                ManualNewMarketModel.ManualMultiNewMarketForm = New DisposableList(Of MultiManualNewPosition)
                Dim open As New MultiManualNewPosition
                open.PosAmount = Decimal.Parse(DropDownAmount.Text)
                open.PosComment = txtComment.Text
                open.PosCurrencyId = DropDownCurrencies.SelectedValue
                ' The picker holds local display time, so it is converted with ToServer before it
                ' goes into the request.
                open.PosDate = mGeneral.FormatSystemDateTime(vPosDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True)
                open.PosPrice = Decimal.Parse(txtPrice.Text)
                open.PosType = DropDownBuySell.SelectedValue
                ' Choosing Auto sends -1 instead of a number. The other choices are parsed as
                ' decimals, which ValidateData has already checked.
                If DropDownOpenCommission.Text = My.Resources.GeneralStrings.AutoCalculate Then
                    open.PosOpenCommission = -1
                Else
                    open.PosOpenCommission = Decimal.Parse(DropDownOpenCommission.Text)
                End If
                ' A user picked in the dropdown wins; otherwise the position goes to the user
                ' passed to ShowForm.
                If DropDownUsers.SelectedValue IsNot Nothing Then
                    open.UserId = DropDownUsers.SelectedValue
                Else
                    open.UserId = RequiredUserID
                End If
                ManualNewMarketModel.ManualMultiNewMarketForm.Add(open)

                ' The model is disposed right after the request call, so the request must have
                ' used it by the time the call returns.
                mServer.RequestCreateManualNewPosition(ManualNewMarketModel, False, Me, Nothing)
                ManualNewMarketModel.Dispose()

            ElseIf btnAdd.Tag = cGeneralStrings.Update Then

                Dim MainOpenPosition As OpenPosition = Nothing
                Dim MainHistoryOpenPosition As History = Nothing
                ' The same lookup as in ShowForm is repeated here because the position may have
                ' closed or been removed while the form was open. It checks open positions first,
                ' then history under the open-entry key, and shows a note and stops if neither has
                ' it.
                If mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(UpdatedPositionId) Then
                    MainOpenPosition = mGeneral.vSelectedUser.OpenPositionsDic(UpdatedPositionId)
                End If
                If MainOpenPosition Is Nothing Then
                    If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Open)) Then
                        MainHistoryOpenPosition = mGeneral.vSelectedUser.HistoryDic(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Open))
                    End If
                    If MainHistoryOpenPosition Is Nothing Then
                        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.OpenPositionNotAvailable, False)
                        Exit Sub
                    End If
                End If
                Dim PosDate As DateTime = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosDate, MainHistoryOpenPosition.DateTime)
                Dim PosCurrencyId As Long = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosCurrencyId, MainHistoryOpenPosition.CurrencyId)
                ' For a history record the side comes from its Type text, compared in lower case:
                ' "buy" maps to Buy and any other text maps to Sell.
                Dim PosTrxType As General.NewPosition_Enum = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosType, IIf(MainHistoryOpenPosition.Type.ToLower = "buy", General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell))
                Dim PosAmount As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosAmount, MainHistoryOpenPosition.Amount)
                Dim PosCommission As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosOpenCommission, MainHistoryOpenPosition.Commission)
                Dim PosPrice As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosPrice, MainHistoryOpenPosition.OpenPrice)
                Dim PosComment As String = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosComment, MainHistoryOpenPosition.Comment)

                Dim update As New MultiManualNewPosition
                ' An unchanged field is sent as Nothing so that only edits go in the update. IIf
                ' evaluates both of its branches, so Decimal.Parse runs even when the amount or
                ' price is unchanged.
                update.PosAmount = IIf(PosAmount = DropDownAmount.Text, Nothing, Decimal.Parse(DropDownAmount.Text))
                update.PosComment = IIf(PosComment = txtComment.Text, Nothing, txtComment.Text)
                ' The stored time is converted FromServer before it is compared with the picker.
                ' Only a real change is converted back ToServer and sent.
                update.PosDate = IIf(mGeneral.FormatSystemDateTime(PosDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True) = vPosDate, Nothing, mGeneral.FormatSystemDateTime(vPosDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True))
                update.PosPrice = IIf(PosPrice = txtPrice.Text, Nothing, Decimal.Parse(txtPrice.Text))
                update.PosType = IIf(PosTrxType = DropDownBuySell.SelectedValue, Nothing, DropDownBuySell.SelectedValue)
                update.TicketId = UpdatedPositionId
                ' In update mode FillComms offers no Auto item, so Auto appears here only if it is
                ' typed. Auto and an unchanged commission are both sent as Nothing.
                If DropDownOpenCommission.Text = My.Resources.GeneralStrings.AutoCalculate OrElse PosCommission = DropDownOpenCommission.Text Then
                    update.PosOpenCommission = Nothing
                Else
                    update.PosOpenCommission = Decimal.Parse(DropDownOpenCommission.Text)
                End If

                mServer.RequestUpdateOpenPosition(update, Me)
                update.Dispose()


            End If
            ' Add is disabled once a request has gone out. ValidateData, which runs on any field
            ' change, can turn it back on.
            FreezeUnFreezeControls(True)
        End If
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Exits at once unless the logged user is a Dealer or a Department user, or while a user
    ''' selection is in progress.
    ''' </summary>
    Public Sub ShowForm(ByVal UserId As String, ByVal selectedCurrencyId As Long, ByVal Name As String, ByVal AddOrUpdate As General.New_Update_Enum, Optional ByVal vPositionId As String = "")
        If (mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False) And (mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False) Then Exit Sub
        If mGeneral.isSelectingUser = True Then Exit Sub

        txtPrice.Maximum = Decimal.MaxValue
        ' The fill order matters. FillAmounts reads the currency that FillCurrencies has just
        ' selected, and passes 0 when none is selected, which leaves no policy entry and so the
        ' default bounds. FillComms adds the Auto item only in new mode.
        FillTypes()
        mGeneral.FillUsers(New Dictionary(Of RadDropDownList, Long) From {{DropDownUsers, UserId}})
        FillCurrencies(selectedCurrencyId)
        FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
        FillComms(AddOrUpdate)

        RequiredUserID = UserId

        ' In new mode the title, mode and time are set before the policy check. When the policy
        ' forbids manual opening, the method stops before Show, so the form is not shown.
        If AddOrUpdate = General.New_Update_Enum._New Then

            Me.Text = My.Resources.GeneralStrings.ManualNewPosition & " - " & My.Resources.GeneralStrings.User & " " & "(" & Name & ")"

            btnAdd.Tag = cGeneralStrings.Add
            DropDownCurrencies.Enabled = True
            DropDownUsers.Enabled = True
            RefreshDateTimeTools(mGeneral.AppNow)

            If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then

                If mGeneral.loggedDealerGenericPolicy.CanOpenCloseMannualPosition = False Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManualOpen)
                    Exit Sub
                End If

            End If


        Else
            ' Update mode checks the update permission first, then loads the position from open
            ' positions or history. If neither has it, a message is shown and the form is not
            ' opened.
            UpdatedPositionId = vPositionId

            Dim MainOpenPosition As OpenPosition = Nothing
            Dim MainHistoryOpenPosition As History = Nothing


            If mGeneral.loggedDealerGenericPolicy IsNot Nothing Then

                If mGeneral.loggedDealerGenericPolicy.CanUpdateDeletePosition = False Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoUpdateOpen)
                    Exit Sub
                End If
            End If
            If mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(UpdatedPositionId) Then
                MainOpenPosition = mGeneral.vSelectedUser.OpenPositionsDic(UpdatedPositionId)
            End If
            If MainOpenPosition Is Nothing Then
                If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Open)) Then
                    MainHistoryOpenPosition = mGeneral.vSelectedUser.HistoryDic(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Open))
                End If
                If MainHistoryOpenPosition Is Nothing Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.OpenPositionNotAvailable)
                    Exit Sub
                End If
            End If
            Dim PosDate As DateTime = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosDate, MainHistoryOpenPosition.DateTime)
            Dim PosCurrencyId As Long = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosCurrencyId, MainHistoryOpenPosition.CurrencyId)
            Dim PosTrxType As General.NewPosition_Enum = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosType, IIf(MainHistoryOpenPosition.Type.ToLower = "buy", General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell))
            Dim PosAmount As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosAmount, MainHistoryOpenPosition.Amount)
            Dim PosCommission As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosOpenCommission, MainHistoryOpenPosition.Commission)
            Dim PosPrice As Decimal = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosPrice, MainHistoryOpenPosition.OpenPrice)
            Dim PosComment As String = If(MainOpenPosition IsNot Nothing, MainOpenPosition.PosComment, MainHistoryOpenPosition.Comment)


            Me.Text = My.Resources.GeneralStrings.UpdateOpenPosition & " " & "(" & UpdatedPositionId & ")" & " " & My.Resources.GeneralStrings.User & " " & "(" & Name & ")"

            btnAdd.Tag = cGeneralStrings.Update
            DropDownCurrencies.Enabled = False
            DropDownUsers.Enabled = False

            ' Updates keep the stored open time, so the live-time refresh is turned off.
            chkCustomized.Checked = False
            TPTrxTime.Value = mGeneral.FormatSystemDateTime(PosDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            ' The currency is set before the amount and price because a currency change runs
            ' SetPrice and FillAmounts, which would overwrite them. In update mode a side change
            ' does not run SetPrice, so setting the side does not touch the price.
            DropDownCurrencies.SelectedValue = PosCurrencyId
            DropDownBuySell.SelectedValue = PosTrxType
            DropDownAmount.Text = PosAmount
            DropDownOpenCommission.Text = PosCommission
            txtPrice.Text = PosPrice
            ' Price precision follows the symbol when it is known; otherwise
            ' SetDecimalAndIncrement falls back to its default of 5 places.
            If mGeneral.symbolsDic.ContainsKey(PosCurrencyId) Then
                SetDecimalAndIncrement(mGeneral.symbolsDic(PosCurrencyId))
            Else
                SetDecimalAndIncrement(Nothing)
            End If
            txtComment.Text = IIf(PosComment Is Nothing, "", PosComment)

        End If

        ' The checks run before the form is shown, so Add starts out disabled when the loaded
        ' values fail them.
        ValidateData()

        ApplyCommissionAsPremium()

        ' The form is owned by frmMDI and is shown only once; a later call only refreshes the
        ' fields.
        If Me.Visible = False Then
            Me.Show(frmMDI)
        End If
        ' Turns the refresh timer on or off to match the checkbox, as set for this mode.
        ValidateDateTime()
    End Sub

    ''' <summary>
    ''' Only the label text changes between premium and commission; the value sent to the server is
    ''' the same either way.
    ''' </summary>
    Private Sub ApplyCommissionAsPremium()
        If mGeneral.CommissionAsPremium = True Then
            lblOpenCommission.Text = My.Resources.GeneralStrings.Prem
            Exit Sub
        End If
        lblOpenCommission.Text = My.Resources.GeneralStrings.Com
    End Sub

    Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        ' True disables Add and False enables it.
        btnAdd.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Rebinds the currency list from symbolsDic. It keeps only used symbols of the Currency type
    ''' and leaves out the super-root currency. If no symbols match, the list is left unbound and
    ''' empty.
    ''' </summary>
    Public Sub FillCurrencies(Optional ByVal currencyId As Long = 0)
        Dim CurrentCurrency As Long = 0
        ' The current selection is saved before the list is unbound, so it can be restored after
        ' the rebind.
        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            CurrentCurrency = DropDownCurrencies.SelectedValue
        End If
        DropDownCurrencies.DataSource = Nothing
        Dim dic As Dictionary(Of Long, Currency) = (From Cur In mGeneral.symbolsDic
                                                   Where Cur.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency And Cur.Value.Used = True _
                         And Cur.Value.CurrencyId <> mGeneral.SuperRootCurrencyID
                                                   Select Cur).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If dic.Count = 0 Then
            dic = Nothing
            Exit Sub
        End If

        ' The binding source lists KeyValuePair entries, so the members are paths into Value.
        DropDownCurrencies.DisplayMember = "Value.CurrencyName"
        DropDownCurrencies.ValueMember = "Value.CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(dic, Nothing)
        ' The requested id is selected first, and a saved earlier selection then takes its place.
        ' For example, with 5 saved, 7 requested and both present, 5 ends up selected. If the
        ' saved id is gone, a note tells the user that the currency was changed.
        If dic.ContainsKey(currencyId) Then
            DropDownCurrencies.SelectedValue = currencyId
        End If
        If CurrentCurrency <> 0 Then
            If dic.ContainsKey(CurrentCurrency) Then
                DropDownCurrencies.SelectedValue = CurrentCurrency
            Else
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)
            End If
        End If
        dic = Nothing
    End Sub

    ''' <summary>
    ''' Bounds default to 0 and 100 when the selected user's currency policy has no entry for this
    ''' currency.
    ''' </summary>
    Sub FillAmounts(ByVal currencyId As Long)
        Dim MinimumAmountPerDeal As Decimal = 0
        Dim MaximumAmountPerDeal As Decimal = 100

        Dim vClientCurrencyPolicy As ClientCurrenciesPolicy = mGeneral.vSelectedUser.CurrencyPolicy
        If vClientCurrencyPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then

            Dim vClientCurrencyPolicyDetails As ClientCurrenciesPolicyDetails = vClientCurrencyPolicy.CurrenciesPropsDic(currencyId)
            MinimumAmountPerDeal = vClientCurrencyPolicyDetails.MinimumAmountPerDeal
            MaximumAmountPerDeal = vClientCurrencyPolicyDetails.MaximumAmountPerDeal
        End If

        DropDownAmount.Items.Clear()

        ' Only values inside the bounds are offered. For example, a minimum of 0.5 and a maximum
        ' of 3 give 0.5 to 0.9 followed by 1, 2 and 3. The Decimal step keeps the tenths exact.
        For i As Decimal = 0.1D To 0.9D Step 0.1D
            If MinimumAmountPerDeal <= i And MaximumAmountPerDeal >= i Then DropDownAmount.Items.Add(i)
        Next
        For i As Integer = 1 To 100 Step 1
            If MinimumAmountPerDeal <= i And MaximumAmountPerDeal >= i Then DropDownAmount.Items.Add(i)
        Next

        ' The amount starts at the policy minimum, or at 0.1 when the minimum is 0.
        If MinimumAmountPerDeal <> 0 Then
            DropDownAmount.Text = MinimumAmountPerDeal
        Else
            DropDownAmount.Text = 0.1
        End If


        ' These are kept for ValidateData. A minimum of 0 skips the minimum check, and a maximum
        ' of 0 skips the maximum check.
        currentCurrencyMinPD = MinimumAmountPerDeal
        currentCurrencyMaxPD = MaximumAmountPerDeal
    End Sub

    ''' <summary>
    ''' Auto is offered only for new positions. In update mode index 0 is therefore 0.1, which
    ''' ShowForm then overwrites with the stored commission.
    ''' </summary>
    Sub FillComms(ByVal AddOrUpdate As General.New_Update_Enum)
        DropDownOpenCommission.Items.Clear()
        If AddOrUpdate = General.New_Update_Enum._New Then
            DropDownOpenCommission.Items.Add(My.Resources.GeneralStrings.AutoCalculate)
        End If
        For i As Double = 0.1 To 0.9 Step 0.1
            DropDownOpenCommission.Items.Add(i)
        Next
        For i As Integer = 1 To 100 Step 1
            DropDownOpenCommission.Items.Add(i)
        Next


        DropDownOpenCommission.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The Buy/Sell list is bound with the enum as its value, so SelectedValue compares directly
    ''' with NewPosition_Enum.
    ''' </summary>
    Sub FillTypes()
        DropDownBuySell.DataSource = Nothing
        Dim dic As New Dictionary(Of General.NewPosition_Enum, String)
        dic.Add(General.NewPosition_Enum.Buy, My.Resources.GeneralStrings.Buy)
        dic.Add(General.NewPosition_Enum.Sell, My.Resources.GeneralStrings.Sell)
        DropDownBuySell.DisplayMember = "Value"
        DropDownBuySell.ValueMember = "Key"
        DropDownBuySell.DataSource = New BindingSource(dic, Nothing)
        dic = Nothing
    End Sub

    ''' <summary>
    ''' Ticking or clearing the checkbox starts or stops the timer that keeps the trade time live.
    ''' </summary>
    Private Sub ChkCustomized_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles chkCustomized.ToggleStateChanged
        ValidateDateTime()
    End Sub

    ''' <summary>
    ''' Each tick overwrites the picker with the application's current time.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        RefreshDateTimeTools(mGeneral.AppNow)
    End Sub
    Private Sub RefreshDateTimeTools(ByVal DateTime As Date)
        TPTrxTime.Value = DateTime
    End Sub

    Private Sub ValidateDateTime()
        If chkCustomized.Checked Then
            TimerRefresh.Enabled = True
        Else
            TimerRefresh.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Focusing the picker clears the checkbox, which stops the timer so the user's edit is not
    ''' overwritten.
    ''' </summary>
    Private Sub TPTrxTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TPTrxTime.GotFocus
        chkCustomized.Checked = False
    End Sub


    Private Sub CalendarTrxDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        chkCustomized.Checked = False
    End Sub


    ''' <summary>
    ''' A new currency updates the unit label, the price and the amount list. A currency missing
    ''' from symbolsDic exits before ValidateData runs.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged
        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            Dim SelectedCurrency As Currency = Nothing
            If mGeneral.symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then
                SelectedCurrency = mGeneral.symbolsDic(DropDownCurrencies.SelectedValue)
            End If
            If SelectedCurrency IsNot Nothing Then
                lblUnit.Text = mGeneral.GetAmountUnitName(SelectedCurrency.AmountUnitId)
                SetPrice()
                FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
            Else
                Exit Sub
            End If
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Only new positions follow the market price; in update mode a side change keeps the price
    ''' that was loaded.
    ''' </summary>
    Private Sub DropDownBuySell_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownBuySell.SelectedIndexChanged
        If btnAdd.Tag = cGeneralStrings.Add Then
            SetPrice()
        End If

    End Sub

    ''' <summary>
    ''' A buy is priced at the currency's Ask and a sell at its Bid. The price box precision is set
    ''' to match the currency.
    ''' </summary>
    Private Sub SetPrice()
        If DropDownBuySell.Items.Count > 0 And DropDownBuySell.SelectedValue IsNot Nothing And DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            Dim SelectedCurrency As Currency = Nothing
            If mGeneral.symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then
                SelectedCurrency = mGeneral.symbolsDic(DropDownCurrencies.SelectedValue)
            End If
            If SelectedCurrency IsNot Nothing Then
                If DropDownBuySell.SelectedValue = General.NewPosition_Enum.Buy Then
                    txtPrice.Text = SelectedCurrency.Ask
                    SetDecimalAndIncrement(SelectedCurrency)
                ElseIf DropDownBuySell.SelectedValue = General.NewPosition_Enum.Sell Then
                    txtPrice.Text = SelectedCurrency.Bid
                    SetDecimalAndIncrement(SelectedCurrency)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The increment is TickDigits × 10^-DecimalDigits. For example, TickDigits 5 with
    ''' DecimalDigits 4 gives 0.0005. When TickDigits is 0 the increment stays at 1.
    ''' </summary>
    Private Sub SetDecimalAndIncrement(ByVal selectedCurrency As Currency)
        If selectedCurrency IsNot Nothing Then
            Dim Increment As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then Increment = (selectedCurrency.TickDigits * (10 ^ (selectedCurrency.DecimalDigits * (-1))))
            txtPrice.DecimalPlaces = selectedCurrency.DecimalDigits
            txtPrice.Increment = Increment
        Else
            txtPrice.DecimalPlaces = 5
            txtPrice.Increment = 0.00001D
        End If

    End Sub

    ''' <summary>
    ''' Sets Add's enabled state from the current field values. ShowForm, the currency handler and
    ''' each TextChanged handler below call it.
    ''' </summary>
    Public Sub ValidateData()
        ' Add is disabled when any of these hold: no currency or side, an amount that is
        ' non-numeric, zero or less, below a nonzero minimum or above a nonzero maximum, a
        ' commission that is neither
        ' numeric nor Auto, a negative commission, or a non-numeric or negative price. Each CDbl
        ' runs only after its guard passes.
        If DropDownCurrencies.Text = "" Or DropDownBuySell.Text = "" Or DropDownCurrencies.SelectedValue Is Nothing Or (Not IsNumeric(DropDownAmount.Text) OrElse CDbl(DropDownAmount.Text) <= 0 OrElse (currentCurrencyMinPD <> 0 AndAlso CDbl(DropDownAmount.Text) < currentCurrencyMinPD) OrElse (currentCurrencyMaxPD <> 0 AndAlso CDbl(DropDownAmount.Text) > currentCurrencyMaxPD)) Or (Not IsNumeric(DropDownOpenCommission.Text) And DropDownOpenCommission.Text <> My.Resources.GeneralStrings.AutoCalculate) OrElse (DropDownOpenCommission.Text <> My.Resources.GeneralStrings.AutoCalculate AndAlso CDbl(DropDownOpenCommission.Text) < 0.0) Or (Not IsNumeric(txtPrice.Text) OrElse CDbl(txtPrice.Text) < 0.0) Then
            btnAdd.Enabled = False
        Else
            btnAdd.Enabled = True
        End If
    End Sub

    Private Sub DropDownAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownBuySell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownBuySell.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCurrencies_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownOpenCommission_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownOpenCommission.TextChanged
        ValidateData()
    End Sub

    Private Sub txtPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' In new mode the title follows the chosen user. With no selection it falls back to the
    ''' selected user's node text.
    ''' </summary>
    Private Sub DropDownUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownUsers.SelectedIndexChanged
        If btnAdd.Tag = cGeneralStrings.Add Then
            If DropDownUsers.SelectedValue IsNot Nothing Then
                Me.Text = My.Resources.GeneralStrings.ManualNewPosition & " - " & My.Resources.GeneralStrings.User & " " & "(" & DropDownUsers.SelectedItem.Text & ")"
            Else
                Me.Text = My.Resources.GeneralStrings.ManualNewPosition & " - " & My.Resources.GeneralStrings.User & " " & "(" & mGeneral.usersDictionary(mGeneral.vSelectedUser.UserId).NodeText & ")"
            End If

        End If

    End Sub

    Private Sub DropDownUsers_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownUsers.TextChanged
        If btnAdd.Tag = cGeneralStrings.Add Then
            ' When the typed text does not match a list item, the title falls back to the selected
            ' user.
            If DropDownUsers.Items.Contains(DropDownUsers.Text) = False Then
                Me.Text = My.Resources.GeneralStrings.ManualNewPosition & " - " & My.Resources.GeneralStrings.User & " " & "(" & mGeneral.usersDictionary(mGeneral.vSelectedUser.UserId).NodeText & ")"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Together with the Closed handler this keeps the time of day when a date is picked from the
    ''' popup.
    ''' </summary>
    Private Sub TPTrxTime_Opened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TPTrxTime.Opened
        LastSelectedTimeSpan = TPTrxTime.Value.TimeOfDay
    End Sub


    Private Sub TPTrxTime_Closed(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxTime.Closed
        ' Only the date is taken from the popup. The saved hours, minutes and seconds are put
        ' back, and the milliseconds become 0.
        TPTrxTime.Value = New DateTime(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub DropDownAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DropDownAmount.KeyPress
        ' Key filtering is left to mGeneral, which keeps letters out of the amount field.
        mGeneral.DontAllowLettersOnTextKeyPress(DropDownAmount, sender, e)
    End Sub

End Class
