' Drives the trading form's price display and market-order entry. Choosing a symbol sets
' selectedCurrency and registers the form in that currency's PopupForms. It binds the ask and bid
' labels, then recomputes the buy and sell permissions, the info label and the price-range label,
' and resets the amount list. Each change to a price label recolors it and runs ValidateData
' again. The buy and sell buttons build one NewMarketModel. It holds one MultiNewOpenPosition per
' target account, or one for the selected user, and goes to mServer. Entry controls are then
' frozen. ConfigureCanBuyCanSell relies on FillScriptInfo running first, because that call sets
' tradingTypeCanSell.
Imports Telerik.WinControls.UI

Imports System.Math

Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "Variables"

#End Region

#Region "Prices"

    ''' <summary>
    ''' Colors the close-price label against the price an open position would close at. A Buy
    ''' position is compared on Bid and any other type on Ask. The label turns LabelsBlue only when
    ''' the current price is strictly above the last one, so an unchanged price also shows Red.
    ''' Nothing happens while the system is finalizing or when no currency or open position is
    ''' selected.
    ''' </summary>
    Public Sub ClosePricesColoring()
        If Not mGeneral.finalizingSystem AndAlso Not selectedCurrency Is Nothing AndAlso Not selectedOpenPosition Is Nothing Then
            If selectedOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                If selectedCurrency.Bid > selectedCurrency.LastBid Then
                    Me.lblClosePrice.ForeColor = SystemColors.LabelsBlue
                Else
                    Me.lblClosePrice.ForeColor = SystemColors.Red
                End If
            Else
                If selectedCurrency.Ask > selectedCurrency.LastAsk Then
                    Me.lblClosePrice.ForeColor = SystemColors.LabelsBlue
                Else
                    Me.lblClosePrice.ForeColor = SystemColors.Red
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the form to the chosen symbol. A value missing from symbolsDic leaves SelectedCurr
    ''' as Nothing. The SL/TP decimals are still reset for it, but Exit Sub then skips ValidateData.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged
        If DropDownCurrencies.Items.Count > 0 And Not DropDownCurrencies.SelectedValue Is Nothing Then
            Dim SelectedCurr As Currency = Nothing
            If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then
                SelectedCurr = symbolsDic(DropDownCurrencies.SelectedValue)
            End If

            SetDecimalAndIncrementForMarketSLTP(SelectedCurr)
            If Not SelectedCurr Is Nothing Then

                ' Unregisters the form from the previous currency before registering with the new
                ' one, so the form sits in only the PopupForms of the currency it shows.
                If Not selectedCurrency Is Nothing Then selectedCurrency.PopupForms.Remove(Me)

                Me.lblUnit.Text = mGeneral.GetAmountUnitName(SelectedCurr.AmountUnitId)
                Me.lblCloseUnit.Text = mGeneral.GetAmountUnitName(SelectedCurr.AmountUnitId)
                selectedCurrency = SelectedCurr
                selectedCurrency.PopupForms.Add(Me)
                ' Links the price labels to the currency's formatted ask and bid. Their text
                ' changes then reach the TextChanged handlers below, which recolor and revalidate.
                MapPricesLabels(Me.lblAskPrice, SelectedCurr, "AskString")
                MapPricesLabels(Me.lblBidPrice, SelectedCurr, "BidString")
                ' Must follow the selectedCurrency assignment, because the permission, info and
                ' range labels all read selectedCurrency.
                ConfigureCanBuyCanSell()

                FillDPRLabel()

                FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
                ResetOneClickFillingTimer()
            Else
                Exit Sub
            End If
        Else
            ' With no symbol chosen, the SL/TP inputs are reset for Nothing and validation still
            ' runs.
            SetDecimalAndIncrementForMarketSLTP(Nothing)
        End If

        ValidateData()
    End Sub

    ''' <summary>
    ''' Shows or hides the buy and sell buttons and the pending-order options from two flags. canBuy
    ''' is True only when both the currency's BuyOnly and the user policy's BuyOnly for that
    ''' currency are set. canSell follows the same rule with SellOnly, and is also forced False when
    ''' tradingTypeCanSell is False. The user's policy must contain the currency, or the layout is
    ''' left as it was. ConfiigureCloseMarketTab runs in every case.
    ''' </summary>
    Public Sub ConfigureCanBuyCanSell()
        If Not selectedCurrency Is Nothing Then
            ' The null-conditional chain gives Nothing when the user, policy or dictionary is
            ' missing, and If treats that as False.
            If vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?.ContainsKey(selectedCurrency.CurrencyId) Then
                ' Runs first because it refreshes tradingTypeCanSell, which the canSell line below
                ' reads.
                FillScriptInfo()
                canBuy = If(selectedCurrency.BuyOnly, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?(selectedCurrency.CurrencyId).BuyOnly, False)
                canSell = If(selectedCurrency.SellOnly, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?(selectedCurrency.CurrencyId).SellOnly, False)
                If tradingTypeCanSell = False Then canSell = False

                If canBuy And canSell Then
                    btnBuy.Width = btnBuySize.Width
                    ' btnSellPlace also serves as the place button for pending orders, so it spans
                    ' the full 421 width in pending mode.
                    btnSellPlace.Width = IIf(optPendingOrder.IsChecked, 421, btnSellSize.Width)
                    btnBuy.Location = btnBuyLocation
                    ' The buy button appears only in market mode and while the success-open button
                    ' is hidden. Neither branch here hides it in pending mode.
                    If btnSuccessOpen.Visible = False And optMarket.IsChecked Then btnBuy.Visible = True
                    optBuyLimit.Visible = True
                    optBuyStop.Visible = True
                    If btnSuccessOpen.Visible = False Then btnSellPlace.Visible = True
                    optSellLimit.Visible = True
                    optSellStop.Visible = True

                ElseIf Not canBuy And Not canSell Then
                    btnBuy.Width = btnBuySize.Width
                    btnSellPlace.Width = IIf(optPendingOrder.IsChecked, 421, btnSellSize.Width)
                    btnBuy.Location = btnBuyLocation
                    btnBuy.Visible = False
                    optBuyLimit.Visible = False
                    optBuyStop.Visible = False
                    btnSellPlace.Visible = False
                    optSellLimit.Visible = False
                    optSellStop.Visible = False

                ElseIf canBuy And Not canSell Then
                    ' Buy-only: the buy button takes the full width and moves to the sell button's
                    ' position.
                    btnBuy.Width = 421
                    btnSellPlace.Width = IIf(optPendingOrder.IsChecked, 421, btnSellSize.Width)
                    btnBuy.Location = btnSellLocation
                    If btnSuccessOpen.Visible = False And optMarket.IsChecked Then btnBuy.Visible = True
                    optBuyLimit.Visible = True
                    optBuyStop.Visible = True
                    ' In buy-only mode btnSellPlace stays visible only in pending mode, where it
                    ' places the order. It is hidden in market mode.
                    If optPendingOrder.IsChecked And btnSuccessOpen.Visible = False Then btnSellPlace.Visible = True Else btnSellPlace.Visible = False
                    optSellLimit.Visible = False
                    optSellStop.Visible = False

                ElseIf Not canBuy And canSell Then
                    btnBuy.Width = btnBuySize.Width
                    ' Sell-only: the sell button takes the full width at its own position, and the
                    ' buy button is hidden.
                    btnSellPlace.Width = 421
                    btnBuy.Location = btnBuyLocation
                    btnBuy.Visible = False
                    optBuyLimit.Visible = False
                    optBuyStop.Visible = False
                    If btnSuccessOpen.Visible = False Then btnSellPlace.Visible = True
                    optSellLimit.Visible = True
                    optSellStop.Visible = True

                End If
            End If
        End If
        ConfiigureCloseMarketTab()
    End Sub

    ''' <summary>
    ''' Writes the quantity-limit text under the order panel and sets tradingTypeCanSell and
    ''' PhysicalPercentageReqMarginAccount. Any exception is logged and swallowed, and the flags
    ''' keep their previous values.
    ''' </summary>
    Public Sub FillScriptInfo()
        Try
            If Not vSelectedUser Is Nothing AndAlso Not vSelectedUser.CurrencyPolicy Is Nothing AndAlso Not vSelectedUser.FinancialStandings Is Nothing _
             AndAlso Not selectedCurrency Is Nothing AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
                Dim buyQty As Decimal = 0.0
                Dim sellQty As Decimal = 0.0

                If vSelectedUser.netTradeDic IsNot Nothing Then
                    ' Net positions are keyed "CurrencyId_side", with 1 for buy and 2 for sell.
                    ' For currency 7 the keys are "7_1" and "7_2". A missing key leaves that
                    ' quantity at 0.
                    If vSelectedUser.netTradeDic.ContainsKey(String.Format("{0}_{1}", selectedCurrency.CurrencyId, 1)) Then
                        buyQty = vSelectedUser.netTradeDic(String.Format("{0}_{1}", selectedCurrency.CurrencyId, 1)).NetAmount
                    End If
                    If vSelectedUser.netTradeDic.ContainsKey(String.Format("{0}_{1}", selectedCurrency.CurrencyId, 2)) Then
                        sellQty = vSelectedUser.netTradeDic(String.Format("{0}_{1}", selectedCurrency.CurrencyId, 2)).NetAmount
                    End If
                End If

                ' Physical trading: the user can sell only what is already held, so selling is
                ' allowed only when the bought quantity is above zero.
                If vSelectedUser.TradingType = General.TradingType_Enum.Physical_Trading Then
                    Dim buyCalcQty As Decimal
                    ' Floors the buyable quantity to AmountScale decimals by scaling up, flooring,
                    ' then scaling back. With AmountScale 2, 3.3333 becomes floor(333.33)/100 =
                    ' 3.33.
                    Dim ScaleNum As Decimal = System.Math.Pow(10, AmountScale)
                    tradingTypeCanSell = buyQty > 0.0

                    If vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).RequiredMarginType = General.RequiredMarginType_Enum.Fixed Then
                        ' Fixed margin: the maximum quantity is fund balance divided by the fixed
                        ' margin per unit. For example, 1000 / 300 gives 3.33 at two decimals.
                        buyCalcQty = System.Math.Floor(((vSelectedUser.FinancialStandings.FundBalance / vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).RequiredMargin) * ScaleNum)) / ScaleNum
                        PhysicalPercentageReqMarginAccount = False
                    Else
                        ' Percentage margin per unit is Ask × ContractSize × RequiredMargin%. Ask
                        ' 50, ContractSize 10 and 20% give 100, so a balance of 1000 allows 10
                        ' units.
                        Dim RequiredMargin As Decimal = selectedCurrency.Ask * selectedCurrency.ContractSize * (vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).RequiredMargin / 100)
                        buyCalcQty = System.Math.Floor(((vSelectedUser.FinancialStandings.FundBalance / RequiredMargin) * ScaleNum)) / ScaleNum
                        PhysicalPercentageReqMarginAccount = True
                    End If

                    ' The "can sell" part is appended only when something is held, and it shows
                    ' the held buy quantity.
                    lblScriptInfo.Text = String.Format("{0}: {1}{2}", My.Resources.GeneralStrings.YouCanBuyMaxQuantity, buyCalcQty, _
                                                       IIf(tradingTypeCanSell, String.Format(" - {0}: {1}", My.Resources.GeneralStrings.YouCanSellMaxQuantity, mGeneral.FormatAmount(buyQty)), ""))
                Else
                    ' Other trading types can always sell. They show the per-deal min and max, the
                    ' maximum quantity, and the net held quantity as buys minus sells.
                    PhysicalPercentageReqMarginAccount = False
                    tradingTypeCanSell = True
                    lblScriptInfo.Text = "Min: " & vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).MinimumAmountPerDeal & Space(2) & _
                        "Max: " & vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).MaximumAmountPerDeal & Space(2) & _
                        "MaxQty: " & vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).MaximumQuantity & Space(2) & _
                        "Qty: " & mGeneral.FormatAmount(buyQty - sellQty)
                End If
            Else
                ' Clears the label when the user, policy, standings or currency is missing, or
                ' when the policy does not list the currency.
                lblScriptInfo.Text = ""
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the daily price range as the close ± Percentage% of the close, rounded by
    ''' FormatPriceDigits. Close 100 with Percentage 10 gives "DPR: 90 - 110". A Percentage of -1, a
    ''' Close of 0 or less, or either bound at 0 or less leaves the label blank. When the user,
    ''' policy or currency check fails, the label keeps its earlier text.
    ''' </summary>
    Private Sub FillDPRLabel()
        Try
            If Not vSelectedUser Is Nothing AndAlso Not vSelectedUser.CurrencyPolicy Is Nothing AndAlso Not selectedCurrency Is Nothing _
             AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then

                Dim DPRStr As String = String.Empty

                If vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).Percentage <> -1 Then
                    If selectedCurrency.Close > 0 Then
                        Dim per As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).Percentage
                        Dim DPRPer As Decimal = (selectedCurrency.Close * per) / 100
                        Dim DPRHigh As Decimal = selectedCurrency.FormatPriceDigits(selectedCurrency.Close + DPRPer)
                        Dim DPRLow As Decimal = selectedCurrency.FormatPriceDigits(selectedCurrency.Close - DPRPer)
                        If DPRHigh > 0 AndAlso DPRLow > 0 Then
                            DPRStr = String.Format("{0} - {1}", DPRLow, DPRHigh)
                        End If
                    End If
                End If
                Me.lblDPR.Text = IIf(DPRStr = String.Empty, "", String.Format("DPR: {0}", DPRStr))
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every bid label change. Coloring comes before revalidation so both reflect the same
    ''' new price.
    ''' </summary>
    Private Sub lblBidPrice_TextChanged(sender As Object, e As EventArgs) Handles lblBidPrice.TextChanged
        BidPricesColoring()
        ValidateData()
    End Sub

    Private Sub lblAskPrice_TextChanged(sender As Object, e As EventArgs) Handles lblAskPrice.TextChanged
        AskPricesColoring()
        ValidateData()
    End Sub

