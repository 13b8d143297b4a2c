' Keeps one row of an open-position summary for a single currency, bindable through
' INotifyPropertyChanged. A row holds buy and sell amounts in a First set and an SB set, buy and
' sell average prices, a deal count, and profit-and-loss figures derived from these. On a row
' whose CurrencyId is not -1, every amount, deal and PnL setter adds its change to the shared
' openSummaryTotalsObject. A record with CurrencyId -1 is captioned as the totals row and notifies
' only while binding is enabled. Changing an amount or average price recomputes the matching PnL
' through currency.CalculatePnL, and the Currency's AskChanged and BidChanged events redo the sell
' and buy PnL. CurrencyId should be set first, because it picks the Currency from symbolsDic that
' price rounding, PnL and valuation depend on.
Imports System.ComponentModel
Imports CyteTro.General

<Serializable()>
Public Class OpenSummaryRecord
    Implements INotifyPropertyChanged, IDisposable


    ''' <summary>
    ''' The event is excluded from serialization, so subscribers such as bound views are not carried
    ''' along with the record's data.
    ''' </summary>
    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Declared WithEvents, so assigning it in the CurrencyId setter attaches the AskChanged and
    ''' BidChanged handlers below, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents currency As Currency

    Private _currencyId As Long
    ''' <summary>
    ''' Caption used until the CurrencyId setter replaces it with the totals caption or the
    ''' looked-up currency name.
    ''' </summary>
    Private _currencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Private _buyAvgPrice As Decimal
    Private _sellAvgPrice As Decimal

    Private _deals As Long


    ''' <summary>
    ''' First and SB amounts are kept apart; the BR figures further down are the First net minus the
    ''' SB net.
    ''' </summary>
    Private _sellAmountsSB As Decimal
    Private _buyAmountsSB As Decimal
    Private _sellAmountsFirst As Decimal
    Private _buyAmountsFirst As Decimal

    Private _buyPnLFirst As Decimal
    Private _sellPnLFirst As Decimal
    Private _buyPnLSB As Decimal
    Private _sellPnLSB As Decimal


    ''' <summary>
    ''' All notifications funnel through here. They are dropped while SettlementLockerEnabled is
    ''' set. They are also dropped for the totals row (CurrencyId -1) unless BindProperties has
    ''' enabled binding. Any exception raised while notifying is swallowed, so the setter that
    ''' called this always completes.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            If SettlementLockerEnabled Then Exit Sub
            If _currencyId = -1 AndAlso BindEnabled = False Then Exit Sub

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub

#Region "               Amounts"
    Public Property SellAmountsFirst As Decimal
        Get
            Return _sellAmountsFirst
        End Get
        Set(value As Decimal)
            ' The change test uses the unrounded value, so an input that rounds to the stored
            ' amount still raises notifications and adds a zero delta to the totals.
            If value <> _sellAmountsFirst Then
                ' The totals get the rounded new amount minus the old stored one, so this must run
                ' before the field is overwritten. For example, stored 100.00 and a value rounding
                ' to 150.00 add 50.00 to the totals' SellAmountsFirst.
                If CurrencyId <> -1 Then openSummaryTotalsObject.SellAmountsFirst += (MathRound(value, 2, True) - _sellAmountsFirst)
                _sellAmountsFirst = MathRound(value, 2, True)
                NotifyPropertyChanged("SellAmountsString")
                NotifyPropertyChanged("NetAmountsString")
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetValueBRString")
                ' Reprices the sell side for the new amount; the PnL setter then pushes its own
                ' delta into the totals. The totals row skips this step.
                If CurrencyId <> -1 Then SellPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Sell)
            End If
        End Set
    End Property

    Public Property BuyAmountsFirst() As Decimal
        Get
            Return _buyAmountsFirst
        End Get
        Set(ByVal value As Decimal)
            If value <> _buyAmountsFirst Then
                ' Same rule as SellAmountsFirst: the delta is taken against the old field, so it
                ' has to come before the assignment.
                If CurrencyId <> -1 Then openSummaryTotalsObject.BuyAmountsFirst += (MathRound(value, 2, True) - _buyAmountsFirst)

                _buyAmountsFirst = MathRound(value, 2, True)
                NotifyPropertyChanged("BuyAmountsString")
                NotifyPropertyChanged("NetAmountsString")
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetValueBRString")
                If CurrencyId <> -1 Then BuyPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Buy)
            End If
        End Set
    End Property
    Public Property SellAmountsSB As Decimal
        Get
            Return _sellAmountsSB
        End Get
        Set(value As Decimal)
            If value <> _sellAmountsSB Then
                ' SB amounts feed only the SB and BR nets, so SellAmountsString and
                ' NetAmountsString are not refreshed here.
                If CurrencyId <> -1 Then openSummaryTotalsObject.SellAmountsSB += (MathRound(value, 2, True) - _sellAmountsSB)
                _sellAmountsSB = MathRound(value, 2, True)
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetAmountSBString")
                NotifyPropertyChanged("NetValueBRString")
                If CurrencyId <> -1 Then SellPnLSB = CalculatePosPnLSB(NewPosition_Enum.Sell)
            End If
        End Set
    End Property

    Public Property BuyAmountsSB() As Decimal
        Get
            Return _buyAmountsSB
        End Get
        Set(ByVal value As Decimal)
            If value <> _buyAmountsSB Then
                If CurrencyId <> -1 Then openSummaryTotalsObject.BuyAmountsSB += (MathRound(value, 2, True) - _buyAmountsSB)
                _buyAmountsSB = MathRound(value, 2, True)
                NotifyPropertyChanged("NetAmountBRString")
                NotifyPropertyChanged("NetAmountSBString")
                NotifyPropertyChanged("NetValueBRString")
                ' Reprices the buy side with the SB amount; the totals row skips this step.
                If CurrencyId <> -1 Then BuyPnLSB = CalculatePosPnLSB(NewPosition_Enum.Buy)
            End If
        End Set
    End Property

    Public ReadOnly Property SellAmountsString As String
        Get
            Return mGeneral.FormatAmount(SellAmountsFirst)

        End Get
    End Property

    Public ReadOnly Property BuyAmountsString As String
        Get
            Return mGeneral.FormatAmount(BuyAmountsFirst)
        End Get
    End Property
