''' <summary>
''' Builds the order models that the liquidation cockpit sends when a rule fires. Runs on the
''' cockpit's own thread, so the main form is found among the open forms rather than through its
''' default instance.
''' </summary>
Public Module mImportExportData

    'Closes what is still open of every position of the account
    Public Sub PrepareLiquidationCockpitCloseMarketForms(openPositionsDic As Dictionary(Of String, OpenPosition), closedMarketForm As CloseMarketModel)
        For Each position As OpenPosition In openPositionsDic.Values.ToList()
            closedMarketForm.MultiCloseMarket.Add(New MultiCloseOpenPosition With {
                .OpenTicketId = CLng(position.PosId),
                .CloseAmount = FormatAmount(position.PosAmount - position.PosClosedAmount),
                .CloseComment = "",
                .ClientPrice = GetClientExecutionPrice(position.PosType, position.PosCurrencyId, True),
                .LastPriceDateTime = GetClientExecutionPriceLastRefresh(position.PosCurrencyId)})
        Next
        If closedMarketForm.MultiCloseMarket.Count > 0 Then
            mServer.RequestCreateMarketClosePosition(closedMarketForm, Nothing, Application.OpenForms("frmMDI"), Nothing)
        End If
    End Sub

    'Covers every net trade of the account on the rule's account, with the rule's percentage of its amount on the same or the other side
    Public Sub PrepareLiquidationCockpitNewMarketForms(netTradeDic As Dictionary(Of String, NetTradeRecord), newMarketForm As NewMarketModel, rule As LiquidationRule)
        For Each net As NetTradeRecord In netTradeDic.Values.ToList()
            Dim posType As General.NewPosition_Enum = IIf(rule.Direction = General.CoveringDirection_Enum.Same, net.NetType, IIf(net.NetType = General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell, General.NewPosition_Enum.Buy))
            newMarketForm.MultiNewMarketForm.Add(New MultiNewOpenPosition With {
                .UserId = rule.UserId,
                .PosCurrencyId = net.NetCurrencyId,
                .PosAmount = FormatAmount(net.NetAmount * rule.Percentage / 100),
                .PosComment = "",
                .PosType = posType,
                .ClientPrice = GetClientExecutionPrice(posType, net.NetCurrencyId, False),
                .LastPriceDateTime = GetClientExecutionPriceLastRefresh(net.NetCurrencyId)})
        Next
        If newMarketForm.MultiNewMarketForm.Count > 0 Then
            mServer.RequestCreateNewMarketPosition(newMarketForm, Nothing, Application.OpenForms("frmMDI"), Nothing, Nothing)
        End If
    End Sub

End Module
