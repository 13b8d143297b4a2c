' Holds one row of an orders report, filled from JSON through the JsonProperty names, and derives
' display text as ids and dates arrive. Setting UserId, OrderMakerUserID or OrderCurrencyID looks
' the id up in usersDictionary or symbolsDic and stores the resulting names, and for a currency
' the currency object, on the item. The date setters build formatted strings, and OrderType with
' PosTicketID builds StringOrderType. The price string getters format stored price text with the
' currency found for OrderCurrencyID. Each setter acts only when the value differs from the stored
' one, so the lookups must be loaded before ids are assigned.
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class OrdersReportItem
    Implements INotifyPropertyChanged
    Implements IDisposable

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged for the given property name. Any exception thrown by a handler is
    ''' caught and discarded, so a failing subscriber does not stop the setter that called it.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

    Private _userId As Long
    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Because of the change test, assigning 0 to a new item does no lookup, and neither
            ' does re-assigning the same id after usersDictionary is filled. In both cases
            ' Username and Account stay Nothing. An id absent from the dictionary leaves them at
            ' their earlier values.
            If value <> _userId Then
                _userId = value
                If Not usersDictionary Is Nothing Then
                    If usersDictionary.ContainsKey(_userId) Then
                        Username = usersDictionary(_userId).GetUsername()
                        Account = GetUserNodeName(_userId, False, True)
                    End If
                End If
            End If
        End Set
    End Property

    Private _orderMakerUserID As Long
    <JsonProperty("orderMakerUserID")>
    Public Property OrderMakerUserID As Long
        Get
            Return _orderMakerUserID
        End Get
        Set(value As Long)
            ' An unknown id or a missing usersDictionary leaves MakerUsername at its previous
            ' value, which starts as the NoPrivNode resource text.
            If value <> _orderMakerUserID Then
                _orderMakerUserID = value
                If Not usersDictionary Is Nothing Then
                    If usersDictionary.ContainsKey(_orderMakerUserID) Then
                        MakerUsername = usersDictionary(_orderMakerUserID).GetUsername()
                    End If
                End If
            End If
        End Set
    End Property

    Private _orderCurrencyID As Long
    <JsonProperty("orderCurrencyID")>
    Public Property OrderCurrencyID As Long
        Get
            Return _orderCurrencyID
        End Get
        Set(value As Long)
            ' An id of 0 on a new item equals the default field value, so no lookup runs and
            ' currency stays Nothing.
            If value <> _orderCurrencyID Then
                _orderCurrencyID = value
                If Not symbolsDic Is Nothing Then
                    If symbolsDic.ContainsKey(_orderCurrencyID) Then
                        ' The currency object is kept for the price string getters. Their output
                        ' depends on it, so change events are raised for all three to let bound
                        ' views refresh. These are the only change notifications this class
                        ' raises.
                        currency = symbolsDic(_orderCurrencyID)
                        CurrencyName = currency.CurrencyName
                        NotifyPropertyChanged("OrderSLPriceString")
                        NotifyPropertyChanged("OrderTPPriceString")
                        NotifyPropertyChanged("OrderPriceString")

                    End If
                End If

            End If
        End Set
    End Property

    Private _orderDate As DateTime
    <JsonProperty("orderDate")>
    Public Property OrderDate As DateTime
        Get
            Return _orderDate
        End Get
        Set(value As DateTime)
            If value <> _orderDate Then
                _orderDate = value
                ' _orderDate starts at DateTime.MinValue, so assigning MinValue to a new item
                ' skips this line and FormattedDateTime stays Nothing.
                FormattedDateTime = FormatSystemDateTime(_orderDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property
    Private _expiryDate As DateTime
    <JsonProperty("expiryDate")>
    Public Property ExpiryDate As DateTime
        Get
            Return _expiryDate
        End Get
        Set(value As DateTime)
            If value <> _expiryDate Then
                _expiryDate = value
                ' MinValue means no expiry and gives empty text. This branch is reached only when
                ' moving from another date back to MinValue, since a new item already holds
                ' MinValue and keeps FormattedExpiryDateTime as Nothing.
                If _expiryDate = DateTime.MinValue Then
                    FormattedExpiryDateTime = ""
                Else
                    FormattedExpiryDateTime = FormatSystemDateTime(_expiryDate, General.DateTimeFormat_Enum.DateOnly, General.Format_Enum.FromServer, False, False, True)
                End If
            End If
        End Set
    End Property

    Private _orderID As Long
    <JsonProperty("orderID")>
    Public Property OrderId As Long
        Get
            Return _orderID
        End Get
        Set(value As Long)
            If value <> _orderID Then
                _orderID = value
            End If
        End Set
    End Property

    Private _orderAmount As Decimal
    <JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal
        Get
            Return _orderAmount
        End Get
        Set(value As Decimal)
            If value <> _orderAmount Then
                _orderAmount = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing until OrderCurrencyID is set to an id found in symbolsDic. While it is Nothing, the
    ''' price string getters return the raw text.
    ''' </summary>
    Private currency As Currency
    ''' <summary>
    ''' Formats OrderAmount through FormatAmount without the currency field, so its output does not
    ''' change when OrderCurrencyID is set.
    ''' </summary>
    Public ReadOnly Property OrderAmountString()
        Get
            Return FormatAmount(OrderAmount)
        End Get
    End Property

    Private _orderSLPrice As String
    <JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice As String
        Get
            Return _orderSLPrice
        End Get
        Set(value As String)
            ' Numeric text equal to 0, such as "0" or "0.00", is never stored and the field keeps
            ' its earlier value (Nothing on a new item).
            If value <> _orderSLPrice And Not (IsNumeric(value) AndAlso CDbl(value) = 0) Then
                _orderSLPrice = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric or Nothing text gives an empty string. Without a currency, the stored text is
    ''' returned as is unless Val reads it as 0; for example, "1.5" returns "1.5". With a currency,
    ''' the text is converted to Decimal and formatted by FormatPriceDigits.
    ''' </summary>
    Public ReadOnly Property OrderSLPriceString() As String
        Get
            If Not IsNumeric(OrderSLPrice) Then
                Return ""
            End If
            If currency Is Nothing Then
                Return IIf(Val(OrderSLPrice) = 0, "", OrderSLPrice)
            End If

            Return currency.FormatPriceDigits(CDec(IIf(Val(OrderSLPrice) = 0, "", OrderSLPrice)))
        End Get
    End Property

    Private _orderTPPrice As String

    <JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice As String
        Get
            Return _orderTPPrice
        End Get
        Set(value As String)
            ' Zero text is dropped as in OrderSLPrice. Nothing and "" compare equal in VB, so
            ' assigning "" to a new item stores nothing.
            If value <> _orderTPPrice And Not (IsNumeric(value) AndAlso CDbl(value) = 0) Then
                _orderTPPrice = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same three cases as OrderSLPriceString, applied to OrderTPPrice.
    ''' </summary>
    Public ReadOnly Property OrderTPPriceString() As String
        Get
            If Not IsNumeric(OrderTPPrice) Then
                Return ""
            End If
            If currency Is Nothing Then
                Return IIf(Val(OrderTPPrice) = 0, "", OrderTPPrice)
            End If

            Return currency.FormatPriceDigits(CDec(IIf(Val(OrderTPPrice) = 0, "", OrderTPPrice)))
        End Get
    End Property
    Private _orderHitPrice As String
    <JsonProperty("orderHitPrice")>
    Public Property OrderHitPrice As String
        Get
            Return _orderHitPrice
        End Get
        Set(value As String)
            ' Hit prices have no formatted counterpart here; only the zero filter and the change
            ' test apply.
            If value <> _orderHitPrice And Not (IsNumeric(value) AndAlso CDbl(value) = 0) Then
                _orderHitPrice = value
            End If
        End Set
    End Property

    Private _orderComment As String
    <JsonProperty("orderComment")>
    Public Property OrderComment As String
        Get
            Return _orderComment
        End Get
        Set(value As String)
            If value <> _orderComment Then
                _orderComment = value
            End If
        End Set
    End Property

    Private _buySell As General.NewPosition_Enum
    <JsonProperty("buySell")>
    Public Property BuySell As General.NewPosition_Enum
        Get
            Return _buySell
        End Get
        Set(value As General.NewPosition_Enum)
            If value <> _buySell Then
                _buySell = value
            End If
        End Set
    End Property

    Private _orderType As General.OrderType_Enum
    Private _StringOrderType

    Public Property StringOrderType

        Set(value)
            _StringOrderType = value
        End Set
        Get
            Return _StringOrderType
        End Get
    End Property
    <JsonProperty("orderType")>
    Public Property OrderType As General.OrderType_Enum
        Get
            Return _orderType
        End Get
        Set(value As General.OrderType_Enum)
            If value <> _orderType Then
                _orderType = value
                ' StringOrderType is rebuilt by whichever of OrderType and PosTicketID is set
                ' last, reading the other one and BuySell as they stand at that moment. A BuySell
                ' assigned afterwards is not reflected. For SLTP with ticket 1234, the text is the
                ' enum description, then " #1234", then the BuySell member name in parentheses.
                ' Other types use the description alone.
                If _orderType = General.OrderType_Enum.SLTP Then
                    StringOrderType = GetEnumDescription(_orderType, True) & " #" & PosTicketID & " (" & BuySell.ToString & ")"
                Else
                    StringOrderType = GetEnumDescription(_orderType, True)
                End If
            End If
        End Set
    End Property

    Private _orderPrice As String
    <JsonProperty("orderPrice")>
    Public Property OrderPrice As String
        Get
            Return _orderPrice
        End Get
        Set(value As String)
            ' The same zero filter as the other price setters, so a "0" order price keeps the
            ' earlier text and OrderPriceString keeps showing it.
            If value <> _orderPrice And Not (IsNumeric(value) AndAlso CDbl(value) = 0) Then
                _orderPrice = value
            End If
        End Set
    End Property

    Public ReadOnly Property OrderPriceString() As String
        Get
            If Not IsNumeric(OrderPrice) Then
                Return ""
            End If
            If currency Is Nothing Then
                Return IIf(Val(OrderPrice) = 0, "", OrderPrice)
            End If

            Return currency.FormatPriceDigits(CDec(IIf(Val(OrderPrice) = 0, "", OrderPrice)))
        End Get
    End Property
    Private _posTicketID As Long
    <JsonProperty("posTicketID")>
    Public Property PosTicketID As Long
        Get
            Return _posTicketID
        End Get
        Set(value As Long)
            If value <> _posTicketID Then
                _posTicketID = value
                ' Performs the same rebuild as the OrderType setter, so the ticket number appears
                ' once PosTicketID arrives even if OrderType was set first.
                If OrderType = General.OrderType_Enum.SLTP Then
                    StringOrderType = GetEnumDescription(OrderType, True) & " #" & _posTicketID & " (" & BuySell.ToString & ")"
                Else
                    StringOrderType = GetEnumDescription(OrderType, True)
                End If
            End If
        End Set
    End Property

    Private _orderRefSymHitPrice As String
    <JsonProperty("orderRefSymHitPrice")>
    Public Property OrderRefSymHitPrice As String
        Get
            Return _orderRefSymHitPrice
        End Get
        Set(value As String)
            If value <> _orderRefSymHitPrice And Not (IsNumeric(value) AndAlso CDbl(value) = 0) Then
                _orderRefSymHitPrice = value
            End If
        End Set
    End Property

    Private _formattedDateTime As String
    Public Property FormattedDateTime As String
        Get
            Return _formattedDateTime
        End Get
        Set(value As String)
            ' Normally written by the OrderDate setter but also assignable directly; it raises no
            ' change event.
            If value <> _formattedDateTime Then
                _formattedDateTime = value
            End If
        End Set
    End Property

    Private _formattedExpiryDateTime As String
    Public Property FormattedExpiryDateTime As String
        Get
            Return _formattedExpiryDateTime
        End Get
        Set(value As String)
            If value <> _formattedExpiryDateTime Then
                _formattedExpiryDateTime = value
            End If
        End Set
    End Property

    Public Property Account As String
    Public Property Username As String
    ''' <summary>
    ''' The NoPrivNode resource text stays in MakerUsername and CurrencyName until a lookup
    ''' succeeds. Account and Username have no default and start as Nothing.
    ''' </summary>
    Public Property MakerUsername As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property CurrencyName As String = My.Resources.GeneralStrings.NoPrivNode

    Private _disposed As Boolean

    ''' <summary>
    ''' The class holds nothing to release. Dispose(True) only marks the instance as disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' Later calls return here, so repeated Dispose calls do nothing.
        If _disposed Then Return
        _disposed = True
    End Sub

End Class