#End Region

    Public Property Deals As Long
        Get
            Return _deals
        End Get
        Set(value As Long)
            If value <> _deals Then
                ' The deal count follows the same delta pattern: going from 3 to 5 adds 2 to the
                ' totals' Deals.
                If CurrencyId <> -1 Then openSummaryTotalsObject.Deals += (value - _deals)
                _deals = value
                NotifyPropertyChanged("DealsString")
            End If
        End Set
    End Property

    Public ReadOnly Property DealsString As String
        Get
            Return _deals.ToString("N0")
        End Get
    End Property

    Public ReadOnly Property NetAmountsString As String
        Get
            Return mGeneral.FormatAmount(NetAmountsFirst)

        End Get
    End Property

    Public ReadOnly Property NetAmountsFirst As Decimal
        Get
            ' A positive result means more was bought than sold in the First set.
            Return BuyAmountsFirst - SellAmountsFirst
        End Get
    End Property

#Region "               Price"

    Public ReadOnly Property SellAvgPriceString As String
        Get
            If currency Is Nothing Then
                Return ""

            Else
                Return currency.FormatPriceDigits(_sellAvgPrice)
            End If
        End Get
    End Property

    Public ReadOnly Property BuyAvgPriceString As String
        Get
            If currency Is Nothing Then
                Return ""

            Else
                Return currency.FormatPriceDigits(_buyAvgPrice)
            End If
        End Get
    End Property
    Public Property SellAvgPrice As Decimal
        Get
            Return _sellAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _sellAvgPrice Then
                ' With a Currency known, the price keeps four more decimals than the currency's
                ' DecimalDigits. A price set before a Currency is resolved is stored as given.
                If currency IsNot Nothing Then
                    _sellAvgPrice = MathRound(value, currency.DecimalDigits + 4, False)

                Else
                    _sellAvgPrice = value
                End If

                NotifyPropertyChanged("SellAvgPriceString")
                ' Both the First and SB sell PnL use this price, so both are recomputed. Unlike in
                ' the amount setters, this happens even on the totals row.
                SellPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Sell)
                SellPnLSB = CalculatePosPnLSB(NewPosition_Enum.Sell)
            End If
        End Set
    End Property

    Public Property BuyAvgPrice As Decimal
        Get
            Return _buyAvgPrice
        End Get
        Set(value As Decimal)
            If value <> _buyAvgPrice Then
                If currency IsNot Nothing Then
                    _buyAvgPrice = MathRound(value, currency.DecimalDigits + 4, False)

                Else
                    _buyAvgPrice = value
                End If
                NotifyPropertyChanged("BuyAvgPriceString")
                BuyPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Buy)
                BuyPnLSB = CalculatePosPnLSB(NewPosition_Enum.Buy)
            End If
        End Set
    End Property
