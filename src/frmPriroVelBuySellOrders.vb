''' <summary>
''' Lets a dealer place a buy or sell for the selected client, either as an immediate market
''' position or as a pending entry order, or change the price and amount of an existing entry order.
''' ShowForm fills the position-type, currency and amount drop-downs, checks the client's currency
''' policy and preloads the order when an id is given. Choosing a currency then sets the policy
''' offsets, the amount limits, the buy/sell permissions, the pending-type list and the live price
''' binding. Every input change ends in ValidateData, which enables Submit only for an amount inside
''' the policy range and, for pending orders, a price beyond the offset live price. Submit sends one
''' request through mServer and leaves the button disabled until FreezeUnFreezeControls(False) is
''' called. While open, the form sits in the selected currency's PopupForms list and leaves it when
''' the currency changes or the form closes.
''' </summary>
Public Class frmPriroVelBuySellOrders

    ''' <summary>
    ''' Set by ConfigureCanBuyCanSell; they gate Submit in ValidateData and decide which pending
    ''' types FillPendingTypes lists.
    ''' </summary>
    Public canBuy As Boolean
    Public canSell As Boolean

    ''' <summary>
    ''' Zero means a new position or order; a positive id means the form edits that entry order,
    ''' which locks currency, position type and pending type.
    ''' </summary>
    Private updatedOrderId As Long
    ''' <summary>
    ''' The symbolsDic entry last chosen in DropDownCurrencies; the form is registered in its
    ''' PopupForms and disposes it on close.
    ''' </summary>
    Private selectedCurrency As Currency
    ''' <summary>
    ''' Buy or Sell as passed to ShowForm; it picks the back colour, the pending types offered and
    ''' whether canBuy or canSell gates Submit.
    ''' </summary>
    Private RequiredType As NewPosition_Enum
    ''' <summary>
    ''' Follows the pending-type selection and keeps its last value when the list is emptied; it
    ''' drives the price checks, the bound price property and the live-price shift.
    ''' </summary>
    Private RequiredPendingType As OrderType_Enum
    ''' <summary>
    ''' Per-deal amount limits from FillAmounts, 0 and 100 when the policy has no entry for the
    ''' currency.
    ''' </summary>
    Private currentCurrencyMinPD As Decimal
    Private currentCurrencyMaxPD As Decimal
    ''' <summary>
    ''' The shifted price this form last wrote to lblLivePrice, used to tell its own write from a
    ''' fresh bound price so the offset is applied once.
    ''' </summary>
    Private lastLivePrice As Decimal
    ''' <summary>
    ''' Offsets already scaled to price units; when the new currency has no policy entry they keep
    ''' the previous currency's values.
    ''' </summary>
    Private limitOffset As Decimal
    Private stopOffset As Decimal
    ''' <summary>
    ''' Fixed compares the pending price with Ask or Bid; any other type compares it with High or
    ''' Low.
    ''' </summary>
    Private limitOffsetType As OffsetType_Enum
    Private stopOffsetType As OffsetType_Enum
    ''' <summary>
    ''' True from submit until unfreeze; ValidateData leaves Submit alone while it is set.
    ''' </summary>
    Private IsProccessingMarket As Boolean

    ''' <summary>
    ''' Exits without showing anything when the dealer may neither trade at market nor place entry
    ''' orders, or while a user is being selected. selectedCurrency is only assigned in the currency
    ''' selection handler, so the checks below rely on FillCurrencies having selected a currency.
    ''' </summary>
    Public Sub ShowForm(marketWatchCurrencyId As Long, posType As NewPosition_Enum, Optional orderId As Long = 0)
        ' A missing dealer policy places no restriction here.
        If (loggedDealerGenericPolicy IsNot Nothing) Then
            If Not (loggedDealerGenericPolicy.CanOpenCloseMarketPosition OrElse loggedDealerGenericPolicy.CanOpenEntryOrder) Then
                Exit Sub
            End If
        End If

        Dim currencyPolicy As ClientCurrenciesPolicy = Nothing
        Dim currencyPolicyDetail As ClientCurrenciesPolicyDetails = Nothing

        If isSelectingUser Then
            Exit Sub
        End If

        RequiredType = posType
        updatedOrderId = orderId
        FillCurrencies(marketWatchCurrencyId)
        ' Runs again after the selection handler's own call; with no selected currency 0 is
        ' passed, which normally falls back to the 0 to 100 default range.
        FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
        FillPositionTypes()
        DropDownAmount.Select()

        ' The message replaces the form: it is not shown when any required piece is missing.
        If selectedCurrency Is Nothing Then
            ShowGeneralMessage(My.Resources.GeneralStrings.CurrencyNotAvailable)
            Exit Sub
        End If

        currencyPolicy = vSelectedUser.CurrencyPolicy

        If currencyPolicy Is Nothing Then
            ShowGeneralMessage(My.Resources.GeneralStrings.ClientCurrenciesPolicyNotAvailable)
            Exit Sub
        End If

        ' An absent policy entry is treated the same as a null one.
        If currencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            currencyPolicyDetail = currencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId)
        End If

        If currencyPolicyDetail Is Nothing Then
            ShowGeneralMessage(My.Resources.GeneralStrings.ClientCurrenciesPolicyDetailsNotAvailable)
            Exit Sub
        End If

        ' While editing, the order's currency and kind cannot change.
        DropDownPositionType.Enabled = (updatedOrderId = 0)
        DropDownCurrencies.Enabled = (updatedOrderId = 0)

        ' The currency is set before the amount because selecting a currency reruns FillAmounts,
        ' which would overwrite the amount text with the minimum.
        If updatedOrderId > 0 Then
            Dim updatedOrder As Order = Nothing

            If vSelectedUser.OrdersDic.ContainsKey(updatedOrderId) Then
                updatedOrder = vSelectedUser.OrdersDic(updatedOrderId)
            End If

            If updatedOrder Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.OrderNotAvailable, False)
                Exit Sub
            End If

            DropDownPositionType.SelectedValue = CStr(PriroVelPositionType_Enum.Pending)
            DropDownPendingType.SelectedValue = CStr(updatedOrder.OrderType)
            DropDownCurrencies.SelectedValue = updatedOrder.OrderCurrencyId
            txtPendingPrice.Text = updatedOrder.OrderPrice
            DropDownAmount.Text = updatedOrder.OrderAmount
        End If
        ' Any type other than Buy gets the sell colour.
        If RequiredType = NewPosition_Enum.Buy Then
            Me.BackColor = Color.Blue
        Else
            Me.BackColor = Color.Red
        End If
        ' Runs after the selection handler, which rewrites lblAmount with the amount unit, so the
        ' quantity wording wins.
        ApplyQtyInsteadOfAmount()

        ' A second ShowForm on a visible form refills it in place instead of opening it again.
        If Not Me.Visible Then Me.Show(frmMDI)
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Passing False enables Submit directly; ValidateData takes control of it again on the next
    ''' input change.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnSubmit.Enabled = Not Freeze
        IsProccessingMarket = Freeze
    End Sub



    ''' <summary>
    ''' After confirmation one of three requests is sent: an entry order update when editing, a
    ''' market position, or a new entry order.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        If Message(My.Resources.GeneralStrings.AreYouSure, My.Resources.GeneralStrings.NewMarketTrading, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> DialogResult.Yes Then
            Exit Sub
        End If

        If updatedOrderId > 0 Then
            Dim updatedOrder As Order = Nothing
            If vSelectedUser.OrdersDic.ContainsKey(updatedOrderId) Then
                updatedOrder = vSelectedUser.OrdersDic(updatedOrderId)
            End If

            If updatedOrder Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.OrderNotAvailable, False)
                Exit Sub
            End If

            Dim entryOrderModel As MultiEntry = New MultiEntry
            ' Only changed fields are sent; an unchanged amount or price stays Nothing. For
            ' example order amount 5 with text "5" sends Nothing and "6" sends 6. IIf evaluates
            ' both arms, so the text is always parsed, and ValidateData's numeric check is what
            ' keeps Submit off for text that would not parse.
            entryOrderModel.OrderAmount = IIf(Convert.ToDouble(updatedOrder.OrderAmount) = DropDownAmount.Text, Nothing, Decimal.Parse(DropDownAmount.Text))
            entryOrderModel.Price = IIf(updatedOrder.OrderPrice = txtPendingPrice.Text, Nothing, Decimal.Parse(txtPendingPrice.Text))

            mServer.RequestUpdateEntryOrder(updatedOrder.OrderId, entryOrderModel, Nothing, Me, Nothing)
            entryOrderModel.Dispose()
        ElseIf DropDownPositionType.SelectedValue IsNot Nothing Then

            If DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Market Then

                ' Physical trading asks a second time in quantity terms; answering No returns
                ' before freezing, so Submit stays usable.
                If vSelectedUser.TradingType = TradingType_Enum.Physical_Trading AndAlso Message($"{My.Resources.GeneralStrings.AreyouSureYouWantTo} {IIf(RequiredType = NewPosition_Enum.Buy, My.Resources.GeneralStrings.Buy, My.Resources.GeneralStrings.Sell)} {FormatAmount(DropDownAmount.Text)} {My.Resources.GeneralStrings.Quantity} {My.Resources.GeneralStrings._Of} {GetCurrencyName(DropDownCurrencies.SelectedValue)}?", My.Resources.GeneralStrings.Confirm, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> DialogResult.Yes Then Return

                Dim MultiNewMarketForm As New NewMarketModel With {
                        .MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)
                    }

                ' A one-item batch; a non-numeric amount becomes 0 and no currency becomes id 0.
                Dim item As New MultiNewOpenPosition With {
                        .UserId = vSelectedUser.UserId,
                        .PosCurrencyId = IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue),
                        .PosAmount = IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0),
                        .PosComment = "Exchange View Position",
                        .PosType = RequiredType
                    }

                ' The client price and its last refresh time are captured at submit time and
                ' travel with the position.
                item.ClientPrice = GetClientExecutionPrice(item.PosType, item.PosCurrencyId, False)
                item.LastPriceDateTime = GetClientExecutionPriceLastRefresh(item.PosCurrencyId)

                MultiNewMarketForm.MultiNewMarketForm.Add(item)
                mServer.RequestCreateNewMarketPosition(MultiNewMarketForm, Nothing, Nothing, Me, Nothing)
                MultiNewMarketForm.Dispose()

            Else

                ' Non-numeric amount or price text falls back to 0; the order type is the last
                ' pending type selected.
                Dim currencyId As Long = IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue)

                Dim amount As Decimal = IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0)
                Dim entryOrderComment As String = "Exchange View Order"

                Dim entryOrderPrice As Decimal = IIf(IsNumeric(txtPendingPrice.Text), txtPendingPrice.Text, 0)
                Dim entryOrderType As OrderType_Enum = RequiredPendingType

                Dim MultiEntryForm As New NewEntryOrderModel With {.EntryOrderCreateForms = New DisposableList(Of MultiEntry)}
                MultiEntryForm.EntryOrderCreateForms.Add(New MultiEntry With {.Comment = IIf(entryOrderComment = "", Nothing, entryOrderComment),
                                                        .CurrencyId = currencyId,
                                                        .EntryOrderType = entryOrderType,
                                                        .OrderAmount = amount,
                                                        .Price = entryOrderPrice,
                                                        .UserId = vSelectedUser.UserId})

                mServer.RequestCreateNewEntryOrder(MultiEntryForm, Nothing, Me, Nothing)
                MultiEntryForm.Dispose()
            End If
        End If
        ' Reached after every path that is not cancelled, so Submit stays disabled until unfrozen.
        FreezeUnFreezeControls(True)
    End Sub

    ''' <summary>
    ''' Offers every pending type when the client holds any open buy or sell position in the
    ''' selected currency; otherwise the broker may hide the stop types. The dictionaries are built
    ''' only for their counts.
    ''' </summary>
    Public Sub ConfiigureTradingChanges()
        If Not (DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing) Then Exit Sub

        Dim currency As Currency = Nothing
        If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then currency = symbolsDic.Item(DropDownCurrencies.SelectedValue)
        If currency Is Nothing Then Exit Sub
        Dim isBuyAvailable = vSelectedUser.OpenPositionsDic.Values.Where(Function(position) position.PosCurrencyId = currency.CurrencyId And position.PosType = NewPosition_Enum.Buy).ToDictionary(Function(x) x.PosId)
        Dim isSellAvailable = vSelectedUser.OpenPositionsDic.Values.Where(Function(position) position.PosCurrencyId = currency.CurrencyId And position.PosType = NewPosition_Enum.Sell).ToDictionary(Function(x) x.PosId)
        ShowHideBuyStopSellStop(isBuyAvailable.Count > 0 Or isSellAvailable.Count > 0)
        currency = Nothing
    End Sub

    ''' <summary>
    ''' Without SelectedBroker the pending list is not rebuilt and keeps its previous items. For a
    ''' buy form with HideBuyStopSellStop set and no open position in the currency, only BuyLimit is
    ''' listed.
    ''' </summary>
    Private Sub ShowHideBuyStopSellStop(hasPositions As Boolean)
        If SelectedBroker Is Nothing Then Exit Sub
        If Not hasPositions AndAlso SelectedBroker.HideBuyStopSellStop Then
            Dim ignorebuySell As New List(Of OrderType_Enum)
            ignorebuySell.Add(OrderType_Enum.BuyStop)
            ignorebuySell.Add(OrderType_Enum.SellStop)
            FillPendingTypes(ignorebuySell)
        Else
            FillPendingTypes()
        End If
    End Sub

    ''' <summary>
    ''' Market requests need only a currency and an amount in range. Pending requests also need a
    ''' positive price with valid tick digits that lies strictly beyond the live price plus the
    ''' offset. The result is combined with canBuy or canSell for the form's side.
    ''' </summary>
    Private Sub ValidateData()

        Dim blnIsFine As Boolean = (DropDownCurrencies.SelectedValue IsNot Nothing)

        If blnIsFine Then
            ' Inclusive range: with min 0.1 and max 10, "10" passes and "10.5" fails. Val reads
            ' the leading number of the text.
            blnIsFine = (DropDownAmount.Text <> "" AndAlso IsNumeric(DropDownAmount.Text) AndAlso
               Val(DropDownAmount.Text) > 0 AndAlso
               Val(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso
               Val(DropDownAmount.Text) >= currentCurrencyMinPD)

            If blnIsFine AndAlso DropDownPositionType.SelectedValue IsNot Nothing AndAlso DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Pending Then
                blnIsFine = txtPendingPrice.Text <> "" AndAlso IsNumeric(txtPendingPrice.Text) AndAlso
                   Val(txtPendingPrice.Text) > 0 AndAlso
                   isValidTickDigits(Val(txtPendingPrice.Text), selectedCurrency)


                If blnIsFine Then
                    ' Example BuyLimit, Fixed, Ask 1.2500, limitOffset 0.0020: the price must be
                    ' under 1.2480, so 1.2479 passes and 1.2480 fails. With a pending type that
                    ' matches no branch only the tick-digit check applies.
                    If RequiredPendingType = OrderType_Enum.BuyLimit Then
                        blnIsFine = IIf(limitOffsetType = OffsetType_Enum.Fixed,
                            Val(txtPendingPrice.Text) < selectedCurrency.Ask - limitOffset,
                            Val(txtPendingPrice.Text) < selectedCurrency.Low - limitOffset)

                    ElseIf RequiredPendingType = OrderType_Enum.BuyStop Then
                        blnIsFine = IIf(stopOffsetType = OffsetType_Enum.Fixed,
                                     Val(txtPendingPrice.Text) > selectedCurrency.Ask + stopOffset,
                                     Val(txtPendingPrice.Text) > selectedCurrency.High + stopOffset)

                    ElseIf RequiredPendingType = OrderType_Enum.SellLimit Then
                        blnIsFine = IIf(limitOffsetType = OffsetType_Enum.Fixed,
                                      Val(txtPendingPrice.Text) > selectedCurrency.Bid + limitOffset,
                                      Val(txtPendingPrice.Text) > selectedCurrency.High + limitOffset)

                    ElseIf RequiredPendingType = OrderType_Enum.SellStop Then
                        blnIsFine = IIf(stopOffsetType = OffsetType_Enum.Fixed,
                                        Val(txtPendingPrice.Text) < selectedCurrency.Bid - stopOffset,
                                        Val(txtPendingPrice.Text) < selectedCurrency.Low - stopOffset)

                    End If
                End If
            End If
        End If

        ' While a request is in progress the button stays disabled whatever the input.
        If Not IsProccessingMarket Then
            If RequiredType = NewPosition_Enum.Buy Then
                btnSubmit.Enabled = blnIsFine And canBuy
            Else
                btnSubmit.Enabled = blnIsFine And canSell
            End If
        End If
    End Sub


    ''' <summary>
    ''' Keys are the enum converted to String, matching the CStr value ShowForm selects; the display
    ''' text is the enum name. With no dealer policy both kinds are offered.
    ''' </summary>
    Public Sub FillPositionTypes()
        DropDownPositionType.DataSource = Nothing

        Dim positionTypesDictionary As New Dictionary(Of String, String)

        If loggedDealerGenericPolicy IsNot Nothing Then
            If loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then positionTypesDictionary.Add(PriroVelPositionType_Enum.Market, PriroVelPositionType_Enum.Market.ToString)
            If loggedDealerGenericPolicy.CanOpenEntryOrder Then positionTypesDictionary.Add(PriroVelPositionType_Enum.Pending, PriroVelPositionType_Enum.Pending.ToString)
        Else
            positionTypesDictionary.Add(PriroVelPositionType_Enum.Market, PriroVelPositionType_Enum.Market.ToString)
            positionTypesDictionary.Add(PriroVelPositionType_Enum.Pending, PriroVelPositionType_Enum.Pending.ToString)
        End If

        ' An empty list leaves the drop-down unbound; ShowForm has already exited for a dealer
        ' allowed neither kind.
        If positionTypesDictionary.Count = 0 Then
            Exit Sub
        End If

        DropDownPositionType.DisplayMember = "Value"
        DropDownPositionType.ValueMember = "Key"
        DropDownPositionType.DataSource = New BindingSource(positionTypesDictionary, Nothing)
        positionTypesDictionary = Nothing
    End Sub

    ''' <summary>
    ''' Price, operator and live price apply only to pending orders; the pending type also stays
    ''' locked while editing.
    ''' </summary>
    Private Sub EnableDisableFields()

        If DropDownPositionType.SelectedValue Is Nothing Then Exit Sub

        DropDownPendingType.Enabled = (DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Pending AndAlso updatedOrderId = 0)
        txtPendingPrice.Enabled = (DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Pending)
        lblOperation.Visible = (DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Pending)

        lblLivePrice.Visible = (DropDownPositionType.SelectedValue = PriroVelPositionType_Enum.Pending)
    End Sub

    ''' <summary>
    ''' Lists only the two types for the form's side, each dropped when ignored or when the side is
    ''' not permitted. An empty result leaves the drop-down unbound and RequiredPendingType
    ''' unchanged.
    ''' </summary>
    Public Sub FillPendingTypes(Optional ignoreThisValue As List(Of OrderType_Enum) = Nothing)
        DropDownPendingType.DataSource = Nothing

        Dim pendingTypesDictionary As New Dictionary(Of String, String)

        If ignoreThisValue Is Nothing Then
            ignoreThisValue = New List(Of OrderType_Enum)
        End If

        If RequiredType = NewPosition_Enum.Buy Then
            If Not ignoreThisValue.Contains(OrderType_Enum.BuyLimit) And canBuy Then pendingTypesDictionary.Add(OrderType_Enum.BuyLimit, GetEnumDescription(OrderType_Enum.BuyLimit, True))
            If Not ignoreThisValue.Contains(OrderType_Enum.BuyStop) And canBuy Then pendingTypesDictionary.Add(OrderType_Enum.BuyStop, GetEnumDescription(OrderType_Enum.BuyStop, True))
        Else
            If Not ignoreThisValue.Contains(OrderType_Enum.SellLimit) And canSell Then pendingTypesDictionary.Add(OrderType_Enum.SellLimit, GetEnumDescription(OrderType_Enum.SellLimit, True))
            If Not ignoreThisValue.Contains(OrderType_Enum.SellStop) And canSell Then pendingTypesDictionary.Add(OrderType_Enum.SellStop, GetEnumDescription(OrderType_Enum.SellStop, True))
        End If

        If pendingTypesDictionary.Count = 0 Then
            Exit Sub
        End If

        DropDownPendingType.DisplayMember = "Value"
        DropDownPendingType.ValueMember = "Key"
        DropDownPendingType.DataSource = New BindingSource(pendingTypesDictionary, Nothing)
        pendingTypesDictionary = Nothing
    End Sub


    ''' <summary>
    ''' Lists used symbols of the Currency type other than SuperRootCurrencyID. The requested id is
    ''' selected first and the earlier selection, if still listed, then overrides it: with 3
    ''' selected and 7 requested, 3 stays selected. An earlier selection no longer listed shows a
    ''' note instead.
    ''' </summary>
    Public Sub FillCurrencies(Optional ByVal currencyId As Long = 0)
        Dim selectedDropDownValue As Long = 0

        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            selectedDropDownValue = DropDownCurrencies.SelectedValue
        End If

        DropDownCurrencies.DataSource = Nothing
        Dim tempDictionary As Dictionary(Of Long, Currency) = (From Cur In symbolsDic
                                                                Where Cur.Value.CurrencyTypeId = CurrencyType_Enum.Currency And
                                                                    Cur.Value.Used And Cur.Value.CurrencyId <> SuperRootCurrencyID) _
                                 .ToDictionary(Function(x) x.Key, Function(y) y.Value)

        ' With nothing to list the drop-down stays unbound while selectedCurrency keeps its last
        ' value.
        If tempDictionary.Count = 0 Then
            tempDictionary = Nothing
            Exit Sub
        End If

        ' The bound items are dictionary entries, so the members are paths through Value.
        DropDownCurrencies.DisplayMember = "Value.CurrencyName"
        DropDownCurrencies.ValueMember = "Value.CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(tempDictionary, Nothing)

        If tempDictionary.ContainsKey(currencyId) Then
            DropDownCurrencies.SelectedValue = currencyId
        End If

        If selectedDropDownValue <> 0 Then
            If tempDictionary.ContainsKey(selectedDropDownValue) Then
                DropDownCurrencies.SelectedValue = selectedDropDownValue

            Else
                SetNote(lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)
            End If
        End If
        tempDictionary = Nothing
    End Sub
    ''' <summary>
    ''' Offers 0.1 to 0.9 and 1 to 100 within the client's per-deal range and preselects the
    ''' minimum. With min 0.5 and max 3 the items are 0.5 to 0.9, 1, 2 and 3, and the text is 0.5.
    ''' </summary>
    Public Sub FillAmounts(currencyId As Long)
        Dim MinimumAmountPerDeal As Decimal = 0
        Dim MaximumAmountPerDeal As Decimal = 100

        Dim currencyPolicy As ClientCurrenciesPolicy
        currencyPolicy = vSelectedUser.CurrencyPolicy
        If currencyPolicy IsNot Nothing AndAlso currencyPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
            With currencyPolicy.CurrenciesPropsDic(currencyId)
                MinimumAmountPerDeal = .MinimumAmountPerDeal
                MaximumAmountPerDeal = .MaximumAmountPerDeal
            End With
        End If

        DropDownAmount.Items.Clear()

        ' A Decimal loop steps exactly from 0.1 to 0.9, with no floating-point drift at the end.
        For i As Decimal = 0.1D To 0.9D Step 0.1D
            If MinimumAmountPerDeal <= i And MaximumAmountPerDeal >= i Then DropDownAmount.Items.Add(i)
        Next

        For i As Integer = 1 To 100 Step 1
            If MinimumAmountPerDeal <= i And MaximumAmountPerDeal >= i Then DropDownAmount.Items.Add(i)
        Next

        ' A zero minimum still starts the text at 0.1.
        If MinimumAmountPerDeal <> 0 Then
            DropDownAmount.Text = MinimumAmountPerDeal
        Else
            DropDownAmount.Text = 0.1
        End If

        ' Stored after the text is set, so the validation that text change triggers still sees the
        ' old limits; the selection handler validates again afterwards.
        currentCurrencyMinPD = MinimumAmountPerDeal
        currentCurrencyMaxPD = MaximumAmountPerDeal

    End Sub

    ''' <summary>
    ''' The order matters: ConfigureCanBuyCanSell runs before ConfiigureTradingChanges because
    ''' FillPendingTypes filters on canBuy and canSell, and ValidateData runs last on the finished
    ''' state.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged
        If Not (DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing) Then
            ValidateData()
            Exit Sub
        End If

        Dim currency As Currency = Nothing

        If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then
            currency = symbolsDic.Item(DropDownCurrencies.SelectedValue)
        End If
        If currency Is Nothing Then Exit Sub

        ' Moves the form's registration from the previous currency to the new one.
        If Not selectedCurrency Is Nothing Then
            selectedCurrency.PopupForms.Remove(Me)
        End If

        lblAmount.Text = My.Resources.GeneralStrings.Amount & "/" & GetAmountUnitName(currency.AmountUnitId)

        'Select CurrencyId
        selectedCurrency = currency
        selectedCurrency.PopupForms.Add(Me)

        Dim decimalDigit As Decimal

        decimalDigit = Math.Pow(10, 0 - selectedCurrency.DecimalDigits)

        ' Policy offsets are in price steps. LimitOffset 20 with 4 decimal digits becomes 0.0020.
        ' They are read only when the currency is in the client's policy.
        If vSelectedUser.CurrencyPolicy IsNot Nothing AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            limitOffset = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset * decimalDigit
            stopOffset = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset * decimalDigit
            limitOffsetType = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffsetType
            stopOffsetType = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffsetType
        End If

        MapLivePriceLabel()

        FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
        ' The title shows the order id when editing and otherwise the currency name, each followed
        ' by the last selected user name.
        Me.Text = IIf(updatedOrderId > 0, My.Resources.GeneralStrings.UpdateEntryOrder & " (" & updatedOrderId & ") " & lastSelectedUserName, My.Resources.GeneralStrings.NewMarketTrading & " (" & selectedCurrency.CurrencyName & ") " & lastSelectedUserName)
        ConfigureCanBuyCanSell()
        ConfiigureTradingChanges()
        ValidateData()
    End Sub

    ''' <summary>
    ''' Updates the permissions only when the client policy has the currency; otherwise canBuy and
    ''' canSell keep their previous values. canBuy is False when the currency's BuyOnly is False and
    ''' otherwise takes the policy's BuyOnly, and canSell follows the same rule with SellOnly.
    ''' </summary>
    Public Sub ConfigureCanBuyCanSell()
        If Not selectedCurrency Is Nothing Then
            ' A Nothing anywhere in the null-conditional chain yields Nothing, which the If treats
            ' as False.
            If vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?.ContainsKey(selectedCurrency.CurrencyId) Then
                'Prepare properties to see which options to disable.
                canBuy = If(selectedCurrency.BuyOnly = False, False, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?.Item(selectedCurrency.CurrencyId).BuyOnly)
                canSell = If(selectedCurrency.SellOnly = False, False, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?.Item(selectedCurrency.CurrencyId).SellOnly)
                If RequiredType = NewPosition_Enum.Buy And canBuy = False Then
                    SetNote(lblNote, "You cannot buy using this script, please call your broker for more information.", False)
                ElseIf RequiredType = NewPosition_Enum.Sell And canSell = False Then
                    SetNote(lblNote, "You cannot sell using this script, please call your broker for more information.", False)
                Else
                    HideNoteLabel(lblNote)
                End If
            End If
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Picks the price property and comparison sign that mirror ValidateData's check for the
    ''' current pending type and offset type; with no matching type the property name stays empty
    ''' and the label is cleared.
    ''' </summary>
    Private Sub MapLivePriceLabel()
        If Not selectedCurrency Is Nothing Then

            Dim operation As String = ">"
            Dim propName As String = ""

            If RequiredPendingType = OrderType_Enum.BuyLimit Then
                propName = IIf(limitOffsetType = OffsetType_Enum.Fixed, "AskString", "LowString")
                operation = "<"

            ElseIf RequiredPendingType = OrderType_Enum.BuyStop Then
                propName = IIf(stopOffsetType = OffsetType_Enum.Fixed, "AskString", "HighString")
                operation = ">"

            ElseIf RequiredPendingType = OrderType_Enum.SellLimit Then
                propName = IIf(limitOffsetType = OffsetType_Enum.Fixed, "BidString", "HighString")
                operation = ">"

            ElseIf RequiredPendingType = OrderType_Enum.SellStop Then
                propName = IIf(stopOffsetType = OffsetType_Enum.Fixed, "BidString", "LowString")
                operation = "<"

            End If
            MapPricesLabels(lblLivePrice, selectedCurrency, propName, operation)
        End If
    End Sub

    ''' <summary>
    ''' Existing bindings are cleared first because a second binding on Text would be rejected; the
    ''' binding keeps the label following the live price.
    ''' </summary>
    Private Sub MapPricesLabels(lbl As Telerik.WinControls.UI.RadLabel, currency As Currency, propName As String, operation As String)
        lblOperation.Text = operation
        lbl.DataBindings.Clear()
        If currency Is Nothing OrElse propName = String.Empty Then
            lbl.Text = String.Empty
            Return
        End If
        lbl.DataBindings.Add("Text", currency, propName)
    End Sub

    ''' <summary>
    ''' Unregisters from the currency and releases it so the currency no longer holds this form.
    ''' </summary>
    Private Sub frmPriroVelBuySellOrders_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If selectedCurrency IsNot Nothing Then
            selectedCurrency.PopupForms.Remove(Me)
            selectedCurrency.Dispose()
            selectedCurrency = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A bound price arrives, is shifted by the offset toward the order side and written back,
    ''' which fires this handler again; that second text equals lastLivePrice, so it only validates.
    ''' Example: BuyLimit with Ask 1.2500 and limitOffset 0.0020 shows 1.2480.
    ''' </summary>
    Private Sub lblLivePrice_TextChanged(sender As Object, e As EventArgs) Handles lblLivePrice.TextChanged
        If Not (IsNumeric(lblLivePrice.Text) AndAlso CDec(lblLivePrice.Text) <> lastLivePrice) Then
            ValidateData()
            Exit Sub
        End If

        If RequiredType = NewPosition_Enum.Buy Then
            If RequiredPendingType = OrderType_Enum.BuyLimit Then
                lastLivePrice = CDec(lblLivePrice.Text) - limitOffset
                lblLivePrice.Text = lastLivePrice
            ElseIf RequiredPendingType = OrderType_Enum.BuyStop Then
                lastLivePrice = CDec(lblLivePrice.Text) + stopOffset
                lblLivePrice.Text = lastLivePrice
            End If
        Else
            If RequiredPendingType = OrderType_Enum.SellLimit Then
                lastLivePrice = CDec(lblLivePrice.Text) + limitOffset
                lblLivePrice.Text = lastLivePrice
            ElseIf RequiredPendingType = OrderType_Enum.SellStop Then
                lastLivePrice = CDec(lblLivePrice.Text) - stopOffset
                lblLivePrice.Text = lastLivePrice
            End If
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' The selected key is converted back to the enum, and the live price label is rebound to the
    ''' matching property.
    ''' </summary>
    Private Sub DropDownPendingType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownPendingType.SelectedIndexChanged
        If DropDownPendingType.Items.Count > 0 And DropDownPendingType.SelectedValue IsNot Nothing Then
            RequiredPendingType = DropDownPendingType.SelectedValue
            MapLivePriceLabel()
        End If
        ValidateData()
    End Sub
    Private Sub DropDownPositionType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownPositionType.SelectedIndexChanged
        If DropDownPositionType.Items.Count > 0 And DropDownPositionType.SelectedValue IsNot Nothing Then
            EnableDisableFields()
        End If
        ValidateData()
    End Sub

    Private Sub txtPendingPrice_TextChanged(sender As Object, e As EventArgs) Handles txtPendingPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Turns off the application theme for the form and its controls so the buy/sell back colour
    ''' and the white label text set here stay visible.
    ''' </summary>
    Private Sub frmPriroVelBuySellOrders_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.ElementTree.EnableApplicationThemeName = False

        DropDownPositionType.ElementTree.EnableApplicationThemeName = False
        DropDownPendingType.ElementTree.EnableApplicationThemeName = False
        DropDownCurrencies.ElementTree.EnableApplicationThemeName = False
        DropDownAmount.ElementTree.EnableApplicationThemeName = False
        txtPendingPrice.ElementTree.EnableApplicationThemeName = False
        btnSubmit.ElementTree.EnableApplicationThemeName = False
        btnCancel.ElementTree.EnableApplicationThemeName = False

        lblType.ElementTree.EnableApplicationThemeName = False
        lblPendingType.ElementTree.EnableApplicationThemeName = False
        lblScript.ElementTree.EnableApplicationThemeName = False
        lblAmount.ElementTree.EnableApplicationThemeName = False
        lblPrice.ElementTree.EnableApplicationThemeName = False
        lblOperation.ElementTree.EnableApplicationThemeName = False
        lblLivePrice.ElementTree.EnableApplicationThemeName = False

        lblType.ForeColor = Color.White
        lblPendingType.ForeColor = Color.White
        lblScript.ForeColor = Color.White
        lblAmount.ForeColor = Color.White
        lblPrice.ForeColor = Color.White
        lblOperation.ForeColor = Color.White
        lblLivePrice.ForeColor = Color.White

    End Sub

    ''' <summary>
    ''' Only the label changes; the amount is still sent as the position or order amount.
    ''' </summary>
    Private Sub ApplyQtyInsteadOfAmount()
        If vSelectedUser?.TradingType = TradingType_Enum.Physical_Trading Then
            lblAmount.Text = My.Resources.GeneralStrings.Quantity
        End If
    End Sub

    ''' <summary>
    ''' Key filtering goes through the shared DontAllowLettersOnTextKeyPress helper.
    ''' </summary>
    Private Sub DropDownAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DropDownAmount.KeyPress
        DontAllowLettersOnTextKeyPress(DropDownAmount, sender, e)
    End Sub


End Class
