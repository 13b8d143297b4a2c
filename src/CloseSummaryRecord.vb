' Keeps one currency's closing summary: buy and sell amounts for a First side and an SB side,
' open, close and reference close average prices, a deal count, and the resulting profit and loss,
' all exposed as formatted strings for data binding. Each amount or price setter stores its value,
' raises PropertyChanged for the display strings that depend on it, then recomputes the affected
' PnL through the currency object's CalculatePnL. The private PnL setters then store the result
' through MathRound and raise their own notifications. CurrencyId has to be set first, since it
' loads the currency object from symbolsDic; without it the price strings are empty and every
' computed PnL is 0.
Imports System.ComponentModel

Public Class CloseSummaryRecord
    Implements INotifyPropertyChanged, IDisposable

    ''' <summary>
    ''' Currency object looked up by CurrencyId and used for price formatting and PnL; while it is
    ''' Nothing the price strings return an empty string and both CalculatePosPnL functions return
    ''' 0.
    ''' </summary>
    Private _currency As Currency

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged for the given name unless SettlementLockerEnabled is True, in which
    ''' case the update is dropped rather than queued, so bound views only catch up on a later
    ''' change. Exceptions thrown by handlers are caught and discarded, so a failing subscriber
    ''' cannot abort the setter that called this.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            If SettlementLockerEnabled Then Exit Sub
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch excep As Exception
        End Try
    End Sub


    Private _currencyId As Int64

    Private _currencyName As String

    ''' <summary>
    ''' Amounts are kept per side: the First pair feeds the First PnL and the SB pair feeds the SB
    ''' PnL, while both sides share the same open, close and reference close prices.
    ''' </summary>
    Private _sellAmountsSB As Decimal
    Private _buyAmountsSB As Decimal
    Private _sellAmountsFirst As Decimal
    Private _buyAmountsFirst As Decimal

    Private _buyOpenAvgPrice As Decimal
    Private _sellOpenAvgPrice As Decimal

    Private _buyCloseAvgPrice As Decimal
    Private _sellCloseAvgPrice As Decimal
    Private _refBuyCloseAvgPrice As Decimal
    Private _refSellCloseAvgPrice As Decimal

    ''' <summary>
    ''' Written only through the private PnL properties below, which pass the value through
    ''' MathRound and raise the dependent string notifications.
    ''' </summary>
    Private _buyPnLFirst As Decimal
    Private _sellPnLFirst As Decimal
    Private _buyPnLSB As Decimal
    Private _sellPnLSB As Decimal

    Private _deals As Int64

    Public Property SellAmountsFirst As Decimal
        Get
            Return _sellAmountsFirst
        End Get
        Set(value As Decimal)
            ' The check compares the raw incoming value with the stored value, which is the
            ' MathRound result, so an input that MathRound maps back to the current value still
            ' passes and re-runs the notifications and the PnL recalculation.
            If value <> _sellAmountsFirst Then
                _sellAmountsFirst = MathRound(value, 2)
                NotifyPropertyChanged("SellAmountsString")
                NotifyPropertyChanged("NetAmountsString")
                NotifyPropertyChanged("NetAmountBRString")

                ' A First-side amount change recalculates only the First sell PnL; the SB sell PnL
                ' depends on SellAmountsSB and is left as it is.
                SellPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Sell)
            End If

        End Set
    End Property

    Public Property SellAmountsSB As Decimal
        Get
            Return _sellAmountsSB
        End Get
        Set(value As Decimal)
            If value <> _sellAmountsSB Then
                _sellAmountsSB = MathRound(value, 2)
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetAmountSBString")

                ' Only the SB sell PnL uses this amount, so the First PnL is not recalculated
                ' here.
                SellPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Sell)
            End If

        End Set
    End Property


    Public Property BuyAmountsFirst As Decimal
        Get
            Return _buyAmountsFirst
        End Get
        Set(value As Decimal)
            If value <> _buyAmountsFirst Then
                _buyAmountsFirst = MathRound(value, 2)
                NotifyPropertyChanged("BuyAmountsString")
                NotifyPropertyChanged("NetAmountsString")
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetAmountSBString")

                BuyPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Buy)
            End If

        End Set
    End Property

    Public Property BuyAmountsSB As Decimal
        Get
            Return _buyAmountsSB
        End Get
        Set(value As Decimal)
            If value <> _buyAmountsSB Then
                _buyAmountsSB = MathRound(value, 2)
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetAmountSBString")

                BuyPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Buy)
            End If

        End Set
    End Property


    Public ReadOnly Property SellAmountsString As String
        Get
            Return FormatAmount(SellAmountsFirst)
        End Get
    End Property

    Public ReadOnly Property BuyAmountsString As String
        Get
            Return FormatAmount(BuyAmountsFirst)
        End Get
    End Property

    Public Property Deals As Int64
        Get
            Return _deals
        End Get
        Set(ByVal value As Int64)
            If value = _deals Then
                Exit Property
            End If

            _deals = value
            NotifyPropertyChanged("DealsString")
        End Set
    End Property

    Public ReadOnly Property DealsString As String
        Get
            ' N0 formats with group separators and no decimal places in the current culture; for
            ' example, 12345 becomes 12,345 under an English culture.
            Return _deals.ToString("N0")
        End Get
    End Property


    Public ReadOnly Property NetAmountsFirst As Decimal
        Get
            ' The First net is buy minus sell: buying 1000.00 and selling 400.00 gives 600.00, and
            ' a larger sell side gives a negative net.
            Return MathRound(BuyAmountsFirst - SellAmountsFirst, 2)
        End Get
    End Property

    Public ReadOnly Property NetAmountsSB As Decimal
        Get
            Return MathRound(BuyAmountsSB - SellAmountsSB, 2)
        End Get
    End Property

    Public ReadOnly Property NetAmountsString As String
        Get
            Return FormatAmount(NetAmountsFirst)
        End Get
    End Property


    Public ReadOnly Property SellOpenAvgPriceString As String
        Get
            ' With no currency loaded there are no digit rules, so an empty string is shown
            ' instead of an unformatted number.
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_sellOpenAvgPrice)
        End Get
    End Property

    Public ReadOnly Property BuyOpenAvgPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_buyOpenAvgPrice)
        End Get
    End Property

    Public Property SellOpenAvgPrice As Decimal
        Get
            Return _sellOpenAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _sellOpenAvgPrice Then
                _sellOpenAvgPrice = value
                NotifyPropertyChanged("SellOpenAvgPriceString")

                ' Open and close prices are shared by both sides, so a price change recalculates
                ' the First and the SB PnL for the sell direction.
                SellPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Sell)
                SellPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Sell)
            End If

        End Set
    End Property

    Public Property BuyOpenAvgPrice As Decimal
        Get
            Return _buyOpenAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _buyOpenAvgPrice Then
                _buyOpenAvgPrice = value
                NotifyPropertyChanged("BuyOpenAvgPriceString")

                BuyPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Buy)
                BuyPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Buy)
            End If

        End Set
    End Property

    Public ReadOnly Property SellCloseAvgPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_sellCloseAvgPrice)
        End Get
    End Property

    Public ReadOnly Property BuyCloseAvgPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_buyCloseAvgPrice)
        End Get
    End Property

    Public ReadOnly Property RefBuyCloseAvgPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_refBuyCloseAvgPrice)
        End Get
    End Property

    Public ReadOnly Property RefSellCloseAvgPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(_refSellCloseAvgPrice)
        End Get
    End Property

    Public Property SellCloseAvgPrice As Decimal
        Get
            Return _sellCloseAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _sellCloseAvgPrice Then
                _sellCloseAvgPrice = value
                NotifyPropertyChanged("SellCloseAvgPriceString")

                SellPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Sell)
                SellPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Sell)
            End If

        End Set
    End Property

    Public Property BuyCloseAvgPrice As Decimal
        Get
            Return _buyCloseAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _buyCloseAvgPrice Then
                _buyCloseAvgPrice = value
                NotifyPropertyChanged("BuyCloseAvgPriceString")

                BuyPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Buy)
                BuyPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Buy)
            End If

        End Set
    End Property

    Public Property RefBuyCloseAvgPrice As Decimal
        Get
            Return _refBuyCloseAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _refBuyCloseAvgPrice Then
                _refBuyCloseAvgPrice = value
                NotifyPropertyChanged("RefBuyCloseAvgPriceString")

                ' The reference close price is passed as the last argument to CalculatePnL, so it
                ' moves the buy PnL of both sides just as the regular close price does.
                BuyPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Buy)
                BuyPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Buy)
            End If

        End Set
    End Property

    Public Property RefSellCloseAvgPrice As Decimal
        Get
            Return _refSellCloseAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _refSellCloseAvgPrice Then
                _refSellCloseAvgPrice = value
                NotifyPropertyChanged("RefSellCloseAvgPriceString")

                SellPnLFirst = CalculatePosPnLFirst(General.NewPosition_Enum.Sell)
                SellPnLSB = CalculatePosPnLSB(General.NewPosition_Enum.Sell)
            End If

        End Set
    End Property


    Public Property CurrencyId As Int64
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Int64)
            If value = _currencyId Then
                Exit Property
            End If

            _currencyId = value
            ' The currency is replaced only when symbolsDic holds the new id; if symbolsDic is
            ' Nothing or lacks the id, _currency keeps whatever it held before.
            If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                _currency = symbolsDic(_currencyId)
            End If
            ' The name is resolved separately through GetCurrencyName and assigned through
            ' CurrencyName, which raises a notification if the name changed; this setter raises
            ' nothing else.
            CurrencyName = GetCurrencyName(_currencyId)
        End Set
    End Property


    Public Property CurrencyName As String
        Get
            Return _currencyName
        End Get
        Set(ByVal value As String)
            ' VB string equality treats Nothing and an empty string as equal, so switching between
            ' them raises no notification and keeps the old value.
            If value = _currencyName Then
                Exit Property
            End If

            _currencyName = value
            NotifyPropertyChanged("CurrencyName")
        End Set
    End Property


    ''' <summary>
    ''' PnL properties are private and written only from the amount and price setters via
    ''' CalculatePosPnLFirst and CalculatePosPnLSB; callers read the results through the string and
    ''' Net properties.
    ''' </summary>
    Private Property BuyPnLFirst As Decimal
        Get
            Return _buyPnLFirst
        End Get
        Set(value As Decimal)
            If value <> _buyPnLFirst Then
                _buyPnLFirst = MathRound(value, 2, False)
                ' BuyPnLString, PnLString and NetPLBRString all derive from this value, so each is
                ' renotified.
                NotifyPropertyChanged("BuyPnLString")
                NotifyPropertyChanged("PnLString")
                NotifyPropertyChanged("NetPLBRString")
            End If

        End Set
    End Property

    Private Property BuyPnLSB As Decimal
        Get
            Return _buyPnLSB
        End Get
        Set(value As Decimal)
            If value <> _buyPnLSB Then
                ' SB PnL feeds NetPLSB directly and NetPLBR through the subtraction, so both
                ' strings are renotified; PnLString does not use it.
                _buyPnLSB = MathRound(value, 2, False)
                NotifyPropertyChanged("NetPLBRString")
                NotifyPropertyChanged("NetPLSBString")
            End If

        End Set
    End Property

    Private Property SellPnLFirst As Decimal
        Get
            Return _sellPnLFirst
        End Get
        Set(value As Decimal)
            If value <> _sellPnLFirst Then
                _sellPnLFirst = MathRound(value, 2, False)
                NotifyPropertyChanged("SellPnLString")
                NotifyPropertyChanged("PnLString")
                NotifyPropertyChanged("NetPLBRString")
            End If

        End Set
    End Property

    Private Property SellPnLSB As Decimal
        Get
            Return _sellPnLSB
        End Get
        Set(value As Decimal)
            If value <> _sellPnLSB Then
                _sellPnLSB = MathRound(value, 2, False)
                NotifyPropertyChanged("NetPLBRString")
                NotifyPropertyChanged("NetPLSBString")
            End If

        End Set
    End Property


    Public ReadOnly Property SellPnLString As String
        Get
            Return FormatMoney(SellPnLFirst)
        End Get
    End Property

    Public ReadOnly Property BuyPnLString As String
        Get
            Return FormatMoney(BuyPnLFirst)
        End Get
    End Property


    Public ReadOnly Property PnLFirst As Decimal
        Get
            ' Sums the stored sell and buy First PnL through MathRound, passing the same arguments
            ' the PnL setters use.
            Return MathRound(_sellPnLFirst + _buyPnLFirst, 2, False)
        End Get
    End Property

    Public ReadOnly Property PnLString As String
        Get
            Return FormatMoney(PnLFirst)
        End Get
    End Property

    Public ReadOnly Property NetPLBR As Decimal
        Get
            ' NetPLBR is the First PnL minus the SB PnL: with First PnL 30 sell plus 20 buy = 50
            ' and SB PnL 10 sell plus 5 buy = 15, the result is 35.
            Return MathRound(PnLFirst - NetPLSB, 2, False)
        End Get
    End Property

    Public ReadOnly Property NetPLSB As Decimal
        Get
            Return MathRound(_sellPnLSB + _buyPnLSB, 2, False)
        End Get
    End Property

    Public ReadOnly Property NetPLBRString As String
        Get
            Return FormatMoney(NetPLBR)
        End Get
    End Property

    Public ReadOnly Property NetPLSBString As String
        Get
            Return FormatMoney(NetPLSB)
        End Get
    End Property


    Public ReadOnly Property NetAmountBR As Decimal
        Get

            ' The same split applies to amounts: a First net of 600 (buy 1000, sell 400) minus an
            ' SB net of 200 (buy 300, sell 100) gives 400.
            Return MathRound(NetAmountsFirst - NetAmountsSB, 2)
        End Get
    End Property


    Public ReadOnly Property NetAmountBRString As String
        Get
            Return FormatAmount(NetAmountBR)
        End Get
    End Property

    Public ReadOnly Property NetAmountSBString As String
        Get
            Return FormatAmount(NetAmountsSB)
        End Get
    End Property

    Private Function CalculatePosPnLFirst(posType As General.NewPosition_Enum) As Decimal
        ' Returns 0 when there is no currency, while systemIsReady is False, or while
        ' finalizingSystem is True; since the PnL setters act only on changes, such a 0 stays
        ' until a later amount or price change recalculates it.
        If _currency Is Nothing Or systemIsReady = False Or finalizingSystem = True Then Return 0
        Dim tmp As Decimal
        ' Picks the amounts and prices for the requested direction and passes False as the fourth
        ' argument; a posType other than Buy or Sell leaves tmp at its default of 0.
        If posType = General.NewPosition_Enum.Buy Then
            tmp = _currency.CalculatePnL(BuyAmountsFirst, BuyOpenAvgPrice, posType, False, BuyCloseAvgPrice, RefBuyCloseAvgPrice)
        ElseIf posType = General.NewPosition_Enum.Sell Then
            tmp = _currency.CalculatePnL(SellAmountsFirst, SellOpenAvgPrice, posType, False, SellCloseAvgPrice, RefSellCloseAvgPrice)
        End If

        Return tmp
    End Function

    Private Function CalculatePosPnLSB(posType As General.NewPosition_Enum) As Decimal
        If _currency Is Nothing Or systemIsReady = False Or finalizingSystem = True Then Return 0
        Dim tmp As Decimal
        If posType = General.NewPosition_Enum.Buy Then
            ' Uses the same prices as the First calculation, so the two PnL figures differ only
            ' through their amounts.
            tmp = _currency.CalculatePnL(BuyAmountsSB, BuyOpenAvgPrice, posType, False, BuyCloseAvgPrice, RefBuyCloseAvgPrice)
        ElseIf posType = General.NewPosition_Enum.Sell Then
            tmp = _currency.CalculatePnL(SellAmountsSB, SellOpenAvgPrice, posType, False, SellCloseAvgPrice, RefSellCloseAvgPrice)
        End If

        Return tmp
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The release runs once; later calls find disposedValue set and do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                If _currency IsNot Nothing Then
                    _currency.Dispose()
                End If

                _currency = Nothing
            End If

        End If
        ' The flag is set even when disposing is False, so a later Dispose(True) call skips the
        ' managed cleanup.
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
