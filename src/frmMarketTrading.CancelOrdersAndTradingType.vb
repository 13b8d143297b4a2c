' Turns clicks on the one-click stop-loss/take-profit grid and the cancel buttons of the trading
' form into exit-order creation requests or into cancellations of entry and SL/TP orders sent
' through mServer. An SL or TP label in the buy or sell trade column creates exit orders at that
' row's price, one per distribution item when the accounts dropdown exists, otherwise a single
' order. A numeric order-count cell cancels the bound position's SL/TP orders at that price. Both
' cancel routines scan vSelectedUser.OrdersDic, confirm according to price and ShowCancelAlert,
' and check the dealer policy before sending. The remaining methods relabel controls for physical
' trading and build the users tree view on first opening.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports System.ComponentModel
Imports Telerik.WinControls.Primitives
Imports CyteTro.General
Imports Telerik.WinControls.UI.Localization
Imports System.Linq.Expressions

Partial Public Class frmMarketTrading
    Inherits Telerik.WinControls.UI.RadTabbedForm

    Private Sub dgrdSLTPOneClick_CommandCellClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdSLTPOneClick.CommandCellClick
        Try
            ' Exit when the grid was built for another currency than the one now selected, so a
            ' stale grid cannot act on the wrong position.
            If selectedCurrency Is Nothing OrElse SLTPOneClickOpenPosition Is Nothing OrElse OneClickCurrencyId <> selectedCurrency.CurrencyId Then Exit Sub
            Dim cell As GridCommandCellElement = sender
            If cell Is Nothing Then Exit Sub
            ' The row's Price cell, formatted to the currency's digits, serves both as the new
            ' SL/TP level and as the match price for cancellation.
            Dim price = selectedCurrency.FormatPriceDigits(cell.RowInfo.Cells(OneClickColumns.Price).Value)
            Dim orderType As General.SLTPOneClickTypeEnum = Nothing

            ' orderType stays at its zero value unless the click hit a buy or sell trade cell
            ' holding an SL or TP label.
            If cell.ColumnIndex = dgrdSLTPOneClick.Columns(OneClickColumns.BuyTrade).Index OrElse cell.ColumnIndex = dgrdSLTPOneClick.Columns(OneClickColumns.SellTrade).Index Then
                orderType = GetSLTPOneClickOrderType(cell.Value)
            End If

            ' The enum is tested as a Boolean, so only a non-zero SL or TP value creates orders; a
            ' zero value falls through to the close-at-market or cancel branches.
            If orderType Then
                Dim obj As New NewExitOrderModel With {.MultiSltpOrderForm = New DisposableList(Of MultiSLTP)}

                ' Non-numeric dropdown text gives a close amount of 0.
                Dim closeAmount As Decimal = IIf(IsNumeric(DropDownCloseAmount.Text), DropDownCloseAmount.Text, 0)
                Dim cmt As String = txtCloseComment.Text

                ' Zero means "not set": only the side matching orderType gets the price, and the
                ' IIf calls below turn the other side into Nothing, so each order carries just one
                ' of SL or TP.
                Dim SlPrice As Decimal? = 0, TpPrice As Decimal? = 0

                If orderType = SLTPOneClickTypeEnum.SL Then
                    SlPrice = price
                ElseIf orderType = SLTPOneClickTypeEnum.TP Then
                    TpPrice = price
                End If

                If AccountsDropDown IsNot Nothing Then

                    ' A missing distribution means the changes were not confirmed; the model is
                    ' disposed and nothing is sent.
                    If AccountsDropDown.DistributionDictionary Is Nothing Then
                        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToConfirmDistributionChanges, False)
                        obj.Dispose()
                        Exit Sub
                    End If

                    For Each i As DistributionItem In AccountsDropDown.DistributionDictionary.Values
                        Dim order As New MultiSLTP
                        order.OrderComment = IIf(cmt = "", Nothing, cmt)
                        order.OpenPositionTicketId = SLTPOneClickOpenPosition.PosId
                        ' An item amount of -1 takes the dropdown close amount instead; items with
                        ' amounts -1 and 5 and a close amount of 2 yield orders for 2 and 5.
                        order.OrderAmount = IIf(i.Amount = -1, closeAmount, i.Amount)
                        order.ExpiryDate = GetExpiryDateString(False)
                        order.OrderSlPrice = IIf(SlPrice = 0, Nothing, SlPrice)
                        order.OrderTpPrice = IIf(TpPrice = 0, Nothing, TpPrice)
                        obj.MultiSltpOrderForm.Add(order)
                    Next

                Else
                    Dim simpleOrder As New MultiSLTP
                    simpleOrder.OrderComment = IIf(cmt = "", Nothing, cmt)
                    simpleOrder.OpenPositionTicketId = SLTPOneClickOpenPosition.PosId
                    simpleOrder.OrderAmount = closeAmount
                    simpleOrder.ExpiryDate = GetExpiryDateString(False)
                    simpleOrder.OrderSlPrice = IIf(SlPrice = 0, Nothing, SlPrice)
                    simpleOrder.OrderTpPrice = IIf(TpPrice = 0, Nothing, TpPrice)
                    obj.MultiSltpOrderForm.Add(simpleOrder)
                End If

                ' An empty distribution leaves no orders, which is reported as no user selected.
                If obj.MultiSltpOrderForm.Count = 0 Then
                    mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFirst, False)
                    obj.Dispose()
                    Exit Sub
                End If

                mServer.RequestCreateNewExitOrder(obj, Nothing, Me)
                obj.Dispose()

            ElseIf cell.Value = My.Resources.GeneralStrings.CloseAtMarket Then
                MarketClose()
            Else
                ' For a count cell, the SL/TP type is read from the same row's trade cell on the
                ' matching side: the sell orders column reads the sell trade cell, any other
                ' column the buy trade cell.
                Dim typ As OrderType_Enum
                If cell.ColumnIndex = dgrdSLTPOneClick.Columns(OneClickColumns.SellOrders).Index Then
                    typ = GetSLTPOneClickOrderType(cell.RowInfo.Cells(OneClickColumns.SellTrade).Value)
                Else
                    typ = GetSLTPOneClickOrderType(cell.RowInfo.Cells(OneClickColumns.BuyTrade).Value)
                End If
                ' Cancellation needs an SL/TP label, a non-zero price and a numeric count in the
                ' cell, so empty count cells do nothing.
                If typ AndAlso price <> 0 AndAlso IsNumeric(cell.Value) Then
                    CancelSLTPOrders(price, typ)
                End If
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the selected user's entry orders on currencyId whose price and type match, where
    ''' price 0 and type 0 act as wildcards. Price 0 always prompts; a specific price prompts only
    ''' when ShowCancelAlert is on. For example, price 1.2345 with BuyLimit picks only buy-limit
    ''' entries at exactly 1.2345.
    ''' </summary>
    Private Sub CancelOrders(currencyId As Long, Optional price As Decimal = 0, Optional type As OrderType_Enum = Nothing)
        Dim obj As New DeleteEntryOrderModel
        obj.EntryOrderIds = New List(Of Long)
        ' The " @ price" suffix appears in the prompt only when a specific price was given.
        Dim infoPrice As String = IIf(price = 0, "", $" @ {price}")
        Dim msgResult As System.Windows.Forms.DialogResult
        If price = 0 Then
            msgResult = mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToCancelAllOrders} {My.Resources.GeneralStrings._For} {selectedCurrency?.CurrencyName}{infoPrice}?", My.Resources.GeneralStrings.CancelOrders, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        Else
            If systemSettings.ShowCancelAlert Then
                msgResult = mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToCancelAllOrders} {My.Resources.GeneralStrings._For} {selectedCurrency?.CurrencyName}{infoPrice}?", My.Resources.GeneralStrings.CancelOrders, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            Else
                msgResult = System.Windows.Forms.DialogResult.Yes
            End If
        End If
        If msgResult = System.Windows.Forms.DialogResult.Yes Then
            For Each order As Order In vSelectedUser.OrdersDic.Values
                If IsEntryOrder(order.OrderType) AndAlso order.OrderCurrencyId = currencyId Then
                    If CDec(order.OrderPrice) = price OrElse price = 0 Then
                        If order.OrderType = type OrElse type = 0 Then
                            obj.EntryOrderIds.Add(order.OrderId)
                        End If
                    End If
                End If
            Next

            ' The permission check runs only when matching orders exist, so with no matches
            ' nothing is shown or sent.
            If obj.EntryOrderIds.Count > 0 Then
                If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder = False Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteEntry)
                    Exit Sub
                End If
                mServer.RequestDeleteEntryOrder(obj, False, Nothing, Me)
                obj.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancels SL/TP exit orders attached to the position bound to the one-click grid, with the
    ''' same confirmation rules as CancelOrders.
    ''' </summary>
    Private Sub CancelSLTPOrders(Optional price As Decimal = 0, Optional type As SLTPOneClickTypeEnum = 0)
        If SLTPOneClickOpenPosition Is Nothing Then Exit Sub
        Dim obj As New DeleteExitOrderModel
        obj.ExitOrderIds = New List(Of Long)
        Dim infoPrice As String = IIf(price = 0, "", $" @ {price}")
        Dim result As System.Windows.Forms.DialogResult
        If price = 0 Then
            result = mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToCancelAllOrders} {My.Resources.GeneralStrings._For} {My.Resources.GeneralStrings.OpenPosition} #{SLTPOneClickOpenPosition.PosId}{infoPrice}?", My.Resources.GeneralStrings.CancelOrders, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        Else
            If systemSettings.ShowCancelAlert Then
                result = mGeneral.Message($"{My.Resources.GeneralStrings.DoYouWantToCancelAllOrders} {My.Resources.GeneralStrings._For} {My.Resources.GeneralStrings.OpenPosition} #{SLTPOneClickOpenPosition.PosId}{infoPrice}?", My.Resources.GeneralStrings.CancelOrders, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
            Else
                result = System.Windows.Forms.DialogResult.Yes
            End If
        End If

        If result = System.Windows.Forms.DialogResult.Yes Then

            For Each order As Order In vSelectedUser.OrdersDic.Values
                If order.OrderType = OrderType_Enum.SLTP AndAlso order.OpenTicketId = SLTPOneClickOpenPosition.PosId Then
                    ' And binds tighter than OrElse, so this reads (SL and its SL matches) or (TP
                    ' and its TP matches) or price 0. Val parses the stored level: type TP with
                    ' price 1.5 picks an order whose TP parses to 1.5 whatever its SL is. Price 0
                    ' picks every SL/TP order of the position.
                    If type = SLTPOneClickTypeEnum.SL AndAlso Val(order.OrderSl) = price OrElse type = SLTPOneClickTypeEnum.TP AndAlso Val(order.OrderTp) = price OrElse price = 0 Then
                        obj.ExitOrderIds.Add(order.OrderId)
                    End If
                End If
            Next

            If obj.ExitOrderIds.Count > 0 Then
                ' Removing SL/TP orders is gated by CanManagePosition rather than the entry-order
                ' permission.
                If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanManagePosition = False Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteSLTP)
                    Exit Sub
                End If
                mServer.RequestDeleteExitOrder(obj, False, Nothing, Me)
                obj.Dispose()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Maps the localized entry-order labels to order types; any other text returns the enum's zero
    ''' value.
    ''' </summary>
    Private Function GetOneClickOrderType(value As String) As General.OrderType_Enum
        If value = My.Resources.GeneralStrings.BuyLimit Then
            Return General.OrderType_Enum.BuyLimit
        ElseIf value = My.Resources.GeneralStrings.BuyStop Then
            Return General.OrderType_Enum.BuyStop
        ElseIf value = My.Resources.GeneralStrings.SellLimit Then
            Return General.OrderType_Enum.SellLimit
        ElseIf value = My.Resources.GeneralStrings.SellStop Then
            Return General.OrderType_Enum.SellStop
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the enum's zero value for anything but the localized SL or TP label, which callers
    ''' treat as false.
    ''' </summary>
    Private Function GetSLTPOneClickOrderType(value As String) As SLTPOneClickTypeEnum
        If value = My.Resources.GeneralStrings.SL Then
            Return General.SLTPOneClickTypeEnum.SL
        ElseIf value = My.Resources.GeneralStrings.TP Then
            Return General.SLTPOneClickTypeEnum.TP
        Else
            Return Nothing
        End If
    End Function

    Private Sub btnOneClickCancelAllOrders_Click(sender As Object, e As EventArgs) Handles btnOneClickCancelAllOrders.Click
        ' Price and type are left at 0, so every entry order on the one-click currency is matched
        ' and a confirmation is always asked.
        CancelOrders(OneClickCurrencyId)
    End Sub

    Private Sub btnSLTPOneClickCancelAllOrders_Click(sender As Object, e As EventArgs) Handles btnSLTPOneClickCancelAllOrders.Click
        ' With price 0 every SL/TP order of the bound position is matched and the prompt is always
        ' shown.
        CancelSLTPOrders()
    End Sub

