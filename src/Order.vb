' Order holds one trading order read from JSON through the JsonProperty names, and keeps its
' display strings and a live market price in step as fields change. Setters compare against the
' stored value, store the new one and raise PropertyChanged only when it differs; the order id,
' SL, TP, ticket and type setters also pass the order to SetOpenPositionSLTP. Setting
' OrderCurrencyId attaches a Currency from symbolsDic. From then on, OrderType and the ticket's
' open position choose Ask or Bid as OrderCurrentPrice, and the currency's AskChanged and
' BidChanged events keep refreshing it. The price-string notification is raised only for orders
' listed in visibleOrders, and Dispose releases the attached currency.
Imports System.ComponentModel
Imports Newtonsoft.Json

<Serializable()> Public Class Order
    Implements INotifyPropertyChanged, IDisposable

    ''' <summary>
    ''' NonSerialized on the event keeps its handler list out of binary serialization, so listeners
    ''' such as bound views are not carried along with a serialized order.
    ''' </summary>
    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private _orderId As String
    Private _openTicketId As String
    Private _orderCurrencyId As Long
    Private _orderCurrencyName As String

    ''' <summary>
    ''' Any exception from a handler is swallowed, so a failing listener cannot abort a setter
    ''' halfway through its own updates.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    <JsonProperty("orderId")>
    Public Property OrderId() As String
        Get
            Return _orderId
        End Get
        Set(ByVal Value As String)
            ' VB string "=" treats Nothing and "" as equal, so assigning "" to a fresh order whose
            ' id is Nothing counts as no change, and nothing after this line runs.
            If Not (Value = _orderId) Then
                _orderId = Value
                ' Both clear flags are False here because only the id changed. The SL and TP
                ' setters are the only places that pass True.
                SetOpenPositionSLTP(Me, False, False)
                NotifyPropertyChanged("OrderId")
            End If
        End Set
    End Property
    <JsonProperty("posTicketID")>
    Public Property OpenTicketId() As String
        Get
            Return _openTicketId
        End Get
        Set(ByVal Value As String)
            If Not (Value = _openTicketId) Then
                _openTicketId = Value
                NotifyPropertyChanged("OpenTicketId")
                ' With ticket "123" the label becomes the type description followed by " / #123".
                ' OrderType's setter builds the same text, so whichever of the two is assigned
                ' last sees both values.
                If OrderType = General.OrderType_Enum.SLTP Then
                    OrderTypeTkt = GetEnumDescription(_orderType, True) & " / #" & _openTicketId
                    If _openTicketId IsNot Nothing Then
                        If currency IsNot Nothing Then
                            If vSelectedUser IsNot Nothing Then
                                If vSelectedUser.OpenPositionsDic.ContainsKey(_openTicketId) Then
                                    ' A Buy position is priced at Bid and any other position type
                                    ' at Ask. If the ticket is not in OpenPositionsDic, or no
                                    ' currency or user is set, the previous OrderCurrentPrice is
                                    ' kept.
                                    If vSelectedUser.OpenPositionsDic(_openTicketId).PosType = General.NewPosition_Enum.Buy Then
                                        OrderCurrentPrice = currency.Bid
                                    Else
                                        OrderCurrentPrice = currency.Ask
                                    End If
                                End If
                            End If
                        End If
                    End If

                    SetOpenPositionSLTP(Me, False, False)
                ElseIf OrderType = General.OrderType_Enum.Robo Then
                    ' A Robo order shows the ticket suffix only when a ticket is present, unlike
                    ' SLTP, which always appends " / #".
                    OrderTypeTkt = GetEnumDescription(_orderType, True) & IIf(String.IsNullOrEmpty(_openTicketId), "", " / #" & _openTicketId)
                End If
            End If
        End Set
    End Property
    <JsonProperty("orderAmount")>
    Public Property OrderAmount() As Decimal
        Get
            Return _orderAmount
        End Get
        Set(ByVal Value As Decimal)
            If Not (Value = _orderAmount) Then
                ' The comparison uses the unrounded input, so a value that rounds back to the
                ' stored amount still passes the check and raises the notification.
                _orderAmount = mGeneral.MathRound(Value, 2, True)
                ' Only OrderAmountString is announced, because views show the formatted text
                ' rather than the raw decimal.
                NotifyPropertyChanged("OrderAmountString")
            End If
        End Set
    End Property
    Private _orderAmount As Decimal
    Public ReadOnly Property OrderAmountString() As String
        Get
            ' Formatting runs on every read; nothing is cached.
            Return mGeneral.FormatAmount(OrderAmount)
        End Get
    End Property
    <JsonProperty("orderComment")>
    Public Property OrderComment() As String
        Get
            Return _orderComment
        End Get
        Set(ByVal Value As String)
            If Not (Value = _orderComment) Then
                _orderComment = Value
                NotifyPropertyChanged("OrderComment")
            End If
        End Set
    End Property
    Private _orderComment As String = ""
    <JsonProperty("orderSLPrice")>
    Public Property OrderSl() As String
        Get
            Return _orderSl
        End Get
        Set(ByVal Value As String)
            ' Val returns 0 for empty and for non-numeric text, so "abc" is stored as "" as well.
            ' If the SL is "" and "0" arrives, the check passes, "" is stored again and isClear is
            ' False, yet SetOpenPositionSLTP and the notification still run.
            If Not (Value = _orderSl) Then
                ' This is a clear when the new value is empty or 0 (both store "") and an SL
                ' existed.
                Dim isClear As Boolean = ((Val(Value) = 0) And (_orderSl <> ""))
                _orderSl = IIf(Val(Value) = 0, "", Value)
                ' isClear goes in the SL slot and False in the TP slot, so SetOpenPositionSLTP can
                ' tell which level was removed.
                SetOpenPositionSLTP(Me, isClear, False)
                NotifyPropertyChanged("OrderSlString")
            End If
        End Set
    End Property
    Private _orderSl As String = ""
    Public ReadOnly Property OrderSlString() As String
        Get
            ' The empty string that marks "no SL" fails IsNumeric, so an unset SL shows as blank
            ' instead of being formatted.
            If Not IsNumeric(OrderSl) Then
                Return ""
            Else
                ' Without a currency, the raw stored text is shown because no digit count is known
                ' yet.
                If currency Is Nothing Then
                    Return IIf(Val(OrderSl) = 0, "", OrderSl)
                Else
                    Return currency.FormatPriceDigits(IIf(Val(OrderSl) = 0, "", OrderSl))
                End If
            End If
        End Get
    End Property
    <JsonProperty("orderTPPrice")>
    Public Property OrderTp() As String
        Get
            Return _orderTp
        End Get
        Set(ByVal Value As String)
            If Not (Value = _orderTp) Then
                ' Same rules as OrderSl: an empty or 0 value replacing an existing TP counts
                ' as a clear.
                Dim isClear As Boolean = ((Val(Value) = 0) And (_orderTp <> ""))
                _orderTp = IIf(Val(Value) = 0, "", Value)
                ' This is the mirror of the SL setter: False goes in the SL slot and isClear in
                ' the TP slot.
                SetOpenPositionSLTP(Me, False, isClear)
                NotifyPropertyChanged("OrderTpString")
            End If
        End Set
    End Property
    Private _orderTp As String = ""
    Public ReadOnly Property OrderTpString As String
        Get
            ' An unset TP is stored as "", which fails IsNumeric and displays as blank.
            If Not IsNumeric(OrderTp) Then
                Return ""
            Else
                If currency Is Nothing Then
                    Return IIf(Val(OrderTp) = 0, "", OrderTp)
                Else
                    Return currency.FormatPriceDigits(IIf(Val(OrderTp) = 0, "", OrderTp))
                End If
            End If
        End Get
    End Property
    <JsonProperty("orderCurrencyId")>
    Public Property OrderCurrencyId() As Long
        Get
            Return _orderCurrencyId
        End Get
        Set(ByVal Value As Long)
            ' When the id is missing from symbolsDic, or the dictionary is Nothing, the previously
            ' attached currency stays in place.
            If Not Value = _orderCurrencyId Then
                _orderCurrencyId = Value
                If symbolsDic IsNot Nothing Then
                    If symbolsDic.ContainsKey(_orderCurrencyId) Then
                        ' Assigning the WithEvents field moves the Ask, Bid and Name handlers to
                        ' the new currency. OrderCurrentPrice is not recomputed here; that happens
                        ' on the next OrderType change or quote event.
                        currency = symbolsDic(_orderCurrencyId)
                        ' SL, TP and price strings are formatted with the currency's digits, so
                        ' bound views must re-read them once a currency is attached.
                        NotifyPropertyChanged("OrderSlString")
                        NotifyPropertyChanged("OrderTpString")
                        NotifyPropertyChanged("OrderPriceString")
                    End If
                End If

                ' The name is looked up whether or not the currency was found in symbolsDic.
                OrderCurrencyName = GetCurrencyName(_orderCurrencyId)
            End If
        End Set
    End Property
    <JsonProperty("orderHitDate")>
    Public Property OrderHitDate() As DateTime
        Get
            Return _OrderHitDate
        End Get
        Set(ByVal Value As DateTime)
            ' No change check and no notification, so views bound to this property do not refresh
            ' when it is set.
            _OrderHitDate = Value
        End Set
    End Property
    Private _OrderHitDate As DateTime
    <JsonProperty("orderDate")>
    Public Property OrderDate() As DateTime
        Get
            Return _orderDate
        End Get
        Set(ByVal Value As DateTime)
            If Not Value = _orderDate Then
                _orderDate = Value
                ' The formatted text is rebuilt only when the date actually changes.
                OrderFormattedDateTime = FormatSystemDateTime(_orderDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property
    Private _orderDate As DateTime
    <JsonProperty("expiryDate")>
    Public Property ExpiryDate() As DateTime
        Get
            Return _expiryDate
        End Get
        Set(ByVal Value As DateTime)
            If Not Value = _expiryDate Then
                _expiryDate = Value
                ' For a DateTime, Nothing is the default value, so this branch runs only when an
                ' earlier real date is reset. On a fresh order, assigning the default fails the
                ' change check, and OrderFormattedExpiryDate stays Nothing rather than "".
                If _expiryDate = Nothing Then
                    OrderFormattedExpiryDate = ""
                Else
                    OrderFormattedExpiryDate = FormatSystemDateTime(_expiryDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, False, False, False)
                End If
            End If
        End Set
    End Property
    Private _expiryDate As DateTime
    <JsonProperty("orderPrice")>
    Public Property OrderPrice() As String
        Get
            Return _orderPrice
        End Get
        Set(ByVal Value As String)
            If Not Value = _orderPrice Then
                _orderPrice = Value
                ' Only the formatted string is announced. Bindings to OrderPrice itself do not
                ' refresh.
                NotifyPropertyChanged("OrderPriceString")
            End If
        End Set
    End Property
    Private _orderPrice As String
    Public ReadOnly Property OrderPriceString() As String
        Get
            If Not IsNumeric(OrderPrice) Then
                Return ""
            Else
                If currency Is Nothing Then
                    Return OrderPrice
                Else
                    ' IsNumeric has already accepted the text, so CDec is expected to succeed
                    ' under the same culture rules.
                    Return currency.FormatPriceDigits(CDec(OrderPrice))
                End If

            End If
        End Get
    End Property
    <JsonProperty("orderType")>
    Public Property OrderType() As General.OrderType_Enum
        Get
            Return _orderType
        End Get
        Set(ByVal Value As General.OrderType_Enum)
            ' On a fresh order, a value equal to the enum's default value never enters this block,
            ' so OrderTypeTkt stays unset until some other type is assigned.
            If Not (Value = _orderType) Then
                _orderType = Value
                OrderTypeTkt = GetEnumDescription(Value, True)
                If OrderType = General.OrderType_Enum.SLTP Then
                    OrderTypeTkt = OrderTypeTkt & " / #" & _openTicketId
                    ' SetOpenPositionSLTP runs before the OrderType notification, so listeners are
                    ' told only after it returns.
                    SetOpenPositionSLTP(Me, False, False)
                ElseIf OrderType = General.OrderType_Enum.Robo Then
                    OrderTypeTkt &= IIf(String.IsNullOrEmpty(_openTicketId), "", " / #" & _openTicketId)
                End If
                NotifyPropertyChanged("OrderType")

                ' The price is set immediately only if OrderCurrencyId attached a currency first.
                ' Otherwise it waits for the next quote event. For example, BuyLimit or BuyStop
                ' takes Ask and SellLimit or SellStop takes Bid.
                If currency IsNot Nothing Then
                    If (_orderType = General.OrderType_Enum.BuyLimit Or _orderType = General.OrderType_Enum.BuyStop) Then
                        OrderCurrentPrice = currency.Ask
                    ElseIf (_orderType = General.OrderType_Enum.SellLimit Or _orderType = General.OrderType_Enum.SellStop) Then
                        OrderCurrentPrice = currency.Bid
                    ElseIf _orderType = General.OrderType_Enum.SLTP Then
                        If _openTicketId IsNot Nothing AndAlso vSelectedUser IsNot Nothing Then
                            If vSelectedUser.OpenPositionsDic.ContainsKey(_openTicketId) Then
                                If vSelectedUser.OpenPositionsDic(_openTicketId).PosType = General.NewPosition_Enum.Buy Then
                                    OrderCurrentPrice = currency.Bid
                                Else
                                    OrderCurrentPrice = currency.Ask
                                End If
                            End If
                        End If
                    ElseIf _orderType = General.OrderType_Enum.Robo Then
                        SetRoboOrderCurrentPrice()
                    End If
                End If
            End If
        End Set
    End Property
    Private _orderType As General.OrderType_Enum
    ''' <summary>
    ''' Comparing an enum with Nothing tests for its zero value, so a zero-valued member counts as
    ''' unset and leaves the price alone. Mapping: new Buy takes Ask, new Sell takes Bid, close Buy
    ''' takes Bid and close Sell takes Ask. Each Robo setter calls this method, so the price appears
    ''' once all conditions hold, whatever the order of assignment.
    ''' </summary>
    Private Sub SetRoboOrderCurrentPrice()
        If OrderType = General.OrderType_Enum.Robo Then
            If Not RoboOrderNewOrClose = Nothing Then
                If Not RoboOrderType = Nothing Then
                    If currency IsNot Nothing Then
                        If RoboOrderNewOrClose = General.NewOrClose_Enum._New Then
                            If RoboOrderType = General.NewPosition_Enum.Buy Then
                                OrderCurrentPrice = currency.Ask
                            ElseIf RoboOrderType = General.NewPosition_Enum.Sell Then
                                OrderCurrentPrice = currency.Bid
                            End If
                        ElseIf RoboOrderNewOrClose = General.NewOrClose_Enum._Close Then
                            If RoboOrderType = General.NewPosition_Enum.Buy Then
                                OrderCurrentPrice = currency.Bid
                            ElseIf RoboOrderType = General.NewPosition_Enum.Sell Then
                                OrderCurrentPrice = currency.Ask
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Public Property RoboOrderNewOrClose() As General.NewOrClose_Enum
        Get
            Return _RoboOrderNewOrClose
        End Get
        Set(ByVal Value As General.NewOrClose_Enum)
            If Not (Value = _RoboOrderNewOrClose) Then
                _RoboOrderNewOrClose = Value
                SetRoboOrderCurrentPrice()
            End If
        End Set
    End Property
    Private _RoboOrderNewOrClose As General.NewOrClose_Enum
    Public Property RoboOrderType() As General.NewPosition_Enum
        Get
            Return _RoboOrderType
        End Get
        Set(ByVal Value As General.NewPosition_Enum)
            If Not (Value = _RoboOrderType) Then
                _RoboOrderType = Value
                SetRoboOrderCurrentPrice()
            End If
        End Set
    End Property
    Private _RoboOrderType As General.NewPosition_Enum
    ''' <summary>
    ''' This text is written by the OrderType and OpenTicketId setters rather than read from JSON.
    ''' </summary>
    Public Property OrderTypeTkt() As String
        Get
            Return _orderTypeTkt
        End Get
        Set(ByVal value As String)
            If Not (value = _orderTypeTkt) Then
                _orderTypeTkt = value
                NotifyPropertyChanged("OrderTypeTkt")
            End If
        End Set
    End Property
    Private _orderTypeTkt As String
    Public Property OrderCurrencyName() As String
        Get
            Return _orderCurrencyName
        End Get
        Set(ByVal value As String)
            If Not (value = _orderCurrencyName) Then
                _orderCurrencyName = value
                NotifyPropertyChanged("OrderCurrencyName")
            End If
        End Set
    End Property
    Public Property OrderFormattedDateTime() As String
        Get
            Return _orderFormattedDateTime
        End Get
        Set(ByVal Value As String)
            If Not Value = _orderFormattedDateTime Then
                _orderFormattedDateTime = Value
                NotifyPropertyChanged("OrderFormattedDateTime")
            End If
        End Set
    End Property
    Private _orderFormattedDateTime As String
    Public Property OrderFormattedExpiryDate() As String
        Get
            Return _orderFormattedExpiryDate
        End Get
        Set(ByVal Value As String)
            If Not Value = _orderFormattedExpiryDate Then
                _orderFormattedExpiryDate = Value
                NotifyPropertyChanged("OrderFormattedExpiryDate")
            End If
        End Set
    End Property
    Private _orderFormattedExpiryDate As String

    Public Property OrderCurrentPrice() As Decimal
        Get
            Return _orderCurrentPrice
        End Get
        Set(ByVal Value As Decimal)
            If Not Value = _orderCurrentPrice Then
                ' The old value is kept before it is overwritten. Moving from 1.1000 to 1.1005
                ' leaves OrderLastCurrentPrice at 1.1000, and when the value is unchanged both
                ' stay as they are.
                OrderLastCurrentPrice = _orderCurrentPrice
                _orderCurrentPrice = Value
                If currency Is Nothing Then
                    ' Without a currency, the decimal goes through VB's default string conversion
                    ' with no fixed digit count.
                    OrderCurrentPriceString = _orderCurrentPrice
                Else
                    OrderCurrentPriceString = currency.FormatPriceDigits(_orderCurrentPrice)
                End If
            End If
        End Set
    End Property
    Private _orderCurrentPrice As Decimal
    Public Property OrderCurrentPriceString() As String
        Get
            Return _orderCurrentPriceString
        End Get
        Set(ByVal Value As String)
            If Not Value = _orderCurrentPriceString Then
                _orderCurrentPriceString = Value
                ' The string is always updated, but the event fires only for orders in
                ' visibleOrders. This limits notification traffic from quote ticks to orders that
                ' are listed.
                If visibleOrders IsNot Nothing Then
                    If visibleOrders.Contains(_orderId) Then
                        NotifyPropertyChanged("OrderCurrentPriceString")
                    End If
                End If

            End If
        End Set
    End Property
    Private _orderCurrentPriceString As String
    '------ CURRENCY Object -----------
    Public WithEvents currency As Currency
    ''' <summary>
    ''' The Ask parameter is ignored and currency.Ask is read instead. Sell limit and stop orders do
    ''' not react here.
    ''' </summary>
    Private Sub currency_AskChanged(ByVal Ask As Decimal) Handles currency.AskChanged
        If (_orderType = General.OrderType_Enum.BuyLimit Or _orderType = General.OrderType_Enum.BuyStop) Then
            OrderCurrentPrice = currency.Ask
        ElseIf _orderType = General.OrderType_Enum.SLTP Then
            If _openTicketId IsNot Nothing AndAlso vSelectedUser IsNot Nothing Then
                If vSelectedUser.OpenPositionsDic.ContainsKey(_openTicketId) Then
                    ' An SLTP order follows Ask only when its position is a Sell. A Buy position
                    ' is updated from BidChanged instead.
                    If vSelectedUser.OpenPositionsDic(_openTicketId).PosType = General.NewPosition_Enum.Sell Then
                        OrderCurrentPrice = currency.Ask
                    End If
                End If
            End If
        ElseIf _orderType = General.OrderType_Enum.Robo Then
            ' These two cases are exactly the Robo cases that SetRoboOrderCurrentPrice prices at
            ' Ask.
            If ((RoboOrderNewOrClose = General.NewOrClose_Enum._New) AndAlso (RoboOrderType = General.NewPosition_Enum.Buy)) OrElse
            ((RoboOrderNewOrClose = General.NewOrClose_Enum._Close) AndAlso (RoboOrderType = General.NewPosition_Enum.Sell)) Then
                OrderCurrentPrice = currency.Ask
            End If
        End If

    End Sub
    Private Sub currency_BidChanged(ByVal Bid As Decimal) Handles currency.BidChanged
        ' This mirrors currency_AskChanged with Bid, covering sell pending orders, SLTP on Buy
        ' positions, and Robo new Sell or close Buy.
        If (_orderType = General.OrderType_Enum.SellLimit Or _orderType = General.OrderType_Enum.SellStop) Then
            OrderCurrentPrice = currency.Bid
        ElseIf _orderType = General.OrderType_Enum.SLTP Then
            If _openTicketId IsNot Nothing AndAlso vSelectedUser IsNot Nothing Then
                If vSelectedUser.OpenPositionsDic.ContainsKey(_openTicketId) Then
                    If vSelectedUser.OpenPositionsDic(_openTicketId).PosType = General.NewPosition_Enum.Buy Then
                        OrderCurrentPrice = currency.Bid
                    End If
                End If
            End If
        ElseIf _orderType = General.OrderType_Enum.Robo Then
            If ((RoboOrderNewOrClose = General.NewOrClose_Enum._New) AndAlso (RoboOrderType = General.NewPosition_Enum.Sell)) OrElse
            ((RoboOrderNewOrClose = General.NewOrClose_Enum._Close) AndAlso (RoboOrderType = General.NewPosition_Enum.Buy)) Then
                OrderCurrentPrice = currency.Bid
            End If
        End If
    End Sub
    ''' <summary>
    ''' Raises the price-string notification without any change of value. This lets an order that
    ''' has just been added to visibleOrders refresh the price it missed while hidden.
    ''' </summary>
    Sub PushVisualOrders()
        If visibleOrders IsNot Nothing Then
            If visibleOrders.Contains(_orderId) Then
                NotifyPropertyChanged("OrderCurrentPriceString")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Written only by the OrderCurrentPrice setter, and it holds the price that was replaced
    ''' there.
    ''' </summary>
    Public OrderLastCurrentPrice As Decimal

    Private Sub currency_NameChanged(ByVal Name As String) Handles currency.NameChanged
        ' A rename reported by the currency overwrites the name taken from GetCurrencyName.
        OrderCurrencyName = Name
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' After the first call, disposedValue is True, so later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                If currency IsNot Nothing Then
                    currency.Dispose()
                End If
                ' Setting the WithEvents field to Nothing detaches all three currency handlers
                ' from this order.
                currency = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose(True) runs the managed cleanup above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
