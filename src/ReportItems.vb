''' <summary>
''' Holds one row each for two reports, one of closed positions and one of account financial
''' standings, filled by setting raw values and ids and read back as display strings. Setting
''' UserId, and for closed positions PosCurrencyID, looks the id up in shared dictionaries such as
''' usersDictionary and symbolsDic and fills the name and policy labels; unmatched ids leave the
''' NoPrivNode or NoPrivPolicy resource defaults in place. Closed-position prices are rounded
''' through the row's currency only once PosCurrencyID has resolved it. Standing amounts are stored
''' after MathRound to two digits, and the String properties format them through FormatMoney,
''' FormatAmount or FormatCustomDigits. The total columns also read the shared
''' lastReportedWithTotals flag.
''' </summary>
Public Class NetClosedPositionsReportItem


#Region "Members"

    ''' <summary>
    ''' Backing field for PosCurrencyID; it starts at 0, so assigning 0 never runs the symbol
    ''' lookup.
    ''' </summary>
    Private _posCurrencyId As Long

    Private _closeDate As Date
    Private _userId As Long
    Private _formattedDateTime As String
    ''' <summary>
    ''' Symbol resolved from PosCurrencyID; it stays Nothing until a known id is set, and while it
    ''' is Nothing the price properties store and return values without formatting.
    ''' </summary>
    Private _currency As Currency
    ''' <summary>
    ''' Multipliers chosen in the UserId setter from the logged dealer's policy; both start at 1 for
    ''' rows whose user is never found.
    ''' </summary>
    Private firstPercentageVal As Decimal = 1
    Private secondPercentageVal As Decimal = 1

#End Region

#Region "Properties"

    Public Property UserId As Long
        Get

            Return _userId

        End Get
        Set(value As Long)

            ' An unchanged id skips every dictionary lookup below; because _userId starts at 0,
            ' assigning 0 leaves every label at its resource default.
            If value = _userId Then Exit Property
            _userId = value

            ' sanity check
            If Not usersDictionary Is Nothing AndAlso usersDictionary.ContainsKey(_userId) Then

                Username = usersDictionary(_userId).GetUsername
                Account = GetUserNodeName(_userId, False, True)
                Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)

                ' Each policy name is filled only when the user's policy id is in the matching
                ' permissioned dictionary; otherwise NoPrivPolicy stays.
                If Not permessionedClientGenericPoliciesDicc Is Nothing AndAlso permessionedClientGenericPoliciesDicc.ContainsKey(usersDictionary(_userId).GenericPolicyId) Then
                    GenPolicy = permessionedClientGenericPoliciesDicc(usersDictionary(_userId).GenericPolicyId).PolicyName
                End If

                If Not permessionedClientCurrenciesPoliciesDicc Is Nothing AndAlso permessionedClientCurrenciesPoliciesDicc.ContainsKey(usersDictionary(_userId).CurrenciesPolicyId) Then
                    CurPolicy = permessionedClientCurrenciesPoliciesDicc(usersDictionary(_userId).CurrenciesPolicyId).PolicyName
                End If

                ' The flags are tested in order 1 to 4 and the first true one wins; each branch
                ' turns a pair of percentage levels into fractions, e.g. with
                ' CanControlPercentage2 and levels 40 and 25 the values become 0.4 and 0.25.
                If loggedDealerGenericPolicy.CanControlPercentage1 Then
                    firstPercentageVal = 1
                    secondPercentageVal = (usersDictionary(_userId).PercentageLevel1 / 100)
                ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                    firstPercentageVal = (usersDictionary(_userId).PercentageLevel1 / 100)
                    secondPercentageVal = (usersDictionary(_userId).PercentageLevel2 / 100)
                ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                    firstPercentageVal = (usersDictionary(_userId).PercentageLevel2 / 100)
                    secondPercentageVal = (usersDictionary(_userId).PercentageLevel3 / 100)
                ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                    firstPercentageVal = (usersDictionary(_userId).PercentageLevel3 / 100)
                    secondPercentageVal = (usersDictionary(_userId).PercentageLevel4 / 100)
                Else
                    ' IIf evaluates both arguments before choosing, so PercentageLevel4 is read
                    ' even when EnablePercentageFeature is False and the result is then 1; the
                    ' second value is zero in this fallback.
                    firstPercentageVal = CDec(IIf(EnablePercentageFeature, (usersDictionary(_userId).PercentageLevel4 / 100), 1))
                    secondPercentageVal = Decimal.Zero
                End If
            End If

        End Set
    End Property

    Public Property PercentageValue As Decimal
    Public Property Count As Long
    Public ReadOnly Property Percentage As String
        Get
            ' Averages PercentageValue over Count, rounds to 2 digits and appends a percent sign,
            ' e.g. 150 over 2 gives 75 before the sign; Count must be nonzero, since Decimal
            ' division by zero raises DivideByZeroException.
            Return MathRound(PercentageValue / Count, 2, False) & "%"
        End Get
    End Property
    ''' <summary>
    ''' These labels are what the report shows until UserId or PosCurrencyID finds a matching entry.
    ''' </summary>
    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property GenPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Public Property CurPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property CurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property PosType As General.NewPosition_Enum

    Public Property PosCurrencyID As Long
        Get
            Return _posCurrencyId

        End Get
        Set(value As Long)
            ' An unchanged id keeps the already resolved currency and names.
            If value = _posCurrencyId Then Exit Property
            _posCurrencyId = value

            ' sanity check
            If Not symbolsDic Is Nothing AndAlso symbolsDic.ContainsKey(_posCurrencyId) Then
                ' The resolved symbol is kept so the price properties can format to its digits.
                _currency = symbolsDic(_posCurrencyId)
                CurrencyName = symbolsDic(_posCurrencyId).CurrencyName

                ' The parent name is set only when ParentId is also present in symbolsDic;
                ' otherwise NoPrivNode remains.
                If symbolsDic.ContainsKey(_currency.ParentId) Then
                    ParentCurrencyName = symbolsDic(_currency.ParentId).CurrencyName
                End If
            End If

        End Set
    End Property

    Private _CloseAmount As Decimal
    Public Property CloseAmount As Decimal
        Get
            Return _CloseAmount
        End Get
        Set(value As Decimal)
            _CloseAmount = value
        End Set
    End Property
    ''' <summary>
    ''' Position amounts go through FormatAmount, while commissions and profit below go through
    ''' FormatMoney.
    ''' </summary>
    Public ReadOnly Property CloseAmountString As String
        Get
            Return FormatAmount(CloseAmount)
        End Get
    End Property

    Private _openPrice As Decimal
    Public Property OpenPrice As Decimal
        Get
            ' Without a resolved currency the raw value is returned; otherwise the value is
            ' formatted to the currency's average-price digits and parsed back with Val, which
            ' recognizes only a period as decimal separator and returns a Double that is then
            ' converted to Decimal.
            If _currency Is Nothing Then
                Return _openPrice
            End If
            Return Val(_currency.FormatAvgPriceDigits(_openPrice))
        End Get
        Set(value As Decimal)
            ' Compared with the stored value, which may already be rounded; if PosCurrencyID is
            ' set after this, the stored value stays unrounded but the getter still rounds it on
            ' every read.
            If value = _openPrice Then Exit Property
            If _currency Is Nothing Then
                _openPrice = value
            Else
                _openPrice = Val(_currency.FormatAvgPriceDigits(value))
            End If
        End Set
    End Property

    Private _closePrice As Decimal
    Public Property ClosePrice As Decimal
        Get
            ' Same rounding rule as OpenPrice, applied on both read and write.
            If _currency Is Nothing Then
                Return _closePrice
            End If
            Return Val(_currency.FormatAvgPriceDigits(_closePrice))
        End Get
        Set(value As Decimal)
            If value = _closePrice Then Exit Property
            If _currency Is Nothing Then
                _closePrice = value
            Else
                _closePrice = Val(_currency.FormatAvgPriceDigits(value))
            End If
        End Set
    End Property

    Private _closeRefCurrencyPrice As Decimal
    Public Property CloseRefCurrencyPrice As Decimal
        Get
            ' Same rounding rule as OpenPrice, so the reference price shows the position
            ' currency's digits.
            If _currency Is Nothing Then
                Return _closeRefCurrencyPrice
            End If
            Return Val(_currency.FormatAvgPriceDigits(_closeRefCurrencyPrice))
        End Get
        Set(value As Decimal)
            If value = _closeRefCurrencyPrice Then Exit Property
            If _currency Is Nothing Then
                _closeRefCurrencyPrice = value
            Else
                _closeRefCurrencyPrice = Val(_currency.FormatAvgPriceDigits(value))
            End If
        End Set
    End Property


    Private _CloseCommission As Decimal
    Public Property CloseCommission As Decimal
        Get
            Return _CloseCommission
        End Get
        Set(value As Decimal)
            _CloseCommission = value
        End Set
    End Property
    Public ReadOnly Property CloseCommissionString As String
        Get
            ' The sign is flipped for display, so a stored commission of 3.5 is formatted as -3.5.
            Return FormatMoney(CloseCommission * -1)
        End Get
    End Property


    Private _OpenPosAmount As Decimal
    Public Property OpenPosAmount As Decimal
        Get
            Return _OpenPosAmount
        End Get
        Set(value As Decimal)
            _OpenPosAmount = value
        End Set
    End Property
    Public ReadOnly Property OpenPosAmountString As String
        Get
            Return FormatAmount(OpenPosAmount)
        End Get
    End Property

    Private _OpenCommission As Decimal
    Public Property OpenCommission As Decimal
        Get
            Return _OpenCommission
        End Get
        Set(value As Decimal)
            _OpenCommission = value
        End Set
    End Property
    Public ReadOnly Property OpenCommissionString As String
        Get
            ' Sign flipped for display like CloseCommissionString.
            Return FormatMoney(OpenCommission * -1)
        End Get
    End Property

    Private _CloseProfit As Decimal
    Public Property CloseProfit As Decimal
        Get
            Return _CloseProfit
        End Get
        Set(value As Decimal)
            _CloseProfit = value
        End Set
    End Property
    Public ReadOnly Property CloseProfitString As String
        Get
            ' Profit is negated before formatting, so a stored profit of 20 displays as -20 and a
            ' loss of -20 displays as 20.
            Return FormatMoney(CloseProfit * -1)
        End Get
    End Property