#End Region

    Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            ' The symbolsDic lookup runs only on a real change. When the dictionary lacks the id,
            ' the previously assigned Currency, if any, stays in place.
            If value <> _currencyId Then
                _currencyId = value
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    currency = symbolsDic(_currencyId)
                End If
                ' -1 marks the totals row. This setter neither recomputes PnL nor re-raises price
                ' strings, so values set before a Currency existed stay as they were computed.
                If _currencyId = -1 Then
                    CurrencyName = My.Resources.GeneralStrings.Totals

                Else
                    CurrencyName = mGeneral.GetCurrencyName(_currencyId)
                End If
            End If
        End Set
    End Property

#Region "               Bid/Ask"

    Private ReadOnly Property AskPrice As Decimal
        Get
            ' Returning Nothing from a Decimal property yields 0, so a record without a Currency
            ' reports zero prices.
            If currency Is Nothing Then Return Nothing

            Return currency.SourceAsk
        End Get
    End Property

    Private ReadOnly Property BidPrice As Decimal
        Get
            If currency Is Nothing Then Return Nothing

            Return currency.SourceBid
        End Get
    End Property

    Public ReadOnly Property AskPriceString As String
        Get
            If currency Is Nothing Then Return ""
            Return currency.FormatPriceDigits(AskPrice)
        End Get
    End Property

    Public ReadOnly Property BidPriceString As String
        Get
            If currency Is Nothing Then Return ""
            Return currency.FormatPriceDigits(BidPrice)
        End Get
    End Property
#End Region

    Public Property CurrencyName As String
        Get
            Return _currencyName
        End Get
        Set(value As String)
            If value <> _currencyName Then
                _currencyName = value
                NotifyPropertyChanged("CurrencyName")
            End If
        End Set
    End Property

#Region "               PnL"
    Public Property BuyPnLFirst As Decimal
        Get

            Return _buyPnLFirst
        End Get
        Set(value As Decimal)
            ' PnL is rounded to two places before the delta to the totals is taken. The row is
            ' notified only when visibleOpenSummaries lists this currency id, so rows that are not
            ' displayed raise no PnL events.
            If value <> _buyPnLFirst Then
                If CurrencyId <> -1 Then openSummaryTotalsObject.BuyPnLFirst += (MathRound(value, 2, False) - _buyPnLFirst)

                _buyPnLFirst = MathRound(value, 2, False)
                If visibleOpenSummaries IsNot Nothing AndAlso visibleOpenSummaries.Contains(_currencyId) Then
                    NotifyPropertyChanged("BuyPnLString")
                    NotifyPropertyChanged("PnLString")
                    NotifyPropertyChanged("NetPLBRString")
                End If
            End If
        End Set
    End Property

    Public Property SellPnLFirst As Decimal
        Get
            Return _sellPnLFirst
        End Get
        Set(value As Decimal)
            If value <> _sellPnLFirst Then
                ' Same delta-then-assign order as BuyPnLFirst, keeping the totals' SellPnLFirst in
                ' step with the sum of the rows.
                If CurrencyId <> -1 Then openSummaryTotalsObject.SellPnLFirst += (MathRound(value, 2, False) - _sellPnLFirst)

                _sellPnLFirst = MathRound(value, 2, False)
                If visibleOpenSummaries IsNot Nothing AndAlso visibleOpenSummaries.Contains(_currencyId) Then
                    NotifyPropertyChanged("SellPnLString")
                    NotifyPropertyChanged("PnLString")
                    NotifyPropertyChanged("NetPLBRString")
                End If
            End If
        End Set
    End Property

    Public Property BuyPnLSB As Decimal
        Get
            Return _buyPnLSB
        End Get
        Set(value As Decimal)
            If value <> _buyPnLSB Then
                ' The SB PnL deltas go into the totals' SB fields in the same way.
                If CurrencyId <> -1 Then openSummaryTotalsObject.BuyPnLSB += (MathRound(value, 2, False) - _buyPnLSB)
                _buyPnLSB = MathRound(value, 2, False)
                If visibleOpenSummaries IsNot Nothing AndAlso visibleOpenSummaries.Contains(_currencyId) Then
                    NotifyPropertyChanged("NetPLBRString") ''Almost every field is Net so it's enough for them to be refreshed simultaniously 
                    NotifyPropertyChanged("NetPLSBString")
                End If
            End If
        End Set
    End Property
    Public Property SellPnLSB As Decimal
        Get
            Return _sellPnLSB
        End Get
        Set(value As Decimal)
            If value <> _sellPnLSB Then
                If CurrencyId <> -1 Then openSummaryTotalsObject.SellPnLSB += (MathRound(value, 2, False) - _sellPnLSB)
                _sellPnLSB = MathRound(value, 2, False)
                If visibleOpenSummaries IsNot Nothing AndAlso visibleOpenSummaries.Contains(_currencyId) Then
                    NotifyPropertyChanged("NetPLBRString") ''Almost every field is Net so it's enough for them to be refreshed simultaniously 
                    NotifyPropertyChanged("NetPLSBString")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SellPnLString As String
        Get
            Return mGeneral.FormatMoney(SellPnLFirst)
        End Get
    End Property

    Public ReadOnly Property BuyPnLString As String
        Get
            Return mGeneral.FormatMoney(BuyPnLFirst)
        End Get
    End Property

    Public ReadOnly Property PnLFirst As Decimal
        Get
            ' The sum of buy and sell PnL in the First set.
            Return _sellPnLFirst + _buyPnLFirst
        End Get
    End Property


    Public ReadOnly Property PnLString As String
        Get
            Return mGeneral.FormatMoney(PnLFirst)
        End Get
    End Property

    Public ReadOnly Property NetPLBR As Decimal
        Get
            ' BR is what remains of First once SB is removed: PnLFirst 120 and NetPLSB 30 give 90.
            Return PnLFirst - NetPLSB
        End Get
    End Property
    Public ReadOnly Property NetPLSB As Decimal
        Get
            Return _sellPnLSB + _buyPnLSB
        End Get
    End Property

    Public ReadOnly Property NetPLBRString As String
        Get
            Return mGeneral.FormatMoney(NetPLBR)
        End Get
    End Property

    Public ReadOnly Property NetPLSBString As String
        Get
            Return mGeneral.FormatMoney(NetPLSB)
        End Get
    End Property
