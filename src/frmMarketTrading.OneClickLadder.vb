' Builds and maintains the two one-click price ladders on the trading form, and sets up the market
' stop-loss/take-profit and expiry inputs. FillOneClickPrices builds a grid of prices from Bid
' through Ask plus twenty ticks on each side. Each row shows pending buy and sell order amounts
' and the order type a click at that price would mean. FillSLTPOneClickPrices builds a similar
' ladder around the price at which the selected open position would close, labelling rows as stop
' loss, take profit or close at market. Each ladder is kept in a dictionary keyed by formatted
' price and is rebuilt only when the currency or the position id changes. On later calls the
' ladder is only re-bound, and rows are added for existing orders that fall outside the generated
' range. Ask and Bid change events route price updates to the matching buy-side or sell-side
' refresh routines.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.RichTextEditor.UI
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Themes.Fluent


Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm


    ''' <summary>
    ''' Sets the precision and step of the market SL/TP spinners from the currency's digit settings,
    ''' falling back to five decimals when no currency is given.
    ''' </summary>
    Private Sub SetDecimalAndIncrementForMarketSLTP(selectedCurrency As Currency)
        If selectedCurrency IsNot Nothing Then
            ' A step of 1 is kept when TickDigits is zero or negative.
            Dim incrementValue As Decimal = 1
            If selectedCurrency.TickDigits > 0 Then
                ' The step is TickDigits units of the last decimal place; for example TickDigits 5
                ' with DecimalDigits 5 gives 5 × 0.00001 = 0.00005, and TickDigits 1 with
                ' DecimalDigits 3 gives 0.001.
                incrementValue = selectedCurrency.TickDigits * (10 ^ (selectedCurrency.DecimalDigits * -1))
            End If
            txtMarketSL.DecimalPlaces = selectedCurrency.DecimalDigits
            txtMarketSL.Increment = incrementValue

            txtMarketTP.DecimalPlaces = selectedCurrency.DecimalDigits
            txtMarketTP.Increment = incrementValue
        Else
            txtMarketSL.DecimalPlaces = 5
            txtMarketSL.Increment = New Decimal(0.00001)

            txtMarketTP.DecimalPlaces = 5
            txtMarketTP.Increment = New Decimal(0.00001)
        End If
    End Sub

    ''' <summary>
    ''' With good-till-cancel checked there is no expiry to pick, so the date picker is disabled.
    ''' </summary>
    Private Sub EnableDisableExpirationPicker()
        TPExpiration.Enabled = Not chkGoodTillCancel.Checked
    End Sub

    Private Sub chkGoodTillCancel_CheckStateChanged(sender As Object, e As EventArgs) Handles chkGoodTillCancel.CheckStateChanged
        EnableDisableExpirationPicker()
    End Sub

    ''' <summary>
    ''' An empty Date (the default value) means the order has no expiry, so the picker shows the
    ''' current application time and good-till-cancel is checked.
    ''' </summary>
    Private Sub FillExpirationDate(expirationDate As Date)
        If expirationDate = Nothing Then
            TPExpiration.Value = mGeneral.AppNow
            chkGoodTillCancel.Checked = True
        Else
            TPExpiration.Value = expirationDate
            chkGoodTillCancel.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' With good-till-cancel checked, an update request sends "-1" and a new request sends Nothing.
    ''' Otherwise the picker value is formatted for the server.
    ''' </summary>
    Private Function GetExpiryDateString(Optional isUpdate As Boolean = False) As String
        If chkGoodTillCancel.Checked Then
            If isUpdate Then
                Return "-1"
            End If
            Return Nothing
        End If
        Return mGeneral.FormatSystemDateTime(TPExpiration.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, False)
    End Function

    ''' <summary>
    ''' Returns an empty Date for good-till-cancel, which matches the convention FillExpirationDate
    ''' reads back.
    ''' </summary>
    Private Function GetExpiryDate() As Date
        If chkGoodTillCancel.Checked Then
            Return Nothing
        End If
        Return TPExpiration.Value
    End Function

    ''' <summary>
    ''' The stored setting is true while either ladder panel is expanded.
    ''' </summary>
    Private Sub SetOneClickExpandSetting()
        mGeneral.systemSettings.OneClickExpanded = (PanelMode.IsExpanded OrElse PanelCloseMode.IsExpanded)
    End Sub

    ''' <summary>
    ''' Each panel's Expanded and Collapsed handlers expand or collapse the other panel, so the two
    ''' ladders open and close together before the form is resized and the setting is saved.
    ''' </summary>
    Private Sub PanelMode_Expanded(sender As System.Object, e As System.EventArgs) Handles PanelMode.Expanded
        PanelCloseMode.Expand()
        Me.ResizeForm()
        ' After expanding, the row at the current Bid is selected and scrolled into view.
        SelectMarketRow()
        SetOneClickExpandSetting()
    End Sub

    Private Sub PanelMode_Collapsed(sender As System.Object, e As System.EventArgs) Handles PanelMode.Collapsed
        PanelCloseMode.Collapse()
        Me.ResizeForm()
        SetOneClickExpandSetting()
    End Sub

    Private Sub PanelCloseMode_Expanded(sender As System.Object, e As System.EventArgs) Handles PanelCloseMode.Expanded
        PanelMode.Expand()
        Me.ResizeForm()
        ' The SL/TP panel selects its own market row instead of the trading ladder's row.
        SelectSLTPMarketRow()
        SetOneClickExpandSetting()
    End Sub

    Private Sub PanelCloseMode_Collapsed(sender As System.Object, e As System.EventArgs) Handles PanelCloseMode.Collapsed
        PanelMode.Collapse()
        Me.ResizeForm()
        SetOneClickExpandSetting()
    End Sub

    ''' <summary>
    ''' Rebuilds the trading ladder only when the selected currency differs from the one it was
    ''' built for. Otherwise it keeps the existing rows, re-binds them and adds rows for current
    ''' orders.
    ''' </summary>
    Public Sub FillOneClickPrices()
        Try
            If selectedCurrency IsNot Nothing Then
                'checking if currency changed
                If selectedCurrency.CurrencyId <> OneClickCurrencyId Then
                    ' Clearing the dictionary and the binding source before changing the id keeps
                    ' rows from the previous currency from mixing with the new one.
                    OneClickDic.Clear()
                    OneClickBindingSource.Clear()
                    OneClickBindingSource.DataSource = Nothing
                    OneClickCurrencyId = selectedCurrency.CurrencyId

                    If selectedCurrency.TickDigits > 0 Then
                        ' The tick size is derived the same way as the SL/TP spinner increment. If
                        ' TickDigits is not positive, the previous OneClickTicks value is kept.
                        OneClickTicks = selectedCurrency.TickDigits * (10 ^ (selectedCurrency.DecimalDigits * -1))
                    End If

                    ' The step sign follows the direction from Bid to Ask, so the loop still runs
                    ' when Bid is above Ask.
                    Dim priceStep As Decimal = IIf(selectedCurrency.Bid <= selectedCurrency.Ask, OneClickTicks, OneClickTicks * -1)

                    OneClickBiggestPrice = selectedCurrency.Bid
                    OneClickLowestPrice = selectedCurrency.Bid

                    ' Walks from Bid to Ask in whole ticks. For example, Bid 1.10000, Ask 1.10020
                    ' and a tick of 0.00005 give the rows 1.10000, 1.10005, 1.10010, 1.10015 and
                    ' 1.10020.
                    For price As Decimal = selectedCurrency.Bid To selectedCurrency.Ask Step priceStep

                        Dim boundaryPrice = selectedCurrency.FormatPriceDigits(price)
                        ' Formatted prices act as dictionary keys, so two steps that round to the
                        ' same price produce only one row.
                        If Not OneClickDic.ContainsKey(boundaryPrice) Then
                            OneClickDic.Add(boundaryPrice, New OneClickRecord With {
                                            .Price = boundaryPrice,
                                            .BuyOrders = GetOneClickBuyOrders(boundaryPrice),
                                            .SellOrders = GetOneClickSellOrders(boundaryPrice),
                                            .BuyTrade = GetOneClickBuyTrade(boundaryPrice),
                                            .SellTrade = GetOneClickSellTrade(boundaryPrice)})
                        End If
                        UpdateOneClickBiggestLowestPrices(boundaryPrice)
                        ' A wide spread is capped at 100 rows to keep the grid bounded.
                        If OneClickDic.Count >= 100 Then
                            Exit For
                        End If
                    Next


                    ' Only when the cap was not reached, twenty ticks are added below Bid and
                    ' twenty above Ask. In the example above this gives 5 + 20 + 20 = 45 rows.
                    If OneClickDic.Count < 100 Then

                        For x As Integer = 1 To 20

                            Dim lowerPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Bid - (OneClickTicks * x))
                            If Not OneClickDic.ContainsKey(lowerPrice) Then
                                OneClickDic.Add(lowerPrice, New OneClickRecord With {
                                            .Price = lowerPrice,
                                            .BuyOrders = GetOneClickBuyOrders(lowerPrice),
                                            .SellOrders = GetOneClickSellOrders(lowerPrice),
                                            .BuyTrade = GetOneClickBuyTrade(lowerPrice),
                                            .SellTrade = GetOneClickSellTrade(lowerPrice)})
                            End If
                            UpdateOneClickBiggestLowestPrices(lowerPrice)

                            Dim upperPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Ask + (OneClickTicks * x))
                            If Not OneClickDic.ContainsKey(upperPrice) Then
                                OneClickDic.Add(upperPrice, New OneClickRecord With {
                                            .Price = upperPrice,
                                            .BuyOrders = GetOneClickBuyOrders(upperPrice),
                                            .SellOrders = GetOneClickSellOrders(upperPrice),
                                            .BuyTrade = GetOneClickBuyTrade(upperPrice),
                                            .SellTrade = GetOneClickSellTrade(upperPrice)})
                            End If
                            UpdateOneClickBiggestLowestPrices(upperPrice)
                        Next
                    End If
                End If
            Else
                ' With no currency selected, the ladder is emptied and the id is reset, so the
                ' next selection always triggers a full rebuild.
                OneClickDic.Clear()
                OneClickBindingSource.Clear()
                OneClickBindingSource.DataSource = Nothing
                OneClickCurrencyId = Nothing
            End If

            ' Rows are bound in descending price order, so the highest price appears at the top of
            ' the grid. A new list is bound on every call, including when nothing was rebuilt.
            OneClickBindingSource.DataSource = OneClickDic.Values.OrderByDescending(Function(x) x.Price).ToList()
            dgrdOneClick.DataSource = OneClickBindingSource
            ' Adds rows for pending entry orders whose price lies outside the generated range,
            ' then selects the market row.
            FillOneClickCurrentOrdersRecords()

        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A buy position is closed by selling, so only the sell columns are shown. A sell position
    ''' shows only the buy columns.
    ''' </summary>
    Private Sub ShowHideSLTPOneClickColumns(selectedPosType As General.NewPosition_Enum)
        If selectedPosType = General.NewPosition_Enum.Buy Then
            dgrdSLTPOneClick.Columns(OneClickColumns.BuyOrders).IsVisible = False
            dgrdSLTPOneClick.Columns(OneClickColumns.BuyTrade).IsVisible = False

            dgrdSLTPOneClick.Columns(OneClickColumns.SellOrders).IsVisible = True
            dgrdSLTPOneClick.Columns(OneClickColumns.SellTrade).IsVisible = True
        Else
            dgrdSLTPOneClick.Columns(OneClickColumns.BuyOrders).IsVisible = True
            dgrdSLTPOneClick.Columns(OneClickColumns.BuyTrade).IsVisible = True

            dgrdSLTPOneClick.Columns(OneClickColumns.SellOrders).IsVisible = False
            dgrdSLTPOneClick.Columns(OneClickColumns.SellTrade).IsVisible = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the position chosen in the ticket drop-down on every call. The SL/TP ladder is
    ''' rebuilt only when that position's id differs from the one it was built for.
    ''' </summary>
    Public Sub FillSLTPOneClickPrices()
        Try
            SLTPOneClickOpenPosition = Nothing
            If DropDownTicketId.SelectedValue IsNot Nothing Then
                SLTPOneClickOpenPosition = mGeneral.GetOpenPositionById(CLng(DropDownTicketId.SelectedValue))
            End If
            If selectedCurrency IsNot Nothing AndAlso SLTPOneClickOpenPosition IsNot Nothing Then
                'checking if position changed
                If CDbl(SLTPOneClickOpenPosition.PosId) <> SLTPOneClickPositionId Then
                    SLTPOneClickDic.Clear()
                    SLTPOneClickBindingSource.Clear()
                    SLTPOneClickBindingSource.DataSource = Nothing
                    SLTPOneClickPositionId = SLTPOneClickOpenPosition.PosId

                    If selectedCurrency.TickDigits > 0 Then
                        SLTPOneClickTicks = selectedCurrency.TickDigits * (10 ^ (selectedCurrency.DecimalDigits * -1))
                    End If

                    ' Buy positions close at Bid and fill only the sell-side fields. Sell
                    ' positions close at Ask and fill only the buy-side fields.
                    If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then

                        SLTPOneClickBiggestPrice = selectedCurrency.Bid
                        SLTPOneClickLowestPrice = selectedCurrency.Bid

                        ' Both loops start at x = 0, so Bid is produced twice and the key check
                        ' keeps one copy. The result is 39 rows, from Bid − 19 ticks to Bid + 19
                        ' ticks.
                        For x As Integer = 0 To 19
                            Dim lowerPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Bid - (SLTPOneClickTicks * x))
                            If Not SLTPOneClickDic.ContainsKey(lowerPrice) Then
                                SLTPOneClickDic.Add(lowerPrice, New OneClickRecord With {
                                            .Price = lowerPrice,
                                            .SellOrders = GetSLTPOneClickOrders(lowerPrice),
                                            .SellTrade = GetSLTPOneClickSellTrade(lowerPrice)})
                            End If
                            UpdateSLTPOneClickBiggestLowestPrices(lowerPrice)


                            Dim upperPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Bid + (SLTPOneClickTicks * x))
                            If Not SLTPOneClickDic.ContainsKey(upperPrice) Then
                                SLTPOneClickDic.Add(upperPrice, New OneClickRecord With {
                                            .Price = upperPrice,
                                            .SellOrders = GetSLTPOneClickOrders(upperPrice),
                                            .SellTrade = GetSLTPOneClickSellTrade(upperPrice)})
                            End If
                            UpdateSLTPOneClickBiggestLowestPrices(upperPrice)
                        Next
                        ShowHideSLTPOneClickColumns(General.NewPosition_Enum.Buy)
                    Else

                        SLTPOneClickBiggestPrice = selectedCurrency.Ask
                        SLTPOneClickLowestPrice = selectedCurrency.Ask

                        ' Mirrors the buy branch but centres on Ask, giving 39 rows from Ask − 19
                        ' ticks to Ask + 19 ticks.
                        For x As Integer = 0 To 19
                            Dim lowerPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Ask - (SLTPOneClickTicks * x))
                            If Not SLTPOneClickDic.ContainsKey(lowerPrice) Then
                                SLTPOneClickDic.Add(lowerPrice, New OneClickRecord With {
                                            .Price = lowerPrice,
                                .BuyOrders = GetSLTPOneClickOrders(lowerPrice),
                            .BuyTrade = GetSLTPOneClickBuyTrade(lowerPrice)})
                            End If
                            UpdateSLTPOneClickBiggestLowestPrices(lowerPrice)


                            Dim upperPrice = selectedCurrency.FormatPriceDigits(selectedCurrency.Ask + (SLTPOneClickTicks * x))
                            If Not SLTPOneClickDic.ContainsKey(upperPrice) Then
                                SLTPOneClickDic.Add(upperPrice, New OneClickRecord With {
                                            .Price = upperPrice,
                                .BuyOrders = GetSLTPOneClickOrders(upperPrice),
                                            .BuyTrade = GetSLTPOneClickBuyTrade(upperPrice)})
                            End If
                            UpdateSLTPOneClickBiggestLowestPrices(upperPrice)
                        Next
                        ShowHideSLTPOneClickColumns(General.NewPosition_Enum.Sell)
                    End If
                End If
            Else
                ' With no currency or no open position, the SL/TP ladder is emptied and the
                ' position id is reset so the next valid selection rebuilds it.
                SLTPOneClickDic.Clear()
                SLTPOneClickBindingSource.Clear()
                SLTPOneClickBindingSource.DataSource = Nothing
                SLTPOneClickPositionId = Nothing
            End If

            ' Bound in descending price order like the trading ladder, then rows for existing
            ' SL/TP orders of this position are added.
            SLTPOneClickBindingSource.DataSource = SLTPOneClickDic.Values.OrderByDescending(Function(x) x.Price).ToList()
            dgrdSLTPOneClick.DataSource = SLTPOneClickBindingSource
            FillSLTPOneClickCurrentOrdersRecords()

        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tracks the widest price range covered by the trading ladder. FillOneClickPrices starts both
    ''' bounds at Bid before calling this.
    ''' </summary>
    Private Sub UpdateOneClickBiggestLowestPrices(price As Decimal)
        If price > OneClickBiggestPrice Then
            OneClickBiggestPrice = price
        End If
        If price < OneClickLowestPrice Then
            OneClickLowestPrice = price
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the SL/TP ladder, whose bounds start at Bid or Ask depending on the
    ''' position type.
    ''' </summary>
    Private Sub UpdateSLTPOneClickBiggestLowestPrices(price As Decimal)
        If price > SLTPOneClickBiggestPrice Then
            SLTPOneClickBiggestPrice = price
        End If
        If price < SLTPOneClickLowestPrice Then
            SLTPOneClickLowestPrice = price
        End If
    End Sub

    ''' <summary>
    ''' Sums the amounts of SLTP orders on the current position whose stop loss or take profit,
    ''' parsed with Val, equals the row price. Returns "-" when the sum is zero, no position is set,
    ''' or an error occurs.
    ''' </summary>
    Private Function GetSLTPOneClickOrders(price As Decimal) As String
        Try
            If SLTPOneClickOpenPosition IsNot Nothing Then
                Dim ordersAmount = FormatAmount(mGeneral.vSelectedUser?.OrdersDic.Values.Where(Function(x) (x.OrderType = General.OrderType_Enum.SLTP AndAlso
                                            x.OrderCurrencyId = OneClickCurrencyId AndAlso x.OpenTicketId = SLTPOneClickOpenPosition.PosId AndAlso
                                            (CDec(Val(x.OrderSl)) = price OrElse CDec(Val(x.OrderTp)) = price))).Sum(Function(x) x.OrderAmount))
                If ordersAmount > 0 Then
                    Return FormatAmount(ordersAmount)
                End If
            End If

        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' For a sell position the closing side is a buy at Ask. A price equal to Ask closes at market,
    ''' a price above Ask is a loss (SL) and a price below Ask is a gain (TP). Other positions get
    ''' "-".
    ''' </summary>
    Private Function GetSLTPOneClickBuyTrade(price As Decimal) As String
        Try
            If SLTPOneClickOpenPosition IsNot Nothing AndAlso SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Sell Then
                If price = selectedCurrency.Ask Then
                    Return My.Resources.GeneralStrings.CloseAtMarket
                ElseIf price > selectedCurrency.Ask Then
                    Return My.Resources.GeneralStrings.SL
                Else
                    Return My.Resources.GeneralStrings.TP
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' For a buy position the closing side is a sell at Bid. A price above Bid is a gain (TP) and a
    ''' price below Bid is a loss (SL). For example, with Bid 1.10000 a row at 1.09950 shows SL.
    ''' </summary>
    Private Function GetSLTPOneClickSellTrade(price As Decimal) As String
        Try
            If SLTPOneClickOpenPosition IsNot Nothing AndAlso SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                If price = selectedCurrency.Bid Then
                    Return My.Resources.GeneralStrings.CloseAtMarket
                ElseIf price > selectedCurrency.Bid Then
                    Return My.Resources.GeneralStrings.TP
                Else
                    Return My.Resources.GeneralStrings.SL
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' Adds up pending sell limit and sell stop amounts for the ladder currency whose order price,
    ''' parsed with Val, equals the row price exactly. Prices that are not aligned to ladder rows
    ''' match nothing here.
    ''' </summary>
    Private Function GetOneClickSellOrders(price As Decimal) As String
        Try
            Dim ordersAmount = FormatAmount(mGeneral.vSelectedUser?.OrdersDic.Values.Where(Function(x) (x.OrderType = General.OrderType_Enum.SellLimit OrElse x.OrderType = General.OrderType_Enum.SellStop) AndAlso
                                                                  x.OrderCurrencyId = OneClickCurrencyId AndAlso
                                                                  CDec(Val(x.OrderPrice)) = price).Sum(Function(x) x.OrderAmount))
            If ordersAmount > 0 Then
                Return FormatAmount(ordersAmount)
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' Adds up pending buy limit and buy stop amounts in the same way, showing "-" when there are
    ''' none.
    ''' </summary>
    Private Function GetOneClickBuyOrders(price As Decimal) As String
        Try
            Dim ordersAmount = FormatAmount(mGeneral.vSelectedUser?.OrdersDic.Values.Where(Function(x) (x.OrderType = General.OrderType_Enum.BuyLimit OrElse x.OrderType = General.OrderType_Enum.BuyStop) AndAlso
                                            x.OrderCurrencyId = OneClickCurrencyId AndAlso
                                            CDec(Val(x.OrderPrice)) = price).Sum(Function(x) x.OrderAmount))
            If ordersAmount > 0 Then
                Return FormatAmount(ordersAmount)
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' Buying above the current Ask needs a stop order and buying below it needs a limit order. For
    ''' example, with Ask 1.10020, a row at 1.10050 shows BuyStop and a row at 1.10000 shows
    ''' BuyLimit.
    ''' </summary>
    Private Function GetOneClickBuyTrade(price As Decimal) As String
        Try
            If price = selectedCurrency.Ask Then
                Return My.Resources.GeneralStrings.BuyAtMarket
            ElseIf price > selectedCurrency.Ask Then
                Return My.Resources.GeneralStrings.BuyStop
            Else
                Return My.Resources.GeneralStrings.BuyLimit
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' Selling above the current Bid needs a limit order and selling below it needs a stop order.
    ''' The row equal to Bid shows SellAtMarket, which SelectMarketRow later searches for.
    ''' </summary>
    Private Function GetOneClickSellTrade(price As Decimal) As String
        Try
            If price = selectedCurrency.Bid Then
                Return My.Resources.GeneralStrings.SellAtMarket
            ElseIf price > selectedCurrency.Bid Then
                Return My.Resources.GeneralStrings.SellLimit
            Else
                Return My.Resources.GeneralStrings.SellStop
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return "-"
    End Function

    ''' <summary>
    ''' Buy-side labels depend on Ask, so only the buy records of both ladders are refreshed here.
    ''' Script information is also refilled for physical percentage-margin accounts.
    ''' </summary>
    Private Sub selectedCurrency_AskChanged(Ask As Decimal) Handles selectedCurrency.AskChanged
        RefreshOneClickBuyRecords(Ask)
        RefreshSLTPOneClickBuyRecords(Ask)

        If PhysicalPercentageReqMarginAccount Then
            FillScriptInfo()
        End If
    End Sub

    ''' <summary>
    ''' Sell-side labels depend on Bid, so a Bid change refreshes only the sell records.
    ''' </summary>
    Private Sub selectedCurrency_BidChanged(Bid As Decimal) Handles selectedCurrency.BidChanged
        RefreshOneClickSellRecords(Bid)
        RefreshSLTPOneClickSellRecords(Bid)
    End Sub

    ''' <summary>
    ''' Adds a row for each pending entry order on the ladder currency whose formatted price has no
    ''' row yet. This keeps orders outside the generated range visible.
    ''' </summary>
    Private Sub FillOneClickCurrentOrdersRecords()
        Try
            If selectedCurrency IsNot Nothing Then
                For Each order As Order In mGeneral.vSelectedUser.OrdersDic.Values
                    If order.OrderCurrencyId = OneClickCurrencyId AndAlso mGeneral.IsEntryOrder(order.OrderType) Then
                        Dim boundaryPrice = selectedCurrency.FormatPriceDigits(order.OrderPrice)
                        If Not OneClickDic.ContainsKey(boundaryPrice) Then
                            DrawOneClickRecord(New OneClickRecord With {.Price = boundaryPrice,
                                                                        .BuyOrders = GetOneClickBuyOrders(boundaryPrice),
                                                                        .SellOrders = GetOneClickSellOrders(boundaryPrice),
                                                                        .BuyTrade = GetOneClickBuyTrade(boundaryPrice),
                                                                        .SellTrade = GetOneClickSellTrade(boundaryPrice)})
                        End If

                    End If
                Next
                ' Reselects the market row after rows have been added.
                SelectMarketRow()
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds rows at the stop loss and take profit prices of this position's SLTP orders when those
    ''' prices are not already in the SL/TP ladder.
    ''' </summary>
    Private Sub FillSLTPOneClickCurrentOrdersRecords()
        Try
            If SLTPOneClickOpenPosition IsNot Nothing AndAlso selectedCurrency IsNot Nothing Then
                For Each order As Order In mGeneral.vSelectedUser.OrdersDic.Values
                    If order.OrderCurrencyId = OneClickCurrencyId AndAlso order.OrderType = General.OrderType_Enum.SLTP AndAlso order.OpenTicketId = SLTPOneClickOpenPosition.PosId Then
                        ' An empty or unset SL or TP parses to 0 through Val, and the checks below
                        ' skip zero prices so no row is drawn at 0.
                        Dim boundaryPriceSL = selectedCurrency.FormatPriceDigits(Val(order.OrderSl))
                        Dim boundaryPriceTP = selectedCurrency.FormatPriceDigits(Val(order.OrderTp))
                        If boundaryPriceSL <> 0 AndAlso Not SLTPOneClickDic.ContainsKey(boundaryPriceSL) Then
                            ' The position type decides whether the row fills the sell-side or the
                            ' buy-side fields, matching the columns left visible by
                            ' ShowHideSLTPOneClickColumns.
                            If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                                DrawSLTPOneClickRecord(New OneClickRecord With {.Price = boundaryPriceSL,
                                                                            .SellOrders = GetSLTPOneClickOrders(boundaryPriceSL),
                                                                            .SellTrade = GetSLTPOneClickSellTrade(boundaryPriceSL)})
                            Else
                                DrawSLTPOneClickRecord(New OneClickRecord With {.Price = boundaryPriceSL,
                                                    .BuyOrders = GetSLTPOneClickOrders(boundaryPriceSL),
                                                    .BuyTrade = GetSLTPOneClickBuyTrade(boundaryPriceSL)})
                            End If
                        End If


                        If boundaryPriceTP <> 0 AndAlso Not SLTPOneClickDic.ContainsKey(boundaryPriceTP) Then
                            If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                                DrawSLTPOneClickRecord(New OneClickRecord With {.Price = boundaryPriceTP,
                                                    .SellOrders = GetSLTPOneClickOrders(boundaryPriceTP),
                                                    .SellTrade = GetSLTPOneClickSellTrade(boundaryPriceTP)})
                            Else
                                DrawSLTPOneClickRecord(New OneClickRecord With {.Price = boundaryPriceTP,
                                                    .BuyOrders = GetSLTPOneClickOrders(boundaryPriceTP),
                                                    .BuyTrade = GetSLTPOneClickBuyTrade(boundaryPriceTP)})
                            End If
                        End If
                    End If
                Next
                ' Reselects the SL/TP market row after new rows are drawn.
                SelectSLTPMarketRow()
            End If
        Catch ex As Exception
            mGeneral.AddLog("Error in " + System.Reflection.MethodBase.GetCurrentMethod().Name + ": " + ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the market row by comparing the SellTrade cell text with the SellAtMarket label. That
    ''' label appears only on a row whose price equals Bid, so nothing is selected when no row
    ''' matches Bid exactly.
    ''' </summary>
    Private Sub SelectMarketRow()

        Dim marketRow = dgrdOneClick.Rows.Where(Function(row As GridViewRowInfo) row.Cells(OneClickColumns.SellTrade).Value = $"{My.Resources.GeneralStrings.SellAtMarket}").FirstOrDefault()

        If marketRow IsNot Nothing Then
            ' Making the row current and calling EnsureVisible scrolls the ladder so the market
            ' price is in view.
            marketRow.IsCurrent = True
            marketRow.EnsureVisible()
        End If
    End Sub

End Class
