' Holds one live net-open-position row. Setting UserId fills the account and parent names from
' usersDictionary, and setting PosCurrencyID caches the Currency and its names from symbolsDic.
' PnL, value and current price are computed on each read from that currency, so they follow its
' latest bid and ask. Amount and commission are kept rounded to two places.
Imports System.ComponentModel
Imports ArkFormatters

Public Class NetOpenPositionsReportItem
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            If value <> _userId Then
                _userId = value
                ' Runs only when the id changes and the user is known. Otherwise the NoPrivNode
                ' placeholders remain.
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Username = usersDictionary(_userId).GetUsername
                    Me.Account = GetUserNodeName(_userId, False, True)
                    Me.Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)
                End If
            End If
        End Set
    End Property
    Private _userId As Long

    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property CurrencyName As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property PosCurrencyID As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            If value <> _posCurrencyId Then
                _posCurrencyId = value
                ' Unknown ids leave _currency as Nothing, so posPnl, posValue and posCurrentPrice
                ' all return 0 and the price string is empty.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_posCurrencyId) Then
                    _currency = symbolsDic(_posCurrencyId)
                    Me.CurrencyName = _currency.CurrencyName
                    If symbolsDic.ContainsKey(_currency.ParentId) Then
                        ParentCurrencyName = symbolsDic(_currency.ParentId).CurrencyName
                    End If
                End If
            End If
        End Set
    End Property
    Private _posCurrencyId As Long
    Private _currency As Currency

    Public Property OpenAmount As Decimal
        Get
            ' Rounded both on set and on read, so the getter returns the same two-place value even
            ' if _amount were assigned directly.
            Return mGeneral.MathRound(_amount, 2, True)
        End Get
        Set(value As Decimal)
            If value <> _amount Then
                _amount = mGeneral.MathRound(value, 2, True)


            End If
        End Set
    End Property
    Private _amount As Decimal

    Public ReadOnly Property OpenAmountString
        Get
            Return FormatAmount(OpenAmount)
        End Get
    End Property


    Public Property PosType As NewPosition_Enum

    Public Property PosPrice As Decimal
        Get
            If _currency Is Nothing Then
                Return _price
            Else
                ' Re-rounded on each read, so a price set before PosCurrencyID still gets the
                ' currency's average-price precision once the currency is known.
                Return CDec(Val(_currency.FormatAvgPriceDigits(_price)))
            End If
        End Get
        Set(ByVal value As Decimal)
            If value <> _price Then
                If _currency Is Nothing Then
                    _price = value
                Else
                    ' Format-then-Val keeps only the currency's average-price digits in the stored
                    ' value.
                    _price = CDec(Val(_currency.FormatAvgPriceDigits(value)))
                End If

            End If
        End Set
    End Property
    Private _price As Decimal

    Public Property OpenCommission As Decimal
        Get
            Return mGeneral.MathRound(_commssion, 2, False)
        End Get
        Set(value As Decimal)
            If value <> _commssion Then
                ' Commission is rounded with MathRound's third argument False, unlike OpenAmount,
                ' which passes True.
                _commssion = mGeneral.MathRound(value, 2, False)
            End If
        End Set
    End Property
    Private _commssion As Decimal
    Public ReadOnly Property OpenCommissionString
        Get
            ' The sign is flipped for display, so a charged commission appears as a negative
            ' amount.
            Return FormatMoney(OpenCommission * -1)
        End Get
    End Property

    Public ReadOnly Property posPnl As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' Recomputed on every read from the rounded amount, the rounded price and the
                ' side, so the result follows the currency's current quotes.
                Return CDec(_currency.CalculatePnL(OpenAmount, PosPrice, PosType, False, -1, -1))
            End If
        End Get

    End Property
    Public ReadOnly Property posPnlString
        Get
            Return FormatMoney(posPnl)
        End Get
    End Property
    Public ReadOnly Property posCurrentPrice As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' Buy positions read the source bid and sell positions read the source ask.
                If PosType = NewPosition_Enum.Buy Then
                    Return _currency.SourceBid
                Else
                    Return _currency.SourceAsk
                End If
            End If

        End Get

    End Property
    Public ReadOnly Property posCurrentPriceString As String
        Get
            If _currency Is Nothing Then
                Return ""
            Else
                Return _currency.FormatPriceDigits(posCurrentPrice)
            End If

        End Get

    End Property


    Public ReadOnly Property posValue As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
                ' Value comes from the same amount, price and side inputs as PnL, delegated to the
                ' currency.
                Return CDec(_currency.CalculateValue(OpenAmount, PosPrice, PosType))
            End If
        End Get

    End Property
    Public ReadOnly Property posValueString
        Get
            Return FormatMoney(posValue)
        End Get
    End Property
End Class