#End Region

    Public ReadOnly Property NetAmountBR As Decimal
        Get
            ' Example: First buys of 500 and sells of 200 give a First net of 300. SB buys of 100
            ' and sells of 50 give 50. NetAmountBR is then 250.
            Return NetAmountsFirst - NetAmountSB
        End Get
    End Property
    Public ReadOnly Property NetAmountBRString As String
        Get
            Return mGeneral.FormatAmount(NetAmountBR)
        End Get
    End Property

    Public ReadOnly Property NetAmountSB As Decimal
        Get
            Return BuyAmountsSB - SellAmountsSB
        End Get
    End Property
    Public ReadOnly Property NetAmountSBString As String
        Get
            Return mGeneral.FormatAmount(NetAmountSB)
        End Get
    End Property

    Private Function CalculatePosPnLFirst(ByVal posType As NewPosition_Enum) As Decimal
        ' Returns 0 when there is no Currency, the system is not ready, or it is finalizing; Or
        ' evaluates all three tests. Otherwise the side's First amount and average price go to
        ' currency.CalculatePnL. A posType other than Buy or Sell also yields 0.
        If currency Is Nothing Or systemIsReady = False Or finalizingSystem Then Return Nothing

        Dim result As Decimal = Nothing
        If posType = NewPosition_Enum.Buy Then
            result = currency.CalculatePnL(BuyAmountsFirst, BuyAvgPrice, posType, False, -1D, -1D)
        ElseIf posType = NewPosition_Enum.Sell Then
            result = currency.CalculatePnL(SellAmountsFirst, SellAvgPrice, posType, False, -1D, -1D)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses the SB amounts with the same average prices as the First calculation, so an
    ''' average-price change moves both sets.
    ''' </summary>
    Private Function CalculatePosPnLSB(ByVal posType As NewPosition_Enum) As Decimal
        If currency Is Nothing Or systemIsReady = False Or finalizingSystem Then Return Nothing

        Dim result As Decimal = Nothing
        If posType = NewPosition_Enum.Buy Then
            result = currency.CalculatePnL(BuyAmountsSB, BuyAvgPrice, posType, False, -1D, -1D)
        ElseIf posType = NewPosition_Enum.Sell Then
            result = currency.CalculatePnL(SellAmountsSB, SellAvgPrice, posType, False, -1D, -1D)
        End If
        Return result
    End Function

    ''' <summary>
    ''' A new ask reprices only the sell side, in both the First and SB sets, and those setters push
    ''' the differences into the totals.
    ''' </summary>
    Private Sub currency_AskChanged(ByVal Ask As Decimal) Handles currency.AskChanged
        SellPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Sell)
        SellPnLSB = CalculatePosPnLSB(NewPosition_Enum.Sell)
        NotifyPropertyChanged("AskPriceString")
    End Sub

    ''' <summary>
    ''' A new bid reprices the buy side. NetValueBRString is refreshed as well, because NetValueBR
    ''' is valued at the bid.
    ''' </summary>
    Private Sub currency_BidChanged(ByVal Bid As Decimal) Handles currency.BidChanged
        BuyPnLFirst = CalculatePosPnLFirst(NewPosition_Enum.Buy)
        BuyPnLSB = CalculatePosPnLSB(NewPosition_Enum.Buy)
        NotifyPropertyChanged("BidPriceString")
        NotifyPropertyChanged("NetValueBRString")
    End Sub

    ''' <summary>
    ''' Re-raises the price-dependent strings for a displayed row without recomputing anything;
    ''' amount and deal strings are not included.
    ''' </summary>
    Public Sub PushVisualRecords()
        If visibleOpenSummaries IsNot Nothing AndAlso visibleOpenSummaries.Contains(_currencyId) Then
            NotifyPropertyChanged("BidPriceString")
            NotifyPropertyChanged("AskPriceString")
            NotifyPropertyChanged("PnLString")
            NotifyPropertyChanged("BuyPnLString")
            NotifyPropertyChanged("SellPnLString")
            NotifyPropertyChanged("NetPLBRString")
            NotifyPropertyChanged("NetPLSBString")
            NotifyPropertyChanged("NetValueBRString")

        End If
    End Sub

    Public ReadOnly Property NetValueBR As Decimal
        Get
            ' Values the BR net amount at the current bid as a buy position. It returns 0 under
            ' the same conditions that make the PnL calculations return 0.
            If currency Is Nothing Or systemIsReady = False Or finalizingSystem Then Return Nothing

            Return currency.CalculateValue(NetAmountBR, BidPrice, NewPosition_Enum.Buy)
        End Get
    End Property
    Public ReadOnly Property NetValueBRString As String
        Get
            Return mGeneral.FormatMoney(NetValueBR)
        End Get
    End Property

    ''' <summary>
    ''' Checked in NotifyPropertyChanged only for the totals row; for other rows it has no effect.
    ''' </summary>
    Private BindEnabled As Boolean


    ''' <summary>
    ''' Turns on notifications for the totals row, then raises every displayed property once so a
    ''' newly bound view reads the current values. The numeric NetPLBR and NetPLSB are raised
    ''' alongside the strings.
    ''' </summary>
    Friend Sub BindProperties()
        BindEnabled = True
        NotifyPropertyChanged("SellAmountsString")
        NotifyPropertyChanged("BuyAmountsString")
        NotifyPropertyChanged("NetAmountsString")
        NotifyPropertyChanged("NetAmountBRString")
        NotifyPropertyChanged("NetAmountSBString")
        NotifyPropertyChanged("DealsString")
        NotifyPropertyChanged("SellAvgPriceString")
        NotifyPropertyChanged("BuyAvgPriceString")
        NotifyPropertyChanged("CurrencyName")
        NotifyPropertyChanged("BuyPnLString")
        NotifyPropertyChanged("SellPnLString")
        NotifyPropertyChanged("NetPLBRString")
        NotifyPropertyChanged("NetPLSBString")
        NotifyPropertyChanged("BidPriceString")
        NotifyPropertyChanged("AskPriceString")
        NotifyPropertyChanged("PnLString")
        NotifyPropertyChanged("NetPLBR")
        NotifyPropertyChanged("NetPLSB")
        NotifyPropertyChanged("NetValueBRString")

    End Sub

    ''' <summary>
    ''' From here on, the totals row raises no PropertyChanged events until BindProperties runs
    ''' again.
    ''' </summary>
    Friend Sub DisableBind()
        BindEnabled = False
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The field holds the instance taken from symbolsDic, and that instance is
                ' disposed here. Setting the WithEvents field to Nothing then stops the Ask and
                ' Bid handlers from firing.
                If currency IsNot Nothing Then currency.Dispose()
                currency = Nothing
            End If
        End If
        ' Set even when disposing is False, so every later call does nothing.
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
