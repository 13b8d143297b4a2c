' Relabels grid column headers and summary labels on many open forms according to global settings
' (CommissionAsPremium, the selected user's trading type, ReverseCloseSummary), and adds helpers
' for mail alerts, mail row styling, window top-most state and price lookups. The header routines
' write straight to the module-level form instances, so those forms, their grids and the named
' columns must exist when they run. GlobalApplyCommissionAsPremium and ApplyReverseCloseCommission
' both write the BuyPnL and SellPnL headers of the closed summary grid, so whichever runs last
' decides those two labels. The price helpers read the shared symbolsDic keyed by currency id and
' return an empty result when the id is absent.
Imports Telerik.WinControls.UI


Partial Module mGeneral

    ''' <summary>
    ''' Switches every commission, profit and margin caption between two wordings,
    ''' premium/market-difference/value when CommissionAsPremium is set and commission/PnL/margin
    ''' otherwise. Only header text and label text change; cell values and column order are
    ''' untouched, so calling it again is harmless.
    ''' </summary>
    Public Sub GlobalApplyCommissionAsPremium()
        ' Both branches set the same set of columns and labels, so a caption added to one branch
        ' needs its counterpart in the other, or switching the setting back leaves the old wording
        ' in place.
        If CommissionAsPremium Then
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.StringOpenCommission).HeaderText = My.Resources.GeneralStrings.OpenPremium
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.StringCloseCommission).HeaderText = My.Resources.GeneralStrings.ClosePremium
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.openCommission).HeaderText = My.Resources.GeneralStrings.OpenPremium
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.closeCommission).HeaderText = My.Resources.GeneralStrings.ClosePremium
            ' The live transactions log uses the total-difference wording for its close profit
            ' column, unlike the per-position grids below, which use the plain market-difference
            ' wording.
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.closeProfit).HeaderText = My.Resources.GeneralStrings.TotalMarketDifference
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenPremium
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PnL).HeaderText = My.Resources.GeneralStrings.MarketDifference
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.RequiredMargin).HeaderText = My.Resources.GeneralStrings.UsedValue
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenPremium
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.NetUsedMargin).HeaderText = My.Resources.GeneralStrings.NetUsedValue
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.PL).HeaderText = My.Resources.GeneralStrings.MarketDifference
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.Commission).HeaderText = My.Resources.GeneralStrings.Premium
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenPremium
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.CloseProfit).HeaderText = My.Resources.GeneralStrings.MarketDifference
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.BuyPnL).HeaderText = My.Resources.GeneralStrings.BuyMarketDifference
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.SellPnL).HeaderText = My.Resources.GeneralStrings.SellMarketDifference
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPL).HeaderText = My.Resources.GeneralStrings.NetMarketDifference
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPLBR).HeaderText = My.Resources.GeneralStrings.NetMarketDifferenceBR
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPLSB).HeaderText = My.Resources.GeneralStrings.NetMarketDifferenceSB
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyPnL).HeaderText = My.Resources.GeneralStrings.BuyMarketDifference
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellPnL).HeaderText = My.Resources.GeneralStrings.SellMarketDifference
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPnL).HeaderText = My.Resources.GeneralStrings.NetMarketDifference
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPLBR).HeaderText = My.Resources.GeneralStrings.NetMarketDifferenceBR
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPLSB).HeaderText = My.Resources.GeneralStrings.NetMarketDifferenceSB
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.currentPL).HeaderText = My.Resources.GeneralStrings.CurrentMarketDifference
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.credit).HeaderText = My.Resources.GeneralStrings.Trust
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.equity).HeaderText = My.Resources.GeneralStrings.Value
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.usedMargin).HeaderText = My.Resources.GeneralStrings.UsedValue
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.freeMargin).HeaderText = My.Resources.GeneralStrings.FreeValue
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.marginLevel).HeaderText = My.Resources.GeneralStrings.ValueLevel

            ' The main window's account summary labels get a trailing colon added here rather than
            ' in the resource string, so the same resource can also serve as a column header.
            frmMDI.lblCreditDesc.Text = $"{My.Resources.GeneralStrings.Trust}:"
            frmMDI.lblEquityDesc.Text = $"{My.Resources.GeneralStrings.Value}:"
            frmMDI.lblUsedMarginDesc.Text = $"{My.Resources.GeneralStrings.UsedValue}:"
            frmMDI.lblFreeMarginDesc.Text = $"{My.Resources.GeneralStrings.FreeValue}:"
            frmMDI.lblMarginLevelDesc.Text = $"{My.Resources.GeneralStrings.ValueLevel}:"
            frmMDI.lblPnlDesc.Text = $"{My.Resources.GeneralStrings.TotalMarketDifference}:"
        Else
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.StringOpenCommission).HeaderText = My.Resources.GeneralStrings.OpenCommission
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.StringCloseCommission).HeaderText = My.Resources.GeneralStrings.CloseCommission
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.openCommission).HeaderText = My.Resources.GeneralStrings.OpenCommission
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.closeCommission).HeaderText = My.Resources.GeneralStrings.CloseCommission
            ' Mirrors the premium branch: this column uses TotalPnl while the other profit columns
            ' use Pnl.
            frmLiveTransactions.dgrdTransactionsLog.Columns(frmLiveTransactionsColumns.closeProfit).HeaderText = My.Resources.GeneralStrings.TotalPnl
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenCommission
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.PnL).HeaderText = My.Resources.GeneralStrings.Pnl
            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.RequiredMargin).HeaderText = My.Resources.GeneralStrings.UsedMargin
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenCommission
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.NetUsedMargin).HeaderText = My.Resources.GeneralStrings.NetUsedMargin
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.PL).HeaderText = My.Resources.GeneralStrings.Pnl
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.Commission).HeaderText = My.Resources.GeneralStrings.Commission
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.OpenCommission).HeaderText = My.Resources.GeneralStrings.OpenCommission
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.CloseProfit).HeaderText = My.Resources.GeneralStrings.Pnl
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.BuyPnL).HeaderText = My.Resources.GeneralStrings.BuyPnL
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.SellPnL).HeaderText = My.Resources.GeneralStrings.SellPnL
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPL).HeaderText = My.Resources.GeneralStrings.NetPnl
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPLBR).HeaderText = My.Resources.GeneralStrings.NetPnlBR
            frmOpenedSummary.dgrdOpenedSummary.Columns(frmOpenedSummaryColumns.NetPLSB).HeaderText = My.Resources.GeneralStrings.NetPnlSB
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyPnL).HeaderText = My.Resources.GeneralStrings.BuyPnL
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellPnL).HeaderText = My.Resources.GeneralStrings.SellPnL
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPnL).HeaderText = My.Resources.GeneralStrings.NetPnl
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPLBR).HeaderText = My.Resources.GeneralStrings.NetPnlBR
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.NetPLSB).HeaderText = My.Resources.GeneralStrings.NetPnlSB
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.currentPL).HeaderText = My.Resources.GeneralStrings.CurrentPnl
            ' The margin call grid and the main window labels share the same Credit, Equity,
            ' UsedMargin, FreeMargin and MarginLevel wording, so both places change together.
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.credit).HeaderText = My.Resources.GeneralStrings.Credit
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.equity).HeaderText = My.Resources.GeneralStrings.Equity
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.usedMargin).HeaderText = My.Resources.GeneralStrings.UsedMargin
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.freeMargin).HeaderText = My.Resources.GeneralStrings.FreeMargin
            frmMarginCall.dgrdMarginCall.Columns(frmMarginCallColumns.marginLevel).HeaderText = My.Resources.GeneralStrings.MarginLevel

            frmMDI.lblCreditDesc.Text = $"{My.Resources.GeneralStrings.Credit}:"
            frmMDI.lblEquityDesc.Text = $"{My.Resources.GeneralStrings.Equity}:"
            frmMDI.lblUsedMarginDesc.Text = $"{My.Resources.GeneralStrings.UsedMargin}:"
            frmMDI.lblFreeMarginDesc.Text = $"{My.Resources.GeneralStrings.FreeMargin}:"
            frmMDI.lblMarginLevelDesc.Text = $"{My.Resources.GeneralStrings.MarginLevel}:"
            frmMDI.lblPnlDesc.Text = $"{My.Resources.GeneralStrings.TotalPnl}:"
        End If
    End Sub

    ''' <summary>
    ''' Relabels price and amount columns according to the trading type of the selected user, using
    ''' sell/buy and quantity for physical trading and bid/ask and amount for any other type.
    ''' </summary>
    Public Sub GlobalApplySelectedTradingType()
        ' The null-conditional makes the comparison yield Nothing when no user is selected, and If
        ' treats that as False, so a missing user gets the bid/ask wording of the Else branch.
        If vSelectedUser?.TradingType = General.TradingType_Enum.Physical_Trading Then
            ' In physical mode the Bid column is captioned Sell and the Ask column Buy; only the
            ' caption changes, and the column still shows the bid and ask prices.
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.Bid).HeaderText = My.Resources.GeneralStrings.Sell
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.Ask).HeaderText = My.Resources.GeneralStrings.Buy

            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
            frmCashRequests.dgrdItems.Columns(frmCashRequestsColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
            frmCreditLoans.dgrdItems.Columns(frmCreditLoansColumns.Amount).HeaderText = My.Resources.GeneralStrings.Quantity
        Else
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.Bid).HeaderText = My.Resources.GeneralStrings.Bid
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.Ask).HeaderText = My.Resources.GeneralStrings.Ask

            FrmTrade.dgrdOpenPositions.Columns(frmTradeColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount
            frmNetTrade.dgrdNetDeals.Columns(frmNetTradeColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount
            ' History is the one grid that gets the combined AmountQuantity caption in this
            ' branch, while every other grid gets plain Amount.
            FrmHistory.dgrdHistory.Columns(frmHistoryColumns.Amount).HeaderText = My.Resources.GeneralStrings.AmountQuantity
            frmOrders.dgrdOrders.Columns(frmOrdersColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount
            frmCashRequests.dgrdItems.Columns(frmCashRequestsColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount
            frmCreditLoans.dgrdItems.Columns(frmCreditLoansColumns.Amount).HeaderText = My.Resources.GeneralStrings.Amount
        End If
    End Sub

    ''' <summary>
    ''' Swaps the captions of the buy and sell column groups in the closed summary grid when
    ''' ReverseCloseSummary is set, so a closed buy is shown under sell headings and the reverse.
    ''' Only the captions move; each column keeps its own data.
    ''' </summary>
    Public Sub ApplyReverseCloseCommission()
        If ReverseCloseSummary Then
            ' Reverse closed buy to be sold and sold to be buy
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyAmount).HeaderText = My.Resources.GeneralStrings.SellAmount
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyClose).HeaderText = My.Resources.GeneralStrings.SellClose
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyOpen).HeaderText = My.Resources.GeneralStrings.SellOpen
            ' The PnL caption repeats the CommissionAsPremium choice made in
            ' GlobalApplyCommissionAsPremium, so running this routine after that one keeps the
            ' premium wording. IIf evaluates both resource strings before it picks one, which
            ' costs nothing here.
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyPnL).HeaderText = IIf(CommissionAsPremium, My.Resources.GeneralStrings.SellMarketDifference, My.Resources.GeneralStrings.SellPnL)
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.RefBuyClose).HeaderText = My.Resources.GeneralStrings.RefSellClose

            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellAmount).HeaderText = My.Resources.GeneralStrings.BuyAmount
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellClose).HeaderText = My.Resources.GeneralStrings.BuyClose
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellOpen).HeaderText = My.Resources.GeneralStrings.BuyOpen
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellPnL).HeaderText = IIf(CommissionAsPremium, My.Resources.GeneralStrings.BuyMarketDifference, My.Resources.GeneralStrings.BuyPnL)
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.RefSellClose).HeaderText = My.Resources.GeneralStrings.RefBuyClose
        Else
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyAmount).HeaderText = My.Resources.GeneralStrings.BuyAmount
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyClose).HeaderText = My.Resources.GeneralStrings.BuyClose
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyOpen).HeaderText = My.Resources.GeneralStrings.BuyOpen
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.BuyPnL).HeaderText = IIf(CommissionAsPremium, My.Resources.GeneralStrings.BuyMarketDifference, My.Resources.GeneralStrings.BuyPnL)
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.RefBuyClose).HeaderText = My.Resources.GeneralStrings.RefBuyClose

            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellAmount).HeaderText = My.Resources.GeneralStrings.SellAmount
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellClose).HeaderText = My.Resources.GeneralStrings.SellClose
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellOpen).HeaderText = My.Resources.GeneralStrings.SellOpen
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.SellPnL).HeaderText = IIf(CommissionAsPremium, My.Resources.GeneralStrings.SellMarketDifference, My.Resources.GeneralStrings.SellPnL)
            frmClosedSummary.dgrdClosedSummary.Columns(frmClosedSummaryColumns.RefSellClose).HeaderText = My.Resources.GeneralStrings.RefSellClose
        End If
    End Sub

    Public Sub ShowMailPopup(mail As Mail)
        ' Raises the main window's alert with the new-mail title, a message ending in the sender's
        ' user name in parentheses, the mail image resource and the popup sound.
        FrmMDI.ShowAlert(My.Resources.GeneralStrings.NewMail, My.Resources.GeneralStrings.NewMailHasBeenReceivedFrom & " (" & mail.SenderUsername & ")", My.Resources.Resources.Mail, General.Sounds_Enum.Popup)
    End Sub

    ''' <summary>
    ''' Finds the mailbox grid row whose Id cell matches the mail and styles all of its cells: grey
    ''' with default styling when read, bold with a theme-dependent colour when unread. Nothing
    ''' happens if the mail is not in the grid.
    ''' </summary>
    Public Sub MarkMailRead(mail As Mail, isRead As Boolean)
        ' Where is a lazy query, so Count and each First call below scan the grid rows again. The
        ' Id cell holds an Object, and = compares it with MailId by value through late binding.
        Dim currentMailRow As IEnumerable(Of GridViewRowInfo) = FrmMailBox.dgrdMailbox.Rows.Where(Function(x) x.Cells(frmMailBoxColumns.Id).Value = mail.MailId)
        ' If several rows share the id, only the first match is styled.
        If currentMailRow.Count > 0 Then
            If isRead Then
                For cellIndex As Integer = 0 To currentMailRow.First.Cells.Count - 1
                    ' Reset clears the bold font and colour set by an earlier unread call, so a
                    ' row marked read returns to the grid's default font before the grey colour is
                    ' applied.
                    currentMailRow.First.Cells(cellIndex).Style.Reset()
                    currentMailRow.First.Cells(cellIndex).Style.ForeColor = Color.Gray
                Next
            Else
                For cellIndex As Integer = 0 To currentMailRow.First.Cells.Count - 1
                    ' st starts Regular and is combined with Bold inside the With block, so each
                    ' unread cell always ends up with a Regular or Bold font, which is plain bold.
                    Dim st As FontStyle = Nothing
                    st = FontStyle.Regular
                    With currentMailRow.First.Cells(cellIndex).Style
                        ' White text is chosen only when the dark theme is active and PriroVelType
                        ' is not ArkSilverView; any other combination gets black. And evaluates
                        ' both sides, which makes no difference here.
                        .ForeColor = IIf(systemSettings.vCurrentTheme = General.Current_Theme_Enum.Dark And systemSettings.PriroVelType <> General.PriroVelEnum.ArkSilverView, Color.White, Color.Black)
                        st = st Or FontStyle.Bold
                    End With
                    ' A new Font is built for each cell from the grid's own font name and size, so
                    ' unread rows keep the grid's typeface and only gain the bold weight.
                    currentMailRow.First.Cells(cellIndex).Style.Font = New Font(FrmMailBox.dgrdMailbox.Font.Name, FrmMailBox.dgrdMailbox.Font.Size, st)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the SetFormAsTopMost setting onto the given form. When systemSettings is Nothing the
    ''' form's TopMost value is left as it was.
    ''' </summary>
    Public Sub ApplyFormTopMost(frm As Form)
        If systemSettings IsNot Nothing Then
            frm.TopMost = systemSettings.SetFormAsTopMost
        End If
    End Sub

    ''' <summary>
    ''' Returns the price a client would get for an open or close of the given side. Opening a Buy
    ''' uses Ask and closing it uses Bid; any other side takes the opposite price. For example, with
    ''' Bid 1.1000 and Ask 1.1002 an opening Buy returns 1.1002, closing that Buy returns 1.1000,
    ''' and an opening Sell returns 1.1000.
    ''' </summary>
    Public Function GetClientExecutionPrice(type As General.NewPosition_Enum, currencyId As Long, isCloseExecution As Boolean) As Decimal
        Dim selectedSymbol As Currency = Nothing
        ' ContainsKey is checked before the indexer because reading a missing key from the
        ' dictionary would throw instead of returning Nothing.
        If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(currencyId) Then selectedSymbol = symbolsDic(currencyId)
        If selectedSymbol IsNot Nothing Then
            If isCloseExecution Then
                Return If(type = General.NewPosition_Enum.Buy, selectedSymbol.Bid, selectedSymbol.Ask)
            Else
                Return If(type = General.NewPosition_Enum.Buy, selectedSymbol.Ask, selectedSymbol.Bid)
            End If
        Else
            ' Returning Nothing from a Decimal function gives 0, so callers receive 0 for an
            ' unknown symbol or an unloaded dictionary and cannot tell it apart from a zero price.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the time of the symbol's last price refresh as text formatted by
    ''' FormatSystemDateTime with the DateTime format and Same option, or an empty string when the
    ''' currency id is not in symbolsDic.
    ''' </summary>
    Public Function GetClientExecutionPriceLastRefresh(currencyId As Long) As String
        Dim selectedSymbol As Currency = Nothing
        If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(currencyId) Then selectedSymbol = symbolsDic(currencyId)
        If selectedSymbol IsNot Nothing Then
            ' The same lookup as GetClientExecutionPrice is used, so this timestamp belongs to the
            ' prices that function would return for the same id.
            Return mGeneral.FormatSystemDateTime(selectedSymbol.LastRefreshTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.Same, True, True, True)
        Else
            Return ""
        End If
    End Function

End Module