#End Region


    ''' <summary>
    ''' Each price and amount input sends its keystrokes to the shared filter with its own control,
    ''' which rejects letters.
    ''' </summary>
    Private Sub txtTP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTP.KeyPress
        DontAllowLettersOnTextKeyPress(txtTP, sender, e)
    End Sub

    Private Sub txtSL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSL.KeyPress
        DontAllowLettersOnTextKeyPress(txtSL, sender, e)
    End Sub

    Private Sub txtEntryPrice_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEntryPrice.KeyPress
        DontAllowLettersOnTextKeyPress(txtEntryPrice, sender, e)
    End Sub

    Private Sub DropDownAmount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DropDownAmount.KeyPress
        DontAllowLettersOnTextKeyPress(DropDownAmount, sender, e)
    End Sub

#Region "btnBuy_Click"

    ''' <summary>
    ''' Places a market buy only when a symbol is selected.
    ''' </summary>
    Private Sub BtnBuy_Click(sender As Object, e As EventArgs) Handles btnBuy.Click
        If Not DropDownCurrencies.SelectedValue Is Nothing Then
            MarketBuy()
        End If
    End Sub

    ''' <summary>
    ''' Builds and sends a market buy request. In physical trading the user must answer Yes to a
    ''' confirmation first. Any other answer returns before anything is built.
    ''' </summary>
    Private Sub MarketBuy()
        If vSelectedUser.TradingType = General.TradingType_Enum.Physical_Trading Then
            If Not mGeneral.Message(String.Format("{0} {1} {2} {3} {4} {5}?", _
                             My.Resources.GeneralStrings.AreyouSureYouWantTo, My.Resources.GeneralStrings.Buy, mGeneral.FormatAmount(CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))), My.Resources.GeneralStrings.Quantity, _
                             My.Resources.GeneralStrings._Of, mGeneral.GetCurrencyName(DropDownCurrencies.SelectedValue)), My.Resources.GeneralStrings.Confirm, System.Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' The model owns the position list. Every exit path below disposes it, including after the
        ' request is sent.
        Dim MarketModel = New NewMarketModel() With {.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)}

        If Not AccountsDropDown Is Nothing Then
            ' A distribution dropdown without a dictionary means pending, unconfirmed changes. The
            ' order is refused with a note.
            If AccountsDropDown.DistributionDictionary Is Nothing Then
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToConfirmDistributionChanges, False)
                MarketModel.Dispose()
                Exit Sub
            End If
            ' Creates one position per distribution entry, each for that entry's user. An empty
            ' dictionary adds nothing and falls through to the SelectUserFirst note.
            For Each DisItem As DistributionItem In AccountsDropDown.DistributionDictionary.Values
                Dim TransactionModel As New MultiNewOpenPosition
                TransactionModel.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
                ' An entry Amount of -1 means "use the amount box". A non-numeric amount text
                ' becomes 0.
                TransactionModel.PosAmount = CDec(IIf(DisItem.Amount = -1, IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0), DisItem.Amount))
                TransactionModel.PosComment = txtComment.Text
                TransactionModel.PosType = General.NewPosition_Enum.Buy
                TransactionModel.ClientPrice = GetClientExecutionPrice(TransactionModel.PosType, TransactionModel.PosCurrencyId, False)
                TransactionModel.LastPriceDateTime = GetClientExecutionPriceLastRefresh(TransactionModel.PosCurrencyId)
                TransactionModel.UserId = DisItem.UserId
                ' Stop loss and take profit are attached only when the text parses to a positive
                ' number. Blank, zero or non-numeric input leaves them unset.
                If Not txtMarketSL.Text Is Nothing AndAlso IsNumeric(txtMarketSL.Text) AndAlso Decimal.Parse(txtMarketSL.Text) > 0 Then
                    TransactionModel.OrderSLPrice = Decimal.Parse(txtMarketSL.Text)
                End If
                If Not txtMarketTP.Text Is Nothing AndAlso IsNumeric(txtMarketTP.Text) AndAlso Decimal.Parse(txtMarketTP.Text) > 0 Then
                    TransactionModel.OrderTPPrice = Decimal.Parse(txtMarketTP.Text)
                End If
                MarketModel.MultiNewMarketForm.Add(TransactionModel)
            Next
        Else
            ' Without a distribution dropdown, a single position is placed for the selected user.
            Dim TransactionModel As New MultiNewOpenPosition
            TransactionModel.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
            TransactionModel.PosAmount = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
            TransactionModel.PosComment = txtComment.Text
            TransactionModel.PosType = General.NewPosition_Enum.Buy
            TransactionModel.ClientPrice = GetClientExecutionPrice(TransactionModel.PosType, TransactionModel.PosCurrencyId, False)
            TransactionModel.LastPriceDateTime = GetClientExecutionPriceLastRefresh(TransactionModel.PosCurrencyId)
            TransactionModel.UserId = vSelectedUser.UserId
            If Not txtMarketSL.Text Is Nothing AndAlso IsNumeric(txtMarketSL.Text) AndAlso Decimal.Parse(txtMarketSL.Text) > 0 Then
                TransactionModel.OrderSLPrice = Decimal.Parse(txtMarketSL.Text)
            End If
            If Not txtMarketTP.Text Is Nothing AndAlso IsNumeric(txtMarketTP.Text) AndAlso Decimal.Parse(txtMarketTP.Text) > 0 Then
                TransactionModel.OrderTPPrice = Decimal.Parse(txtMarketTP.Text)
            End If
            MarketModel.MultiNewMarketForm.Add(TransactionModel)
        End If
        If MarketModel.MultiNewMarketForm.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFirst, False)
            MarketModel.Dispose()
            Exit Sub
        End If

        ' Freezes the entry controls right after the request is sent, so the same order is not
        ' submitted twice while the server answers.
        mServer.RequestCreateNewMarketPosition(MarketModel, Me, Nothing, Nothing, Nothing)
        FreezeUnFreezeEnterMarketControls(True)
        MarketModel.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors MarketBuy step by step, but every position is created with PosType Sell and the
    ''' confirmation text uses Sell. Changes to the request logic need to be made in both methods.
    ''' </summary>
    Private Sub MarketSell()
        If vSelectedUser.TradingType = General.TradingType_Enum.Physical_Trading Then
            If Not mGeneral.Message(String.Format("{0} {1} {2} {3} {4} {5}?", _
                             My.Resources.GeneralStrings.AreyouSureYouWantTo, My.Resources.GeneralStrings.Sell, mGeneral.FormatAmount(CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))), My.Resources.GeneralStrings.Quantity, _
                             My.Resources.GeneralStrings._Of, mGeneral.GetCurrencyName(DropDownCurrencies.SelectedValue)), My.Resources.GeneralStrings.Confirm, System.Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        Dim MarketModel = New NewMarketModel
        MarketModel.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)

        If Not AccountsDropDown Is Nothing Then
            ' The same distribution rules as the buy path apply: unconfirmed changes stop the
            ' order, and -1 amounts take the amount box value.
            If AccountsDropDown.DistributionDictionary Is Nothing Then
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToConfirmDistributionChanges, False)
                MarketModel.Dispose()
                Exit Sub
            End If
            For Each DisItem As DistributionItem In AccountsDropDown.DistributionDictionary.Values
                Dim TransactionModel As New MultiNewOpenPosition
                TransactionModel.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
                TransactionModel.PosAmount = CDec(IIf(DisItem.Amount = -1, IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0), DisItem.Amount))
                TransactionModel.PosComment = txtComment.Text
                TransactionModel.PosType = General.NewPosition_Enum.Sell
                TransactionModel.ClientPrice = GetClientExecutionPrice(TransactionModel.PosType, TransactionModel.PosCurrencyId, False)
                TransactionModel.LastPriceDateTime = GetClientExecutionPriceLastRefresh(TransactionModel.PosCurrencyId)
                TransactionModel.UserId = DisItem.UserId
                If Not txtMarketSL.Text Is Nothing AndAlso IsNumeric(txtMarketSL.Text) AndAlso Decimal.Parse(txtMarketSL.Text) > 0 Then
                    TransactionModel.OrderSLPrice = Decimal.Parse(txtMarketSL.Text)
                End If
                If Not txtMarketTP.Text Is Nothing AndAlso IsNumeric(txtMarketTP.Text) AndAlso Decimal.Parse(txtMarketTP.Text) > 0 Then
                    TransactionModel.OrderTPPrice = Decimal.Parse(txtMarketTP.Text)
                End If
                MarketModel.MultiNewMarketForm.Add(TransactionModel)
            Next
        Else
            Dim TransactionModel As New MultiNewOpenPosition
            TransactionModel.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
            TransactionModel.PosAmount = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
            TransactionModel.PosComment = txtComment.Text
            TransactionModel.PosType = General.NewPosition_Enum.Sell
            TransactionModel.ClientPrice = GetClientExecutionPrice(TransactionModel.PosType, TransactionModel.PosCurrencyId, False)
            TransactionModel.LastPriceDateTime = GetClientExecutionPriceLastRefresh(TransactionModel.PosCurrencyId)
            TransactionModel.UserId = vSelectedUser.UserId
            If Not txtMarketSL.Text Is Nothing AndAlso IsNumeric(txtMarketSL.Text) AndAlso Decimal.Parse(txtMarketSL.Text) > 0 Then
                TransactionModel.OrderSLPrice = Decimal.Parse(txtMarketSL.Text)
            End If
            If Not txtMarketTP.Text Is Nothing AndAlso IsNumeric(txtMarketTP.Text) AndAlso Decimal.Parse(txtMarketTP.Text) > 0 Then
                TransactionModel.OrderTPPrice = Decimal.Parse(txtMarketTP.Text)
            End If
            MarketModel.MultiNewMarketForm.Add(TransactionModel)
        End If
        ' Reached only when the distribution dictionary is empty. The model is disposed before
        ' returning.
        If MarketModel.MultiNewMarketForm.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFirst, False)
            MarketModel.Dispose()
            Exit Sub
        End If

        ' Positions with PosType Sell are sent in the same way as buys, and the entry controls are
        ' frozen until they are unfrozen elsewhere.
        mServer.RequestCreateNewMarketPosition(MarketModel, Me, Nothing, Nothing, Nothing)
        FreezeUnFreezeEnterMarketControls(True)
        MarketModel.Dispose()
    End Sub

#End Region

End Class
