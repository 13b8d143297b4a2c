''' <summary>
''' Trading for a selected client with money (client2, account 100004): the market ticket, the edit, the
''' transfer and the manual close of an open position, entry and exit orders, each started as the program starts it.
''' </summary>
<Collection("server")>
Public Class TradingTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        If mGeneral.vSelectedUser?.UserId <> 4 Then
            ' After a fresh login the program selects the last selected account again (SelectSavedUser), and a
            ' selection asked for while one is running is dropped: the user waits for it to end.
            Assert.True(WaitFor(Function() mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
            ' What Enter in the navigator's search box does with account 100004.
            mGeneral.SelectUser(4, False, False, Forms.frmNavigator)
            Assert.True(WaitFor(Function() mGeneral.vSelectedUser?.UserId = 4 AndAlso mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
        End If
    End Sub

    ''' <summary>
    ''' Lets the forms' threads run until the condition holds or a minute passes. The loop of a modal
    ''' form that closes itself takes one message at a time, where Application.DoEvents keeps going while
    ''' the grids ask to be painted again and again.
    ''' </summary>
    Friend Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline = Date.Now.AddSeconds(60)
        While Not condition() AndAlso Date.Now < deadline
            Using pump As New Windows.Forms.Form With {.ShowInTaskbar = False, .Opacity = 0, .Size = New Drawing.Size(1, 1)}
                Using timer As New Windows.Forms.Timer With {.Interval = 50}
                    AddHandler timer.Tick, Sub() pump.Close()
                    timer.Start()
                    pump.ShowDialog()
                End Using
            End Using
        End While
        Return condition()
    End Function

    ''' <summary>Buys one lot of the currency from the ticket that New Position (ribbon, F9) opens; returns the new position.</summary>
    Friend Shared Function BuyFromTicket(currencyId As Long) As OpenPosition
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, currencyId)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        Assert.True(ticket.btnBuy.Visible)
        ticket.btnBuy.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        ticket.Close()
        Return mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First())
    End Function

    <Fact>
    Public Sub MarketBuyFromTheTicketShowsADealWithItsProfitOrLossAndTheTicketTakesTheNextOrder()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 11)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        Dim place = ticket.btnBuy.Location
        ticket.btnBuy.PerformClick()
        ' The answer shows on the ticket, whose Buy and Sell take the next order, Buy where it was inside its tab.
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any() AndAlso ticket.btnBuy.Enabled AndAlso ticket.btnSellPlace.Enabled))
        Assert.Equal("Your deal has been placed.", ticket.lblNote.Text)
        Assert.True(ticket.btnBuy.Visible AndAlso ticket.btnBuy.Location = place AndAlso ticket.btnBuy.Bottom <= ticket.TabEnterMarket.Height)
        ticket.Close()
        Dim position = mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First())
        Assert.Equal(General.NewPosition_Enum.Buy, position.PosType)
        Assert.Equal(1D, position.PosOpenAmount)
        ' Bought at the ask, valued at the bid: the spread of one lot (100,000) is a loss shown at once.
        Assert.True(WaitFor(Function() position.PosPnL < 0))
        Assert.Contains(Forms.FrmTrade.dgrdOpenPositions.Rows, Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
    End Sub

    <Fact>
    Public Sub AmountCorrectedFromZeroBackToOneEnablesBuyAgain()
        Forms.frmMDI.btnElementNewPosition.PerformClick()
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        Dim amount = ticket.DropDownAmount
        Assert.Equal("1", amount.Text)
        ' Set by the code, then typed: each key as the box takes it (WM_CHAR) over the selected text.
        Dim type As Action(Of String) = Sub(text As String)
                                            amount.SelectAll()
                                            For Each c In text
                                                GetType(Windows.Forms.Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(amount, {Windows.Forms.Message.Create(amount.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
                                            Next
                                        End Sub
        For Each enter In New Action(Of String)() {Sub(t) amount.Text = t, type}
            enter("0")
            Assert.False(ticket.btnBuy.Enabled)
            enter("1")
            Assert.True(ticket.btnBuy.Enabled)
        Next
        ticket.Close()
    End Sub

    <Fact>
    Public Sub EditingAnOpenPositionStoresTheNewPriceAndComment()
        Dim position = BuyFromTicket(10)
        ' What Update Position in the Trade panel's menu opens.
        Forms.frmManualNewPosition.ShowForm("4", 10, mGeneral.lastSelectedUserName, General.New_Update_Enum._Update, position.PosId)
        Dim form = Forms.frmManualNewPosition
        Assert.Equal(General.NewPosition_Enum.Buy, form.DropDownBuySell.SelectedValue)
        Assert.True(form.btnAdd.Enabled)
        form.txtPrice.Text = "1.07"
        form.txtComment.Text = "edited"
        form.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(position.PosId) AndAlso mGeneral.vSelectedUser.OpenPositionsDic(position.PosId).PosPrice = 1.07D))
        Assert.Equal("edited", mGeneral.vSelectedUser.OpenPositionsDic(position.PosId).PosComment)
        ' The deal's open line in History, as the account selected again reads it, follows the edit.
        Dim line = Task.Run(Function() mGeneral._LannoVia.TradingService.GetHistoryAsync(4, Date.MinValue, Date.MaxValue)).Result.Data.Single(Function(h) h.HistoryType = General.History_Enum.Open AndAlso CStr(h.id) = position.PosId)
        Assert.Equal(1.07D, line.OpenPrice)
        Assert.Equal("edited", line.Comment)
        form.Close()
    End Sub

    <Fact>
    Public Sub TransferringAPositionMovesItToTheReceiver()
        Dim position = BuyFromTicket(12)
        ' What Transfer Position in the Trade panel's menu opens: the tab of the selected net position.
        Forms.frmTransferMoney.ShowForm(4, 0, $"12_{position.PosType}")
        Dim form = Forms.frmTransferMoney
        Assert.True(WaitFor(Function() CStr(form.DropDownPositionsTicketId.SelectedValue) = $"12_{position.PosType}"))
        form.txtPositionsReceiverAccId.Text = "100005"
        form.txtPositionsAmount.Text = CStr(position.PosOpenAmount)
        form.txtPositionsSecondPassword.Text = "any"
        form.txtPositionsComment.Text = "moved"
        form.btnPositionsAdd.PerformClick()
        Assert.True(WaitFor(Function() Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(position.PosId)))
        Dim received = _LannoVia.TradingService.GetOpenPositionsAsync(5)
        Assert.True(WaitFor(Function() received.IsCompleted))
        Assert.Contains(received.Result.Data, Function(p) p.PosCurrencyId = 12 AndAlso p.PosPrice = position.PosPrice AndAlso p.PosComment = "moved")
        form.Close()
    End Sub

    <Fact>
    Public Sub DealsReloadOfTheAccountSelectedBeforeLeavesTheSelectedAccountsDeals()
        Dim position = BuyFromTicket(10)
        ' The reload that a deleted close asks for, of account 100003's deals, answered once 100004 is selected.
        Dim reload = mServer.CallGetOpenPositions(3, Forms.frmMDI)
        Assert.True(WaitFor(Function() reload.IsCompleted AndAlso Not mServer.CallingOpenPosition))
        Assert.True(mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(position.PosId))
        Assert.Contains(Forms.FrmTrade.dgrdOpenPositions.Rows, Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
    End Sub

    <Fact>
    Public Sub ManualCloseStartsAtTheCurrentPriceAndClosesThePosition()
        Dim position = BuyFromTicket(13)
        ' What Manual Close in the Trade panel's menu opens.
        Forms.frmManualClosePosition.ShowForm(position.PosId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, 13, "")
        Dim form = Forms.frmManualClosePosition
        Assert.Equal(mGeneral.symbolsDic(13).Bid, form.txtPrice.Value)
        Assert.Equal("1.00", form.DropDownAmount.Text)
        form.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(position.PosId)))
        Assert.DoesNotContain(Forms.FrmTrade.dgrdOpenPositions.Rows, Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
        form.Close()
    End Sub

    <Fact>
    Public Sub ArkSilverTicketSellsAtTheMarket()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        ' What New Position opens in the Ark Silver view.
        Forms.frmLegacyViewMarketTrading.ShowForm(mGeneral.lastSelectedUserName, 11, General.New_Update_Enum._New)
        Dim ticket = Forms.frmLegacyViewMarketTrading
        Assert.True(ticket.btnSell.Visible)
        ticket.btnSell.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Assert.Equal(General.NewPosition_Enum.Sell, mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First()).PosType)
        ticket.Close()
    End Sub

    <Fact>
    Public Sub PriroVelSubmitAsksAndPlacesTheDeal()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        ' What the PriroVel view's Buy (F1) opens.
        Forms.frmPriroVelBuySellOrders.ShowForm(13, General.NewPosition_Enum.Buy)
        Dim ticket = Forms.frmPriroVelBuySellOrders
        Assert.True(ticket.btnSubmit.Enabled)
        ' The "Are you sure?" box is answered Yes from the UI thread's own loop.
        Dim answer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                        Dim yes = f.Controls.OfType(Of Windows.Forms.Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                        If f.GetType().Name.Contains("MessageBox") AndAlso yes IsNot Nothing Then answer.Stop() : yes.PerformClick() : Exit For
                                    Next
                                End Sub
        answer.Start()
        ticket.btnSubmit.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Assert.Equal(13L, mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First()).PosCurrencyId)
        answer.Dispose()
        ticket.Close()
    End Sub

    <Fact>
    Public Sub EntryOrderFromItsTicketShowsInTheOrdersPanelAndIsCancelledFromIt()
        Dim before = mGeneral.vSelectedUser.OrdersDic.Keys.ToList()
        Forms.frmMDI.btnElementNewEntryOrder.PerformClick()
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        Assert.True(ticket.optPendingOrder.IsChecked)
        ' Market on the same ticket brings Buy back; Pending hides it again behind Place Order.
        ticket.optMarket.IsChecked = True
        Assert.True(ticket.btnBuy.Visible)
        ticket.optPendingOrder.IsChecked = True
        Assert.False(ticket.btnBuy.Visible)
        Assert.True(ticket.btnSellPlace.Visible)
        ticket.optSellStop.IsChecked = True
        ticket.txtEntryPrice.Text = "1.02"
        ticket.btnSellPlace.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OrdersDic.Keys.Except(before).Any()))
        ticket.Close()
        Dim orderId = mGeneral.vSelectedUser.OrdersDic.Keys.Except(before).First()
        Assert.Equal(General.OrderType_Enum.SellStop, mGeneral.vSelectedUser.OrdersDic(orderId).OrderType)
        ' The Orders panel's Cancel Checked on the order's row, answered Yes.
        Dim orders = Forms.frmOrders.dgrdOrders
        Dim row = Function() orders.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmOrdersColumns.OrderId).Value) = orderId)
        Assert.True(WaitFor(Function() row() IsNot Nothing))
        CancelChecked(row)
        Assert.False(mGeneral.vSelectedUser.OrdersDic.ContainsKey(orderId))
    End Sub

    <Fact>
    Public Sub ExitOrderIsPlacedUpdatedAndDeleted()
        Dim position = BuyFromTicket(10)
        ' Place Exit Order in the Trade panel's menu, on the position's row.
        Dim trade = Forms.FrmTrade.dgrdOpenPositions
        Dim tradeRow = Function() trade.Rows.First(Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
        trade.CurrentRow = tradeRow()
        Forms.FrmTrade.RadMenuItemPlaceExitOrder.PerformClick()
        Forms.frmExitOrder.txtSLPrice.Text = "1.0"
        Forms.frmExitOrder.txtTPPrice.Text = "1.2"
        Forms.frmExitOrder.btnAdd.PerformClick()
        Dim orders = Forms.frmOrders.dgrdOrders
        Dim row = Function() orders.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmOrdersColumns.OpenTicketId).Value) = position.PosId)
        Assert.True(WaitFor(Function() row() IsNot Nothing AndAlso CDec(tradeRow().Cells(frmTradeColumns.PosTp).Value) = 1.2D))
        Forms.frmExitOrder.Close()
        ' Update Order in the Orders panel's menu: a new TP.
        orders.CurrentRow = row()
        Forms.frmOrders.RadMenuItemUpdateOrder.PerformClick()
        Assert.Equal(1.2D, CDec(Forms.frmExitOrder.txtTPPrice.Text))
        Forms.frmExitOrder.txtTPPrice.Text = "1.3"
        Forms.frmExitOrder.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() CDec(tradeRow().Cells(frmTradeColumns.PosTp).Value) = 1.3D))
        Forms.frmExitOrder.Close()
        ' Cancel Checked on its row, answered Yes.
        CancelChecked(row)
    End Sub

    <Fact>
    Public Sub ExitOrderUpdatedFromItsSLToATPLeavesTheDealNoSL()
        Dim position = BuyFromTicket(10)
        Dim trade = Forms.FrmTrade.dgrdOpenPositions
        Dim tradeRow = Function() trade.Rows.First(Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
        trade.CurrentRow = tradeRow()
        Forms.FrmTrade.RadMenuItemPlaceExitOrder.PerformClick()
        Forms.frmExitOrder.txtSLPrice.Text = "1.0"
        Forms.frmExitOrder.btnAdd.PerformClick()
        Dim orders = Forms.frmOrders.dgrdOrders
        Dim row = Function() orders.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmOrdersColumns.OpenTicketId).Value) = position.PosId)
        Assert.True(WaitFor(Function() row() IsNot Nothing AndAlso CDec(tradeRow().Cells(frmTradeColumns.PosSl).Value) = 1D))
        Forms.frmExitOrder.Close()
        ' Update Order: the SL emptied and a TP given instead.
        orders.CurrentRow = row()
        Forms.frmOrders.RadMenuItemUpdateOrder.PerformClick()
        Forms.frmExitOrder.txtSLPrice.Text = ""
        Forms.frmExitOrder.txtTPPrice.Text = "1.3"
        Forms.frmExitOrder.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() Val(tradeRow().Cells(frmTradeColumns.PosTp).Value) = 1.3))
        Assert.True(WaitFor(Function() CStr(tradeRow().Cells(frmTradeColumns.PosSl).Value) = ""), CStr(tradeRow().Cells(frmTradeColumns.PosSl).Value))
        Forms.frmExitOrder.Close()
        CancelChecked(row)
    End Sub

    <Fact>
    Public Sub EntryOrderReachedOpensItsDeal()
        Dim orders = mGeneral.vSelectedUser.OrdersDic.Keys.ToList(), deals = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 10)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.optPendingOrder.IsChecked = True
        ' A buy limit and a buy stop at the prices the ticket suggests (its "-" on an empty price), a tick under and over the ask: Place takes them, and the prices soon reach one.
        For Each opt In {ticket.optBuyLimit, ticket.optBuyStop}
            opt.IsChecked = True
            ticket.txtEntryPrice.Text = ""
            JobSteps.Raise(ticket.btnMinusPendingPrice, "OnClick", EventArgs.Empty)
            Assert.True(ticket.btnSellPlace.Enabled, ticket.txtEntryPrice.Text)
            ticket.btnSellPlace.PerformClick()
            Dim placed = mGeneral.vSelectedUser.OrdersDic.Keys.Except(orders).Count()
            Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OrdersDic.Keys.Except(orders).Count() > placed OrElse mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(deals).Any()))
        Next
        ticket.Close()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(deals).Any()))
        Dim deal = mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(deals).First())
        Assert.Equal(10L, deal.PosCurrencyId)
        Assert.Equal(General.NewPosition_Enum.Buy, deal.PosType)
        ' The order filled leaves the Orders panel; the other one is cancelled from it.
        Dim left = mGeneral.vSelectedUser.OrdersDic.Keys.Except(orders).ToList()
        Assert.True(left.Count < 2)
        For Each id In left
            Dim row = Function() Forms.frmOrders.dgrdOrders.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmOrdersColumns.OrderId).Value) = id)
            If WaitFor(Function() row() IsNot Nothing) Then CancelChecked(row)
        Next
    End Sub

    <Fact>
    Public Sub ExitOrderReachedClosesTheDeal()
        Dim position = BuyFromTicket(10)
        Dim trade = Forms.FrmTrade.dgrdOpenPositions
        trade.CurrentRow = trade.Rows.First(Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
        Forms.FrmTrade.RadMenuItemPlaceExitOrder.PerformClick()
        ' SL on a 5-point step under the bid the form shows and TP on the one over it: the prices soon reach one of them.
        Dim exitOrder = Forms.frmExitOrder
        exitOrder.txtSLPrice.Text = CStr(Math.Floor((CDec(exitOrder.lblSLPrice.Text) - 0.00001D) / 0.00005D) * 0.00005D)
        exitOrder.txtTPPrice.Text = CStr(Math.Ceiling((CDec(exitOrder.lblTPPrice.Text) + 0.00001D) / 0.00005D) * 0.00005D)
        exitOrder.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(position.PosId)))
        Assert.True(WaitFor(Function() Not mGeneral.vSelectedUser.OrdersDic.Values.Any(Function(o) o.OpenTicketId = position.PosId)))
        exitOrder.Close()
    End Sub

    <Fact>
    Public Sub CloseAllByHedgeFromTheTicketClosesBothDeals()
        Dim bought = BuyFromTicket(11)
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 11)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.btnSellPlace.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Dim sold = mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First()
        ' The sell closes against one of the account's buys of the symbol (earlier tests may have left others).
        Dim buys = before.Where(Function(k) mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(k) AndAlso mGeneral.vSelectedUser.OpenPositionsDic(k).PosCurrencyId = 11 AndAlso mGeneral.vSelectedUser.OpenPositionsDic(k).PosType = General.NewPosition_Enum.Buy).ToList()
        ticket.Close()
        ' The ticket a double click on the deal's row in the Trade panel opens to close it; by hedge: Close All By Hedge.
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, bought.PosId, General.NewOrClose_Enum._Close, 0)
        ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.optCloseByHedge.IsChecked = True
        ticket.btnCloseAllByHedge.PerformClick()
        Assert.True(WaitFor(Function() Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(sold) AndAlso buys.Where(Function(k) Not mGeneral.vSelectedUser.OpenPositionsDic.ContainsKey(k)).Count() = 1))
        Assert.Equal("Positions closed by hedge successfully.", ticket.lblCloseNote.Text)
        ticket.Close()
    End Sub

    <Fact>
    Public Sub CloseTicketsSLTPLadderExpandedGoesToTheCloseAtMarketRow()
        Dim position = BuyFromTicket(10)
        ' The ticket a double click on the deal's row in the Trade panel opens to close it, its one-click ladder expanded.
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, position.PosId, General.NewOrClose_Enum._Close, 0)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        Assert.True(WaitFor(Function() ticket.dgrdSLTPOneClick.Rows.Count > 0))
        ' The ladder folded and opened again: a buy closes in the sell column, at the row priced at Bid, which reads Close at Market.
        ticket.PanelCloseMode.Collapse()
        ticket.PanelCloseMode.Expand()
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.CloseAtMarket, CStr(ticket.dgrdSLTPOneClick.CurrentRow?.Cells(OneClickColumns.SellTrade).Value))
        ticket.Close()
    End Sub

    ''' <summary>Closes the deal whole from Manual Close and gives what finds its close line in the History panel.</summary>
    Private Shared Function ClosedManually(position As OpenPosition) As Func(Of Telerik.WinControls.UI.GridViewRowInfo)
        Forms.frmManualClosePosition.ShowForm(position.PosId, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, position.PosCurrencyId, "")
        Forms.frmManualClosePosition.btnAdd.PerformClick()
        Dim closeRow = Function() Forms.FrmHistory.dgrdHistory.Rows.FirstOrDefault(Function(r) CStr(r.Cells(frmHistoryColumns.OpenPositionId).Value) = position.PosId AndAlso CInt(r.Cells(frmHistoryColumns.HistoryType).Value) = General.History_Enum.Close)
        Assert.True(WaitFor(Function() closeRow() IsNot Nothing))
        Forms.frmManualClosePosition.Close()
        Return closeRow
    End Function

    <Fact>
    Public Sub ManualCloseOfAYenDealBooksItsProfitInTheAccountsDollars()
        Dim position = BuyFromTicket(12)
        Dim closeRow = ClosedManually(position)
        ' The profit in yen of one lot (100,000), converted to dollars at USDJPY's own bid, the close price of a buy.
        Dim price = CDec(closeRow().Cells(frmHistoryColumns.ClosePrice).Value)
        Assert.Equal(Math.Round((price - position.PosPrice) * 100000D / price, 2), CDec(closeRow().Cells(frmHistoryColumns.CloseProfit).Value))
    End Sub

    <Fact>
    Public Sub EditingAClosedDealStoresItsNewPriceAndProfit()
        Dim position = BuyFromTicket(13)
        Dim history = Forms.FrmHistory.dgrdHistory
        Dim closeRow = ClosedManually(position)
        Dim balance = mGeneral.vSelectedUser.FinancialStandings.Balance, profit = CDec(closeRow().Cells(frmHistoryColumns.CloseProfit).Value)
        ' History's Update Transaction on the close line: closed 10 over the open price, one lot of gold (100) gains 1,000.
        history.CurrentRow = closeRow()
        Forms.FrmHistory.RadMenuItemUpdateTransaction.PerformClick()
        Dim form = Forms.frmManualClosePosition
        form.txtPrice.Value = position.PosPrice + 10
        form.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() CDec(closeRow().Cells(frmHistoryColumns.CloseProfit).Value) = 1000D))
        Assert.Equal(position.PosPrice + 10, CDec(closeRow().Cells(frmHistoryColumns.ClosePrice).Value))
        Assert.Equal(balance - profit + 1000D, mGeneral.vSelectedUser.FinancialStandings.Balance)
        form.Close()
    End Sub

    <Fact>
    Public Sub MarginCallIsEnteredAndLeftWithADeal()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 13)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ' 40 lots of gold take 40 x 2,031 x 100 x 1% of margin, more than twice the account's equity: below its margin level of 50.
        ticket.DropDownAmount.Text = "40"
        ticket.btnBuy.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.marginCallDic.ContainsKey(4)))
        ticket.Close()
        Assert.Equal("MarginLevel @50", mGeneral.marginCallDic(4).StringMarginCall)
        Assert.NotEqual(Date.MinValue, mGeneral.marginCallDic(4).marginCallTime)
        Dim deal = mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First()
        Forms.frmManualClosePosition.ShowForm(deal, mGeneral.lastSelectedUserName, General.New_Update_Enum._New, 13, "")
        Forms.frmManualClosePosition.btnAdd.PerformClick()
        Assert.True(WaitFor(Function() Not mGeneral.marginCallDic.ContainsKey(4)))
        Forms.frmManualClosePosition.Close()
    End Sub

    ''' <summary>The Orders panel's Cancel Checked on the order's row, ticked, answered Yes: the row goes.</summary>
    Private Shared Sub CancelChecked(row As Func(Of Telerik.WinControls.UI.GridViewRowInfo))
        Dim orders = Forms.frmOrders.dgrdOrders
        row().Cells(frmOrdersColumns.IsSelected).Value = True
        orders.CurrentRow = row()
        orders.CurrentColumn = orders.Columns(frmOrdersColumns.OrderId)
        AccountJobsTests.Answer("Yes")
        Forms.frmOrders.RadMenuItemCancelChecked.PerformClick()
        Assert.True(WaitFor(Function() row() Is Nothing))
    End Sub

    <Fact>
    Public Sub ExitOrderOfASellKeepsAddDisabledForAnAmountAboveThePolicysMaximum()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 10)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.btnSellPlace.PerformClick()
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Dim sold = mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).First()
        ticket.Close()
        Dim trade = Forms.FrmTrade.dgrdOpenPositions
        Assert.True(WaitFor(Function() trade.Rows.Any(Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = sold)))
        trade.CurrentRow = trade.Rows.First(Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = sold)
        Forms.FrmTrade.RadMenuItemPlaceExitOrder.PerformClick()
        Dim exitOrder = Forms.frmExitOrder
        ' A sell's SL is over the ask and its TP under it.
        exitOrder.txtSLPrice.Text = "1.2"
        exitOrder.txtTPPrice.Text = "1.0"
        Assert.True(exitOrder.btnAdd.Enabled)
        exitOrder.DropDownAmount.Text = CStr(mGeneral.vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(10).MaximumAmountPerDeal * 2)
        Assert.False(exitOrder.btnAdd.Enabled)
        exitOrder.Close()
    End Sub

End Class
