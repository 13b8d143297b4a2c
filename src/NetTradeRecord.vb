Imports System.ComponentModel

''' <summary>
''' A Class that contain a Net Trade Data of a user
''' </summary>
<Serializable()> Public Class NetTradeRecord
    Implements IDisposable
    Implements INotifyPropertyChanged

#Region "Public VAR"

#End Region


#Region "PRIVATE DATA"

    ''' <summary>
    ''' The event is not serialized, so the bound screens listening to it are not carried along when
    ''' a record is serialized.
    ''' </summary>
    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public WithEvents currency As Currency
    Private _netCurrencyId As Long
    Private _netCurrencyName As String
    Private _netAmount As Decimal
    Private _netType As General.NewPosition_Enum
    Private _netAvgPrice As Decimal
    Private _netCurrentPrice As Decimal
    Private _netCurrentPriceString As String
    Private _netOpenCommission As Decimal

    Private _userCurrencyBidAvgPrice As Decimal

    Private _netPnL As Decimal
    Private _netValue As Decimal
    Private _netRequiredMargin As Decimal
    Private _netNHAmount As Decimal

    Private _UserCurrencyBidPriceSum As Decimal
    Private _Count As Long
    Private _NetAvgRefScriptPrice As Decimal


#End Region

#Region "PUBLIC VAR"
    Public NetLastCurrentPrice As Decimal
#End Region


#Region "PUBLIC PROPERTIES"

    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            ' Nothing is raised while PositionNotifyEnabled is off. Exceptions thrown by bound
            ' handlers are swallowed, so the setters always finish.
            If mGeneral.PositionNotifyEnabled = True Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The String of NetNHAmount that will be display on the form.
    ''' </summary>
    Public ReadOnly Property NetNHAmountString As String
        Get
            ' A zero unhedged amount is shown as an empty cell. NetAmountString has no such rule.
            If NetNHAmount = 0 Then Return ""
            Return FormatAmount(NetNHAmount)
        End Get
    End Property

    ''' <summary>
    ''' The Numeric value of the net no hedge amount
    ''' </summary>
    ''' <returns> a decimal</returns>
    ''' <remarks>2 digits after the floating point</remarks>
    Public Property NetNHAmount As Decimal
        Get
            Return _netNHAmount
        End Get
        Set(value As Decimal)
            ' There is no equality check here, so every assignment notifies. Sell amounts are
            ' stored negated, for example 2.345 becomes -2.35.
            _netNHAmount = MathRound(value, 2, True)
            If netType = General.NewPosition_Enum.Sell Then
                _netNHAmount *= -1
            End If
            NotifyPropertyChanged("NetNHAmountString")
        End Set
    End Property

    Public ReadOnly Property NetAmountString As String
        Get
            Return FormatAmount(NetAmount)
        End Get
    End Property

    ''' <summary>
    ''' The Numeric Value of the net amount
    ''' </summary>
    ''' <returns>A decimal</returns>
    ''' <remarks>2 Digits after the floating point</remarks>
    Public Property NetAmount As Decimal
        Get
            Return _netAmount
        End Get
        Set(value As Decimal)
            ' The raw value is compared with the rounded stored one, so 1.004 against a stored
            ' 1.00 still runs the recalculation even though the result rounds to the same amount.
            If value <> _netAmount Then
                ' The amount must be stored before the calculations below, because they all read
                ' NetAmount.
                _netAmount = MathRound(value, 2, True) 'Changed to 2 to solve a problem with amounts sell 1 buy 1.01
                NetPnL = CalculateNetPnL()
                NetValue = CalculateNetValue()
                NetRequiredMargin = CalculateNetRequiredMargin()
                ' This also updates the opposite-side record, so a change to one side refreshes
                ' both unhedged amounts.
                NetNHAmount = CalculateNetNHAmount()
                NotifyPropertyChanged("NetAmountString")

            End If
        End Set
    End Property

    ''' <summary>
    ''' For a Buy record this looks under the id with suffix 2, and for a Sell record under suffix
    ''' 1. That record is treated as the opposite side. Besides returning this side's unhedged
    ''' amount, it also writes the other record's NetNHAmount. Example: Buy 5 and Sell 3 give Buy 2
    ''' and Sell 0. Buy 3 and Sell 5 give Buy 0 and Sell 2.
    ''' </summary>
    Private Function CalculateNetNHAmount() As Decimal
        Dim netKey As String = ""
        Dim netNH As NetTradeRecord = Nothing
        ' For a Decimal, Nothing is 0, so a New record never has an unhedged amount and leaves the
        ' opposite record untouched.
        If netType = Nothing Then
            Return Nothing
        ElseIf netType = General.NewPosition_Enum.Buy Then
            netKey = netCurrencyId & "_" & 2
        ElseIf netType = General.NewPosition_Enum.Sell Then
            netKey = netCurrencyId & "_" & 1
        End If
        If vSelectedUser.netTradeDic.ContainsKey(netKey) Then
            netNH = vSelectedUser.netTradeDic(netKey)
            If netNH.NetAmount > NetAmount Then
                netNH.NetNHAmount = netNH.NetAmount - NetAmount
                Return 0
            Else
                netNH.NetNHAmount = 0
                Return NetAmount - netNH.NetAmount
            End If
        Else
            ' With no opposite record, the whole amount counts as unhedged.
            Return NetAmount
        End If
    End Function


    ''' <summary>
    ''' The Numeric value of the net Bid price Sum
    ''' </summary>
    ''' <returns>A decimal</returns>
    Public Property UserCurrencyBidPriceSum As Decimal
        Get
            Return _UserCurrencyBidPriceSum
        End Get
        Set(value As Decimal)
            ' Setting this or Count does not update UserCurrencyBidAvgPrice and raises no
            ' notification.
            _UserCurrencyBidPriceSum = value

        End Set
    End Property
    ''' <summary>
    ''' The numerical value of the count of the deals in this Net Deal record that used to 
    ''' Calculate The Avg Price
    ''' </summary>
    ''' <returns> a long integer</returns>
    Public Property Count As Long
        Get
            Return _Count
        End Get
        Set(value As Long)
            _Count = value
        End Set
    End Property


    ''' <summary>
    ''' The Numeric Value of the user currency bid average price used to convert the Net Open Commission
    ''' </summary>
    ''' <returns> A Decimal</returns>
    Public Property UserCurrencyBidAvgPrice As Decimal
        Get
            Return _userCurrencyBidAvgPrice
        End Get
        Set(value As Decimal)


            If value <> _userCurrencyBidAvgPrice Then
                _userCurrencyBidAvgPrice = value
                NotifyPropertyChanged("NetOpenCommissionString")

            End If
        End Set
    End Property
    ''' <summary>
    ''' The Numeric Value of the Net Open Commission calculated from all the deals
    ''' </summary>
    ''' <returns>Decimal</returns>
    Public Property NetOpenCommission As Decimal
        Get
            Return _netOpenCommission
        End Get
        Set(value As Decimal)
            If value <> _netOpenCommission Then
                _netOpenCommission = value
                NotifyPropertyChanged("NetOpenCommissionString")

            End If
        End Set
    End Property

    Public ReadOnly Property NetOpenCommissionString
        Get
            ' The commission is negated before conversion, so a charge shows as a cost. It is
            ' re-notified when either the commission or UserCurrencyBidAvgPrice changes.
            Return FormatMoney(convertToUserBaseCurrency(NetOpenCommission * -1, UserCurrencyBidAvgPrice))
        End Get
    End Property

    ''' <summary>
    ''' A Numeric Value of the Currency Id of this net instance
    ''' </summary>
    ''' <returns>A Long Integer</returns>
    Public Property NetCurrencyId As Long
        Get
            Return _netCurrencyId
        End Get
        Set(value As Long)
            If value <> _netCurrencyId Then
                _netCurrencyId = value
                ' If the id is not in symbolsDic, the previously bound currency stays attached,
                ' together with its price events.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_netCurrencyId) Then
                    currency = symbolsDic(_netCurrencyId)
                End If
                ' The name is looked up separately, so it is refreshed even when no currency is
                ' found.
                NetCurrencyName = GetCurrencyName(_netCurrencyId)
            End If
        End Set
    End Property


    Public ReadOnly Property NetAvgPriceString As String
        Get
            If currency Is Nothing Then Return ""

            Return currency.FormatAvgPriceDigits(NetAvgPrice)
        End Get
    End Property


    ''' <summary>
    ''' a numeric value of the net average price for this currency and side 
    ''' </summary>
    ''' <returns>a Decimal value</returns>
    Public Property NetAvgPrice As Decimal
        Get
            Return _netAvgPrice
        End Get
        Set(value As Decimal)

            If value <> _netAvgPrice Then
                _netAvgPrice = value
                NotifyPropertyChanged("NetAvgPriceString")
                ' The unhedged amount is not recalculated here, because it depends only on the
                ' amounts.
                NetPnL = CalculateNetPnL()
                NetValue = CalculateNetValue()
                NetRequiredMargin = CalculateNetRequiredMargin()
            End If
        End Set
    End Property


    ''' <summary>
    ''' avg script price 0 if not valid 1 if valid
    ''' </summary>
    Public Property NetAvgRefScriptPrice As Decimal
        Get
            Return _NetAvgRefScriptPrice
        End Get
        Set(value As Decimal)
            If value <> _NetAvgRefScriptPrice Then
                _NetAvgRefScriptPrice = value
                NetRequiredMargin = CalculateNetRequiredMargin()

            End If
        End Set
    End Property

    ''' <summary>
    ''' a numeric value of the current price 
    ''' </summary>
    ''' <returns>a Decimal value</returns>
    Public Property NetCurrentPrice As Decimal
        Get
            Return _netCurrentPrice
        End Get
        Set(value As Decimal)
            If value <> _netCurrentPrice Then
                ' The previous price is kept before it is overwritten, so the last tick stays
                ' available.
                NetLastCurrentPrice = _netCurrentPrice
                _netCurrentPrice = value
                If currency IsNot Nothing Then
                    NetCurrentPriceString = currency.FormatPriceDigits(_netCurrentPrice)
                Else
                    ' Without a currency there is no digit formatting, and the Decimal is
                    ' converted to text as it is.
                    NetCurrentPriceString = value
                End If
                NetPnL = CalculateNetPnL()
            End If
        End Set
    End Property

    Public Property NetCurrentPriceString As String
        Get
            Return _netCurrentPriceString
        End Get
        Set(value As String)
            If value <> _netCurrentPriceString Then
                _netCurrentPriceString = value
                NotifyPropertyChanged("NetCurrentPriceString")

            End If
        End Set
    End Property

    ''' <summary>
    ''' the Type of the net currency
    ''' </summary>
    Public Property NetType As General.NewPosition_Enum
        Get
            Return _netType
        End Get
        Set(value As General.NewPosition_Enum)
            If value <> _netType Then
                ' The type is stored first because every calculation below branches on it.
                _netType = value
                NotifyPropertyChanged("NetType")
                NetPnL = CalculateNetPnL()
                NetValue = CalculateNetValue()
                NetNHAmount = CalculateNetNHAmount()
                NetRequiredMargin = CalculateNetRequiredMargin()

                ' The live price is picked last. Its setter recalculates PnL against the side's
                ' own quote: Bid for Buy, Ask for Sell.
                If currency IsNot Nothing Then
                    If _netType = General.NewPosition_Enum.Buy Then
                        NetCurrentPrice = currency.Bid
                    Else
                        NetCurrentPrice = currency.Ask
                    End If
                End If


            End If
        End Set
    End Property

    ''' <summary>
    ''' the String value of the Net Currency Name
    ''' </summary>
    Public Property NetCurrencyName As String
        Get
            Return _netCurrencyName
        End Get
        Set(value As String)
            If value <> _netCurrencyName Then
                _netCurrencyName = value
                NotifyPropertyChanged("NetCurrencyName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The String value of this net instance current Net PnL
    ''' </summary>
    Public ReadOnly Property NetPnLString As String
        Get
            Return FormatMoney(convertToUserBaseCurrency(NetPnL, -1)) & selectedUserScriptSign
        End Get
    End Property

    Public ReadOnly Property NetValueString As String
        Get
            Return FormatMoney(convertToUserBaseCurrency(NetValue, -1))
        End Get
    End Property

    Public ReadOnly Property NetRequiredMarginString As String
        Get
            Return FormatMoney(convertToUserBaseCurrency(NetRequiredMargin, -1))
        End Get
    End Property

    ''' <summary>
    ''' the Numeric Value of the current net pnl
    ''' </summary>
    ''' <returns>a decimal value</returns>
    ''' <remarks>2 digits after the floating point</remarks>
    Public Property NetPnL As Decimal
        Get
            Return _netPnL
        End Get
        Set(value As Decimal)
            ' An unrounded value can differ from the rounded stored one, so a notification may
            ' fire without any visible change. The same applies to NetValue and NetRequiredMargin.
            If value <> _netPnL Then
                _netPnL = MathRound(value, 2, False)
                NotifyPropertyChanged("NetPnLString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' the Numeric Value of the current net value
    ''' </summary>
    ''' <returns>a decimal value</returns>
    ''' <remarks>2 digits after the floating point</remarks>
    Public Property NetValue As Decimal
        Get
            Return _netValue
        End Get
        Set(value As Decimal)
            If value <> _netValue Then
                _netValue = MathRound(value, 2, False)
                NotifyPropertyChanged("NetValueString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Numerical Value of the current Net Required Margin
    ''' </summary>
    ''' <returns>a decimal value</returns>
    ''' <remarks>two Digits after the floating point</remarks>
    Public Property NetRequiredMargin As Decimal
        Get
            Return _netRequiredMargin
        End Get
        Set(value As Decimal)
            If value <> _netRequiredMargin Then
                ' While the type is New, assignments are ignored and the previous margin stays in
                ' place.
                If NetType <> Nothing Then
                    _netRequiredMargin = MathRound(value, 2, False)
                    NotifyPropertyChanged("NetRequiredMarginString")

                End If
            End If
        End Set
    End Property


#End Region
    ''' <summary>
    ''' A function that calculates the Net PnL According to The Currency
    ''' </summary>
    ''' <returns>Decimal value</returns>
    Public Function CalculateNetPnL() As Decimal
        ' This returns 0 until the system is ready and while it is finalizing. Values set during
        ' those phases stay at 0 until an input property changes again.
        If (currency Is Nothing Or systemIsReady = False) Or finalizingSystem = True Then Return 0
        Return currency.CalculatePnL(NetAmount, NetAvgPrice, NetType, True, -1, -1)
    End Function
    ''' <summary>
    ''' A function that calculates the Net Value According to The Currency 
    ''' </summary>
    ''' <returns>Decimal value</returns>
    Public Function CalculateNetValue() As Decimal
        If (currency Is Nothing Or systemIsReady = False) Or finalizingSystem = True Then Return 0
        Return currency.CalculateValue(NetAmount, NetAvgPrice, NetType)
    End Function

    ''' <summary>
    ''' A function that calculates the NetTrade Required Margin
    ''' </summary>
    ''' <returns>Decimal value</returns>
    Public Function CalculateNetRequiredMargin() As Decimal
        If finalizingSystem = True Or systemIsReady = False Then Return 0
        ' A missing user, currency, policy or policy entry for this id gives 0 margin rather than
        ' an error.
        If vSelectedUser Is Nothing OrElse currency Is Nothing OrElse vSelectedUser.CurrencyPolicy Is Nothing OrElse
         Not vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(NetCurrencyId) Then
            Return 0
        End If
        Dim RequiredMarginType As General.RequiredMarginType_Enum = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(NetCurrencyId).RequiredMarginType
        Dim RequiredMargin As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(NetCurrencyId).RequiredMargin

        ' Example for Fixed: amount 10 at margin 50 gives 500.
        If RequiredMarginType = General.RequiredMarginType_Enum.Fixed Then
            Return NetAmount * RequiredMargin
        ElseIf RequiredMarginType = General.RequiredMarginType_Enum.Percentage Then
            If currency.ReferenceCurrencyId = SuperRootCurrencyID Then
                ' Example for Percentage: amount 2, average 1.1, contract size 100000 and margin 1
                ' give 2 * 1.1 * 100000 * 0.01 = 2200.
                Return NetAmount * NetAvgPrice * CurrencyContractSize() * (RequiredMargin / 100)
            Else
                ' When the reference currency is not SuperRootCurrencyID, the result is also
                ' multiplied by the factor from IsRefDirectCalculationPrice for
                ' NetAvgRefScriptPrice. A change to that price therefore recalculates the margin.
                Return NetAmount * NetAvgPrice * CurrencyContractSize() * (RequiredMargin / 100) * currency.IsRefDirectCalculationPrice(NetAvgRefScriptPrice)
            End If
        End If
        ' Any other margin type yields no margin.
        Return 0
    End Function


    Private Function CurrencyContractSize() As Decimal
        If currency Is Nothing Then Return 0
        Return currency.ContractSize
    End Function

    Private Sub currency_AskChanged(Ask As Decimal) Handles currency.AskChanged
        ' Only a Sell position follows the Ask. A New record ignores both quotes.
        If NetType = General.NewPosition_Enum.Sell Then
            NetCurrentPrice = Ask
        End If
    End Sub
    Private Sub currency_BidChanged(Bid As Decimal) Handles currency.BidChanged
        ' Only a Buy position follows the Bid.
        If NetType = General.NewPosition_Enum.Buy Then
            NetCurrentPrice = Bid
        End If
    End Sub

    Private Sub currency_NameChanged(Name As String) Handles currency.NameChanged
        NetCurrencyName = Name
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Me.currency IsNot Nothing Then
                    Me.currency.Dispose()
                End If
                ' Setting a WithEvents field to Nothing detaches the Ask, Bid and Name handlers,
                ' so a disposed record stops reacting to price changes.
                Me.currency = Nothing
            End If

        End If
        ' This is set even when disposing is False, so a later Dispose(True) does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
