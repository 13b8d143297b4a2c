' Handles the form's price stepping, default order prices and order validation. Buttons, labels
' and the Up/Down keys change the close amount by 0.1 or 0.01, and change the entry, take-profit
' and stop-loss prices by one tick. An empty price box is first filled with a default built from
' the selected currency's quotes and the user's offset policy for that currency. Any change to the
' amount, a price, the currency or an order-type option re-runs ValidateData, which turns the open
' and close buttons on or off. Close-all-by-hedge copies the open positions and passes the copies
' to a background thread.
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking

Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Private Sub DropDownCloseAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DropDownCloseAmount.KeyPress
        DontAllowLettersOnTextKeyPress(DropDownCloseAmount, sender, e)
    End Sub
    Private Sub frmMarketTrading_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form takes itself out of the currency's PopupForms before disposing it. Clearing the
        ' field afterwards makes IncreasePrice, which checks selectedCurrency IsNot Nothing, exit
        ' at once.
        If selectedCurrency IsNot Nothing Then
            selectedCurrency.PopupForms.Remove(Me)
            selectedCurrency.Dispose()

            selectedCurrency = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Adds amount to the number shown in the dropdown. Empty or non-numeric text counts as 0, so
    ''' +0.1 on a blank box gives 0.1. There is no lower bound: -0.01 from 0 writes -0.01, and
    ''' ValidateData then rejects it because the close amount must be above 0.
    ''' </summary>
    Private Sub IncreaseAmount(amount As Decimal, dropdown As RadDropDownList)
        If dropdown Is Nothing Then Exit Sub

        Dim currentAmount As Decimal = 0

        If IsNumeric(dropdown.Text) Then
            ' The implicit String-to-Decimal conversion only runs once IsNumeric has accepted the
            ' text.
            currentAmount = dropdown.Text
        End If
        currentAmount += amount
        dropdown.Text = currentAmount
    End Sub
    ''' <summary>
    ''' Moves a price one tick up or down. For the entry, TP and SL boxes, the matching FillDefault
    ''' function runs first. If it reports that it filled the box, that press only inserts the
    ''' default and does not step.
    ''' </summary>
    Private Sub IncreasePrice(textbox As RadTextBox, IsPlus As Boolean)
        If textbox Is Nothing Or selectedCurrency Is Nothing Then Exit Sub
        If (textbox Is txtEntryPrice) Then
            If FillDefaultEntryPrice() Then Exit Sub

        ElseIf (textbox Is txtTP) Then
            If FillDefaultTPPrice() Then Exit Sub


        ElseIf (textbox Is txtSL) Then
            If FillDefaultSLPrice() Then Exit Sub

        End If

        ' Tick size is TickDigits × 10^-DecimalDigits. For example, TickDigits 5 with
        ' DecimalDigits 5 gives 0.00005. A TickDigits of 0 or less falls back to a step of 1.
        Dim tickPrice As Decimal = 1
        If selectedCurrency.TickDigits > 0 Then
            tickPrice = CDec(selectedCurrency.TickDigits * 10 ^ (selectedCurrency.DecimalDigits * (-1)))
        End If

        Dim currentPrice As Decimal = 0
        ' Empty text, for example when no policy entry let a default be filled, starts from 0.
        ' Minus then goes negative and is dropped, while plus writes one tick.
        If IsNumeric(textbox.Text) Then
            currentPrice = textbox.Text
        End If
        If IsPlus Then
            currentPrice += tickPrice
        Else
            currentPrice -= tickPrice
        End If

        ' A step that would go below zero is ignored and the text stays as it was, but the text is
        ' still selected afterwards.
        If currentPrice >= 0 Then
            textbox.Text = currentPrice
        End If
        SelectTextInside(textbox)
    End Sub
    Private Sub BtnClosePlusTen_Click(sender As Object, e As EventArgs) Handles btnClosePlusTen.Click
        ' The "Ten" buttons step by 10^-1 = 0.1 and the "Hundred" buttons by 10^-2 = 0.01, in
        ' either direction.
        IncreaseAmount(CDec(10 ^ (-1)), DropDownCloseAmount)
    End Sub
    Private Sub BtnClosePlusHundred_Click(sender As Object, e As EventArgs) Handles btnClosePlusHundred.Click
        IncreaseAmount(CDec(10 ^ (-2)), DropDownCloseAmount)
    End Sub
    Private Sub BtnCloseMinusHundred_Click(sender As Object, e As EventArgs) Handles btnCloseMinusHundred.Click
        IncreaseAmount(-CDec(10 ^ (-2)), DropDownCloseAmount)
    End Sub
    Private Sub BtnCloseMinusTen_Click(sender As Object, e As EventArgs) Handles btnCloseMinusTen.Click
        IncreaseAmount(-CDec(10 ^ (-1)), DropDownCloseAmount)
    End Sub
    Private Sub BtnPlusEntryPrice_Click(sender As Object, e As EventArgs) Handles btnPlusPendingPrice.Click
        ' The plus and minus controls for entry, TP and SL all go through IncreasePrice, so a
        ' first press on an empty box gets the default instead of a step.
        IncreasePrice(txtEntryPrice, True)
    End Sub
    Private Sub BtnMinusEntryPrice_Click(sender As Object, e As EventArgs) Handles btnMinusPendingPrice.Click
        IncreasePrice(txtEntryPrice, False)
    End Sub
    Private Sub LblPlusTP_Click(sender As Object, e As EventArgs) Handles lblPlusTP.Click
        IncreasePrice(txtTP, True)
    End Sub
    Private Sub LblMinusTP_Click(sender As Object, e As EventArgs) Handles lblMinusTP.Click
        IncreasePrice(txtTP, False)
    End Sub
    Private Sub LblPlusSL_Click(sender As Object, e As EventArgs) Handles lblPlusSL.Click
        IncreasePrice(txtSL, True)
    End Sub
    Private Sub txtEntryPrice_GotFocus(sender As Object, e As EventArgs) Handles txtEntryPrice.GotFocus
        ' The return value is ignored here; focusing an empty entry box just pre-fills the
        ' default.
        FillDefaultEntryPrice()
    End Sub
    ''' <summary>
    ''' Returns True only when it handled an empty entry box for a currency that has an entry in the
    ''' user's CurrenciesPropsDic. It reads selectedCurrency.CurrencyId with no null check, so
    ''' selectedCurrency must already be set.
    ''' </summary>
    Private Function FillDefaultEntryPrice() As Boolean
        If txtEntryPrice.Text = "" AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            ' currencyTick is one unit of the last decimal place, e.g. DecimalDigits 3 gives
            ' 0.001. LimitOffset and StopOffset are counts of these units.
            Dim currencyTick As Decimal = 10 ^ (-selectedCurrency.DecimalDigits)

            Dim OffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset * currencyTick
            Dim StopOffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset * currencyTick
            Dim OffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffsetType
            Dim StopOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffsetType
            Dim tickPrice As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                tickPrice = selectedCurrency.TickDigits * currencyTick
            End If

            ' The extra tickPrice puts the default strictly beyond the limit ValidateData enforces
            ' with < or >. Example, buy limit with Fixed: Ask 1.2345, LimitOffset 10,
            ' DecimalDigits 4, TickDigits 1 gives 1.2345 - 0.0010 - 0.0001 = 1.2334. With the
            ' other offset type, the price is measured from Low or High instead of Ask or Bid. IIf
            ' evaluates both formatted prices and keeps one.
            If optBuyLimit.IsChecked Then
                txtEntryPrice.Text = IIf(OffsetType = General.OffsetType_Enum.Fixed, selectedCurrency.FormatPriceDigits(selectedCurrency.Ask - OffsetPrice - tickPrice), selectedCurrency.FormatPriceDigits(selectedCurrency.Low - OffsetPrice - tickPrice))
            ElseIf optBuyStop.IsChecked Then
                txtEntryPrice.Text = IIf(StopOffsetType = General.OffsetType_Enum.Fixed, selectedCurrency.FormatPriceDigits(selectedCurrency.Ask + StopOffsetPrice + tickPrice), selectedCurrency.FormatPriceDigits(selectedCurrency.High + StopOffsetPrice + tickPrice))
            ElseIf optSellLimit.IsChecked Then
                txtEntryPrice.Text = IIf(OffsetType = General.OffsetType_Enum.Fixed, selectedCurrency.FormatPriceDigits(selectedCurrency.Bid + OffsetPrice + tickPrice), selectedCurrency.FormatPriceDigits(selectedCurrency.High + OffsetPrice + tickPrice))
            ElseIf optSellStop.IsChecked Then
                txtEntryPrice.Text = IIf(StopOffsetType = General.OffsetType_Enum.Fixed, selectedCurrency.FormatPriceDigits(selectedCurrency.Bid - StopOffsetPrice - tickPrice), selectedCurrency.FormatPriceDigits(selectedCurrency.Low - StopOffsetPrice - tickPrice))
            End If
            ' If no order-type option is checked, the box stays empty but True is still returned,
            ' so IncreasePrice still skips its step.
            SelectTextInside(txtEntryPrice)
            FillDefaultEntryPrice = True

        Else
            FillDefaultEntryPrice = False
        End If


    End Function
    ''' <summary>
    ''' Fills TP only when TP is empty and the entry price is numeric. Buy types add LimitOffset
    ''' plus one tick to the entry; sell types subtract them. Example: entry 1.2334, offset 0.0010,
    ''' tick 0.0001 gives a buy TP of 1.2345. That passes ValidateData's strict check that TP is
    ''' above entry + LimitOffset.
    ''' </summary>
    Private Function FillDefaultTPPrice() As Boolean
        If txtTP.Text = "" AndAlso txtEntryPrice.Text <> "" AndAlso IsNumeric(txtEntryPrice.Text) AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            Dim currencyTick As Decimal = 10 ^ (-selectedCurrency.DecimalDigits)

            Dim OffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset * currencyTick
            Dim tickPrice As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                tickPrice = selectedCurrency.TickDigits * currencyTick
            End If

            If optBuyLimit.IsChecked Or optBuyStop.IsChecked Then
                txtTP.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) + OffsetPrice + tickPrice)
            ElseIf optSellLimit.IsChecked Or optSellStop.IsChecked Then
                txtTP.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) - OffsetPrice - tickPrice)
            End If
            SelectTextInside(txtTP)
            FillDefaultTPPrice = True
        Else
            FillDefaultTPPrice = False
        End If

    End Function
    ''' <summary>
    ''' Works like FillDefaultTPPrice but uses StopOffset and moves the other way. A buy SL is entry
    ''' - StopOffset - tick, which satisfies ValidateData's check that SL is below entry -
    ''' StopOffset.
    ''' </summary>
    Private Function FillDefaultSLPrice() As Boolean
        If txtSL.Text = "" AndAlso txtEntryPrice.Text <> "" AndAlso IsNumeric(txtEntryPrice.Text) AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            Dim currencyTick As Decimal = 10 ^ (-selectedCurrency.DecimalDigits)

            Dim OffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset * currencyTick
            Dim tickPrice As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                tickPrice = selectedCurrency.TickDigits * currencyTick
            End If

            If optBuyLimit.IsChecked Or optBuyStop.IsChecked Then
                txtSL.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) - OffsetPrice - tickPrice)
            ElseIf optSellLimit.IsChecked Or optSellStop.IsChecked Then
                txtSL.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) + OffsetPrice + tickPrice)
            End If
            SelectTextInside(txtSL)
            FillDefaultSLPrice = True
        Else
            FillDefaultSLPrice = False
        End If
    End Function
    Private Sub txtSL_GotFocus(sender As Object, e As EventArgs) Handles txtSL.GotFocus
        ' The return value is ignored here, as on the other GotFocus handlers; focus only
        ' pre-fills.
        FillDefaultSLPrice()

    End Sub
    Private Sub txtTP_GotFocus(sender As Object, e As EventArgs) Handles txtTP.GotFocus
        FillDefaultTPPrice()
    End Sub
    ''' <summary>
    ''' Computes two flags, one for placing an order and one for closing, and applies them to the
    ''' buttons at the end. Both stay False unless a currency is selected in DropDownCurrencies. Val
    ''' reads the leading number in the text, and IsNumeric guards it first.
    ''' </summary>
    Private Sub ValidateData()
        Dim CanSetNewOrder As Boolean = DropDownCurrencies.SelectedValue IsNot Nothing, CanClose As Boolean = DropDownCurrencies.SelectedValue IsNot Nothing
        If CanSetNewOrder Then

            ' The amount must be above 0, within currentCurrencyMinPD..currentCurrencyMaxPD, and
            ' accepted by ValidateAmountMultiplication against the minimum.
            CanSetNewOrder = DropDownAmount.Text <> "" AndAlso IsNumeric(DropDownAmount.Text) AndAlso Val(DropDownAmount.Text) > 0 AndAlso Val(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso Val(DropDownAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(CDec(Val(DropDownAmount.Text)), currentCurrencyMinPD)
            ' Market orders stop after the amount checks. Pending orders also need a positive
            ' entry price that isValidTickDigits accepts. SL and TP may be left empty, but if
            ' filled they must pass the same checks.
            If CanSetNewOrder AndAlso optPendingOrder.IsChecked Then
                CanSetNewOrder = txtEntryPrice.Text <> "" AndAlso IsNumeric(txtEntryPrice.Text) AndAlso Val(txtEntryPrice.Text) > 0 AndAlso isValidTickDigits(CDec(Val(txtEntryPrice.Text)), selectedCurrency) AndAlso
                    (txtSL.Text = "" OrElse (IsNumeric(txtSL.Text) AndAlso Val(txtSL.Text) > 0 AndAlso isValidTickDigits(CDec(Val(txtSL.Text)), selectedCurrency))) AndAlso
                    (txtTP.Text = "" OrElse (IsNumeric(txtTP.Text) AndAlso Val(txtTP.Text) > 0 AndAlso isValidTickDigits(CDec(Val(txtTP.Text)), selectedCurrency)))
                ' If the user's policy has no entry for this currency, the offset checks below are
                ' skipped and the result above stands.
                If CanSetNewOrder AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
                    Dim currencyTick As Decimal = 10 ^ (-selectedCurrency.DecimalDigits)

                    Dim OffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset * currencyTick
                    Dim StopOffsetPrice As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset * currencyTick
                    Dim OffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffsetType
                    Dim StopOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffsetType
                    ' Each order type must lie strictly beyond the quote plus or minus its offset.
                    ' Example, buy stop with Fixed: Ask 1.2345 and StopOffset 0.0010 means the
                    ' entry must be above 1.2355. With the other offset type, the limit is
                    ' measured from High or Low.
                    If optBuyLimit.IsChecked Then
                        CanSetNewOrder = IIf(OffsetType = General.OffsetType_Enum.Fixed, Val(txtEntryPrice.Text) < (selectedCurrency.Ask - OffsetPrice), Val(txtEntryPrice.Text) < (selectedCurrency.Low - OffsetPrice))
                    ElseIf optBuyStop.IsChecked Then
                        CanSetNewOrder = IIf(StopOffsetType = General.OffsetType_Enum.Fixed, Val(txtEntryPrice.Text) > (selectedCurrency.Ask + StopOffsetPrice), Val(txtEntryPrice.Text) > (selectedCurrency.High + StopOffsetPrice))
                    ElseIf optSellLimit.IsChecked Then
                        CanSetNewOrder = IIf(OffsetType = General.OffsetType_Enum.Fixed, Val(txtEntryPrice.Text) > (selectedCurrency.Bid + OffsetPrice), Val(txtEntryPrice.Text) > (selectedCurrency.High + OffsetPrice))
                    ElseIf optSellStop.IsChecked Then
                        CanSetNewOrder = IIf(StopOffsetType = General.OffsetType_Enum.Fixed, Val(txtEntryPrice.Text) < (selectedCurrency.Bid - StopOffsetPrice), Val(txtEntryPrice.Text) < (selectedCurrency.Low - StopOffsetPrice))
                    End If

                    ' A filled SL must be more than StopOffset away from the entry, and a filled
                    ' TP more than LimitOffset away. For buy types SL is below and TP above; sell
                    ' types reverse this. An empty box skips its check.
                    If CanSetNewOrder Then
                        If txtSL.Text <> "" Then
                            If optBuyLimit.IsChecked Or optBuyStop.IsChecked Then
                                CanSetNewOrder = Val(txtSL.Text) < CDec(txtEntryPrice.Text) - StopOffsetPrice
                            ElseIf optSellLimit.IsChecked Or optSellStop.IsChecked Then
                                CanSetNewOrder = Val(txtSL.Text) > CDec(txtEntryPrice.Text) + StopOffsetPrice
                            End If
                        End If
                        If CanSetNewOrder Then
                            If txtTP.Text <> "" Then
                                If optBuyLimit.IsChecked Or optBuyStop.IsChecked Then
                                    CanSetNewOrder = Val(txtTP.Text) > CDec(txtEntryPrice.Text) + OffsetPrice
                                ElseIf optSellLimit.IsChecked Or optSellStop.IsChecked Then
                                    CanSetNewOrder = Val(txtTP.Text) < CDec(txtEntryPrice.Text) - OffsetPrice
                                End If
                            End If

                        End If
                    End If

                End If

            End If
            ' The close checks do not depend on CanSetNewOrder. The close amount gets the same
            ' range and multiple checks, then a ticket must be chosen, and for close-by-hedge a
            ' hedged ticket as well.
            CanClose = DropDownCloseAmount.Text <> "" AndAlso IsNumeric(DropDownCloseAmount.Text) AndAlso Val(DropDownCloseAmount.Text) > 0 AndAlso Val(DropDownCloseAmount.Text) <= currentCurrencyMaxPD AndAlso Val(DropDownCloseAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(CDec(Val(DropDownCloseAmount.Text)), currentCurrencyMinPD)
            If CanClose Then
                CanClose = DropDownTicketId.SelectedValue IsNot Nothing
                If CanClose AndAlso optCloseByHedge.IsChecked Then
                    CanClose = DropDownHedgedTicketId.SelectedValue IsNot Nothing
                End If
            End If
        End If

        ' Each button pair only changes while no request of its kind is in progress. While one is
        ' running, any change that re-runs validation leaves the buttons' state alone.
        If Not IsProccessingMarket Then 'Market Is Free So I can control it
            btnBuy.Enabled = CanSetNewOrder
            btnSellPlace.Enabled = CanSetNewOrder

        End If

        If Not IsProccessingClose Then
            btnClose.Enabled = CanClose
            btnCloseAllByHedge.Enabled = CanClose
        End If


    End Sub
    Private Sub DropDownAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
        ' A change of amount also notifies AccountsDropDown, if it exists, after validation has
        ' run.
        If AccountsDropDown IsNot Nothing Then
            AccountsDropDown.HandleDistributionConceptChanges()
        End If

    End Sub
    Private Sub optBuyLimit_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optBuyLimit.ToggleStateChanged
        ' Every order-type toggle re-validates, because the price rules in ValidateData depend on
        ' which option is checked.
        ValidateData()


    End Sub
    Private Sub optSellLimit_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optSellLimit.ToggleStateChanged
        ValidateData()
    End Sub
    Private Sub optBuyStop_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optBuyStop.ToggleStateChanged
        ValidateData()


    End Sub
    Private Sub optSellStop_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optSellStop.ToggleStateChanged
        ValidateData()

    End Sub
    Private Sub txtEntryPrice_TextChanged(sender As Object, e As EventArgs) Handles txtEntryPrice.TextChanged
        ValidateData()


    End Sub
    Private Sub txtTP_TextChanged(sender As Object, e As EventArgs) Handles txtTP.TextChanged
        ValidateData()
    End Sub
    Private Sub txtSL_TextChanged(sender As Object, e As EventArgs) Handles txtSL.TextChanged
        ValidateData()
    End Sub
    Private Sub DropDownCloseAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownCloseAmount.TextChanged
        ValidateData()
    End Sub
    Private Sub lblMinusSL_Click(sender As Object, e As EventArgs) Handles lblMinusSL.Click
        IncreasePrice(txtSL, False)
    End Sub
    Private Sub BtnCloseForm_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnCloseForm.LinkClicked
        Me.Close()
    End Sub
    Private Sub btnCloseAllByHedge_Click(sender As Object, e As EventArgs) Handles btnCloseAllByHedge.Click
        ' Copies the user's open buy positions and, below, the sell positions for the selected
        ' currency. The copies keep their OpenPositionsDic keys. They are built on the UI thread,
        ' so the background work gets clones and not the live dictionary entries.
        Dim OpenedBuyCLones As Dictionary(Of String, OpenPositionClone) = vSelectedUser.OpenPositionsDic.Select(Function(position) position).Where(Function(position) position.Value.PosType = General.NewPosition_Enum.Buy And position.Value.PosCurrencyId = selectedCurrency.CurrencyId).ToDictionary(Function(p) p.Key, Function(p) DirectCast(p.Value.Clone, OpenPositionClone))
        Dim OpenedSellCLones As Dictionary(Of String, OpenPositionClone) = vSelectedUser.OpenPositionsDic.Select(Function(position) position).Where(Function(position) position.Value.PosType = General.NewPosition_Enum.Sell And position.Value.PosCurrencyId = selectedCurrency.CurrencyId).ToDictionary(Function(p) p.Key, Function(p) DirectCast(p.Value.Clone, OpenPositionClone))

        ' The exit controls are frozen before the thread starts. The thread gets the clones, an
        ' empty string and this form.
        FreezeUnFreezeExitMarketControls(True)

        Dim myThread As New System.Threading.Thread(Sub() CloseAllByHedgeForSelectedUsers(OpenedBuyCLones, OpenedSellCLones, "", Me))
        ' As a background thread it will not keep the process alive after the app exits.
        myThread.IsBackground = True
        myThread.Start()

    End Sub
    ''' <summary>
    ''' Stop options are hidden only when there are no positions and the broker has
    ''' HideBuyStopSellStop set. Otherwise each option is shown if canBuy or canSell allows; this
    ''' branch never sets Visible to False. Exits without change when no broker is selected.
    ''' </summary>
    Private Sub ShowHideBuyStopSellStop(hasPositions As Boolean)

        If SelectedBroker Is Nothing Then
            Exit Sub
        End If

        Dim oldStateIsShowStopOrders = isShowStopOrders

        If hasPositions = False AndAlso SelectedBroker.HideBuyStopSellStop Then
            optBuyStop.Visible = False
            optSellStop.Visible = False
            isShowStopOrders = False
        Else
            If canBuy Then optBuyStop.Visible = True
            If canSell Then optSellStop.Visible = True
            isShowStopOrders = True
        End If

        ' The one-click grid is redrawn only when isShowStopOrders actually changed and the
        ' selected currency is the one-click currency.
        If oldStateIsShowStopOrders <> isShowStopOrders AndAlso selectedCurrency?.CurrencyId = OneClickCurrencyId Then
            dgrdOneClick.TableElement.Update(GridUINotifyAction.StateChanged)
        End If
    End Sub
    Private Sub lblClosePrice_TextChanged(sender As Object, e As EventArgs) Handles lblClosePrice.TextChanged
        ClosePricesColoring()
    End Sub
    Private Sub txtEntryPrice_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntryPrice.KeyDown
        ' The Up and Down keys step the price the same way as the plus and minus controls,
        ' including the default fill on an empty box.
        If e.KeyCode = Keys.Up Then
            IncreasePrice(txtEntryPrice, True)

        ElseIf e.KeyCode = Keys.Down Then
            IncreasePrice(txtEntryPrice, False)
        End If
    End Sub
    Private Sub txtSL_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSL.KeyDown
        If e.KeyCode = Keys.Up Then
            IncreasePrice(txtSL, True)

        ElseIf e.KeyCode = Keys.Down Then
            IncreasePrice(txtSL, False)
        End If
    End Sub
    Private Sub txtTP_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTP.KeyDown
        If e.KeyCode = Keys.Up Then
            IncreasePrice(txtTP, True)

        ElseIf e.KeyCode = Keys.Down Then
            IncreasePrice(txtTP, False)
        End If
    End Sub
    Private Sub RadTabbedFormControls_TabRemoving(sender As Object, e As RadTabbedFormControlCancelEventArgs) Handles RadTabbedFormControls.TabRemoving
        ' Every tab removal is cancelled, so tabs cannot be closed.
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Replaces the buy and sell buttons with a success button showing message, and disables the
    ''' one-click grid. Clicking that button closes the form.
    ''' </summary>
    Public Sub HandleSuccessOpenButton(Optional message As String = "")
        btnSuccessOpen.Text = message
        btnBuy.Visible = False
        btnSellPlace.Visible = False
        dgrdOneClick.Enabled = False
        btnSuccessOpen.Visible = True
    End Sub
    ''' <summary>
    ''' Does the same for the close side: it hides the close buttons, disables the SL/TP one-click
    ''' grid and shows btnSuccessClose, which closes the form.
    ''' </summary>
    Public Sub HandleSuccessCloseButton(Optional message As String = "")
        btnSuccessClose.Text = message
        btnClose.Visible = False
        btnCloseAllByHedge.Visible = False
        dgrdSLTPOneClick.Enabled = False
        btnSuccessClose.Visible = True
    End Sub
    Private Sub btnSuccessOpen_Click(sender As Object, e As EventArgs) Handles btnSuccessOpen.Click
        Me.Close()
    End Sub
    Private Sub btnSuccessClose_Click(sender As Object, e As EventArgs) Handles btnSuccessClose.Click
        Me.Close()
    End Sub

    Private Sub txtEntryPrice_Click(sender As Object, e As EventArgs) Handles txtEntryPrice.Click
        ' A click selects the whole price, so typing replaces it instead of adding to it.
        SelectTextInside(txtEntryPrice)
    End Sub

    Private Sub txtTP_Click(sender As Object, e As EventArgs) Handles txtTP.Click
        SelectTextInside(txtTP)
    End Sub

    Private Sub txtSL_Click(sender As Object, e As EventArgs) Handles txtSL.Click
        SelectTextInside(txtSL)
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ' Changing the currency re-runs validation, since both flags need a selected currency.
        ValidateData()
    End Sub

    Private Sub RadTabbedFormControls_SelectedTabChanged(sender As Object, e As EventArgs) Handles RadTabbedFormControls.SelectedTabChanged
        ' Switching tabs calls ResizeForm.
        ResizeForm()
    End Sub
End Class
