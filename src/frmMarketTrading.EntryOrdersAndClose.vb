' Places pending orders and closes open positions from the market trading form. The sell button
' either places a market sell or builds an entry-order request. That request holds one entry per
' distribution account or one for the selected user; in update mode only the fields that differ
' from the stored order are sent. Choosing a currency lets ConfiigureCloseMarketTab list that
' currency's open positions, and picking a ticket fills the opposite-side hedge list, the labels
' and the close amount. The close button then sends a normal or hedge close request through
' mServer, disposes the model right after the call and freezes the related controls.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports CyteTro.frmMarketTrading

Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm


    ''' <summary>
    ''' Handles the sell/place button: market mode sells at once, while pending-order mode builds a
    ''' new or updated entry order from the form fields, depending on the button's Tag.
    ''' </summary>
    Private Sub BtnSell_Click(sender As Object, e As EventArgs) Handles btnSellPlace.Click
        If DropDownCurrencies.SelectedValue Is Nothing Then
            Exit Sub
        End If

        ' Market mode ends here, so none of the pending-order fields below are read.
        If optMarket.IsChecked Then
            MarketSell()
            Exit Sub
        End If

        If optPendingOrder.IsChecked = True Then
            Dim vNewOrder As NewEntryOrderModel
            ' Text that is not numeric becomes 0 rather than raising an error, so an empty amount
            ' or price is sent as 0.
            Dim currencyId As Long = IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue)
            Dim orderAmount As Decimal = IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0)
            Dim orderComment As String = txtComment.Text
            Dim orderPrice As Decimal = IIf(IsNumeric(txtEntryPrice.Text), txtEntryPrice.Text, 0)
            ' A stop-loss or take-profit of 0 stands for "no level" in both the add and the update
            ' paths below.
            Dim orderSl As Decimal? = 0
            Dim orderTp As Decimal? = 0
            Dim vExpiryDate As Date = GetExpiryDate()
            Dim vEntryOrderType As General.OrderType_Enum

            If IsNumeric(txtSL.Text) Then orderSl = Decimal.Parse(txtSL.Text)
            If IsNumeric(txtTP.Text) Then orderTp = Decimal.Parse(txtTP.Text)

            ' If none of the four options is checked, vEntryOrderType keeps the enum's default
            ' value.
            If optBuyLimit.IsChecked Then
                vEntryOrderType = General.OrderType_Enum.BuyLimit
            ElseIf optBuyStop.IsChecked Then
                vEntryOrderType = General.OrderType_Enum.BuyStop
            ElseIf optSellLimit.IsChecked Then
                vEntryOrderType = General.OrderType_Enum.SellLimit
            ElseIf optSellStop.IsChecked Then
                vEntryOrderType = General.OrderType_Enum.SellStop
            End If

            ' The button's Tag chooses between creating a new order and updating the one
            ' identified by UpdatedOrderId.
            If btnSellPlace.Tag = cGeneralStrings.Add Then
                vNewOrder = New NewEntryOrderModel
                vNewOrder.EntryOrderCreateForms = New DisposableList(Of MultiEntry)

                If AccountsDropDown IsNot Nothing Then
                    ' A Nothing dictionary means the distribution changes were not confirmed; the
                    ' model is disposed before leaving so its list is released.
                    If AccountsDropDown.DistributionDictionary Is Nothing Then
                        SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToConfirmDistributionChanges, False)
                        vNewOrder.Dispose()
                        Exit Sub
                    End If
                    For Each vDistributionItem As DistributionItem In AccountsDropDown.DistributionDictionary.Values
                        Dim vMultiOrder As New MultiEntry

                        ' An empty comment is sent as Nothing instead of an empty string.
                        vMultiOrder.Comment = IIf(orderComment = "", Nothing, orderComment)
                        vMultiOrder.CurrencyId = currencyId
                        vMultiOrder.EntryOrderType = vEntryOrderType
                        ' A distribution amount of -1 means "use the form amount"; e.g. items with
                        ' amounts -1 and 2 and a form amount of 5 give entries of 5 and 2.
                        vMultiOrder.OrderAmount = IIf(vDistributionItem.Amount = -1, orderAmount, vDistributionItem.Amount)
                        ' Zero SL/TP become Nothing, so no level is sent for them.
                        vMultiOrder.OrderSlPrice = IIf(orderSl = 0, Nothing, orderSl)
                        vMultiOrder.OrderTpPrice = IIf(orderTp = 0, Nothing, orderTp)
                        vMultiOrder.Price = orderPrice
                        ' New orders use GetExpiryDateString(False); the update path uses True.
                        vMultiOrder.ExpiryDate = GetExpiryDateString(False)
                        vMultiOrder.UserId = vDistributionItem.UserId

                        vNewOrder.EntryOrderCreateForms.Add(vMultiOrder)
                    Next
                Else
                    ' Without a distribution dropdown, a single entry is built for vSelectedUser
                    ' with the form amount.
                    Dim vMultiOrder As New MultiEntry

                    vMultiOrder.Comment = IIf(orderComment = "", Nothing, orderComment)
                    vMultiOrder.CurrencyId = currencyId
                    vMultiOrder.EntryOrderType = vEntryOrderType
                    vMultiOrder.OrderAmount = orderAmount
                    vMultiOrder.OrderSlPrice = IIf(orderSl = 0, Nothing, orderSl)
                    vMultiOrder.OrderTpPrice = IIf(orderTp = 0, Nothing, orderTp)
                    vMultiOrder.Price = orderPrice
                    vMultiOrder.ExpiryDate = GetExpiryDateString(False)
                    vMultiOrder.UserId = vSelectedUser.UserId

                    vNewOrder.EntryOrderCreateForms.Add(vMultiOrder)
                End If

                ' An empty distribution dictionary yields no entries, which is reported instead of
                ' sending an empty request.
                If vNewOrder.EntryOrderCreateForms.Count = 0 Then
                    SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFirst, False)
                    vNewOrder.Dispose()
                    Exit Sub
                End If
                mServer.RequestCreateNewEntryOrder(vNewOrder, Me, Nothing, Nothing)

                ' The model is disposed straight after the request call, so the request must not
                ' depend on it afterwards.
                vNewOrder.Dispose()

            ElseIf btnSellPlace.Tag = cGeneralStrings.Update Then
                ' Update mode: the order must still exist in the selected user's orders, otherwise
                ' a note is shown and nothing is sent.
                Dim tmpOrder As Order = Nothing
                If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then
                    tmpOrder = vSelectedUser.OrdersDic(UpdatedOrderId)
                End If
                If tmpOrder Is Nothing Then
                    SetNote(lblNote, My.Resources.GeneralStrings.OrderNotAvailable, False)
                    Exit Sub
                End If
                Dim vNewUpdatedOrder As New MultiEntry
                ' Each field is Nothing when it equals the stored value, so only changed fields go
                ' out; e.g. stored amount 5 and form 5 gives Nothing, form 7 gives 7.
                vNewUpdatedOrder.Comment = IIf(tmpOrder.OrderComment = orderComment, Nothing, orderComment)
                vNewUpdatedOrder.OrderAmount = IIf(tmpOrder.OrderAmount = orderAmount, Nothing, orderAmount)
                vNewUpdatedOrder.Price = IIf(tmpOrder.OrderPrice = orderPrice, Nothing, orderPrice)
                ' The expiry is compared as a Date from GetExpiryDate but sent as the string from
                ' GetExpiryDateString(True).
                vNewUpdatedOrder.ExpiryDate = IIf(tmpOrder.ExpiryDate = vExpiryDate, Nothing, GetExpiryDateString(True))
                ' AndAlso binds tighter than OrElse, so SL counts as unchanged when the stored
                ' text parses to the same value, or when it is empty and the form gives 0. E.g.
                ' stored "1.25" with 1.25 gives Nothing, and stored "" with 1.3 gives 1.3.
                If IsNumeric(tmpOrder.OrderSl) AndAlso Decimal.Parse(tmpOrder.OrderSl) = orderSl OrElse tmpOrder.OrderSl = "" AndAlso orderSl = 0 Then
                    vNewUpdatedOrder.OrderSlPrice = Nothing
                Else
                    vNewUpdatedOrder.OrderSlPrice = orderSl
                End If
                ' Same rule as for stop-loss; e.g. stored "" with 0 gives Nothing.
                If IsNumeric(tmpOrder.OrderTp) AndAlso Decimal.Parse(tmpOrder.OrderTp) = orderTp OrElse tmpOrder.OrderTp = "" AndAlso orderTp = 0 Then
                    vNewUpdatedOrder.OrderTpPrice = Nothing
                Else
                    vNewUpdatedOrder.OrderTpPrice = orderTp
                End If
                mServer.RequestUpdateEntryOrder(tmpOrder.OrderId, vNewUpdatedOrder, Me, Nothing, Nothing)
                vNewUpdatedOrder.Dispose()

            End If
            ' Reached after either an add or an update request; the early exits above leave the
            ' controls unfrozen.
            FreezeUnFreezeEnterMarketControls(True)
        End If
    End Sub
    ''' <summary>
    ''' Every context menu on the tabbed form's tabs is suppressed.
    ''' </summary>
    Private Sub RadTabbedFormControls_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.RadTabbedFormControlItemConextMenuOpeningEventArgs) Handles RadTabbedFormControls.ContextMenuOpening
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Fires on both check and uncheck; validation always runs, but the close amount is set only
    ''' when hedge close becomes checked.
    ''' </summary>
    Private Sub OptCloseByHedge_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optCloseByHedge.ToggleStateChanged
        ValidateCloseType()
        ValidateData()
        Dim vOpenPosition As OpenPosition = Nothing
        Dim openPositionHedge As OpenPosition = Nothing

        If optCloseByHedge.IsChecked Then
            ' Both the main and the hedged ticket must resolve to open positions of the selected
            ' user before an amount can be computed.
            If (DropDownTicketId.Items.Count > 0 And DropDownTicketId.SelectedValue IsNot Nothing) AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(DropDownTicketId.SelectedValue) Then
                vOpenPosition = vSelectedUser.OpenPositionsDic(DropDownTicketId.SelectedValue)
            End If

            If (DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing) AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(DropDownHedgedTicketId.SelectedValue) Then
                openPositionHedge = vSelectedUser.OpenPositionsDic(DropDownHedgedTicketId.SelectedValue)
            End If

            If vOpenPosition Is Nothing Or openPositionHedge Is Nothing Then
                Exit Sub
            Else
                ' A hedge close can cover only the smaller of the two open amounts; e.g. 5 against
                ' 3 gives 3, and equal amounts give that amount.
                DropDownCloseAmount.Text = IIf(openPositionHedge.PosOpenAmount > vOpenPosition.PosOpenAmount, vOpenPosition.PosOpenAmount, openPositionHedge.PosOpenAmount)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switching back to normal close resets the close amount to the full open amount of the
    ''' selected ticket.
    ''' </summary>
    Private Sub OptNormalClose_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optNormalClose.ToggleStateChanged
        ValidateCloseType()
        ValidateData()
        Dim vOpenPosition As OpenPosition = Nothing

        If optNormalClose.IsChecked Then
            If (DropDownTicketId.Items.Count > 0 And DropDownTicketId.SelectedValue IsNot Nothing) AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(DropDownTicketId.SelectedValue) Then
                vOpenPosition = vSelectedUser.OpenPositionsDic(DropDownTicketId.SelectedValue)
            End If
            If vOpenPosition IsNot Nothing Then
                DropDownCloseAmount.Text = vOpenPosition.PosOpenAmount
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the close tab from the selected currency's open positions and decides which close
    ''' types are offered and whether the close tab is shown.
    ''' </summary>
    Public Sub ConfiigureCloseMarketTab()
        ' While the sell button is in update mode, the close tab is left as it is.
        If btnSellPlace.Tag = cGeneralStrings.Update Then Exit Sub
        If (DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing) Then
            Dim vCurrency As Currency = Nothing
            If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then vCurrency = symbolsDic(DropDownCurrencies.SelectedValue)
            If vCurrency Is Nothing Then Exit Sub

            ' Buy and sell positions for this currency are collected separately, keyed by PosId,
            ' so the hedge option can check that both sides exist.
            Dim openPositionBuys As Dictionary(Of String, OpenPosition) = (From x As OpenPosition In vSelectedUser.OpenPositionsDic.Values Where x.PosCurrencyId = vCurrency.CurrencyId AndAlso x.PosType = General.NewPosition_Enum.Buy).ToDictionary(Function(x) x.PosId)
            Dim openPositionSells As Dictionary(Of String, OpenPosition) = (From x As OpenPosition In vSelectedUser.OpenPositionsDic.Values Where x.PosCurrencyId = vCurrency.CurrencyId AndAlso x.PosType = General.NewPosition_Enum.Sell).ToDictionary(Function(x) x.PosId)

            If openPositionBuys.Count > 0 Or openPositionSells.Count > 0 Then

                Dim openPositionsUnion As New Dictionary(Of String, OpenPosition)
                ' The two sets are merged into one dictionary to feed the ticket dropdown.
                openPositionsUnion = (From x As KeyValuePair(Of String, OpenPosition) In openPositionBuys.Union(openPositionSells) Select x).ToDictionary(Function(p) p.Key, Function(p) p.Value)

                FillAllPositions(openPositionsUnion)

                ' Hedge close needs at least one buy and one sell and a non-physical trading type;
                ' otherwise it is disabled and normal close is forced.
                If openPositionBuys.Count > 0 And openPositionSells.Count > 0 AndAlso GetSelectedUserTradingType() <> General.TradingType_Enum.Physical_Trading Then
                    optCloseByHedge.Enabled = True
                Else
                    optCloseByHedge.Enabled = False
                    optNormalClose.IsChecked = True
                End If
                ' For physical trading the close-type group is hidden, which leaves only the
                ' normal close checked above.
                grpCloseType.Visible = (GetSelectedUserTradingType() <> General.TradingType_Enum.Physical_Trading)
                ShowCloseTab()
                ' The buy-stop/sell-stop options are shown only when the currency has open
                ' positions, and hidden together with the close tab otherwise.
                ShowHideBuyStopSellStop(True)
            Else
                HideCloseTab()
                ShowHideBuyStopSellStop(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the ticket dropdown to a copy of the given positions and reselects the ticket being
    ''' closed when applicable.
    ''' </summary>
    Public Sub FillAllPositions(positions As Dictionary(Of String, OpenPosition))
        ' Unbinding first means an empty input leaves the dropdown with no items rather than the
        ' previous list.
        DropDownTicketId.DataSource = Nothing
        Dim allPositions As Dictionary(Of String, OpenPosition) = New Dictionary(Of String, OpenPosition)(positions)

        If allPositions.Count = 0 Then
            allPositions = Nothing
            Exit Sub
        End If

        ' The data source is a dictionary, so each item is a KeyValuePair and "Value.PosId"
        ' reaches the position's id for both text and value.
        DropDownTicketId.DisplayMember = "Value.PosId"
        DropDownTicketId.ValueMember = "Value.PosId"

        DropDownTicketId.DataSource = New BindingSource(allPositions, Nothing)
        ' In close mode the ticket held in GlobalLocalUpdatedorderId is preselected, if it is
        ' among the listed positions.
        If GlobalNewOrClose = General.NewOrClose_Enum._Close AndAlso allPositions.ContainsKey(GlobalLocalUpdatedorderId) Then
            DropDownTicketId.SelectedValue = GlobalLocalUpdatedorderId
        End If
        allPositions = Nothing
    End Sub
    ''' <summary>
    ''' Fills the hedge dropdown with positions that can offset the given one.
    ''' </summary>
    Public Sub FillOppositePositions(openPosition As OpenPosition)

        Dim openPositionComps As Dictionary(Of String, OpenPosition) = New Dictionary(Of String, OpenPosition)

        ' A candidate must be on the opposite side, in the same currency, with exactly the same
        ' open amount, and not be the position itself; e.g. a buy of 5 matches only sells of 5.
        If openPosition.PosType = General.NewPosition_Enum.Buy Then
            openPositionComps = (From x As OpenPosition In vSelectedUser.OpenPositionsDic.Values Where x.PosCurrencyId = openPosition.PosCurrencyId AndAlso x.PosType = General.NewPosition_Enum.Sell AndAlso x.PosOpenAmount = openPosition.PosOpenAmount AndAlso x.PosId <> openPosition.PosId).ToDictionary(Function(x) x.PosId)
        Else
            openPositionComps = (From x As OpenPosition In vSelectedUser.OpenPositionsDic.Values Where x.PosCurrencyId = openPosition.PosCurrencyId AndAlso x.PosType = General.NewPosition_Enum.Buy AndAlso x.PosOpenAmount = openPosition.PosOpenAmount AndAlso x.PosId <> openPosition.PosId).ToDictionary(Function(x) x.PosId)
        End If

        ' When nothing matches, the hedge dropdown is unbound and left empty.
        If openPositionComps.Count = 0 Then
            DropDownHedgedTicketId.DataSource = Nothing
            openPositionComps = Nothing
            Exit Sub
        End If

        ' The source is cleared before the members change, so the new binding uses the new
        ' members.
        DropDownHedgedTicketId.DataSource = Nothing
        DropDownHedgedTicketId.DisplayMember = "Value.PosId"
        DropDownHedgedTicketId.ValueMember = "Value.PosId"

        DropDownHedgedTicketId.DataSource = New BindingSource(openPositionComps, Nothing)
        openPositionComps = Nothing

    End Sub
    ''' <summary>
    ''' Loads the chosen ticket into the close tab: stores it, refills the hedge list, fills the
    ''' labels and sets the close amount and the close price.
    ''' </summary>
    Private Sub DropDownTicketId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownTicketId.SelectedIndexChanged
        If (DropDownTicketId.Items.Count > 0 And DropDownTicketId.SelectedValue IsNot Nothing) Then
            Dim vCurrency As Currency = Nothing
            Dim vOpenPosition As OpenPosition = Nothing
            Dim openPositionHedge As OpenPosition = Nothing
            If vSelectedUser.OpenPositionsDic.ContainsKey(DropDownTicketId.SelectedValue) Then
                vOpenPosition = vSelectedUser.OpenPositionsDic(DropDownTicketId.SelectedValue)
            End If
            If vOpenPosition Is Nothing Then
                Exit Sub
            End If
            ' MarketClose reads selectedOpenPosition to pick the client execution price.
            selectedOpenPosition = vOpenPosition
            ' Refilling the hedge list comes before the hedge lookup below, so the amount is
            ' computed against the new candidates.
            FillOppositePositions(vOpenPosition)
            MapPositionsLabels(lblOpenTicketId, vOpenPosition, "PosId")
            MapPositionsLabels(lblOpenTicketPrice, vOpenPosition, "PosPriceString")
            MapPositionsLabels(lblOpenTicketAmount, vOpenPosition, "PosOpenAmount")
            MapPositionsLabels(lblOpenTicketType, vOpenPosition, "PosType")
            MapPositionsLabels(lblOpenTicketScript, vOpenPosition, "PosCurrencyName")

            If (DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing) AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(DropDownHedgedTicketId.SelectedValue) Then
                openPositionHedge = vSelectedUser.OpenPositionsDic(DropDownHedgedTicketId.SelectedValue)
            End If

            ' With hedge close and a valid hedge ticket, the smaller amount is used; otherwise the
            ' full open amount.
            If optCloseByHedge.IsChecked AndAlso openPositionHedge IsNot Nothing Then
                DropDownCloseAmount.Text = IIf(openPositionHedge.PosOpenAmount > vOpenPosition.PosOpenAmount, vOpenPosition.PosOpenAmount, openPositionHedge.PosOpenAmount)
            Else
                DropDownCloseAmount.Text = vOpenPosition.PosOpenAmount
            End If

            If symbolsDic.ContainsKey(vOpenPosition.PosCurrencyId) Then vCurrency = symbolsDic(vOpenPosition.PosCurrencyId)
            If vCurrency IsNot Nothing Then
                ' The close price label shows the bid for a buy position and the ask for a sell
                ' position.
                If vOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                    MapPricesLabels(lblClosePrice, vCurrency, "BidString")
                Else
                    MapPricesLabels(lblClosePrice, vCurrency, "AskString")
                End If
            End If

        End If

        ' The timer reset and the validation run even when no ticket is selected or the position
        ' is not found earlier.
        ResetSLTPOneClickFillingTimer()
        ValidateData()


    End Sub
    ''' <summary>
    ''' Collapses the close tab and moves to the enter tab, so a hidden tab is not left selected.
    ''' </summary>
    Private Sub HideCloseTab()

        TabExitMarket.Item.Visibility = ElementVisibility.Collapsed
        TabbedFormControl.SelectedTab = TabEnterMarket

    End Sub
    Private Sub ShowCloseTab()
        ' The broker setting hides the close tab only for client and office logins; other user
        ' types still see it.
        If mGeneral.SelectedBroker IsNot Nothing AndAlso mGeneral.SelectedBroker.HideMarketTradingCloseTab AndAlso (loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office) Then
            Exit Sub
        End If

        ' A dealer policy that forbids opening or closing market positions also keeps the tab
        ' hidden.
        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanOpenCloseMarketPosition = False Then
            Exit Sub
        End If

        TabExitMarket.Item.Visibility = ElementVisibility.Visible
        ValidateCloseType()
    End Sub
    Private Sub BtnHideCloseNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideCloseNote.LinkClicked
        HideNoteLabel(lblCloseNote)
    End Sub
    ''' <summary>
    ''' Shows the details of the chosen hedge ticket; validation runs even when nothing is selected.
    ''' </summary>
    Private Sub DropDownHedgedTicketId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownHedgedTicketId.SelectedIndexChanged
        If (DropDownHedgedTicketId.Items.Count > 0 And DropDownHedgedTicketId.SelectedValue IsNot Nothing) Then
            Dim openPositionHedge As OpenPosition = Nothing
            If vSelectedUser.OpenPositionsDic.ContainsKey(DropDownHedgedTicketId.SelectedValue) Then
                openPositionHedge = vSelectedUser.OpenPositionsDic(DropDownHedgedTicketId.SelectedValue)
            End If
            If openPositionHedge Is Nothing Then
                Exit Sub
            End If

            MapPositionsLabels(lblHedgedTicketId, openPositionHedge, "PosId")
            MapPositionsLabels(lblHedgedTicketPrice, openPositionHedge, "PosPriceString")
            MapPositionsLabels(lblHedgedTicketAmount, openPositionHedge, "PosOpenAmount")
            MapPositionsLabels(lblHedgedTicketType, openPositionHedge, "PosType")
            MapPositionsLabels(lblHedgedTicketScript, openPositionHedge, "PosCurrencyName")

        End If
        ValidateData()
    End Sub
    ''' <summary>
    ''' Sends a normal close for the selected ticket with the entered amount and comment.
    ''' </summary>
    Private Sub MarketClose()
        ' A missing ticket or a non-numeric amount is sent as 0.
        Dim tradeId As Long = IIf(DropDownTicketId.SelectedValue Is Nothing, 0, DropDownTicketId.SelectedValue)
        Dim closeAmount As Decimal = IIf(IsNumeric(DropDownCloseAmount.Text), DropDownCloseAmount.Text, 0)
        Dim closeComment As String = txtCloseComment.Text
        Dim vNewClose As New CloseMarketModel
        vNewClose.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)
        Dim vCloseValues As New MultiCloseOpenPosition
        vCloseValues.OpenTicketId = tradeId
        vCloseValues.CloseAmount = closeAmount
        vCloseValues.CloseComment = closeComment

        ' The client price and its last refresh time are set only when both a currency and a
        ' position are selected; otherwise they are left unset.
        If selectedCurrency IsNot Nothing AndAlso selectedOpenPosition IsNot Nothing Then
            vCloseValues.ClientPrice = GetClientExecutionPrice(selectedOpenPosition.PosType, selectedCurrency.CurrencyId, True)
            vCloseValues.LastPriceDateTime = GetClientExecutionPriceLastRefresh(selectedCurrency.CurrencyId)
        End If

        vNewClose.MultiCloseMarket.Add(vCloseValues)
        mServer.RequestCreateMarketClosePosition(vNewClose, Me, Nothing, Nothing)
        vNewClose.Dispose()
        FreezeUnFreezeExitMarketControls(True)
    End Sub
    ''' <summary>
    ''' Sends a close-by-hedge request that pairs the selected ticket with the chosen hedge ticket.
    ''' </summary>
    Private Sub MarketCloseByHedge()
        Dim tradeId As Long = IIf(DropDownTicketId.SelectedValue Is Nothing, 0, DropDownTicketId.SelectedValue)
        Dim hedgedTicketId As Long = IIf(DropDownHedgedTicketId.SelectedValue Is Nothing, 0, DropDownHedgedTicketId.SelectedValue)
        Dim closeAmount As Decimal = IIf(IsNumeric(DropDownCloseAmount.Text), DropDownCloseAmount.Text, 0)
        Dim closeComment As String = txtCloseComment.Text
        Dim vNewCloseByHedge As New CloseMarketByHedgeModel
        vNewCloseByHedge.MultiCloseMarketHedgeForm = New DisposableList(Of MultiCloseByHedge)

        ' The comment is always prefixed; e.g. user comment "abc" gives "Close By Hedge-abc", and
        ' an empty comment gives "Close By Hedge".
        vNewCloseByHedge.MultiCloseMarketHedgeForm.Add(New MultiCloseByHedge With {
            .OpenTicketId1 = tradeId,
            .OpenTicketId2 = hedgedTicketId,
            .CloseAmount = closeAmount,
            .CloseComment = "Close By Hedge" & IIf(closeComment = "", "", "-" & closeComment)})

        mServer.RequestCreateCloseByHedgePosition(vNewCloseByHedge, Me, Nothing, Nothing)
        vNewCloseByHedge.Dispose()
        FreezeUnFreezeExitMarketControls(True)
    End Sub
    ''' <summary>
    ''' Dispatches on the checked close type; if neither option is checked, nothing is sent.
    ''' </summary>
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If DropDownCurrencies.SelectedValue Is Nothing Then
            Exit Sub
        End If
        If optNormalClose.IsChecked Then
            MarketClose()
            Exit Sub
        End If
        If optCloseByHedge.IsChecked Then
            MarketCloseByHedge()
        End If
    End Sub
End Class
