''' <summary>
''' Windows Forms dialog that lets a dealer open a market buy or sell, place or edit a pending entry
''' order, and close an open position by market or against an opposite position, all for the user
''' held in vSelectedUser. ShowForm sets the mode and fills the currency, amount and position-type
''' lists. Selection handlers then chain ConfigureCanBuyCanSell, EnableDisableFields and
''' ConfiigureCloseMarketTab to rebuild the buttons, pending types and ticket lists. The form-level
''' fields RequiredType, RequiredPendingType, selectedCurrency, selectedOpenPosition and the amount
''' bounds are shared state; ValidateData reads them on every text or price change to enable the
''' action buttons. Each click handler packs the inputs into a request model, passes it together
''' with the form to a request routine, and then freezes the action buttons.
''' </summary>
Public Class frmLegacyViewMarketTrading

    Private selectedOpenPosition As OpenPosition
    Private selectedCurrency As Currency

    ''' <summary>
    ''' Id of the order being edited in Update mode. It is set in ShowForm and looked up again in
    ''' vSelectedUser.OrdersDic at click time, so an order that has disappeared is reported instead
    ''' of being sent.
    ''' </summary>
    Private UpdatedOrderId As String

    ''' <summary>
    ''' Per-deal amount bounds of the current currency, taken from the user's policy. FillAmounts
    ''' writes them, with defaults 0 and 100 when the policy has no entry for the currency.
    ''' ValidateData reads them for both opening and closing.
    ''' </summary>
    Private currentCurrencyMinPD As Decimal
    Private currentCurrencyMaxPD As Decimal
    ''' <summary>
    ''' Last values picked in the pending-type and position-type lists, stored as enums by their
    ''' SelectedIndexChanged handlers. They keep their previous value when a list is empty. They
    ''' drive validation, default prices and control visibility.
    ''' </summary>
    Private RequiredPendingType As General.OrderType_Enum
    Private RequiredType As General.PriroVelPositionType_Enum
    ''' <summary>
    ''' While IsProccessingMarket is True (set by FreezeUnFreezeControls), ValidateData leaves the
    ''' open buttons as they are. IsProccessingClose does the same for the close buttons.
    ''' </summary>
    Public IsProccessingMarket As Boolean
    Public IsProccessingClose As Boolean
    ''' <summary>
    ''' Arguments of the last ShowForm call. GlobalAddOrUpdate keeps the pending-type list locked in
    ''' Update mode, and GlobalNewOrClose decides whether the close controls appear.
    ''' </summary>
    Public GlobalName As String
    Public GlobalMarketWatchCurrencyId As Long
    Public GlobalAddOrUpdate As General.New_Update_Enum
    Public GlobalLocalUpdatedorderId As String
    Public GlobalNewOrClose As General.NewOrClose_Enum
    ''' <summary>
    ''' Computed by ConfigureCanBuyCanSell. They decide which market button shows, whether Place
    ''' Order shows, and which pending order types FillPendingTypes offers.
    ''' </summary>
    Public canBuy As Boolean
    Public canSell As Boolean

    ''' <summary>
    ''' Designer geometry of the buy and sell buttons, restored by EnableDisableFields after it has
    ''' widened one of them.
    ''' </summary>
    Public btnBuyLocation As Point
    Public btnSellLocation As Point
    Public btnBuySize As Size
    Public btnSellSize As Size
    ''' <summary>
    ''' Designer positions of the SL/TP labels and boxes and the hedged-ticket group width, used by
    ''' HandleSizesAndLocations to restore or derive the layout.
    ''' </summary>
    Dim originialSLTxtLocation As Point
    Dim originialTPTxtLocation As Point
    Dim originialSLlblLocation As Point
    Dim originialTPlblLocation As Point
    Dim originalCloseGrpWidth As Integer
    ''' <summary>
    ''' Set True once a default price has been written to the matching box, or when an existing
    ''' order is loaded. While EntryFilled is False, spin changes to the entry price are cancelled,
    ''' and the SL and TP focus handlers fill the entry price first.
    ''' </summary>
    Dim EntryFilled As Boolean
    Dim SLFilled As Boolean
    Dim TPFilled As Boolean

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Entry point that configures the form for one user and mode and shows it owned by frmMDI. In
    ''' New mode the currency, amount and type lists are filled and then trimmed by the dealer
    ''' policy. In Update mode the existing order is copied into the controls, with currency and
    ''' type locked. It returns early while isSelectingUser is set, when the dealer lacks the needed
    ''' rights, or in Update mode when the order id is not in OrdersDic.
    ''' </summary>
    Public Sub ShowForm(ByVal Name As String, ByVal marketWatchCurrencyId As Long, ByVal AddOrUpdate As New_Update_Enum, Optional ByVal localUpdatedorderId As String = "", Optional ByVal newOrClose As General.NewOrClose_Enum = Nothing)
        If isSelectingUser Then
            Exit Sub
        End If
        ' Button geometry is captured only while the form is hidden, so a repeat call on a visible
        ' form does not record a layout that EnableDisableFields has already changed.
        If Not Me.Visible Then
            btnBuyLocation = btnBuy.Location
            btnSellLocation = btnSell.Location
            btnBuySize = btnBuy.Size
            btnSellSize = btnSell.Size
        End If

        GlobalName = Name
        GlobalMarketWatchCurrencyId = marketWatchCurrencyId
        GlobalAddOrUpdate = AddOrUpdate
        GlobalLocalUpdatedorderId = localUpdatedorderId
        GlobalNewOrClose = newOrClose

        originialSLlblLocation = lblSL.Location
        originialSLTxtLocation = txtSL.Location
        originialTPlblLocation = lblTP.Location
        originialTPTxtLocation = txtTP.Location
        originalCloseGrpWidth = grpHedgedTicketId.Width

        ' The spin editors get no practical upper limit so prices of any size can be typed;
        ' decimal places and step are set later from the currency.
        txtEntryPrice.Maximum = Decimal.MaxValue
        txtSL.Maximum = Decimal.MaxValue
        txtTP.Maximum = Decimal.MaxValue

        ' FillCurrencies sets the selected currency, which can raise the currency selection
        ' handler that binds prices and computes canBuy/canSell. FillAmounts is then called with
        ' the resulting id so the amount list matches the selection either way.
        FillCurrencies(marketWatchCurrencyId)
        FillAmounts(CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue)))
        FillPositionTypes()
        DropDownAmount.Select()
        If AddOrUpdate = New_Update_Enum._New Then
            Me.Text = My.Resources.GeneralStrings.NewMarketTrading & " (" & Name & ")"
            btnPlaceOrder.Tag = cGeneralStrings.Add
            DropDownCurrencies.Enabled = True
            DropDownPositionType.Enabled = True


            ' Close mode with a known ticket preselects that position and defaults the amount to
            ' its open amount. When a hedged position is also selected, the amount is the smaller
            ' of the two open amounts; for example, open 5 and hedged 3 gives 3.
            If newOrClose = General.NewOrClose_Enum._Close And vSelectedUser.OpenPositionsDic.ContainsKey(localUpdatedorderId) Then
                DropDownTicketId.SelectedValue = localUpdatedorderId
                DropDownAmount.Text = CStr(vSelectedUser.OpenPositionsDic(localUpdatedorderId).PosOpenAmount)
                DropDownAmount.Select()
                Dim openPosition As OpenPosition = Nothing
                Dim hedgedPosition As OpenPosition = Nothing
                If DropDownTicketId.Items.Count > 0 And DropDownTicketId.SelectedValue IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(CStr(DropDownTicketId.SelectedValue)) Then
                    openPosition = vSelectedUser.OpenPositionsDic(CStr(DropDownTicketId.SelectedValue))
                End If
                If DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(CStr(DropDownHedgedTicketId.SelectedValue)) Then
                    hedgedPosition = vSelectedUser.OpenPositionsDic(CStr(DropDownHedgedTicketId.SelectedValue))
                End If
                If openPosition IsNot Nothing Then
                    DropDownAmount.Text = CStr(openPosition.PosOpenAmount)
                    If hedgedPosition IsNot Nothing Then
                        DropDownAmount.Text = CStr(IIf(hedgedPosition.PosOpenAmount > openPosition.PosOpenAmount, openPosition.PosOpenAmount, hedgedPosition.PosOpenAmount))
                    End If
                End If
            ElseIf newOrClose = General.NewOrClose_Enum._Entry Then
                ' Entry mode preselects Pending so the pending-order controls show on open.
                DropDownPositionType.SelectedValue = General.PriroVelPositionType_Enum.Pending
            End If

            ' The dealer policy trims the position types. With only one of the two rights, the
            ' other type is removed. With neither, the user is told and the form is closed if it
            ' is already shown. With both rights, or with no policy object, the list from
            ' FillPositionTypes stays.
            If loggedDealerGenericPolicy IsNot Nothing Then
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    Dim ignoreList As New List(Of General.PriroVelPositionType_Enum)
                    ignoreList.Add(PriroVelPositionType_Enum.Market)
                    FillPositionTypes(ignoreList)
                ElseIf Not loggedDealerGenericPolicy.CanOpenEntryOrder And loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then
                    Dim ignoreList As New List(Of General.PriroVelPositionType_Enum)
                    ignoreList.Add(PriroVelPositionType_Enum.Pending)
                    FillPositionTypes(ignoreList)
                ElseIf Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And Not loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToDealWithMarketTrading)
                    If Not Me.Visible Then Exit Sub
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' New orders start with zero prices; zero is what the focus handlers treat as not yet
            ' filled when they insert default prices.
            txtEntryPrice.Text = 0
            txtSL.Text = 0
            txtTP.Text = 0

        Else
            ' Editing an entry order needs CanUpdateDeleteEntryOrder; when there is no policy
            ' object the check is skipped.
            If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
                ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToUpdateEntry)
                If Not Me.Visible Then Exit Sub
                Me.Close()
                Exit Sub
            End If

            UpdatedOrderId = localUpdatedorderId
            Dim selectedOrder As Order = Nothing
            If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then
                selectedOrder = vSelectedUser.OrdersDic(UpdatedOrderId)
            End If
            If selectedOrder Is Nothing Then
                Exit Sub
            End If
            Me.Text = My.Resources.GeneralStrings.UpdateEntryOrder & " (" & selectedOrder.OrderId & ") " & My.Resources.GeneralStrings.User & " (" & Name & ")"
            btnPlaceOrder.Tag = cGeneralStrings.Update
            DropDownCurrencies.Enabled = False
            DropDownPositionType.Enabled = False
            ' Update mode is always a pending order. Market is removed from the list and both the
            ' currency and type lists are disabled, so only the amount, prices and comment can
            ' change.
            Dim ignoreList As New List(Of General.PriroVelPositionType_Enum)
            ignoreList.Add(PriroVelPositionType_Enum.Market)
            FillPositionTypes(ignoreList)
            DropDownPositionType.SelectedValue = General.PriroVelPositionType_Enum.Pending
            ' Only the four pending order types are mapped; any other OrderType leaves the pending
            ' list at its current selection.
            Select Case selectedOrder.OrderType
                Case General.OrderType_Enum.BuyLimit
                    DropDownPendingType.SelectedValue = General.OrderType_Enum.BuyLimit
                Case General.OrderType_Enum.BuyStop
                    DropDownPendingType.SelectedValue = General.OrderType_Enum.BuyStop
                Case General.OrderType_Enum.SellLimit
                    DropDownPendingType.SelectedValue = General.OrderType_Enum.SellLimit
                Case General.OrderType_Enum.SellStop
                    DropDownPendingType.SelectedValue = General.OrderType_Enum.SellStop
            End Select
            DropDownCurrencies.SelectedValue = selectedOrder.OrderCurrencyId
            DropDownAmount.Text = CStr(selectedOrder.OrderAmount)
            ' Marking all three prices as filled lets the entry price spin freely and keeps the SL
            ' and TP focus handlers from calling FillDefaultEntryPrice first.
            EntryFilled = True
            SLFilled = True
            TPFilled = True
            txtEntryPrice.Text = selectedOrder.OrderPrice
            txtSL.Text = selectedOrder.OrderSl
            txtTP.Text = selectedOrder.OrderTp
            txtComment.Text = selectedOrder.OrderComment
        End If
        ' Decimal places and step follow the currency chosen above. ValidateMarketType and
        ' ApplyQtyInsteadOfAmount run before Show so the form opens with its final layout. Font
        ' size and group sizes are redone afterwards because the bound price text and visibility
        ' may have changed.
        SetDecimalAndIncrement(txtEntryPrice)
        SetDecimalAndIncrement(txtSL)
        SetDecimalAndIncrement(txtTP)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ApplyFormTopMost(Me)

        ValidateMarketType()
        ApplyQtyInsteadOfAmount()
        If Not Me.Visible Then Me.Show(frmMDI)

        ControlLabelFontSize(lblAskPrice)
        ControlLabelFontSize(lblBidPrice)
        HandleSizesAndLocations()

    End Sub

    ''' <summary>
    ''' Rebinds the position-type list with Market and Pending. Each type is included only when it
    ''' is not in ignoreThisValue and, when a dealer policy exists, only if the dealer holds the
    ''' matching right. If nothing is left, the list stays unbound and RequiredType keeps its
    ''' previous value.
    ''' </summary>
    Public Sub FillPositionTypes(Optional ignoreThisValue As List(Of General.PriroVelPositionType_Enum) = Nothing)
        DropDownPositionType.DataSource = Nothing
        Dim Dic As New Dictionary(Of String, String)
        If ignoreThisValue Is Nothing Then
            ignoreThisValue = New List(Of General.PriroVelPositionType_Enum)
        End If

        If loggedDealerGenericPolicy IsNot Nothing Then
            ' Keys 1 and 2 are read back with CInt into PriroVelPositionType_Enum, so they must
            ' equal the values of Market and Pending.
            If loggedDealerGenericPolicy.CanOpenCloseMarketPosition And Not ignoreThisValue.Contains(General.PriroVelPositionType_Enum.Market) Then
                Dic.Add(General.PriroVelPositionType_Enum.Market, GetEnumDescription(General.PriroVelPositionType_Enum.Market, True))
            End If
            If loggedDealerGenericPolicy.CanOpenEntryOrder And Not ignoreThisValue.Contains(General.PriroVelPositionType_Enum.Pending) Then
                Dic.Add(General.PriroVelPositionType_Enum.Pending, GetEnumDescription(General.PriroVelPositionType_Enum.Pending, True))
            End If
        Else
            If Not ignoreThisValue.Contains(General.PriroVelPositionType_Enum.Market) Then
                Dic.Add(General.PriroVelPositionType_Enum.Market, GetEnumDescription(General.PriroVelPositionType_Enum.Market, True))
            End If
            If Not ignoreThisValue.Contains(General.PriroVelPositionType_Enum.Pending) Then
                Dic.Add(General.PriroVelPositionType_Enum.Pending, GetEnumDescription(General.PriroVelPositionType_Enum.Pending, True))
            End If

        End If

        ' The dictionary keys are the enum values converted to strings, which the selection
        ' handler turns back into the enum with CInt.
        If Dic.Count <> 0 Then
            DropDownPositionType.DisplayMember = "Value"
            DropDownPositionType.ValueMember = "Key"
            DropDownPositionType.DataSource = New BindingSource(Dic, Nothing)
            Dic = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Rebinds the pending-type list with the four order types: buy types only when canBuy, sell
    ''' types only when canSell, minus anything in ignoreThisValue. Keys are the enum values as
    ''' strings, converted back with CInt in DropDownPendingType_SelectedIndexChanged. For example,
    ''' canBuy False and canSell True with the stop types ignored leaves only SellLimit.
    ''' </summary>
    Public Sub FillPendingTypes(Optional ignoreThisValue As List(Of General.OrderType_Enum) = Nothing)
        DropDownPendingType.DataSource = Nothing
        Dim Dic As New Dictionary(Of String, String)
        If ignoreThisValue Is Nothing Then
            ignoreThisValue = New List(Of General.OrderType_Enum)
        End If

        If Not ignoreThisValue.Contains(General.OrderType_Enum.BuyLimit) And canBuy Then
            Dic.Add(General.OrderType_Enum.BuyLimit, GetEnumDescription(General.OrderType_Enum.BuyLimit, True))
        End If
        If Not ignoreThisValue.Contains(General.OrderType_Enum.BuyStop) And canBuy Then
            Dic.Add(General.OrderType_Enum.BuyStop, GetEnumDescription(General.OrderType_Enum.BuyStop, True))
        End If
        If Not ignoreThisValue.Contains(General.OrderType_Enum.SellLimit) And canSell Then
            Dic.Add(General.OrderType_Enum.SellLimit, GetEnumDescription(General.OrderType_Enum.SellLimit, True))
        End If
        If Not ignoreThisValue.Contains(General.OrderType_Enum.SellStop) And canSell Then
            Dic.Add(General.OrderType_Enum.SellStop, GetEnumDescription(General.OrderType_Enum.SellStop, True))
        End If

        If Dic.Count <> 0 Then
            DropDownPendingType.DisplayMember = "Value"
            DropDownPendingType.ValueMember = "Key"
            DropDownPendingType.DataSource = New BindingSource(Dic, Nothing)
            Dic = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Derives canBuy and canSell from the selected currency's BuyOnly/SellOnly flags combined with
    ''' the user's policy entry for that currency. Each is True only when both the currency flag and
    ''' the policy flag are True. Without a selected currency or a policy entry, the previous values
    ''' stay. EnableDisableFields always runs afterwards so the buttons follow.
    ''' </summary>
    Public Sub ConfigureCanBuyCanSell()

        If selectedCurrency IsNot Nothing Then

            If vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic?.ContainsKey(selectedCurrency.CurrencyId) Then

                canBuy = If(Not selectedCurrency.BuyOnly, False, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic(selectedCurrency.CurrencyId)?.BuyOnly)

                canSell = If(Not selectedCurrency.SellOnly, False, vSelectedUser?.CurrencyPolicy?.CurrenciesPropsDic(selectedCurrency.CurrencyId)?.SellOnly)

            End If

        End If

        EnableDisableFields()
    End Sub
    ''' <summary>
    ''' A pending-type change stores the new type, revalidates the entry, SL and TP against it, and
    ''' recolours Place Order.
    ''' </summary>
    Private Sub DropDownPendingType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownPendingType.SelectedIndexChanged
        If DropDownPendingType.Items.Count > 0 And DropDownPendingType.SelectedValue IsNot Nothing Then
            RequiredPendingType = CInt(DropDownPendingType.SelectedValue)
        End If
        ValidateData()
        ColorPlaceOrderButton()
    End Sub

    ''' <summary>
    ''' Buy types colour Place Order blue; every other value, including the sell types, colours it
    ''' red.
    ''' </summary>
    Private Sub ColorPlaceOrderButton()
        If RequiredPendingType = General.OrderType_Enum.BuyLimit Or RequiredPendingType = General.OrderType_Enum.BuyStop Then
            btnPlaceOrder.BackColor = SystemColors.LegacyBlue
        Else
            btnPlaceOrder.BackColor = SystemColors.LegacyRed
        End If
    End Sub

    ''' <summary>
    ''' A new position type clears SL and TP, because their valid side and defaults depend on the
    ''' type. It then rebuilds the buttons and close tab, adjusts the SL/TP layout, and validates,
    ''' in that order.
    ''' </summary>
    Private Sub DropDownPositionType_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownPositionType.SelectedIndexChanged
        If DropDownPositionType.Items.Count > 0 And DropDownPositionType.SelectedValue IsNot Nothing Then
            RequiredType = CInt(DropDownPositionType.SelectedValue)
        End If
        txtSL.Value = 0
        txtTP.Value = 0
        ConfigureCanBuyCanSell()
        ValidateMarketType()
        ValidateData()
    End Sub

    ''' <summary>
    ''' In Market mode, the buy and sell buttons allowed by canBuy/canSell are shown. In Pending
    ''' mode, Place Order is shown (when either side is allowed) along with the pending-type and
    ''' entry-price controls. The pending type can be changed only in New mode.
    ''' </summary>
    Public Sub EnableDisableFields()
        btnBuy.Visible = RequiredType = General.PriroVelPositionType_Enum.Market And canBuy
        btnSell.Visible = RequiredType = General.PriroVelPositionType_Enum.Market And canSell

        btnPlaceOrder.Visible = RequiredType = General.PriroVelPositionType_Enum.Pending And (canBuy Or canSell)
        DropDownPendingType.Visible = RequiredType = General.PriroVelPositionType_Enum.Pending
        lblPendingType.Visible = RequiredType = General.PriroVelPositionType_Enum.Pending
        txtEntryPrice.Visible = RequiredType = General.PriroVelPositionType_Enum.Pending
        lblPrice.Visible = RequiredType = General.PriroVelPositionType_Enum.Pending

        DropDownPendingType.Enabled = RequiredType = General.PriroVelPositionType_Enum.Pending And GlobalAddOrUpdate = New_Update_Enum._New
        ' When both or neither side is allowed, the designer layout is restored. When only one
        ' side is allowed, that button is widened to 375 so it fills the row.
        If canBuy And canSell Then
            btnBuy.Location = btnBuyLocation
            btnSell.Location = btnSellLocation
            btnBuy.Width = btnBuySize.Width
            btnSell.Width = btnSellSize.Width
        ElseIf Not canBuy And Not canSell Then
            btnBuy.Location = btnBuyLocation
            btnSell.Location = btnSellLocation
            btnBuy.Width = btnBuySize.Width
            btnSell.Width = btnSellSize.Width
        ElseIf canBuy And Not canSell Then
            btnBuy.Location = btnSellLocation
            btnSell.Location = btnSellLocation
            btnBuy.Width = 375
            btnSell.Width = btnSellSize.Width
        ElseIf Not canBuy And canSell Then
            btnBuy.Location = btnBuyLocation
            btnSell.Location = btnSellLocation
            btnBuy.Width = btnBuySize.Width
            btnSell.Width = 375
        End If
        ' Every visibility change ends by rebuilding the close tab, which also refills the pending
        ' types and repositions the controls.
        ConfiigureCloseMarketTab()
    End Sub

    ''' <summary>
    ''' Disables all action buttons while a request is in flight and records this in
    ''' IsProccessingMarket, so ValidateData does not re-enable the open buttons. Passing False
    ''' releases them.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnPlaceOrder.Enabled = Not Freeze
        btnBuy.Enabled = Not Freeze
        btnSell.Enabled = Not Freeze
        btnClose.Enabled = Not Freeze
        btnCloseByHedge.Enabled = Not Freeze

        IsProccessingMarket = Freeze
    End Sub

    ''' <summary>
    ''' Rebinds the currency list to the used currency-type symbols, excluding SuperRootCurrencyID,
    ''' keyed by CurrencyId. The requested currencyId is selected first; a previous selection then
    ''' overrides it if still listed, or a note reports that it vanished. For example, previous 7
    ''' and requested 9, both listed, ends on 7. With no matching symbols the list is left unbound.
    ''' </summary>
    Public Sub FillCurrencies(Optional ByVal currencyId As Long = Nothing)
        Dim previousCurrencyId As Long = 0
        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            previousCurrencyId = CLng(DropDownCurrencies.SelectedValue)
        End If
        DropDownCurrencies.DataSource = Nothing
        Dim Dic As Dictionary(Of Long, Currency) = (From Cur In symbolsDic Where Cur.Value.CurrencyTypeId = CurrencyType_Enum.Currency And Cur.Value.Used And Cur.Value.CurrencyId <> SuperRootCurrencyID Select Cur).ToDictionary(Function(x) x.Key, Function(y) y.Value)
        If Dic.Count = 0 Then
            Dic = Nothing
            Exit Sub
        End If
        DropDownCurrencies.DisplayMember = "Value.CurrencyName"
        DropDownCurrencies.ValueMember = "Value.CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(Dic, Nothing)

        If Dic.ContainsKey(currencyId) Then
            DropDownCurrencies.SelectedValue = currencyId
        End If
        If previousCurrencyId <> 0 Then
            If Dic.ContainsKey(previousCurrencyId) Then
                DropDownCurrencies.SelectedValue = previousCurrencyId
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)
            End If
        End If
        Dic = Nothing

    End Sub

    ''' <summary>
    ''' Refills the amount list with 0.1 to 0.9 in steps of 0.1 and the integers 1 to 100, keeping
    ''' only values inside the policy's per-deal bounds. It then types the minimum into the box, or
    ''' 0.1 when the minimum is zero. For example, bounds 0.5 and 3 give 0.5 to 0.9, 1, 2 and 3,
    ''' with text 0.5.
    ''' </summary>
    Public Sub FillAmounts(ByVal currencyId As Long)

        Dim minPD As Decimal = 0
        Dim maxPD As Decimal = 100
        Dim policy As ClientCurrenciesPolicy = vSelectedUser.CurrencyPolicy
        If policy.CurrenciesPropsDic.ContainsKey(currencyId) Then
            With policy.CurrenciesPropsDic(currencyId)
                minPD = .MinimumAmountPerDeal
                maxPD = .MaximumAmountPerDeal
            End With

        End If

        DropDownAmount.Items.Clear()
        ' Decimal steps are exact, so this loop yields the nine values 0.1 to 0.9 without rounding
        ' drift.
        For i As Decimal = 0.1D To 0.9D Step 0.1D
            If minPD <= i And maxPD >= i Then
                DropDownAmount.Items.Add(CStr(i))
            End If
        Next
        For j As Integer = 1 To 100
            If minPD <= j And maxPD >= j Then
                DropDownAmount.Items.Add(CStr(j))
            End If
        Next

        If minPD <> 0 Then
            DropDownAmount.Text = CStr(minPD)
        Else
            DropDownAmount.Text = CStr(0.1)
        End If
        ' These are the bounds ValidateData enforces, so a typed amount outside the listed steps
        ' is accepted as long as it lies within them.
        currentCurrencyMinPD = minPD
        currentCurrencyMaxPD = maxPD

    End Sub

    ''' <summary>
    ''' When the broker hides SL/TP for Client and Office users, SL and TP are hidden and the
    ''' comment moves up: into the pending-type slot for Market, or to its standard place for
    ''' Pending. Otherwise SL and TP are shown and the comment sits at its standard place.
    ''' </summary>
    Private Sub ValidateMarketType()
        If SelectedBroker IsNot Nothing AndAlso SelectedBroker.HideSLTP AndAlso
            (loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office) Then
            lblSL.Visible = False
            txtSL.Visible = False
            lblTP.Visible = False
            txtTP.Visible = False
            If RequiredType = PriroVelPositionType_Enum.Market Then
                lblComment.Location = New Point(45, 89)
                txtComment.Location = DropDownPendingType.Location
            Else
                lblComment.Location = New Point(45, 141)
                txtComment.Location = New Point(107, 140)
            End If
        Else
            lblSL.Visible = True
            txtSL.Visible = True
            lblTP.Visible = True
            txtTP.Visible = True
            lblComment.Location = New Point(45, 141)
            txtComment.Location = New Point(107, 140)
        End If
    End Sub

    ''' <summary>
    ''' Binds the label text to a currency property so it follows price ticks. Clearing bindings
    ''' first keeps a label from still showing the old currency after a switch. The bid and ask
    ''' labels' TextChanged handlers revalidate, so each tick rechecks pending prices.
    ''' </summary>
    Private Sub MapPricesLabels(ByVal lbl As Telerik.WinControls.UI.RadLabel, ByVal currency As Currency, ByVal propName As String)
        lbl.DataBindings.Clear()
        If currency Is Nothing Then
            lbl.Text = String.Empty
        Else
            lbl.DataBindings.Add("Text", currency, propName)
        End If
        If lbl Is lblAskPrice Or lbl Is lblBidPrice Then
            ControlLabelFontSize(lbl)
        End If
    End Sub

    ''' <summary>
    ''' Text longer than seven characters drops the font to 16 points, otherwise 20. For example,
    ''' 1.234567 has eight characters and gets 16.
    ''' </summary>
    Private Sub ControlLabelFontSize(lbl As Telerik.WinControls.UI.RadLabel)
        If lbl.Text.Length > 7 Then
            lbl.Font = New System.Drawing.Font(lbl.Font.Name, 16, lbl.Font.Style)
        Else
            lbl.Font = New System.Drawing.Font(lbl.Font.Name, 20, lbl.Font.Style)
        End If
    End Sub

    ''' <summary>
    ''' Binds a label to an open-position property, or blanks it when there is no position.
    ''' </summary>
    Private Sub MapPositionsLabels(ByVal lbl As Telerik.WinControls.UI.RadLabel, ByVal position As OpenPosition, ByVal propName As String)
        lbl.DataBindings.Clear()
        If position Is Nothing Then
            lbl.Text = String.Empty
        Else
            lbl.DataBindings.Add("Text", position, propName)
        End If
    End Sub

    ''' <summary>
    ''' Switching currency moves this form's registration from the old currency's PopupForms to the
    ''' new one and rebinds ask and bid. It then recomputes canBuy/canSell, which rebuilds the
    ''' buttons and close tab, and refills the amounts for the new policy bounds. An id missing from
    ''' symbolsDic leaves everything as it is and skips validation.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged
        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then

            Dim currency As Currency = Nothing
            If symbolsDic.ContainsKey(CLng(DropDownCurrencies.SelectedValue)) Then
                currency = symbolsDic(CLng(DropDownCurrencies.SelectedValue))
            End If
            If currency Is Nothing Then Exit Sub

            If selectedCurrency IsNot Nothing Then
                selectedCurrency.PopupForms.Remove(Me)
            End If

            lblUnit.Text = GetAmountUnitName(currency.AmountUnitId)
            selectedCurrency = currency
            selectedCurrency.PopupForms.Add(Me)
            MapPricesLabels(lblAskPrice, currency, "AskString")
            MapPricesLabels(lblBidPrice, currency, "BidString")
            ConfigureCanBuyCanSell()
            FillAmounts(CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue)))

        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Ask and bid labels are data-bound, so these handlers fire on price ticks and keep the
    ''' pending-price checks current.
    ''' </summary>
    Private Sub lblBidPrice_TextChanged(sender As Object, e As EventArgs) Handles lblBidPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub lblAskPrice_TextChanged(sender As Object, e As EventArgs) Handles lblAskPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DropDownAmount.KeyPress
        DontAllowLettersOnTextKeyPress(DropDownAmount, sender, e)
    End Sub

    ''' <summary>
    ''' Sends a single market buy for the selected currency and amount, together with the client's
    ''' execution price and its refresh time. For physical trading the user confirms first. SL and
    ''' TP are attached only when numeric and above zero, so a zero box means no level. The buttons
    ''' are frozen after the request call.
    ''' </summary>
    Private Sub BtnBuy_Click(sender As Object, e As EventArgs) Handles btnBuy.Click
        If vSelectedUser.TradingType = General.TradingType_Enum.Physical_Trading Then
            If Message($"{My.Resources.GeneralStrings.AreyouSureYouWantTo} {My.Resources.GeneralStrings.Buy} {FormatAmount(CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0)))} {My.Resources.GeneralStrings.Quantity} {My.Resources.GeneralStrings._Of} {GetCurrencyName(CStr(DropDownCurrencies.SelectedValue))}?", My.Resources.GeneralStrings.Confirm, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If


        Dim ModelNewMarket As New NewMarketModel
        ModelNewMarket.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)
        Dim MultiNewMarket As New MultiNewOpenPosition
        MultiNewMarket.UserId = vSelectedUser.UserId
        MultiNewMarket.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue)) 'they have to be validated
        MultiNewMarket.PosAmount = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
        MultiNewMarket.PosComment = txtComment.Text
        MultiNewMarket.PosType = General.NewPosition_Enum.Buy
        MultiNewMarket.ClientPrice = GetClientExecutionPrice(MultiNewMarket.PosType, MultiNewMarket.PosCurrencyId, False)
        MultiNewMarket.LastPriceDateTime = GetClientExecutionPriceLastRefresh(MultiNewMarket.PosCurrencyId)

        If txtSL.Text IsNot Nothing AndAlso IsNumeric(txtSL.Text) AndAlso Decimal.Parse(txtSL.Text) > 0 Then
            MultiNewMarket.OrderSLPrice = Decimal.Parse(txtSL.Text)
        End If
        If txtTP.Text IsNot Nothing AndAlso IsNumeric(txtTP.Text) AndAlso Decimal.Parse(txtTP.Text) > 0 Then
            MultiNewMarket.OrderTPPrice = Decimal.Parse(txtTP.Text)
        End If

        ModelNewMarket.MultiNewMarketForm.Add(MultiNewMarket)
        RequestCreateNewMarketPosition(ModelNewMarket, Nothing, Nothing, Nothing, Me)
        ModelNewMarket.Dispose()
        FreezeUnFreezeControls(True)
    End Sub

    ''' <summary>
    ''' Same flow as BtnBuy_Click with Sell as the position type; GetClientExecutionPrice receives
    ''' Sell so the price side matches.
    ''' </summary>
    Private Sub BtnSell_Click(sender As Object, e As EventArgs) Handles btnSell.Click
        If vSelectedUser.TradingType = General.TradingType_Enum.Physical_Trading Then
            If Message($"{My.Resources.GeneralStrings.AreyouSureYouWantTo} {My.Resources.GeneralStrings.Sell} {FormatAmount(CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0)))} {My.Resources.GeneralStrings.Quantity} {My.Resources.GeneralStrings._Of} {GetCurrencyName(CStr(DropDownCurrencies.SelectedValue))}?", My.Resources.GeneralStrings.Confirm, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If

        Dim ModelNewMarket As New NewMarketModel
        ModelNewMarket.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)
        Dim MultiNewMarket As New MultiNewOpenPosition
        MultiNewMarket.UserId = vSelectedUser.UserId
        MultiNewMarket.PosCurrencyId = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
        MultiNewMarket.PosAmount = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
        MultiNewMarket.PosComment = txtComment.Text
        MultiNewMarket.PosType = General.NewPosition_Enum.Sell
        MultiNewMarket.ClientPrice = GetClientExecutionPrice(MultiNewMarket.PosType, MultiNewMarket.PosCurrencyId, False)
        MultiNewMarket.LastPriceDateTime = GetClientExecutionPriceLastRefresh(MultiNewMarket.PosCurrencyId)

        If txtSL.Text IsNot Nothing AndAlso IsNumeric(txtSL.Text) AndAlso Decimal.Parse(txtSL.Text) > 0 Then
            MultiNewMarket.OrderSLPrice = Decimal.Parse(txtSL.Text)
        End If
        If txtTP.Text IsNot Nothing AndAlso IsNumeric(txtTP.Text) AndAlso Decimal.Parse(txtTP.Text) > 0 Then
            MultiNewMarket.OrderTPPrice = Decimal.Parse(txtTP.Text)
        End If

        ModelNewMarket.MultiNewMarketForm.Add(MultiNewMarket)

        RequestCreateNewMarketPosition(ModelNewMarket, Nothing, Nothing, Nothing, Me)
        ModelNewMarket.Dispose()
        FreezeUnFreezeControls(True)
    End Sub


    ''' <summary>
    ''' The Tag set in ShowForm chooses between creating a pending order and updating the loaded
    ''' one. A non-numeric amount or price becomes 0, and SL and TP stay 0 unless their boxes are
    ''' numeric.
    ''' </summary>
    Private Sub btnPlaceOrder_Click(sender As Object, e As EventArgs) Handles btnPlaceOrder.Click
        Dim CurrencyId As Long = CLng(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))
        Dim amount As Decimal = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
        Dim comment = txtComment.Text
        Dim price As Decimal = CDec(IIf(IsNumeric(txtEntryPrice.Text), txtEntryPrice.Text, 0))
        Dim SL As Decimal? = 0
        Dim TP As Decimal? = 0

        If IsNumeric(txtSL.Text) Then
            SL = Decimal.Parse(txtSL.Text)
        End If

        If IsNumeric(txtTP.Text) Then
            TP = Decimal.Parse(txtTP.Text)
        End If

        Dim pendingType As General.OrderType_Enum = RequiredPendingType
        If btnPlaceOrder.Tag = cGeneralStrings.Add Then

            Dim ModelNewEntryOrder As New NewEntryOrderModel
            ModelNewEntryOrder.EntryOrderCreateForms = New DisposableList(Of MultiEntry)

            Dim multiNewEntry As New MultiEntry
            ' For a new order, an empty comment and zero SL or TP are sent as Nothing, so no value
            ' is set for them.
            multiNewEntry.Comment = IIf(comment = "", Nothing, comment)
            multiNewEntry.CurrencyId = CurrencyId
            multiNewEntry.EntryOrderType = pendingType
            multiNewEntry.OrderAmount = amount
            multiNewEntry.OrderSlPrice = IIf(SL = 0, Nothing, SL)
            multiNewEntry.OrderTpPrice = IIf(TP = 0, Nothing, TP)
            multiNewEntry.Price = price
            multiNewEntry.UserId = vSelectedUser.UserId

            ModelNewEntryOrder.EntryOrderCreateForms.Add(multiNewEntry)

            RequestCreateNewEntryOrder(ModelNewEntryOrder, Nothing, Nothing, Me)


            ModelNewEntryOrder.Dispose()
        ElseIf btnPlaceOrder.Tag = cGeneralStrings.Update Then
            ' The order is looked up again because it may have gone since the form opened. In that
            ' case a note is shown and the buttons are not frozen.
            Dim selectedOrder As Order = Nothing
            If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then
                selectedOrder = vSelectedUser.OrdersDic(UpdatedOrderId)
            End If
            If selectedOrder Is Nothing Then
                SetNote(lblNote, My.Resources.GeneralStrings.OrderNotAvailable, False)
                Exit Sub
            End If

            Dim multiUpdateEntry As New MultiEntry
            ' Only changed fields are sent; an unchanged field becomes Nothing. For example,
            ' amount 2 on an order of 2 sends Nothing, while 3 sends 3.
            multiUpdateEntry.Comment = IIf(selectedOrder.OrderComment = comment, Nothing, comment)
            multiUpdateEntry.OrderAmount = IIf(selectedOrder.OrderAmount = amount, Nothing, amount)
            multiUpdateEntry.Price = IIf(selectedOrder.OrderPrice = price, Nothing, price)
            ' OrderSl and OrderTp are strings. When numeric they are compared as decimals. When
            ' empty, a zero box counts as unchanged. Anything else sends the box value. For
            ' example, stored 1.0950 with box 1.0950 sends Nothing, while box 0 sends 0.
            Dim previousValue As Decimal
            If IsNumeric(selectedOrder.OrderSl) Then
                previousValue = Decimal.Parse(selectedOrder.OrderSl)
                If previousValue = SL Then
                    multiUpdateEntry.OrderSlPrice = Nothing
                Else
                    multiUpdateEntry.OrderSlPrice = SL
                End If
            Else
                If selectedOrder.OrderSl = "" And SL = 0 Then
                    multiUpdateEntry.OrderSlPrice = Nothing
                Else
                    multiUpdateEntry.OrderSlPrice = SL
                End If
            End If
            If IsNumeric(selectedOrder.OrderTp) Then
                previousValue = Decimal.Parse(selectedOrder.OrderTp)
                If previousValue = TP Then
                    multiUpdateEntry.OrderTpPrice = Nothing
                Else
                    multiUpdateEntry.OrderTpPrice = TP
                End If
            Else
                If selectedOrder.OrderTp = "" And TP = 0 Then
                    multiUpdateEntry.OrderTpPrice = Nothing
                Else
                    multiUpdateEntry.OrderTpPrice = TP
                End If
            End If

            RequestUpdateEntryOrder(CLng(selectedOrder.OrderId), multiUpdateEntry, Nothing, Nothing, Me)
            multiUpdateEntry.Dispose()
        End If
        FreezeUnFreezeControls(True)
    End Sub

    ''' <summary>
    ''' Outside Update mode, collects the user's buy and sell positions in the selected currency and
    ''' fills the ticket list with both. Close controls show only for the Market type in Close mode.
    ''' Close by hedge also needs positions on both sides and a non-physical trading type. With no
    ''' positions, all close controls hide and the stop types may be dropped. Layout is recomputed
    ''' at the end.
    ''' </summary>
    Public Sub ConfiigureCloseMarketTab()
        If btnPlaceOrder.Tag <> cGeneralStrings.Update Then
            If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then

                Dim currency As Currency = Nothing
                If symbolsDic.ContainsKey(CLng(DropDownCurrencies.SelectedValue)) Then
                    currency = symbolsDic(CLng(DropDownCurrencies.SelectedValue))
                End If
                If currency Is Nothing Then Exit Sub

                Dim buyPositionDic As Dictionary(Of String, OpenPosition) = (From position In vSelectedUser.OpenPositionsDic.Values
                                            Where position.PosCurrencyId = currency.CurrencyId And position.PosType = General.NewPosition_Enum.Buy).ToDictionary(Function(x) x.PosId)

                Dim sellPositionDic As Dictionary(Of String, OpenPosition) = (From position In vSelectedUser.OpenPositionsDic.Values
                                             Where position.PosCurrencyId = currency.CurrencyId And position.PosType = General.NewPosition_Enum.Sell).ToDictionary(Function(x) x.PosId)

                If buyPositionDic.Count > 0 Or sellPositionDic.Count > 0 Then

                    Dim allPositionsDic As New Dictionary(Of String, OpenPosition)
                    allPositionsDic = buyPositionDic.Union(sellPositionDic).ToDictionary(Function(p) p.Key, Function(p) p.Value)

                    FillAllPositions(allPositionsDic)

                    If RequiredType = General.PriroVelPositionType_Enum.Market And GlobalNewOrClose = NewOrClose_Enum._Close Then
                        btnClose.Visible = True
                        grpTicketId.Visible = True
                    Else
                        btnClose.Visible = False
                        grpTicketId.Visible = False
                    End If

                    If buyPositionDic.Count > 0 And sellPositionDic.Count > 0 AndAlso GetSelectedUserTradingType() <> TradingType_Enum.Physical_Trading Then
                        If RequiredType = General.PriroVelPositionType_Enum.Market And GlobalNewOrClose = NewOrClose_Enum._Close Then
                            btnCloseByHedge.Visible = True
                            grpHedgedTicketId.Visible = True
                        Else
                            btnCloseByHedge.Visible = False
                            grpHedgedTicketId.Visible = False
                        End If
                    Else
                        btnCloseByHedge.Visible = False
                        grpHedgedTicketId.Visible = False
                    End If

                    ShowHideBuyStopSellStop(True)
                Else
                    ShowHideBuyStopSellStop(False)
                    btnClose.Visible = False
                    grpTicketId.Visible = False
                    btnCloseByHedge.Visible = False
                    grpHedgedTicketId.Visible = False
                End If
            End If
            HandleSizesAndLocations()
        End If

    End Sub

    ''' <summary>
    ''' Binds the ticket list to a copy of the given positions, displaying and returning PosId. An
    ''' empty dictionary leaves the list unbound.
    ''' </summary>
    Public Sub FillAllPositions(positions As Dictionary(Of String, OpenPosition))
        DropDownTicketId.DataSource = Nothing

        Dim newDic As New Dictionary(Of String, OpenPosition)(positions)

        If newDic.Count = 0 Then
            newDic = Nothing
            Exit Sub
        End If
        DropDownTicketId.DisplayMember = "Value.PosId"
        DropDownTicketId.ValueMember = "Value.PosId"
        DropDownTicketId.DataSource = New BindingSource(newDic, Nothing)

        newDic = Nothing
    End Sub

    ''' <summary>
    ''' Fills the hedged-ticket list with positions of the other side (Sell for a Buy, Buy
    ''' otherwise) in the same currency. With none, the list is cleared and left unbound.
    ''' </summary>
    Public Sub FillOppositePositions(openPosition As OpenPosition)
        Dim HedgedPositionsDic As New Dictionary(Of String, OpenPosition)
        If openPosition.PosType = General.NewPosition_Enum.Buy Then
            HedgedPositionsDic = (From position In vSelectedUser.OpenPositionsDic.Values
                                        Where position.PosType = General.NewPosition_Enum.Sell And position.PosCurrencyId = openPosition.PosCurrencyId).ToDictionary(Function(x) x.PosId)
        Else
            HedgedPositionsDic = (From position In vSelectedUser.OpenPositionsDic.Values
                                        Where position.PosType = General.NewPosition_Enum.Buy And position.PosCurrencyId = openPosition.PosCurrencyId).ToDictionary(Function(x) x.PosId)
        End If
        DropDownHedgedTicketId.DataSource = Nothing
        If HedgedPositionsDic.Count = 0 Then
            HedgedPositionsDic = Nothing
            Exit Sub
        End If


        DropDownHedgedTicketId.DisplayMember = "Value.PosId"
        DropDownHedgedTicketId.ValueMember = "Value.PosId"
        DropDownHedgedTicketId.DataSource = New BindingSource(HedgedPositionsDic, Nothing)
        HedgedPositionsDic = Nothing
    End Sub

    ''' <summary>
    ''' Choosing a ticket records it in selectedOpenPosition and reloads its opposite positions. It
    ''' defaults the amount to the smaller of the two open amounts, or to the full open amount when
    ''' there is no hedge, and writes the ticket details into the close button captions. For
    ''' example, open 4 and hedge 6 gives 4.
    ''' </summary>
    Private Sub DropDownTicketId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownTicketId.SelectedIndexChanged
        If DropDownTicketId.Items.Count > 0 And DropDownTicketId.SelectedValue IsNot Nothing Then
            Dim openPosition As OpenPosition = Nothing
            Dim hedgedPosition As OpenPosition = Nothing
            If vSelectedUser.OpenPositionsDic.ContainsKey(CStr(DropDownTicketId.SelectedValue)) Then
                openPosition = vSelectedUser.OpenPositionsDic(CStr(DropDownTicketId.SelectedValue))
            End If
            If openPosition Is Nothing Then Exit Sub

            selectedOpenPosition = openPosition

            FillOppositePositions(openPosition)

            If DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(CStr(DropDownHedgedTicketId.SelectedValue)) Then
                hedgedPosition = vSelectedUser.OpenPositionsDic(CStr(DropDownHedgedTicketId.SelectedValue))
            End If
            If hedgedPosition IsNot Nothing Then
                DropDownAmount.Text = CStr(IIf(hedgedPosition.PosOpenAmount > openPosition.PosOpenAmount, openPosition.PosOpenAmount, hedgedPosition.PosOpenAmount))
                btnCloseByHedge.Text = $"&{My.Resources.GeneralStrings.Close} #{openPosition.PosId} - #{hedgedPosition.PosId} {openPosition.PosOpenAmount} {openPosition.PosCurrencyName} {My.Resources.GeneralStrings.ByHedge}"
            Else
                DropDownAmount.Text = CStr(openPosition.PosOpenAmount)
                btnCloseByHedge.Text = My.Resources.GeneralStrings.CloseByHedge
            End If
            btnClose.Text = $"&{My.Resources.GeneralStrings.Close} #{openPosition.PosId} {openPosition.PosType.ToString} {openPosition.PosOpenAmount} {openPosition.PosCurrencyName} {openPosition.PosPriceString} {My.Resources.GeneralStrings.ByMarket}"

        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' A hedge choice resets the amount to the smaller open amount of the pair; without both
    ''' positions, only the caption is reset.
    ''' </summary>
    Private Sub DropDownHedgedTicketId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownHedgedTicketId.SelectedIndexChanged
        Dim hedgedPosition As OpenPosition = Nothing
        If DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(CStr(DropDownHedgedTicketId.SelectedValue)) Then
            hedgedPosition = vSelectedUser.OpenPositionsDic(CStr(DropDownHedgedTicketId.SelectedValue))
        End If
        If hedgedPosition IsNot Nothing AndAlso selectedOpenPosition IsNot Nothing Then
            DropDownAmount.Text = CStr(IIf(hedgedPosition.PosOpenAmount > selectedOpenPosition.PosOpenAmount, selectedOpenPosition.PosOpenAmount, hedgedPosition.PosOpenAmount))
            btnCloseByHedge.Text = $"&{My.Resources.GeneralStrings.Close} #{selectedOpenPosition.PosId} - #{hedgedPosition.PosId} {selectedOpenPosition.PosOpenAmount} {selectedOpenPosition.PosCurrencyName} {My.Resources.GeneralStrings.ByHedge}"
        Else
            btnCloseByHedge.Text = My.Resources.GeneralStrings.CloseByHedge
        End If
        ValidateData()
    End Sub

    ''' <summary>
    ''' Requests a market close of the selected ticket for the amount in the box. The client price
    ''' and refresh time are attached only when both a currency and a position are selected, with
    ''' the last GetClientExecutionPrice argument True for a close.
    ''' </summary>
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim ticketId As Long = CLng(IIf(DropDownTicketId.SelectedValue Is Nothing, 0, DropDownTicketId.SelectedValue)) 'they have to be validated
        Dim amount As Decimal = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
        Dim comment = txtComment.Text

        Dim ModelCloseMarket As New CloseMarketModel
        ModelCloseMarket.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)
        Dim MultiCloseMarket As New MultiCloseOpenPosition
        MultiCloseMarket.OpenTicketId = ticketId
        MultiCloseMarket.CloseAmount = amount
        MultiCloseMarket.CloseComment = comment
        If selectedCurrency IsNot Nothing AndAlso selectedOpenPosition IsNot Nothing Then
            MultiCloseMarket.ClientPrice = GetClientExecutionPrice(selectedOpenPosition.PosType, selectedCurrency.CurrencyId, True)
            MultiCloseMarket.LastPriceDateTime = GetClientExecutionPriceLastRefresh(selectedCurrency.CurrencyId)
        End If
        ModelCloseMarket.MultiCloseMarket.Add(MultiCloseMarket)

        RequestCreateMarketClosePosition(ModelCloseMarket, Nothing, Nothing, Me)
        ModelCloseMarket.Dispose()
        FreezeUnFreezeControls(True)
    End Sub
    ''' <summary>
    ''' Requests closing two opposite tickets against each other. The comment sent is Close By
    ''' Hedge, followed by a dash and the user's comment when one is typed.
    ''' </summary>
    Private Sub btnCloseByHedge_Click(sender As Object, e As EventArgs) Handles btnCloseByHedge.Click
        Dim ticketId1 As Long = CLng(IIf(DropDownTicketId.SelectedValue Is Nothing, 0, DropDownTicketId.SelectedValue))
        Dim ticketId2 As Long = CLng(IIf(DropDownHedgedTicketId.SelectedValue Is Nothing, 0, DropDownHedgedTicketId.SelectedValue))
        Dim amount As Decimal = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
        Dim comment = txtComment.Text


        Dim ModelCloseMarketByHedge As New CloseMarketByHedgeModel
        ModelCloseMarketByHedge.MultiCloseMarketHedgeForm = New DisposableList(Of MultiCloseByHedge)

        Dim MultiCloseByHedge As New MultiCloseByHedge
        MultiCloseByHedge.OpenTicketId1 = ticketId1
        MultiCloseByHedge.OpenTicketId2 = ticketId2
        MultiCloseByHedge.CloseAmount = amount
        MultiCloseByHedge.CloseComment = "Close By Hedge" & IIf(comment = "", "", "-" & comment)
        ModelCloseMarketByHedge.MultiCloseMarketHedgeForm.Add(MultiCloseByHedge)

        RequestCreateCloseByHedgePosition(ModelCloseMarketByHedge, Nothing, Nothing, Me)
        ModelCloseMarketByHedge.Dispose()
        FreezeUnFreezeControls(True)
    End Sub

    ''' <summary>
    ''' Unregisters the form from the selected currency's PopupForms when it closes.
    ''' </summary>
    Private Sub frmLegacyViewMarketTrading_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If selectedCurrency IsNot Nothing Then
            selectedCurrency.PopupForms.Remove(Me)
            selectedCurrency.Dispose()
            selectedCurrency = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes a suggested entry price when the box is zero and a pending order is set up for a
    ''' currency that has a policy entry. Offsets are policy points scaled by 10^-DecimalDigits;
    ''' Fixed offsets start from Ask or Bid, other offsets from Low or High. For example, 5 digits,
    ''' LimitOffset 20, TickDigits 1, Ask 1.10000 and BuyLimit Fixed give 1.10000 - 0.00020 -
    ''' 0.00001 = 1.09979. The extra tick keeps the value strictly past the bound ValidateData
    ''' checks.
    ''' </summary>
    Private Function FillDefaultEntryPrice() As Boolean
        If RequiredType = PriroVelPositionType_Enum.Market Then
            Return False
        End If
        If selectedCurrency Is Nothing OrElse Not vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            Return False
        End If
        If Val(txtEntryPrice.Text) = 0 Then
            EntryFilled = True
            Dim Ten2PointD As Decimal = 10 ^ (-1 * selectedCurrency.DecimalDigits)
            Dim limitOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset) * Ten2PointD
            Dim stopOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset) * Ten2PointD
            Dim limitOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffsetType
            Dim stopOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffsetType
            Dim tickValue As Decimal = 1
            ' With TickDigits 0 the tick stays 1 whole unit; otherwise it is TickDigits price
            ' steps.
            If selectedCurrency.TickDigits > 0 Then tickValue = selectedCurrency.TickDigits * Ten2PointD

            If RequiredPendingType = General.OrderType_Enum.BuyLimit Then
                txtEntryPrice.Text = IIf(limitOffsetType = General.OffsetType_Enum.Fixed,
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Ask - limitOffsetValue - tickValue),
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Low - limitOffsetValue - tickValue))
            ElseIf RequiredPendingType = General.OrderType_Enum.BuyStop Then
                txtEntryPrice.Text = IIf(stopOffsetType = General.OffsetType_Enum.Fixed,
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Ask + stopOffsetValue + tickValue),
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.High + stopOffsetValue + tickValue))
            ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Then
                txtEntryPrice.Text = IIf(limitOffsetType = General.OffsetType_Enum.Fixed,
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Bid + limitOffsetValue + tickValue),
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.High + limitOffsetValue + tickValue))
            ElseIf RequiredPendingType = General.OrderType_Enum.SellStop Then

                txtEntryPrice.Text = IIf(stopOffsetType = General.OffsetType_Enum.Fixed,
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Bid - stopOffsetValue - tickValue),
                                        selectedCurrency.FormatPriceDigits(selectedCurrency.Low - stopOffsetValue - tickValue))
            End If
            SetDecimalAndIncrement(txtEntryPrice)
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Sets the spin's decimal places to the currency's digits and its step to TickDigits price
    ''' units. For example, 3 digits and TickDigits 5 give a step of 0.005. Without a currency, 5
    ''' places and a 0.00001 step are used.
    ''' </summary>
    Private Sub SetDecimalAndIncrement(txt As Telerik.WinControls.UI.RadSpinEditor)
        If selectedCurrency IsNot Nothing Then
            Dim tickValue As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                tickValue = selectedCurrency.TickDigits * 10 ^ (selectedCurrency.DecimalDigits * -1)
            End If
            txt.DecimalPlaces = selectedCurrency.DecimalDigits

            txt.Increment = tickValue
        Else
            txt.DecimalPlaces = 5

            txt.Increment = 0.00001D
        End If



    End Sub

    ''' <summary>
    ''' Writes a suggested TP only when TP is zero and the entry price is set. For buy types it is
    ''' the entry plus the limit offset plus one tick; for sell types, minus them. For example,
    ''' entry 1.09979, 5 digits, LimitOffset 20 and TickDigits 1 give 1.10000, one tick beyond the
    ''' bound ValidateData requires.
    ''' </summary>
    Private Function FillDefaultTPPrice() As Boolean
        If RequiredType = PriroVelPositionType_Enum.Market Then
            Return False
        End If
        If selectedCurrency Is Nothing OrElse Not vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            Return False
        End If
        If Val(txtTP.Text) = 0 AndAlso Val(txtEntryPrice.Text) <> 0 AndAlso IsNumeric(txtEntryPrice.Text) Then
            TPFilled = True
            Dim Ten2PointD As Decimal = 10 ^ (-1 * selectedCurrency.DecimalDigits)
            Dim limitOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset) * Ten2PointD
            Dim tickValue As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then tickValue = selectedCurrency.TickDigits * Ten2PointD
            If RequiredPendingType = General.OrderType_Enum.BuyLimit Or RequiredPendingType = General.OrderType_Enum.BuyStop Then

                txtTP.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) + limitOffsetValue + tickValue)

            ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Or RequiredPendingType = General.OrderType_Enum.SellStop Then

                txtTP.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) - limitOffsetValue - tickValue)

            End If
            SetDecimalAndIncrement(txtTP)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Mirror of FillDefaultTPPrice using the stop offset on the losing side. For buy types it is
    ''' the entry minus the stop offset minus one tick; for sell types, plus them. For example,
    ''' entry 1.09979, StopOffset 30 at 5 digits and TickDigits 1 give 1.09948.
    ''' </summary>
    Private Function FillDefaultSLPrice() As Boolean
        If RequiredType = PriroVelPositionType_Enum.Market Then
            Return False
        End If
        If selectedCurrency Is Nothing OrElse Not vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then
            Return False
        End If
        If Val(txtSL.Text) = 0 AndAlso Val(txtEntryPrice.Text) <> 0 AndAlso IsNumeric(txtEntryPrice.Text) Then
            SLFilled = True
            Dim Ten2PointD As Decimal = 10 ^ (-1 * selectedCurrency.DecimalDigits)
            Dim StopOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset) * Ten2PointD
            Dim tickValue As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then tickValue = selectedCurrency.TickDigits * Ten2PointD

            If RequiredPendingType = General.OrderType_Enum.BuyLimit Or RequiredPendingType = General.OrderType_Enum.BuyStop Then
                txtSL.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) - StopOffsetValue - tickValue)
            ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Or RequiredPendingType = General.OrderType_Enum.SellStop Then
                txtSL.Text = selectedCurrency.FormatPriceDigits(CDec(txtEntryPrice.Text) + StopOffsetValue + tickValue)
            End If
            SetDecimalAndIncrement(txtSL)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Recomputes whether opening and closing are allowed and enables the buttons unless a request
    ''' is running. Both need a selected currency and an amount within the policy bounds that also
    ''' passes ValidateAmountMultiplication. Pending orders also need a positive, tick-valid entry
    ''' price, and SL and TP that are either zero or positive and tick-valid. Closing needs a
    ''' ticket, plus a hedged ticket when close by hedge is shown.
    ''' </summary>
    Private Sub ValidateData()
        Dim openPossition As Boolean = DropDownCurrencies.SelectedValue IsNot Nothing
        Dim closePossition As Boolean = DropDownCurrencies.SelectedValue IsNot Nothing
        If openPossition Then
            openPossition = DropDownAmount.Text <> "" AndAlso IsNumeric(DropDownAmount.Text) AndAlso Val(DropDownAmount.Text) > 0 AndAlso Val(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso Val(DropDownAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(Val(DropDownAmount.Text), currentCurrencyMinPD)
            If openPossition Then
                If RequiredType = PriroVelPositionType_Enum.Pending Then


                    If txtEntryPrice.Text <> "" AndAlso IsNumeric(txtEntryPrice.Text) AndAlso Val(txtEntryPrice.Text) > 0 AndAlso isValidTickDigits(Val(txtEntryPrice.Text), selectedCurrency) Then

                        If Val(txtSL.Text) = 0 OrElse (IsNumeric(txtSL.Text) AndAlso Val(txtSL.Text) > 0 AndAlso isValidTickDigits(Val(txtSL.Text), selectedCurrency)) Then
                            If Val(txtTP.Text) <> 0 Then
                                If IsNumeric(txtTP.Text) AndAlso Val(txtTP.Text) > 0 Then
                                    openPossition = isValidTickDigits(Val(txtTP.Text), selectedCurrency)
                                Else
                                    openPossition = False
                                End If
                            Else
                                openPossition = True
                            End If
                        Else
                            openPossition = False
                        End If
                    Else
                        openPossition = False
                    End If

                    ' Pending prices must lie beyond the market by the policy offset. BuyLimit
                    ' must be below Ask (or Low) minus the limit offset; BuyStop above Ask (or
                    ' High) plus the stop offset; SellLimit above Bid (or High) plus the limit
                    ' offset; SellStop below Bid (or Low) minus the stop offset. For example,
                    ' BuyLimit Fixed with Ask 1.10000 and offset 0.00020 requires an entry under
                    ' 1.09980.
                    If openPossition AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(selectedCurrency.CurrencyId) Then

                        Dim tenPointD As Decimal = 10 ^ (-1 * selectedCurrency.DecimalDigits)
                        Dim limitOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffset) * tenPointD
                        Dim stopOffsetValue As Decimal = CDec(vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffset) * tenPointD
                        Dim limitOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).LimitOffsetType
                        Dim stopOffsetType As General.OffsetType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(selectedCurrency.CurrencyId).StopOffsetType
                        If RequiredPendingType = General.OrderType_Enum.BuyLimit Then

                            openPossition = IIf(limitOffsetType = General.OffsetType_Enum.Fixed,
                                                Val(txtEntryPrice.Text) < (selectedCurrency.Ask - limitOffsetValue),
                                                Val(txtEntryPrice.Text) < (selectedCurrency.Low - limitOffsetValue))
                        ElseIf RequiredPendingType = General.OrderType_Enum.BuyStop Then

                            openPossition = IIf(stopOffsetType = General.OffsetType_Enum.Fixed,
                                                (Val(txtEntryPrice.Text) > (selectedCurrency.Ask + stopOffsetValue)),
                                                (Val(txtEntryPrice.Text) > (selectedCurrency.High + stopOffsetValue)))
                        ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Then

                            openPossition = IIf(limitOffsetType = General.OffsetType_Enum.Fixed,
                                                (Val(txtEntryPrice.Text) > (selectedCurrency.Bid + limitOffsetValue)),
                                                Val(txtEntryPrice.Text) > (selectedCurrency.High + limitOffsetValue))

                        ElseIf RequiredPendingType = General.OrderType_Enum.SellStop Then

                            openPossition = IIf(stopOffsetType = General.OffsetType_Enum.Fixed,
                                                (Val(txtEntryPrice.Text) < (selectedCurrency.Bid - stopOffsetValue)),
                                                (Val(txtEntryPrice.Text) < (selectedCurrency.Low - stopOffsetValue)))
                        End If
                        ' SL must be beyond the entry by more than the stop offset on the losing
                        ' side, and TP beyond it by more than the limit offset on the winning
                        ' side. A zero value skips its check.
                        If openPossition Then
                            If Val(txtSL.Text) <> 0 Then
                                If RequiredPendingType = General.OrderType_Enum.BuyLimit Or RequiredPendingType = General.OrderType_Enum.BuyStop Then
                                    openPossition = Val(txtSL.Text) < (CDec(txtEntryPrice.Text) - stopOffsetValue)
                                ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Or RequiredPendingType = General.OrderType_Enum.SellStop Then
                                    openPossition = Val(txtSL.Text) > (CDec(txtEntryPrice.Text) + stopOffsetValue)
                                End If
                            End If
                            If openPossition Then
                                If Val(txtTP.Text) <> 0 Then
                                    If RequiredPendingType = General.OrderType_Enum.BuyLimit Or RequiredPendingType = General.OrderType_Enum.BuyStop Then
                                        openPossition = Val(txtTP.Text) > (CDec(txtEntryPrice.Text) + limitOffsetValue)
                                    ElseIf RequiredPendingType = General.OrderType_Enum.SellLimit Or RequiredPendingType = General.OrderType_Enum.SellStop Then
                                        openPossition = Val(txtTP.Text) < (CDec(txtEntryPrice.Text) - limitOffsetValue)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If


            ' Closing reuses the opening amount rules, so a close amount outside the per-deal
            ' bounds disables both close buttons.
            closePossition = DropDownAmount.Text <> "" AndAlso IsNumeric(DropDownAmount.Text) AndAlso Val(DropDownAmount.Text) > 0 AndAlso Val(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso Val(DropDownAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(Val(DropDownAmount.Text), currentCurrencyMinPD)
            If closePossition Then
                closePossition = DropDownTicketId.SelectedValue IsNot Nothing
                If closePossition AndAlso btnCloseByHedge.Visible Then
                    closePossition = DropDownHedgedTicketId.SelectedValue IsNot Nothing
                End If
            End If
        End If
        ' While a request is running, the buttons stay as FreezeUnFreezeControls set them.
        If Not IsProccessingMarket Then
            btnBuy.Enabled = openPossition
            btnSell.Enabled = openPossition
            btnPlaceOrder.Enabled = openPossition
        End If
        If Not IsProccessingClose Then
            btnClose.Enabled = closePossition
            btnCloseByHedge.Enabled = closePossition
        End If

    End Sub

    ''' <summary>
    ''' Every input change reruns ValidateData so the buttons track the form state.
    ''' </summary>
    Private Sub DropDownAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Refills the pending types. When the broker sets HideBuyStopSellStop and the user has no
    ''' positions in the currency, BuyStop and SellStop are left out. Without a selected broker the
    ''' list is not refilled.
    ''' </summary>
    Private Sub ShowHideBuyStopSellStop(hasPositions As Boolean)
        If SelectedBroker IsNot Nothing Then
            If Not hasPositions AndAlso SelectedBroker.HideBuyStopSellStop Then
                Dim ignoreList As New List(Of General.OrderType_Enum)
                ignoreList.Add(General.OrderType_Enum.BuyStop)
                ignoreList.Add(General.OrderType_Enum.SellStop)
                FillPendingTypes(ignoreList)
            Else
                FillPendingTypes()
            End If
        End If
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtComment_TextChanged(sender As Object, e As EventArgs) Handles txtComment.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' When the pending controls are hidden (Market), SL and TP move up into the pending-type and
    ''' entry-price slots; otherwise they return to their designer places. When the hedged group is
    ''' hidden, the ticket group takes twice that group's width plus 20. For example, a width of 150
    ''' becomes 320.
    ''' </summary>
    Private Sub HandleSizesAndLocations()
        If DropDownPendingType.Visible = True Then
            lblSL.Location = originialSLlblLocation
            txtSL.Location = originialSLTxtLocation
            lblTP.Location = originialTPlblLocation
            txtTP.Location = originialTPTxtLocation
        Else
            lblSL.Location = lblPendingType.Location
            txtSL.Location = DropDownPendingType.Location
            lblTP.Location = lblPrice.Location
            txtTP.Location = txtEntryPrice.Location
        End If

        If grpHedgedTicketId.Visible = True Then
            grpTicketId.Width = originalCloseGrpWidth
        Else
            grpTicketId.Width = originalCloseGrpWidth * 2 + 20

        End If
    End Sub

    Private Sub txtEntryPrice_TextChanged(sender As Object, e As EventArgs) Handles txtEntryPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub txtSL_TextChanged(sender As Object, e As EventArgs) Handles txtSL.TextChanged
        ValidateData()
    End Sub

    Private Sub txtTP_TextChanged(sender As Object, e As EventArgs) Handles txtTP.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Focusing the entry box inserts a default price only while it is still zero.
    ''' </summary>
    Private Sub txtEntryPrice_GotFocus(sender As Object, e As EventArgs) Handles txtEntryPrice.GotFocus
        FillDefaultEntryPrice()
    End Sub

    ''' <summary>
    ''' SL and TP defaults are derived from the entry price, so an unfilled entry is defaulted
    ''' first. FillDefaultSLPrice does nothing while the entry stays zero.
    ''' </summary>
    Private Sub txtSL_GotFocus(sender As Object, e As EventArgs) Handles txtSL.GotFocus
        If EntryFilled = False Then
            FillDefaultEntryPrice()
        End If
        FillDefaultSLPrice()
    End Sub

    Private Sub txtTP_GotFocus(sender As Object, e As EventArgs) Handles txtTP.GotFocus
        If EntryFilled = False Then
            FillDefaultEntryPrice()
        End If
        FillDefaultTPPrice()
    End Sub

    ''' <summary>
    ''' Until a default entry price has been written, spin changes are cancelled, so the first value
    ''' comes from FillDefaultEntryPrice on focus.
    ''' </summary>
    Private Sub txtEntryPrice_ValueChanging(sender As Object, e As Telerik.WinControls.UI.ValueChangingEventArgs) Handles txtEntryPrice.ValueChanging
        If EntryFilled = False Then
            e.Cancel = True
            'Entry price must be filled first.
        End If
    End Sub

    Private Sub txtSL_ValueChanging(sender As Object, e As Telerik.WinControls.UI.ValueChangingEventArgs) Handles txtSL.ValueChanging

    End Sub

    Private Sub txtTP_ValueChanging(sender As Object, e As Telerik.WinControls.UI.ValueChangingEventArgs) Handles txtTP.ValueChanging

    End Sub

    ''' <summary>
    ''' Physical-trading users see Quantity in the amount label; other trading types keep the
    ''' designer text.
    ''' </summary>
    Private Sub ApplyQtyInsteadOfAmount()
        If vSelectedUser?.TradingType = General.TradingType_Enum.Physical_Trading Then
            lblAmount.Text = My.Resources.GeneralStrings.Quantity
        End If

    End Sub

End Class