#Region "Trading Type"

    Private Sub ApplyQtyInsteadOfAmount()
        ' A null user makes the comparison Nothing, which If treats as false. Labels are only
        ' switched to Quantity here, never switched back.
        If vSelectedUser?.TradingType = General.TradingType_Enum.Physical_Trading Then
            lblInfoOpenTicketAmount.Text = My.Resources.GeneralStrings.Quantity
            lblInfoHedgedTicketAmount.Text = My.Resources.GeneralStrings.Quantity
            grpAmount.Text = My.Resources.GeneralStrings.Quantity
            grpCloseAmount.Text = My.Resources.GeneralStrings.Quantity
        End If
    End Sub

    ''' <summary>
    ''' Unlike ApplyQtyInsteadOfAmount, sets the labels for both cases; a null user gets Bid and
    ''' Ask.
    ''' </summary>
    Public Sub ApplySelectedTradingType()
        If vSelectedUser?.TradingType = General.TradingType_Enum.Physical_Trading Then
            grpBidPrice.Text = My.Resources.GeneralStrings.Sell
            grpAskPrice.Text = My.Resources.GeneralStrings.Buy
        Else
            grpBidPrice.Text = My.Resources.GeneralStrings.Bid
            grpAskPrice.Text = My.Resources.GeneralStrings.Ask
        End If
    End Sub

#End Region

    Private Sub DropDownUsers_PopupOpening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DropDownUsers.PopupOpening

        ' The tree view is built once on first opening and reused afterwards, so its distribution
        ' persists; until then the grid handler sends a single undistributed order.
        If AccountsDropDown Is Nothing Then
            AccountsDropDown = New AccountsTreeViewDropDown
            AccountsDropDown.InitializeTreeView(UsersContainer, DropDownUsers, Me)
        End If

    End Sub
End Class
