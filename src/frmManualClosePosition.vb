' Lets a dealer or department user either record a manual close of an open position or edit an
' existing close record. ShowForm is the entry point: it checks user type and policy, fills the
' amount and commission drop-downs through FillAmounts and FillComms, preloads prices from the
' open position or the history record, sets btnAdd.Tag to Add or Update, then validates and shows
' the form. Text-change handlers call ValidateData so btnAdd is enabled only while every field is
' valid. BtnAdd_Click reads the Tag to send either a create or an update request, then disables
' btnAdd. A timer keeps the transaction time at the application clock while chkCustomized is
' checked.
Imports Telerik.WinControls.UI
Imports System.Windows.Forms

Public Class frmManualClosePosition

    ''' <summary>
    ''' Set on every ShowForm call; the add path parses it with Long.Parse, so it must hold a
    ''' numeric id.
    ''' </summary>
    Public RequiredOpenPositionId As String
    ''' <summary>
    ''' Set only on the update path and used to build the history key for the close record.
    ''' </summary>
    Public UpdatedPositionId As String

    ''' <summary>
    ''' Per-deal limits for the user's currency, written by FillAmounts; ValidateData rejects
    ''' amounts below a nonzero minimum.
    ''' </summary>
    Private currentCurrencyMinPD As Decimal
    Private currentCurrencyMaxPD As Decimal
    ''' <summary>
    ''' Time of day captured when the picker popup opens, so closing the popup can restore it;
    ''' declared Object, so its member access is late bound.
    ''' </summary>
    Private LastSelectedTimeSpan As Object
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Step is TickDigits * 10^-DecimalDigits, e.g. DecimalDigits 5 and TickDigits 1 give 0.00001,
    ''' TickDigits 10 gives 0.0001; TickDigits 0 keeps a step of 1. Without a currency it falls back
    ''' to 5 decimals and a 0.00001 step.
    ''' </summary>
    Private Sub SetDecimalAndIncrement(control As RadSpinEditor, selectedCurrency As Currency)
        If selectedCurrency IsNot Nothing Then

            Dim Inc As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                Inc = selectedCurrency.TickDigits * (10 ^ (selectedCurrency.DecimalDigits * (-1)))
            End If

            control.DecimalPlaces = selectedCurrency.DecimalDigits
            control.Increment = Inc
        Else
            control.DecimalPlaces = 5
            control.Increment = 1 / 100000
        End If
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Rebuilds the picker value from its parts down to milliseconds; the new value has an
        ' unspecified DateTimeKind.
        Dim m_Date As New DateTime(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, TPTrxTime.Value.Hour, TPTrxTime.Value.Minute, TPTrxTime.Value.Second, TPTrxTime.Value.Millisecond)

        ' The Tag was set by ShowForm and selects between creating a close and updating one.
        If btnAdd.Tag = cGeneralStrings.Add Then

            Dim ManualCloseModel As New ManualCloseMarketModel With {.ManualMultiCloseMarketForm = New DisposableList(Of MultiManualClose)}

            Dim _MultiManualClose As New MultiManualClose

            ' Decimal.Parse throws on non-numeric text; this relies on ValidateData having
            ' disabled btnAdd for such input.
            _MultiManualClose.CloseAmount = Decimal.Parse(DropDownAmount.Text)
            _MultiManualClose.CloseComment = txtComment.Text
            _MultiManualClose.CloseDate = mGeneral.FormatSystemDateTime(m_Date, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True)
            _MultiManualClose.ClosePrice = Decimal.Parse(txtPrice.Text)
            _MultiManualClose.OpenTicketId = Long.Parse(RequiredOpenPositionId)
            _MultiManualClose.RefCurrencyClosePrice = Decimal.Parse(txtRefClosePrice.Text)

            ' On the add path, -1 marks the commission as auto-calculated.
            If DropDownCloseCommission.Text = My.Resources.GeneralStrings.AutoCalculate Then
                _MultiManualClose.CloseCommission = -1
            Else
                _MultiManualClose.CloseCommission = Decimal.Parse(DropDownCloseCommission.Text)
            End If


            ManualCloseModel.ManualMultiCloseMarketForm.Add(_MultiManualClose)

            ' The model is disposed as soon as the request call returns.
            mServer.RequestCreateManualClosePosition(ManualCloseModel, Me, Nothing)
            ManualCloseModel.Dispose()

        ElseIf btnAdd.Tag = cGeneralStrings.Update Then


            Dim TicketInHistory As History = Nothing

            ' Same lookup as in ShowForm; the record may have left the local history since the
            ' form opened.
            If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Close)) Then
                TicketInHistory = mGeneral.vSelectedUser.HistoryDic(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Close))
            End If


            ' Leaves btnAdd enabled so the user can retry after the note is shown.
            If TicketInHistory Is Nothing Then

                'not available on local db..
                'show not available in local db message
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.ClosePositionNotAvailable, False)

                Exit Sub


            End If

            Dim _MultiManualClose As New MultiManualClose


            _MultiManualClose.CloseTicketId = TicketInHistory.id

            ' Only changed fields are sent; an unchanged field is left as Nothing. E.g. stored
            ' amount 1.5 with text "1.5" gives Nothing, text "2" gives 2. IIf evaluates both arms,
            ' so the text is parsed even when unchanged.
            _MultiManualClose.CloseAmount = IIf(Convert.ToDouble(TicketInHistory.CloseAmount) = DropDownAmount.Text, Nothing, Decimal.Parse(DropDownAmount.Text))
            _MultiManualClose.CloseComment = IIf(TicketInHistory.Comment = txtComment.Text, Nothing, txtComment.Text)
            ' The stored server time is converted with FromServer before comparing with the picker
            ' value, while a changed date is sent in ToServer form.
            _MultiManualClose.CloseDate = IIf(CDate(mGeneral.FormatSystemDateTime(TicketInHistory.DateTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)) = m_Date, Nothing, mGeneral.FormatSystemDateTime(m_Date, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, True, False, True))

            ' AutoCalculate is not offered on update by FillComms, but if that text is present the
            ' commission is treated as unchanged.
            If DropDownCloseCommission.Text = My.Resources.GeneralStrings.AutoCalculate OrElse Convert.ToDouble(TicketInHistory.Commission) = DropDownCloseCommission.Text Then

                _MultiManualClose.CloseCommission = Nothing
            Else

                _MultiManualClose.CloseCommission = Decimal.Parse(DropDownCloseCommission.Text)

            End If

            _MultiManualClose.ClosePrice = IIf(Convert.ToDouble(TicketInHistory.ClosePrice) = txtPrice.Text, Nothing, Decimal.Parse(txtPrice.Text))
            _MultiManualClose.RefCurrencyClosePrice = IIf(Convert.ToDouble(TicketInHistory.RefCurrencyPrice) = txtRefClosePrice.Text, Nothing, Decimal.Parse(txtRefClosePrice.Text))

            ' The request object is disposed right after the call returns.
            mServer.RequestUpdateClosePosition(_MultiManualClose, Me)

            _MultiManualClose.Dispose()

        End If

        ' Disables btnAdd after either request; it is enabled again only by ValidateData or
        ' FreezeUnFreezeControls(False).
        FreezeUnFreezeControls(True)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' vOpenPositionId names the open ticket; vClosePositionId is needed only when AddOrUpdate is
    ''' Update.
    ''' </summary>
    Public Sub ShowForm(vOpenPositionId As String, Name As String, AddOrUpdate As General.New_Update_Enum, currencyId As Long, Optional vClosePositionId As String = "")


        ' Users of any other type get no action at all.
        If mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) Or mGeneral.CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then

            ' While a user is being selected the form is left untouched.
            If mGeneral.isSelectingUser = True Then
                Exit Sub
            End If

            'NOTE: this is a bug in telerik it doesnt like when decimal.max has a value with amount of zeros (ie 4 zeros) and a few decimal places
            'so we must minimize it first
            txtPrice.Maximum = Decimal.MaxValue
            txtRefClosePrice.Maximum = Decimal.MaxValue

            Dim SelectedSymbol As Currency = Nothing
            ' FillAmounts writes a default amount that is overwritten below by the position's or
            ' the record's amount.
            FillAmounts(currencyId)
            FillComms(AddOrUpdate)

            RequiredOpenPositionId = vOpenPositionId

            'Clear open price label content
            lblOpenPrice.Text = ""

            If AddOrUpdate = General.New_Update_Enum._New Then

                ' A missing policy means no permission check is made.
                If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
                    If Not mGeneral.loggedDealerGenericPolicy.CanOpenCloseMannualPosition Then
                        mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManualClose)
                        Exit Sub
                    End If
                End If

                Me.Text = My.Resources.GeneralStrings.ManualClosePosition & " (" & RequiredOpenPositionId & ") " & My.Resources.GeneralStrings.User & " (" & Name & ")"
                btnAdd.Tag = cGeneralStrings.Add

                ' Starts the time at the application clock; the timer keeps it current while
                ' chkCustomized is checked.
                RefreshDateTimeTools(mGeneral.AppNow)

                Dim OpenPositionInList As OpenPosition = Nothing

                If mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(RequiredOpenPositionId) Then
                    OpenPositionInList = mGeneral.vSelectedUser.OpenPositionsDic(RequiredOpenPositionId)
                End If

                ' If the position is not in the selected user's list, the form is not shown.
                If OpenPositionInList Is Nothing Then
                    Exit Sub
                End If

                lblOpenPrice.Text = My.Resources.GeneralStrings.OpenPrice & ": " & OpenPositionInList.PosPriceString

                If mGeneral.symbolsDic.ContainsKey(OpenPositionInList.PosCurrencyId) Then
                    SelectedSymbol = mGeneral.symbolsDic.Item(OpenPositionInList.PosCurrencyId)
                End If

                Dim refCurrency As Currency = Nothing

                If Not SelectedSymbol Is Nothing Then

                    ' Closing a Buy uses the current Bid and closing a Sell uses the Ask.
                    If OpenPositionInList.PosType = General.NewPosition_Enum.Buy Then
                        txtPrice.Text = SelectedSymbol.Bid
                    ElseIf OpenPositionInList.PosType = General.NewPosition_Enum.Sell Then
                        txtPrice.Text = SelectedSymbol.Ask
                    End If

                    If mGeneral.symbolsDic.ContainsKey(SelectedSymbol.ReferenceCurrencyId) Then
                        refCurrency = mGeneral.symbolsDic.Item(SelectedSymbol.ReferenceCurrencyId)
                    End If

                    If Not refCurrency Is Nothing Then
                        ' When the reference currency is the super-root currency, its rate is
                        ' fixed at 1.
                        If refCurrency.CurrencyId = mGeneral.SuperRootCurrencyID Then
                            txtRefClosePrice.Text = 1
                        ElseIf OpenPositionInList.PosType = General.NewPosition_Enum.Buy Then
                            txtRefClosePrice.Text = refCurrency.Bid
                        ElseIf OpenPositionInList.PosType = General.NewPosition_Enum.Sell Then
                            txtRefClosePrice.Text = refCurrency.Ask
                        End If
                    End If

                End If

                SetDecimalAndIncrement(txtPrice, SelectedSymbol)
                SetDecimalAndIncrement(txtRefClosePrice, refCurrency)

                ' The close amount defaults to the full open amount.
                DropDownAmount.Text = OpenPositionInList.PosOpenAmount

            Else

                If Not mGeneral.loggedDealerGenericPolicy Is Nothing Then
                    If Not mGeneral.loggedDealerGenericPolicy.CanUpdateDeletePosition Then
                        mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToUpdateClose)
                        Exit Sub
                    End If
                End If

                UpdatedPositionId = vClosePositionId


                Dim TicketInHistory As History = Nothing

                If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Close)) Then
                    TicketInHistory = mGeneral.vSelectedUser.HistoryDic(mGeneral.GetHistoryKey(UpdatedPositionId, General.History_Enum.Close))
                End If

                ' A missing close record leaves the form unshown.
                If TicketInHistory Is Nothing Then
                    Exit Sub
                End If


                ' Here the symbol comes from the currencyId argument, not from a position.
                If mGeneral.symbolsDic.ContainsKey(currencyId) Then
                    SelectedSymbol = mGeneral.symbolsDic.Item(currencyId)
                End If


                Me.Text = My.Resources.GeneralStrings.UpdateClosePosition & " (" & UpdatedPositionId & ") " & My.Resources.GeneralStrings.User & " (" & Name & ")"
                btnAdd.Tag = cGeneralStrings.Update

                ' Updates keep the stored close time, so the live-time refresh is turned off.
                chkCustomized.Checked = False
                TPTrxTime.Value = mGeneral.FormatSystemDateTime(TicketInHistory.DateTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)

                DropDownAmount.Text = TicketInHistory.CloseAmount

                DropDownCloseCommission.Text = TicketInHistory.Commission

                txtPrice.Text = TicketInHistory.ClosePrice

                txtComment.Text = TicketInHistory.Comment

                txtRefClosePrice.Text = TicketInHistory.RefCurrencyPrice

                ' The reference-price step follows the symbol's reference currency when it is
                ' known, else the 5-decimal fallback.
                If (Not SelectedSymbol Is Nothing) AndAlso mGeneral.symbolsDic.ContainsKey(SelectedSymbol.ReferenceCurrencyId) Then
                    SetDecimalAndIncrement(txtRefClosePrice, mGeneral.symbolsDic(SelectedSymbol.ReferenceCurrencyId))
                Else
                    SetDecimalAndIncrement(txtRefClosePrice, Nothing)
                End If

                SetDecimalAndIncrement(txtPrice, SelectedSymbol)

            End If

            If Not SelectedSymbol Is Nothing Then
                lblUnit.Text = mGeneral.GetAmountUnitName(SelectedSymbol.AmountUnitId)
            End If

            ' On update chkCustomized was unchecked, so this stops the timer and the stored time
            ' stays.
            ValidateDateTime()
            ValidateData()
            ApplyCommissionAsPremium()

            ' Shown with frmMDI as owner only when not already visible.
            If Not Me.Visible Then
                Me.Show(frmMDI)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The commission label reads premium or commission according to the global CommissionAsPremium
    ''' setting.
    ''' </summary>
    Private Sub ApplyCommissionAsPremium()
        If mGeneral.CommissionAsPremium Then
            lblOpenCommission.Text = My.Resources.GeneralStrings.Prem
        Else
            lblOpenCommission.Text = My.Resources.GeneralStrings.Com
        End If
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Without a policy entry for the currency the range is 0 to 10,000,000. Items 0.1–0.9 and
    ''' 1–100 are added only inside the range, e.g. min 0.5 and max 50 give 0.5–0.9 then 1–50, with
    ''' 0.5 as the default text.
    ''' </summary>
    Public Sub FillAmounts(currencyId As Long)
        Dim selectedUserPositionMin As Decimal = 0
        Dim selectedUserPositionMax As Decimal = 10000000

        Dim currPolicy As ClientCurrenciesPolicy = mGeneral.vSelectedUser.CurrencyPolicy
        'get selected user amounts
        If currPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
            Dim currCurrency As ClientCurrenciesPolicyDetails = currPolicy.CurrenciesPropsDic(currencyId)
            selectedUserPositionMin = currCurrency.MinimumAmountPerDeal
            selectedUserPositionMax = currCurrency.MaximumAmountPerDeal
        End If

        'fill dropdown with lessers lots depending on user open position amounts
        DropDownAmount.Items.Clear()

        ' A Decimal counter keeps the 0.1 steps exact.
        For i As Decimal = 0.1D To 0.9D Step 0.1D
            If selectedUserPositionMin <= i And selectedUserPositionMax >= i Then DropDownAmount.Items.Add(i)
        Next

        For j As Integer = 1 To 100 Step 1
            If selectedUserPositionMin <= j And selectedUserPositionMax >= j Then DropDownAmount.Items.Add(j)
        Next

        If selectedUserPositionMin <> 0 Then
            DropDownAmount.Text = selectedUserPositionMin
        Else
            ' With no minimum the default amount is 0.1.
            DropDownAmount.Text = 0.1
        End If

        currentCurrencyMinPD = selectedUserPositionMin
        currentCurrencyMaxPD = selectedUserPositionMax
    End Sub

    Public Sub FillComms(AddOrUpdate As General.New_Update_Enum)

        ' AutoCalculate is offered only when adding, so index 0 selects it on add and 0.1 on
        ' update, before the history value replaces the text.
        DropDownCloseCommission.Items.Clear()

        If AddOrUpdate = General.New_Update_Enum._New Then
            'In case adding manual close position addAutocalculate to the options
            DropDownCloseCommission.Items.Add(My.Resources.GeneralStrings.AutoCalculate)
        End If

        ' Unlike FillAmounts, this counter is a Double.
        For i As Double = 0.1 To 0.9 Step 0.1
            DropDownCloseCommission.Items.Add(i)
        Next

        For j As Integer = 1 To 100 Step 1
            DropDownCloseCommission.Items.Add(j)
        Next

        DropDownCloseCommission.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Switching the checkbox turns the live time refresh on or off.
    ''' </summary>
    Private Sub ChkCustomized_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkCustomized.ToggleStateChanged
        ValidateDateTime()
    End Sub

    Private Sub TimerRefresh_Tick(sender As Object, e As EventArgs) Handles TimerRefresh.Tick
        ' Each tick overwrites the picker with the application clock, so it runs only while
        ' chkCustomized is checked.
        RefreshDateTimeTools(mGeneral.AppNow)
    End Sub
    Private Sub RefreshDateTimeTools(DateTime As DateTime)
        TPTrxTime.Value = DateTime
    End Sub

    ''' <summary>
    ''' A checked chkCustomized means the timer is running.
    ''' </summary>
    Private Sub ValidateDateTime()
        If chkCustomized.Checked Then
            TimerRefresh.Enabled = True
        Else
            TimerRefresh.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Focusing the picker unchecks chkCustomized, stopping the timer so a manual edit is not
    ''' overwritten.
    ''' </summary>
    Private Sub TPTrxTime_GotFocus(sender As Object, e As EventArgs) Handles TPTrxTime.GotFocus
        chkCustomized.Checked = False
    End Sub

    Private Sub CalendarTrxDate_GotFocus(sender As Object, e As EventArgs)
        chkCustomized.Checked = False
    End Sub

    ''' <summary>
    ''' Disables btnAdd when the amount is non-numeric, not above zero, or below a nonzero minimum;
    ''' when the commission is neither numeric nor AutoCalculate, or is negative; when the price is
    ''' non-numeric or negative; or when the reference price is non-numeric or not above zero. E.g.
    ''' amount 0.05 with minimum 0.1 disables it.
    ''' </summary>
    Public Sub ValidateData()

        If ((Not IsNumeric(DropDownAmount.Text)) OrElse ((DropDownAmount.Text <= 0) OrElse ((currentCurrencyMinPD <> 0 AndAlso (DropDownAmount.Text < currentCurrencyMinPD))))) Or (Not IsNumeric(DropDownCloseCommission.Text) And DropDownCloseCommission.Text <> My.Resources.GeneralStrings.AutoCalculate) Or ((Not IsNumeric(txtPrice.Text)) OrElse (txtPrice.Text < 0)) OrElse ((DropDownCloseCommission.Text <> My.Resources.GeneralStrings.AutoCalculate) AndAlso (DropDownCloseCommission.Text < 0)) Or ((Not IsNumeric(txtRefClosePrice.Text)) OrElse txtRefClosePrice.Text <= 0) Then
            btnAdd.Enabled = False
        Else
            btnAdd.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Every input field revalidates on each text change.
    ''' </summary>
    Private Sub DropDownAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCloseCommission_TextChanged(sender As Object, e As EventArgs) Handles DropDownCloseCommission.TextChanged
        ValidateData()
    End Sub

    Private Sub txtPrice_TextChanged(sender As Object, e As EventArgs) Handles txtPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub txtRefClosePrice_TextChanged(sender As Object, e As EventArgs) Handles txtRefClosePrice.TextChanged
        ValidateData()
    End Sub

    Private Sub TPTrxTime_Opened(sender As Object, e As EventArgs) Handles TPTrxTime.Opened
        LastSelectedTimeSpan = TPTrxTime.Value.TimeOfDay
    End Sub
    ''' <summary>
    ''' Keeps the time captured on open, so picking a date in the popup changes only the date;
    ''' seconds are kept but milliseconds are dropped.
    ''' </summary>
    Private Sub TPTrxTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxTime.Closed
        TPTrxTime.Value = New Date(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    ''' <summary>
    ''' Filters keystrokes in the amount field through the shared helper.
    ''' </summary>
    Private Sub DropDownAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DropDownAmount.KeyPress
        mGeneral.DontAllowLettersOnTextKeyPress(DropDownAmount, sender, e)
    End Sub

End Class
