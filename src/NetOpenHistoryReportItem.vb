' Holds one row of a net-open-position history report. Setting UserId fills the account, parent
' and policy names from the shared user and policy dictionaries, and setting PosCurrencyID caches
' the Currency from symbolsDic. The cached currency drives price rounding, the live price and its
' formatting. Amounts, commission, PnL and value are stored as given and only formatted here. Set
' PosCurrencyID before reading prices so the currency's digit rules apply.
Imports System.ComponentModel
Imports ArkFormatters

Public Class NetOpenHistoryReportItem


    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Because the lookups run only on change, leaving UserId at 0 keeps every name at its
            ' placeholder default.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Username = usersDictionary(_userId).GetUsername
                    Me.Account = GetUserNodeName(_userId, False, True)
                    Me.Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)

                    ' Each policy name is filled only if its id is present in the permissioned
                    ' dictionary. Otherwise it stays at the NoPrivPolicy text.
                    If permessionedClientGenericPoliciesDicc IsNot Nothing AndAlso permessionedClientGenericPoliciesDicc.ContainsKey(usersDictionary(_userId).GenericPolicyId) Then
                        GenPolicy = permessionedClientGenericPoliciesDicc(usersDictionary(_userId).GenericPolicyId).PolicyName
                    End If
                    If permessionedClientCurrenciesPoliciesDicc IsNot Nothing AndAlso permessionedClientCurrenciesPoliciesDicc.ContainsKey(usersDictionary(_userId).CurrenciesPolicyId) Then
                        CurPolicy = permessionedClientCurrenciesPoliciesDicc(usersDictionary(_userId).CurrenciesPolicyId).PolicyName
                    End If
                    ' The first true CanControlPercentage flag picks which adjacent pair of
                    ' PercentageLevel values becomes the two factors, each divided by 100.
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
                        firstPercentageVal = IIf(EnablePercentageFeature, (usersDictionary(_userId).PercentageLevel4 / 100), 1)
                        secondPercentageVal = 0
                    End If
                End If
            End If
        End Set
    End Property
    Private _userId As Long
    Private firstPercentageVal As Decimal = 1
    Private secondPercentageVal As Decimal = 1

    Public Property PercentageValue As Decimal
    Public Property Count As Long
    Public ReadOnly Property Percentage As String
        Get
            ' This is an average: the accumulated PercentageValue divided by Count, rounded to two
            ' places, with "%" appended. Example: 150 over 2 rows gives 75 followed by "%". Count
            ' must be nonzero, because Decimal division by zero throws.
            Return mGeneral.MathRound(PercentageValue / Count, 2, False) & "%"
        End Get
    End Property

    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property GenPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy

    Public Property CurPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy


    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode


    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode


    Public Property ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode

    Public Property PosCurrencyID As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            If value <> _posCurrencyId Then
                _posCurrencyId = value
                ' _currency stays Nothing if the id is unknown, which makes the price getters fall
                ' back as described below. CurrencyName is not filled here.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_posCurrencyId) Then
                    _currency = symbolsDic(_posCurrencyId)
                    ' ParentCurrencyName is set only when the currency's ParentId is also a known
                    ' symbol.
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
    Public ReadOnly Property OpenAmountString
        Get
            Return FormatAmount(OpenAmount)
        End Get
    End Property

    Public Property CloseAmount As Decimal
    Public ReadOnly Property CloseAmountString
        Get
            Return FormatAmount(CloseAmount)
        End Get
    End Property
    Public Property PosPrice As Decimal
        Get
            ' Without a currency, the raw stored price is returned. With one, it is re-rounded on
            ' every read, so a price stored before PosCurrencyID was set still shows the
            ' currency's precision.
            If _currency Is Nothing Then
                Return _price
            Else
                Return CDec(Val(_currency.FormatAvgPriceDigits(_price)))
            End If
        End Get
        Set(ByVal value As Decimal)
            If value <> _price Then
                If _currency Is Nothing Then
                    _price = value
                Else
                    ' The value is formatted to the currency's average-price digits and parsed
                    ' back with Val, so the stored decimal keeps only that many places.
                    _price = CDec(Val(_currency.FormatAvgPriceDigits(value)))
                End If

            End If
        End Set
    End Property
    Private _price As Decimal


    Public Property PosType As NewPosition_Enum


    Public Property OpenCommission As Decimal
    Public Property CurrencyName As String
    Public ReadOnly Property openCommissionString As String
        Get
            ' Commission is shown with its sign flipped, so a positive charge appears negative.
            Return FormatMoney(OpenCommission * -1)
        End Get
    End Property

    Public Property posPnl As Decimal
    Public ReadOnly Property posPnlString
        Get
            Return FormatMoney(posPnl)
        End Get
    End Property
    ''' <summary>
    ''' Buy positions read the source bid and all other types read the source ask. With no currency
    ''' the result is 0.
    ''' </summary>
    Public ReadOnly Property posCurrentPrice As Decimal
        Get
            If _currency Is Nothing Then
                Return 0
            Else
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
                ' Uses the currency's normal price digits, not the average-price digits that
                ' PosPrice uses.
                Return _currency.FormatPriceDigits(posCurrentPrice)
            End If

        End Get

    End Property

    Public Property posValue As Decimal
    Public ReadOnly Property posValueString
        Get
            Return FormatMoney(posValue)
        End Get
    End Property
End Class
