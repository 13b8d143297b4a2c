' Runs two price-ladder grids: a one-click trading ladder for the ladder's currency
' (dgrdOneClick), and an SL/TP ladder for the single open position in SLTPOneClickOpenPosition
' (dgrdSLTPOneClick). Each grid is backed by a dictionary keyed by rounded price (OneClickDic,
' SLTPOneClickDic) and by a binding source whose rows DrawOneClickRecord/DrawSLTPOneClickRecord
' keep in descending price order. Rows are added or refreshed in three cases: when orders at a
' price change (the CUD methods), when a quote moves (the Refresh methods), and when a scroll bar
' hits an end, which adds ten more tick levels. Cell formatting colours and enables each command
' button by its text. A click on a command cell creates entry orders, trades at market or cancels
' the orders at that price.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    ''' <summary>
    ''' Makes the SL/TP ladder's market row current and scrolls it into view. Nothing happens when
    ''' no position is loaded.
    ''' </summary>
    Private Sub SelectSLTPMarketRow()
        If SLTPOneClickOpenPosition IsNot Nothing Then
            ' A Buy position is closed by selling, so its market row is looked for in the
            ' SellTrade column. Any other position type is looked for in the BuyTrade column.
            Dim columnName As String = CStr(IIf(SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy, OneClickColumns.SellTrade, OneClickColumns.BuyTrade))
            ' The market row is the one whose closing-side cell reads Close at Market, the row
            ' priced at Bid (buy) or Ask (sell). Nothing happens if that row is not in the ladder.
            Dim row = dgrdSLTPOneClick.Rows.Where(Function(x) x.Cells(columnName).Value = My.Resources.GeneralStrings.CloseAtMarket).FirstOrDefault()
            If row IsNot Nothing Then
                row.IsCurrent = True
                row.EnsureVisible()
            End If
        End If
    End Sub

#Region "OneClick"

    ''' <summary>
    ''' Called when the orders at a price change. It is ignored unless the currency is the one the
    ''' ladder shows.
    ''' </summary>
    Public Sub CUDOneClickRecord(price As Decimal, currencyId As Long)
        If OneClickCurrencyId = currencyId Then
            ' Every dictionary key in this file comes from FormatPriceDigits, so the incoming
            ' price must go through it too, or the lookup would miss an existing row.
            Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
            If Not OneClickDic.ContainsKey(priceRounded) Then
                ' A new level gets a full row with all four columns. An existing level below has
                ' only its order columns refreshed; the trade columns are left to the Refresh
                ' methods that run on quotes.
                DrawOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                   .BuyOrders = GetOneClickBuyOrders(priceRounded),
                                   .SellOrders = GetOneClickSellOrders(priceRounded),
                                   .BuyTrade = GetOneClickBuyTrade(priceRounded),
                                   .SellTrade = GetOneClickSellTrade(priceRounded)})
            Else
                ' The dictionary holds the same record object that DrawOneClickRecord placed in
                ' the binding source, so assigning here changes that row's data without a new
                ' insert.
                OneClickDic(priceRounded).BuyOrders = GetOneClickBuyOrders(priceRounded)
                OneClickDic(priceRounded).SellOrders = GetOneClickSellOrders(priceRounded)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The SL/TP form of CUDOneClickRecord. It only acts for the position currently loaded in the
    ''' SL/TP ladder.
    ''' </summary>
    Public Sub CUDSLTPOneClickRecord(price As Decimal, positionId As String)
        If SLTPOneClickOpenPosition IsNot Nothing AndAlso SLTPOneClickOpenPosition.PosId = positionId Then
            Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
            If Not SLTPOneClickDic.ContainsKey(priceRounded) Then
                ' Only the closing side is filled. A Buy position gets Sell columns, and any other
                ' type gets Buy columns; GetSLTPOneClickOrders serves both sides.
                If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                    DrawSLTPOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                       .SellOrders = GetSLTPOneClickOrders(priceRounded),
                                       .SellTrade = GetSLTPOneClickSellTrade(priceRounded)})
                Else
                    DrawSLTPOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                       .BuyOrders = GetSLTPOneClickOrders(priceRounded),
                                       .BuyTrade = GetSLTPOneClickBuyTrade(priceRounded)})
                End If
            Else
                ' The same side rule as above, applied when the level already exists, so the other
                ' side's cells stay empty.
                If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                    SLTPOneClickDic(priceRounded).SellOrders = GetSLTPOneClickOrders(priceRounded)
                Else
                    SLTPOneClickDic(priceRounded).BuyOrders = GetSLTPOneClickOrders(priceRounded)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs with a new buy-side price. It makes sure a row exists at that level, then recomputes
    ''' BuyTrade for every row. Unlike CUDOneClickRecord, it checks selectedCurrency rather than a
    ''' currency argument.
    ''' </summary>
    Private Sub RefreshOneClickBuyRecords(price As Decimal)
        Try
            If selectedCurrency.CurrencyId = OneClickCurrencyId Then
                Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
                If Not OneClickDic.ContainsKey(priceRounded) Then
                    DrawOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                   .BuyOrders = GetOneClickBuyOrders(priceRounded),
                                   .SellOrders = GetOneClickSellOrders(priceRounded),
                                   .BuyTrade = GetOneClickBuyTrade(priceRounded),
                                   .SellTrade = GetOneClickSellTrade(priceRounded)})
                End If
                ' Each row's BuyTrade is recomputed from its own price, not only the row at the
                ' new quote. This makes the loop linear in the number of ladder rows on every
                ' call.
                For Each item In OneClickDic.Values
                    item.BuyTrade = GetOneClickBuyTrade(item.Price)
                Next
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Buy-side quotes matter to the SL/TP ladder only for a Sell position, whose closing side is
    ''' buy. A Buy position or no position makes this a no-op.
    ''' </summary>
    Private Sub RefreshSLTPOneClickBuyRecords(price As Decimal)
        Try
            If selectedCurrency.CurrencyId = OneClickCurrencyId AndAlso SLTPOneClickOpenPosition IsNot Nothing AndAlso
                SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Sell Then
                Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
                If Not SLTPOneClickDic.ContainsKey(priceRounded) Then
                    DrawSLTPOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                       .BuyOrders = GetSLTPOneClickOrders(priceRounded),
                                       .BuyTrade = GetSLTPOneClickBuyTrade(priceRounded)})
                End If
                ' Recomputes the buy trade cell of every SL/TP row, as RefreshOneClickBuyRecords
                ' does for the trading ladder.
                For Each item In SLTPOneClickDic.Values
                    item.BuyTrade = GetSLTPOneClickBuyTrade(item.Price)
                Next
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sell-side mirror of RefreshOneClickBuyRecords. It ensures a row at the price, then
    ''' recomputes SellTrade on all rows.
    ''' </summary>
    Private Sub RefreshOneClickSellRecords(price As Decimal)
        Try
            If selectedCurrency.CurrencyId = OneClickCurrencyId Then
                Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
                If Not OneClickDic.ContainsKey(priceRounded) Then
                    DrawOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                   .BuyOrders = GetOneClickBuyOrders(priceRounded),
                                   .SellOrders = GetOneClickSellOrders(priceRounded),
                                   .BuyTrade = GetOneClickBuyTrade(priceRounded),
                                   .SellTrade = GetOneClickSellTrade(priceRounded)})
                End If

                ' Each row's SellTrade is recomputed from its own price, so every row's sell cell
                ' reflects the latest sell-side quote.
                For Each item In OneClickDic.Values
                    item.SellTrade = GetOneClickSellTrade(item.Price)
                Next
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sell-side quotes matter to the SL/TP ladder only for a Buy position, which closes by
    ''' selling.
    ''' </summary>
    Private Sub RefreshSLTPOneClickSellRecords(price As Decimal)
        Try
            If selectedCurrency.CurrencyId = OneClickCurrencyId AndAlso SLTPOneClickOpenPosition IsNot Nothing AndAlso
                SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                Dim priceRounded = selectedCurrency.FormatPriceDigits(price)
                If Not SLTPOneClickDic.ContainsKey(priceRounded) Then
                    DrawSLTPOneClickRecord(New OneClickRecord With {.Price = priceRounded,
                                       .SellOrders = GetSLTPOneClickOrders(priceRounded),
                                       .SellTrade = GetSLTPOneClickSellTrade(priceRounded)})
                End If

                For Each item In SLTPOneClickDic.Values
                    item.SellTrade = GetSLTPOneClickSellTrade(item.Price)
                Next
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a record to the dictionary first, then to the binding source at its place in descending
    ''' price order. A price already present is ignored, so no two rows share a level.
    ''' </summary>
    Private Sub DrawOneClickRecord(ByVal record As OneClickRecord)
        Try
            If Not OneClickDic.ContainsKey(record.Price) Then
                OneClickDic.Add(record.Price, record)
                ' Three cases. Above the top row, the record is inserted at 0; below the bottom
                ' row, it is appended; otherwise the loop inserts it before the first lower row.
                ' Example: rows 1.30, 1.20, 1.10 and new 1.15 reach the loop, which passes 1.30
                ' and 1.20 and inserts at index 2.
                If record.Price > CDec(dgrdOneClick.Rows(0).Cells(OneClickColumns.Price).Value) Then
                    OneClickBindingSource.Insert(0, record)
                ElseIf record.Price < CDec(dgrdOneClick.Rows(dgrdOneClick.Rows.Count - 1).Cells(OneClickColumns.Price).Value) Then
                    OneClickBindingSource.Add(record)
                Else
                    For Each row In dgrdOneClick.Rows
                        If record.Price > CDec(row.Cells(OneClickColumns.Price).Value) Then
                            ' row.Index is used as the binding-source position. This only holds
                            ' while grid rows stay in binding-source order, so sorting or
                            ' filtering the grid on its own would misplace inserts.
                            OneClickBindingSource.Insert(row.Index, record)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same descending-order insert as DrawOneClickRecord, applied to the SL/TP ladder's dictionary
    ''' and binding source.
    ''' </summary>
    Private Sub DrawSLTPOneClickRecord(ByVal record As OneClickRecord)
        Try
            If Not SLTPOneClickDic.ContainsKey(record.Price) Then
                SLTPOneClickDic.Add(record.Price, record)
                If record.Price > CDec(dgrdSLTPOneClick.Rows(0).Cells(OneClickColumns.Price).Value) Then
                    SLTPOneClickBindingSource.Insert(0, record)
                ElseIf record.Price < CDec(dgrdSLTPOneClick.Rows(dgrdSLTPOneClick.Rows.Count - 1).Cells(OneClickColumns.Price).Value) Then
                    SLTPOneClickBindingSource.Add(record)
                Else
                    For Each row In dgrdSLTPOneClick.Rows
                        ' The first row priced below the new level marks the insert point. Row
                        ' order must match SLTPOneClickBindingSource order for row.Index to be
                        ' valid there.
                        If record.Price > CDec(row.Cells(OneClickColumns.Price).Value) Then
                            SLTPOneClickBindingSource.Insert(row.Index, record)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub OneClickFillTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OneClickFillTimer.Tick
        ' The timer is stopped first, so each start yields exactly one FillOneClickPrices call.
        OneClickFillTimer.Stop()
        FillOneClickPrices()
    End Sub

    ''' <summary>
    ''' Stop followed by Start restarts the interval. Repeated calls therefore push the refill back
    ''' until calls pause for one full interval.
    ''' </summary>
    Private Sub ResetOneClickFillingTimer()
        OneClickFillTimer.Stop()
        OneClickFillTimer.Start()
    End Sub

    Private Sub SLTPOneClickFillTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SLTPOneClickFillTimer.Tick
        ' One-shot, like OneClickFillTimer_Tick: it stops before refilling the SL/TP ladder.
        SLTPOneClickFillTimer.Stop()
        FillSLTPOneClickPrices()
    End Sub

    ''' <summary>
    ''' Restarting the interval debounces SL/TP refills the same way ResetOneClickFillingTimer does
    ''' for the trading ladder.
    ''' </summary>
    Private Sub ResetSLTPOneClickFillingTimer()
        SLTPOneClickFillTimer.Stop()
        SLTPOneClickFillTimer.Start()
    End Sub

    ''' <summary>
    ''' Styles each non-price data cell by its text. Limit buttons are blue, stop buttons red, and
    ''' market buttons use SelectedNodeColor. Buy buttons follow canBuy and sell buttons canSell,
    ''' and stop buttons also need isShowStopOrders. Nothing is touched while finalizingSystem is
    ''' set.
    ''' </summary>
    Public Sub CellFormatting(sender As Object, e As CellFormattingEventArgs)
        If Not finalizingSystem Then
            If e.Row IsNot Nothing AndAlso e.RowIndex > -1 AndAlso e.ColumnIndex <> dgrdOneClick.Columns(OneClickColumns.Price).Index Then
                ' Any data cell outside the price column is treated as a command cell, so sender
                ' is cast to GridCommandCellElement without a check.
                Dim GridCommandCellElement As GridCommandCellElement = sender
                If GridCommandCellElement.Value = My.Resources.GeneralStrings.BuyLimit Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeBlue
                    GridCommandCellElement.CommandButton.Enabled = canBuy
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.BuyStop Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeRed
                    GridCommandCellElement.CommandButton.Enabled = canBuy AndAlso isShowStopOrders
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.SellLimit Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeBlue
                    GridCommandCellElement.CommandButton.Enabled = canSell
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.SellStop Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeRed
                    GridCommandCellElement.CommandButton.Enabled = canSell AndAlso isShowStopOrders
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.BuyAtMarket Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.SelectedNodeColor
                    GridCommandCellElement.CommandButton.Enabled = canBuy
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.SellAtMarket Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.SelectedNodeColor
                    GridCommandCellElement.CommandButton.Enabled = canSell
                Else
                    ' Telerik reuses cell elements as rows scroll. Local fill, gradient and back
                    ' colour are cleared so styling from another row does not persist on this
                    ' cell.
                    e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                End If
            Else
                ' Header and other non-data rows (RowIndex -1) and the price column get the same
                ' reset of local styling.
                e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
            End If
        End If
    End Sub
    Private Sub dgrdOneClick_CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles dgrdOneClick.CellFormatting
        CellFormatting(sender, e)
    End Sub

    ''' <summary>
    ''' SL/TP counterpart of CellFormatting. TP is blue, SL is red, and both follow
    ''' canManagePosition. Nothing is formatted when no position is loaded.
    ''' </summary>
    Public Sub SLTPCellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs)
        If Not finalizingSystem AndAlso SLTPOneClickOpenPosition IsNot Nothing Then
            If e.Row IsNot Nothing AndAlso e.RowIndex > -1 AndAlso e.ColumnIndex <> dgrdSLTPOneClick.Columns(OneClickColumns.Price).Index Then
                Dim GridCommandCellElement As GridCommandCellElement = sender
                If GridCommandCellElement.Value = My.Resources.GeneralStrings.TP Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeBlue
                    GridCommandCellElement.CommandButton.Enabled = canManagePosition
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.SL Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.OppositeRed
                    GridCommandCellElement.CommandButton.Enabled = canManagePosition
                ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.CloseAtMarket Then
                    GridCommandCellElement.CommandButton.ForeColor = SystemColors.SelectedNodeColor
                    ' Close at Market is a trade on the closing side: a sell for a Buy position,
                    ' so canSell applies, and a buy otherwise, so canBuy applies.
                    GridCommandCellElement.CommandButton.Enabled = CBool(IIf(SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy, canSell, canBuy))
                Else
                    ' Cells with other text lose any local styling left from the reused element's
                    ' previous row.
                    e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                End If
            Else
                e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
            End If
        End If
    End Sub

    Private Sub dgrdSLTPOneClick_CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles dgrdSLTPOneClick.CellFormatting
        SLTPCellFormatting(sender, e)
    End Sub

    ''' <summary>
    ''' Extends the ladder when its scroll bar reaches an end. It does nothing unless there is a
    ''' currency, the grid has rows, and the ladder shows the selected currency.
    ''' </summary>
    Private Sub OneClickVScroll_ValueChanged(sender As Object, e As EventArgs) Handles OneClickVScroll.ValueChanged
        Try
            If selectedCurrency Is Nothing OrElse dgrdOneClick.Rows.Count = 0 OrElse OneClickCurrencyId <> selectedCurrency.CurrencyId Then Exit Sub
            Dim newValue = OneClickVScroll.Value
            ' Maximum - LargeChange + 1 is the largest value a user can reach by scrolling. If it
            ' equals Minimum, both flags are true and the low branch wins.
            Dim lowLimitReached As Boolean = newValue = OneClickVScroll.Maximum - OneClickVScroll.LargeChange + 1
            Dim highLimitReached As Boolean = newValue = OneClickVScroll.Minimum

            If lowLimitReached Then
                Dim lowestPrice = OneClickLowestPrice
                ' Adds ten levels below the lowest price, one tick apart. Example: lowest 1.1000
                ' and ticks 0.0005 give 1.0995 down to 1.0950.
                For i = 1 To 10
                    Dim price = selectedCurrency.FormatPriceDigits(lowestPrice - ((OneClickTicks * CDec(i))))
                    If Not OneClickDic.ContainsKey(price) Then
                        DrawOneClickRecord(New OneClickRecord With {.Price = price,
                                           .BuyOrders = GetOneClickBuyOrders(price),
                                           .SellOrders = GetOneClickSellOrders(price),
                                           .BuyTrade = GetOneClickBuyTrade(price),
                                           .SellTrade = GetOneClickSellTrade(price)})
                    End If
                    ' The extremes are updated even when the level already existed, so the next
                    ' batch starts beyond it.
                    UpdateOneClickBiggestLowestPrices(price)
                Next
                ' Rows were appended at the bottom, so the grid's scroll range is recomputed to
                ' let the user move further down.
                dgrdOneClick.TableElement.RowScroller.UpdateScrollRange()
            ElseIf highLimitReached Then
                Dim biggestPrice = OneClickBiggestPrice
                ' Adds ten levels above the highest price, one tick apart, each placed at the top
                ' by DrawOneClickRecord.
                For i = 1 To 10
                    Dim price = selectedCurrency.FormatPriceDigits((biggestPrice + ((OneClickTicks * CDec(i)))))
                    If Not OneClickDic.ContainsKey(price) Then
                        DrawOneClickRecord(New OneClickRecord With {.Price = price,
                                           .BuyOrders = GetOneClickBuyOrders(price),
                                           .SellOrders = GetOneClickSellOrders(price),
                                           .BuyTrade = GetOneClickBuyTrade(price),
                                           .SellTrade = GetOneClickSellTrade(price)})
                    End If
                    UpdateOneClickBiggestLowestPrices(price)
                Next
                ' Setting Value raises ValueChanged again. That re-entry adds nothing unless 1
                ' equals the minimum or the low-limit value.
                OneClickVScroll.Value = 1
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' SL/TP form of OneClickVScroll_ValueChanged. It also needs a loaded position, and it fills
    ''' only the closing side of each new row.
    ''' </summary>
    Private Sub SLTPOneClickVScroll_ValueChanged(sender As Object, e As EventArgs) Handles SLTPOneClickVScroll.ValueChanged
        Try
            If selectedCurrency Is Nothing OrElse SLTPOneClickOpenPosition Is Nothing OrElse dgrdSLTPOneClick.Rows.Count = 0 OrElse OneClickCurrencyId <> selectedCurrency.CurrencyId Then Exit Sub
            Dim newValue = SLTPOneClickVScroll.Value
            Dim lowLimitReached As Boolean = newValue = SLTPOneClickVScroll.Maximum - SLTPOneClickVScroll.LargeChange + 1
            Dim highLimitReached As Boolean = newValue = SLTPOneClickVScroll.Minimum

            If lowLimitReached Then
                Dim lowestPrice = SLTPOneClickLowestPrice
                For i = 1 To 10
                    ' Steps down from SLTPOneClickLowestPrice by SLTPOneClickTicks, ten levels in
                    ' all.
                    Dim price = selectedCurrency.FormatPriceDigits(lowestPrice - ((SLTPOneClickTicks * CDec(i))))
                    If Not SLTPOneClickDic.ContainsKey(price) Then
                        ' Closing-side rule: a Buy position gets Sell columns, and any other type
                        ' gets Buy columns.
                        If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                            DrawSLTPOneClickRecord(New OneClickRecord With {.Price = price,
                                               .SellOrders = GetSLTPOneClickOrders(price),
                                               .SellTrade = GetSLTPOneClickSellTrade(price)})
                        Else
                            DrawSLTPOneClickRecord(New OneClickRecord With {.Price = price,
                                               .BuyOrders = GetSLTPOneClickOrders(price),
                                               .BuyTrade = GetSLTPOneClickBuyTrade(price)})
                        End If
                    End If
                    UpdateSLTPOneClickBiggestLowestPrices(price)
                Next
                dgrdSLTPOneClick.TableElement.RowScroller.UpdateScrollRange()
            ElseIf highLimitReached Then
                Dim biggestPrice = SLTPOneClickBiggestPrice
                For i = 1 To 10
                    ' Steps up from SLTPOneClickBiggestPrice by SLTPOneClickTicks, ten levels in
                    ' all.
                    Dim price = selectedCurrency.FormatPriceDigits((biggestPrice + ((SLTPOneClickTicks * CDec(i)))))
                    If Not SLTPOneClickDic.ContainsKey(price) Then
                        If SLTPOneClickOpenPosition.PosType = General.NewPosition_Enum.Buy Then
                            DrawSLTPOneClickRecord(New OneClickRecord With {.Price = price,
                                               .SellOrders = GetSLTPOneClickOrders(price),
                                               .SellTrade = GetSLTPOneClickSellTrade(price)})
                        Else
                            DrawSLTPOneClickRecord(New OneClickRecord With {.Price = price,
                                               .BuyOrders = GetSLTPOneClickOrders(price),
                                               .BuyTrade = GetSLTPOneClickBuyTrade(price)})
                        End If
                    End If
                    UpdateSLTPOneClickBiggestLowestPrices(price)
                Next
                ' As in the trading ladder, this assignment re-enters the handler, which adds
                ' nothing unless 1 is the minimum or the low-limit value.
                SLTPOneClickVScroll.Value = 1
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a click on a ladder button into an action. A trade-column button with an entry-order
    ''' type creates entry orders at the row price, and the market buttons call MarketBuy or
    ''' MarketSell. A numeric order cell cancels the orders at that price.
    ''' </summary>
    Private Sub dgrdOneClick_CommandCellClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdOneClick.CommandCellClick
        Try
            If selectedCurrency Is Nothing OrElse OneClickCurrencyId <> selectedCurrency.CurrencyId Then Exit Sub
            Dim GridCommandCellElement As GridCommandCellElement = sender
            If GridCommandCellElement IsNot Nothing Then
                ' The row price is re-rounded so orders and cancels use the same form as the
                ' dictionary keys.
                Dim price = selectedCurrency.FormatPriceDigits(CDec(GridCommandCellElement.RowInfo.Cells(OneClickColumns.Price).Value))
                Dim orderType As General.OrderType_Enum
                ' orderType is looked up only for the BuyTrade and SellTrade columns. Elsewhere it
                ' stays at its default of 0, as it also does when GetOneClickOrderType returns 0.
                If GridCommandCellElement.ColumnIndex = dgrdOneClick.Columns(OneClickColumns.BuyTrade).Index OrElse
                    GridCommandCellElement.ColumnIndex = dgrdOneClick.Columns(OneClickColumns.SellTrade).Index Then
                    orderType = GetOneClickOrderType(CStr(GridCommandCellElement.Value))
                End If

                ' Any non-zero order type counts as True here. Zero sends the click to the market
                ' or cancel handling below.
                If orderType Then
                    Dim newEntryOrderModel As New NewEntryOrderModel
                    newEntryOrderModel.EntryOrderCreateForms = New DisposableList(Of MultiEntry)
                    ' Non-numeric amount text becomes 0 rather than failing the conversion.
                    Dim amount As Decimal = CDec(IIf(IsNumeric(DropDownAmount.Text), DropDownAmount.Text, 0))
                    Dim comment = txtComment.Text
                    Dim ExpiryDate = GetExpiryDate()
                    If AccountsDropDown IsNot Nothing Then
                        ' A drop-down without a distribution dictionary means pending changes have
                        ' not been confirmed, so nothing is sent.
                        If AccountsDropDown.DistributionDictionary Is Nothing Then
                            SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToConfirmDistributionChanges, False)
                            newEntryOrderModel.Dispose()
                            Exit Sub
                        Else
                            For Each item In AccountsDropDown.DistributionDictionary.Values
                                Dim entryOrder As New MultiEntry
                                entryOrder.Comment = CStr(IIf(comment = "", Nothing, comment))
                                entryOrder.CurrencyId = OneClickCurrencyId
                                entryOrder.EntryOrderType = orderType
                                ' An item Amount of -1 means use the drop-down amount. Example:
                                ' amount text "5" with items -1 and 3 gives orders of 5 and 3.
                                entryOrder.OrderAmount = IIf(item.Amount = -1, amount, item.Amount)
                                entryOrder.Price = price
                                entryOrder.ExpiryDate = GetExpiryDateString(False)
                                entryOrder.UserId = item.UserId
                                newEntryOrderModel.EntryOrderCreateForms.Add(entryOrder)
                            Next
                        End If
                    Else
                        ' With no accounts drop-down, one order is built for vSelectedUser.
                        Dim entryOrder As New MultiEntry
                        entryOrder.Comment = CStr(IIf(comment = "", Nothing, comment))
                        entryOrder.CurrencyId = OneClickCurrencyId
                        entryOrder.EntryOrderType = orderType
                        entryOrder.OrderAmount = amount
                        entryOrder.Price = price
                        entryOrder.ExpiryDate = GetExpiryDateString(False)
                        entryOrder.UserId = vSelectedUser.UserId
                        newEntryOrderModel.EntryOrderCreateForms.Add(entryOrder)
                    End If
                    ' An empty distribution leaves no orders. The user is asked to select one, and
                    ' the model is disposed before leaving.
                    If newEntryOrderModel.EntryOrderCreateForms.Count = 0 Then
                        SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFirst, False)
                        newEntryOrderModel.Dispose()
                        Exit Sub
                    End If
                    RequestCreateNewEntryOrder(newEntryOrderModel, Me, Nothing, Nothing)
                    newEntryOrderModel.Dispose()
                Else
                    If GridCommandCellElement.Value = My.Resources.GeneralStrings.BuyAtMarket Then
                        MarketBuy()
                    ElseIf GridCommandCellElement.Value = My.Resources.GeneralStrings.SellAtMarket Then
                        MarketSell()
                    Else
                        ' A numeric order cell is cancelled by the order type read from the same
                        ' side's trade cell. The SellOrders column reads SellTrade, and any other
                        ' column reads BuyTrade.
                        Dim cancelType As General.OrderType_Enum
                        If GridCommandCellElement.ColumnIndex = dgrdOneClick.Columns(OneClickColumns.SellOrders).Index Then
                            cancelType = GetOneClickOrderType(CStr(GridCommandCellElement.RowInfo.Cells(OneClickColumns.SellTrade).Value))
                        Else
                            cancelType = GetOneClickOrderType(CStr(GridCommandCellElement.RowInfo.Cells(OneClickColumns.BuyTrade).Value))
                        End If
                        ' Cancels only when the type is non-zero, the price is non-zero and the
                        ' cell shows a number.
                        If cancelType AndAlso Not price = 0 AndAlso IsNumeric(GridCommandCellElement.Value) Then
                            CancelOrders(OneClickCurrencyId, price, cancelType)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

End Class