#End Region

End Class

''' <summary>
''' Row of the financial standings report: setting UserId fills the account labels, and every amount
''' setter stores a value rounded to two digits.
''' </summary>
Public Class NetFinancialStandingsReportItem

#Region "Members"

    Private _userId As Long
    Private _balance As Decimal
    Private _credit As Decimal
    Private _usedMargin As Decimal
    Private _currentPl As Decimal
    Private _equity As Decimal
    Private _freeMargin As Decimal
    Private _marginLevel As Decimal
    Private _assetsValue As Decimal
    Private _assetsValueBR As Decimal
    Private _assetsValueSB As Decimal
    Private _totalOpenCommission As Decimal
    Private _totalCloseCommission As Decimal
    Private _totalCloseProfit As Decimal
#End Region

#Region "Properties"
    Public Property UserId As Long
        Get

            Return _userId

        End Get
        Set(value As Long)

            ' An unchanged id skips the lookups; id 0 leaves Name, Username and Parent at
            ' NoPrivNode and AccountId at 0.
            If value = _userId Then Exit Property
            _userId = value

            ' sanity check
            If Not usersDictionary Is Nothing AndAlso usersDictionary.ContainsKey(_userId) Then

                Username = usersDictionary(_userId).GetUsername
                AccountId = usersDictionary(_userId).AccountId
                Name = GetUserNodeName(_userId, False, False)
                ' Parent is resolved only when the parent id is itself a known user; otherwise it
                ' is explicitly reset to NoPrivNode, which also clears a name left from an earlier
                ' UserId.
                If usersDictionary.ContainsKey(usersDictionary(_userId).ParentId) Then
                    Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, False)
                Else
                    Parent = My.Resources.GeneralStrings.NoPrivNode
                End If
            End If

        End Set
    End Property
    Public Property Name As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property AccountId As Long
    Public Property Balance As Decimal
        Get
            Return _balance
        End Get
        Set(value As Decimal)
            If value = _balance Then Exit Property
            ' Each amount setter skips unchanged values and stores MathRound with 2 digits, so the
            ' getters simply return the stored value.
            _balance = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property BalanceString
        Get
            Return FormatMoney(Balance)
        End Get
    End Property
    Public Property CurrentPL As Decimal
        Get
            Return _currentPl
        End Get
        Set(value As Decimal)
            If value = _currentPl Then Exit Property
            _currentPl = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property CurrentPLString
        Get
            Return FormatMoney(CurrentPL)
        End Get
    End Property
    Public Property AssetsValue As Decimal
        Get
            Return _assetsValue
        End Get
        Set(value As Decimal)
            If value = _assetsValue Then Exit Property
            _assetsValue = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property AssetsValueString As Decimal
        Get
            Return FormatMoney(AssetsValue)
        End Get
    End Property
    Public Property AssetsValueBR As Decimal
        Get
            Return _assetsValueBR
        End Get
        Set(value As Decimal)
            If value = _assetsValueBR Then Exit Property
            _assetsValueBR = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property AssetsValueBRString As Decimal
        Get
            Return FormatMoney(AssetsValueBR)
        End Get
    End Property
    Public Property AssetsValueSB As Decimal
        Get
            Return _assetsValueSB
        End Get
        Set(value As Decimal)
            If value = _assetsValueSB Then Exit Property
            _assetsValueSB = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property AssetsValueSBString As Decimal
        Get
            Return FormatMoney(AssetsValueSB)
        End Get
    End Property

    ''' <summary>
    ''' OriginalCredit and Credit use separate backing fields and are set independently; neither is
    ''' computed from the other.
    ''' </summary>
    Public Property OriginalCredit As Decimal
        Get
            Return _credit
        End Get
        Set(value As Decimal)
            If value = _credit Then Exit Property
            _credit = MathRound(value, 2, False)
        End Set
    End Property
    Private _firstCredit As Decimal
    Public Property Credit As Decimal
        Get
            ' Rounded again on read even though the setter already stored a rounded value.
            Return MathRound(_firstCredit, 2, False)
        End Get
        Set(value As Decimal)
            If value = _firstCredit Then Exit Property
            _firstCredit = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property CreditString
        Get
            Return FormatMoney(Credit)
        End Get
    End Property
    ''' <summary>
    ''' The BR and SB credit and equity parts each have their own field and are not summed into
    ''' Credit or Equity by this class.
    ''' </summary>
    Private _creditBR As Decimal
    Public Property CreditBR As Decimal
        Get
            Return _creditBR
        End Get
        Set(value As Decimal)
            If value = _creditBR Then Exit Property
            _creditBR = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property CreditBRString
        Get
            Return FormatMoney(CreditBR)
        End Get
    End Property
    Private _creditSB As Decimal
    Public Property CreditSB As Decimal
        Get
            Return _creditSB
        End Get
        Set(value As Decimal)
            If value = _creditSB Then Exit Property
            _creditSB = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property CreditSBString
        Get
            Return FormatMoney(CreditSB)
        End Get
    End Property
    ''' <summary>
    ''' Like OriginalCredit, OriginalEquity has its own field and does not follow Equity.
    ''' </summary>
    Public Property OriginalEquity As Decimal
        Get
            Return _equity
        End Get
        Set(value As Decimal)
            If value = _equity Then Exit Property
            _equity = MathRound(value, 2, False)
        End Set
    End Property
    Private _firstEquity As Decimal
    Public Property Equity As Decimal
        Get
            ' Rounded on read as well as on write, matching Credit.
            Return MathRound(_firstEquity, 2, False)
        End Get
        Set(value As Decimal)
            If value = _firstEquity Then Exit Property
            _firstEquity = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property EquityString
        Get
            Return FormatMoney(Equity)
        End Get
    End Property
    Private _equityBR As Decimal
    Public Property EquityBR As Decimal
        Get
            Return _equityBR
        End Get
        Set(value As Decimal)
            If value = _equityBR Then Exit Property
            _equityBR = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property EquityBRString
        Get
            Return FormatMoney(EquityBR)
        End Get
    End Property
    Private _equitySB As Decimal
    Public Property EquitySB As Decimal
        Get
            Return _equitySB
        End Get
        Set(value As Decimal)
            If value = _equitySB Then Exit Property
            _equitySB = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property EquitySBString
        Get
            Return FormatMoney(EquitySB)
        End Get
    End Property

    Public Property UsedMargin As Decimal
        Get
            Return _usedMargin
        End Get
        Set(value As Decimal)
            If value = _usedMargin Then Exit Property
            _usedMargin = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property UsedMarginString
        Get
            Return FormatMoney(UsedMargin)
        End Get
    End Property
    Public Property FreeMargin As Decimal
        Get
            Return _freeMargin
        End Get
        Set(value As Decimal)
            If value = _freeMargin Then Exit Property
            _freeMargin = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property FreeMarginString
        Get
            Return FormatMoney(FreeMargin)
        End Get
    End Property
    Public Property MarginLevel As Decimal
        Get
            Return _marginLevel
        End Get
        Set(value As Decimal)
            If value = _marginLevel Then Exit Property
            _marginLevel = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property MarginLevelString
        Get
            ' Margin level uses FormatCustomDigits with 2 digits rather than FormatMoney.
            Return FormatCustomDigits(MarginLevel, 2)
        End Get
    End Property

    Public Property PercentageValue As Decimal
    Public Property Count As Long

    ''' <summary>
    ''' Same averaging as the closed-positions row; a zero Count raises DivideByZeroException.
    ''' </summary>
    Public ReadOnly Property Percentage As String
        Get
            Return MathRound(PercentageValue / Count, 2, False) & "%"
        End Get
    End Property
    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property TotalOpenCommission As Decimal
        Get
            Return _totalOpenCommission
        End Get
        Set(value As Decimal)
            If value = _totalOpenCommission Then Exit Property
            _totalOpenCommission = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalOpenCommissionString
        Get
            ' lastReportedWithTotals is shared and read at display time, so changing it switches
            ' the three total columns of every row to "N/A" without touching the stored totals.
            If Not lastReportedWithTotals Then Return "N/A"
            Return FormatMoney(TotalOpenCommission)
        End Get
    End Property

    Public Property TotalCloseCommission As Decimal
        Get
            Return _totalCloseCommission
        End Get
        Set(value As Decimal)
            If value = _totalCloseCommission Then Exit Property
            _totalCloseCommission = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalCloseCommissionString
        Get
            ' Same shared flag check as TotalOpenCommissionString.
            If Not lastReportedWithTotals Then Return "N/A"
            Return FormatMoney(TotalCloseCommission)
        End Get
    End Property

    Public Property TotalCloseProfit As Decimal
        Get
            Return _totalCloseProfit
        End Get
        Set(value As Decimal)
            If value = _totalCloseProfit Then Exit Property
            _totalCloseProfit = MathRound(value, 2, False)
        End Set
    End Property
    Public ReadOnly Property TotalCloseProfitString
        Get
            ' Same shared flag check; the stored profit is kept and shows again once the flag is
            ' True.
            If Not lastReportedWithTotals Then Return "N/A"
            Return FormatMoney(TotalCloseProfit)
        End Get
    End Property
#End Region
End Class
