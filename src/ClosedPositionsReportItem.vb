' Two plain data classes live here: OpenPositionClone, whose open amount is computed from its
' stored amounts, and ClosedPositionsReportItem, one row of the closed positions report filled
' through the JsonProperty names. The setters of UserId and PosCurrencyID look values up in shared
' dictionaries (usersDictionary, the policy dictionaries, symbolsDic) to fill display columns,
' percentages and the cached currency. Those dictionaries and loggedDealerGenericPolicy must be
' loaded before the values are assigned, because each setter looks them up once, on a change of
' value. The date setters fill the formatted strings, and the price getters format through the
' cached currency.
Imports System.ComponentModel
Imports Newtonsoft.Json

Public Class OpenPositionClone

    Property PosId() As String
    Property PosAmount() As Decimal
    Property PosClosedAmount() As Decimal
    ''' <summary>
    ''' Recomputed on every read and rounded to two decimals through MathRound, so an amount of 10.5
    ''' with 3.25 closed gives 7.25.
    ''' </summary>
    ReadOnly Property PosOpenAmount() As Decimal
        Get
            Return MathRound(PosAmount - PosClosedAmount, 2, True)
        End Get
    End Property
    Property PosComment() As String
    Property PosOpenCommission() As Decimal
    Property PosCurrencyId() As Long
    Property PosDate() As Date
    Property PosPrice() As Decimal
    Property PosCurrentPrice() As Decimal
    Property PosRefCurrentPrice() As Decimal
    Property UserCurrencyBidPrice() As Decimal
    Property refCurrencyPrice() As Decimal
    Property PosType() As General.NewPosition_Enum
    Property PosCurrencyName() As String
    Property PosPnL() As Decimal
    Property PosValue() As Decimal
    Property PosRequiredMargin() As Decimal

End Class
''' <summary>
''' Closed positions report line items
''' </summary>
Public Class ClosedPositionsReportItem
    Implements IDisposable

    ''' <summary>
    ''' Both factors start at 1.0 and keep that value unless the UserId setter finds the user in
    ''' usersDictionary.
    ''' </summary>
    Private firstPercentageVal As Decimal = 1.0
    Private secondPercentageVal As Decimal = 1.0

    Private _userId As Long
    Private _posCurrencyId As Long

    Private _closeDate As Date
    Private _openDate As Date
    Private _formattedDateTime As String
    Private _formattedOpenDateTime As String

    Private _currency As Currency

#Region " Additional Columns "

    ''' <summary>
    ''' These column texts start as the NoPriv resource strings. They keep those values when the
    ''' user or policy is missing from the lookup dictionaries.
    ''' </summary>
    Private _Parent As String = My.Resources.GeneralStrings.NoPrivNode
    Property Parent() As String
        Get
            Return _Parent
        End Get
        Set(value As String)
            _Parent = value
        End Set
    End Property

    Private _GenPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Property GenPolicy() As String
        Get
            Return _GenPolicy
        End Get
        Set(value As String)
            _GenPolicy = value
        End Set
    End Property

    Private _CurPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Property CurPolicy() As String
        Get
            Return _CurPolicy
        End Get
        Set(value As String)
            _CurPolicy = value
        End Set
    End Property

    Private _Account As String = My.Resources.GeneralStrings.NoPrivNode
    Property Account() As String
        Get
            Return _Account
        End Get
        Set(value As String)
            _Account = value
        End Set
    End Property

    Private _Username As String = My.Resources.GeneralStrings.NoPrivNode
    Property Username() As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property

    Private _CurrencyName As String
    Private _ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode

    Private _TicketID As Long
    Private _PosType As General.NewPosition_Enum

#End Region

#Region " JSON "

    <JsonProperty("userID")>
    Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' The setter only acts when the value changes, so assigning the default 0 does nothing
            ' and the placeholder columns stay. A dictionary loaded later does not refill a row
            ' whose id is already set.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing Then
                    If usersDictionary.ContainsKey(_userId) Then
                        Username = usersDictionary(_userId).GetUsername
                        Account = GetUserNodeName(_userId, False, True)
                        Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)

                        ' Each policy name is copied only when its dictionary exists and holds the
                        ' user's policy id; otherwise the NoPrivPolicy text remains.
                        If permessionedClientGenericPoliciesDicc IsNot Nothing AndAlso permessionedClientGenericPoliciesDicc.ContainsKey(usersDictionary(_userId).GenericPolicyId) Then GenPolicy = permessionedClientGenericPoliciesDicc(usersDictionary(_userId).GenericPolicyId).PolicyName
                        If permessionedClientCurrenciesPoliciesDicc IsNot Nothing AndAlso permessionedClientCurrenciesPoliciesDicc.ContainsKey(usersDictionary(_userId).CurrenciesPolicyId) Then CurPolicy = permessionedClientCurrenciesPoliciesDicc(usersDictionary(_userId).CurrenciesPolicyId).PolicyName
                        ' The first CanControlPercentage flag that is true picks which pair of
                        ' user levels become the factors. For example, with CanControlPercentage2,
                        ' PercentageLevel1 = 80 and PercentageLevel2 = 50 give 0.8 and 0.5. With
                        ' no flag set, secondPercentageVal becomes Nothing, which for a Decimal is
                        ' 0, so Percentage shows 0%.
                        If loggedDealerGenericPolicy.CanControlPercentage1 Then
                            firstPercentageVal = 1.0
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                        ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                            firstPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100
                            secondPercentageVal = usersDictionary(_userId).PercentageLevel4 / 100
                        Else
                            firstPercentageVal = If(EnablePercentageFeature, usersDictionary(_userId).PercentageLevel4 / 100, 1)
                            secondPercentageVal = Nothing
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PercentageValue() As Decimal
        Get
            ' The second factor is scaled back to a percentage with two digits, so 0.5 becomes 50.
            Return FormatCustomDigits(secondPercentageVal * 100, 2)
        End Get
    End Property

    Public ReadOnly Property Percentage() As String
        Get
            ' This is the display text built from PercentageValue; 50 becomes "50%".
            Return PercentageValue & "%"
        End Get
    End Property

    <JsonProperty("currencyName")>
    Property CurrencyName() As String
        Get
            Return _CurrencyName
        End Get
        Set(value As String)
            _CurrencyName = value
        End Set
    End Property

    Property ParentCurrencyName() As String
        Get
            Return _ParentCurrencyName
        End Get
        Set(value As String)
            _ParentCurrencyName = value
        End Set
    End Property

    <JsonProperty("ticketID")>
    Property TicketID() As Long
        Get
            Return _TicketID
        End Get
        Set(value As Long)
            _TicketID = value
        End Set
    End Property

    <JsonProperty("posType")>
    Property PosType() As General.NewPosition_Enum
        Get
            Return _PosType
        End Get
        Set(value As General.NewPosition_Enum)
            _PosType = value
        End Set
    End Property

    <JsonProperty("openTicketID")>
    Property OpenTicketID() As Long


    <JsonProperty("posCurrencyID")>
    Property PosCurrencyID() As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            If value <> _posCurrencyId Then
                _posCurrencyId = value
                ' The found currency is cached in _currency for the price getters. A code not
                ' found in symbolsDic leaves the names and the cache untouched.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_posCurrencyId) Then
                    _currency = symbolsDic(_posCurrencyId)
                    ' A name already given is kept. In VB an unset (Nothing) name also compares
                    ' equal to "", so it gets filled from the symbol as well.
                    If Me.CurrencyName = "" Then
                        Me.CurrencyName = symbolsDic(_posCurrencyId).CurrencyName
                    End If
                    ' The parent name is set only when the currency's ParentId is itself a key in
                    ' symbolsDic; otherwise it keeps the NoPriv placeholder.
                    If symbolsDic.ContainsKey(_currency.ParentId) Then
                        Me.ParentCurrencyName = symbolsDic(_currency.ParentId).CurrencyName
                    End If
                End If
            End If
        End Set
    End Property

    <JsonProperty("closeDate")>
    Property CloseDate() As Date
        Get
            Return _closeDate
        End Get
        Set(value As Date)
            ' The display string is rebuilt only when the date changes. A row whose date stays at
            ' the default Date therefore keeps FormattedDateTime as Nothing.
            If value <> _closeDate Then
                _closeDate = value
                FormattedDateTime = FormatSystemDateTime(_closeDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <JsonProperty("openDate")>
    Property OpenDate() As Date
        Get
            Return _openDate
        End Get
        Set(value As Date)
            If value <> _openDate Then
                _openDate = value
                FormattedOpenDateTime = FormatSystemDateTime(_openDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    <JsonProperty("closeAmount")>
    Property CloseAmount() As Decimal

    ReadOnly Property CloseAmountString As String
        Get
            Return FormatAmount(CloseAmount)
        End Get
    End Property

    Private _openPrice As Decimal

    <JsonProperty("openPrice")>
    Property OpenPrice() As Decimal
        Get
            ' Without a cached currency the raw price is returned. Otherwise it goes through
            ' FormatPriceDigits, so the value read back depends on whether PosCurrencyID was
            ' already set.
            If _currency Is Nothing Then
                Return _openPrice
            Else
                Return _currency.FormatPriceDigits(_openPrice)
            End If
        End Get
        Set(value As Decimal)
            If value <> _openPrice Then
                _openPrice = value
            End If
        End Set
    End Property

    Private _closePrice As Decimal

    <JsonProperty("closePrice")>
    Property ClosePrice() As Decimal
        Get
            ' This follows the same rule as OpenPrice: the value is formatted by the cached
            ' currency when one exists.
            If _currency Is Nothing Then
                Return _closePrice
            Else
                Return _currency.FormatPriceDigits(_closePrice)
            End If
        End Get
        Set(value As Decimal)
            If value <> _closePrice Then
                _closePrice = value
            End If
        End Set
    End Property

    Private _closeRefCurrencyPrice As Decimal

    <JsonProperty("closeRefCurrencyPrice")>
    Property CloseRefCurrencyPrice() As Decimal
        Get
            ' This follows the same rule as OpenPrice, applied to the reference currency close
            ' price.
            If _currency Is Nothing Then
                Return _closeRefCurrencyPrice
            Else
                Return _currency.FormatPriceDigits(_closeRefCurrencyPrice)
            End If
        End Get
        Set(value As Decimal)
            If value <> _closeRefCurrencyPrice Then
                _closeRefCurrencyPrice = value
            End If
        End Set
    End Property
    <JsonProperty("closeCommission")>
    Property CloseCommission() As Decimal

    ReadOnly Property CloseCommissionString As String
        Get
            ' The sign is flipped so the commission shows as a cost; 2.5 is displayed as -2.5.
            Return FormatMoney(CloseCommission * -1)
        End Get
    End Property
    <JsonProperty("openPosAmount")>
    Property OpenPosAmount() As Decimal

    ReadOnly Property OpenPosAmountString As String
        Get
            Return FormatAmount(OpenPosAmount)
        End Get
    End Property
    <JsonProperty("openCommission")>
    Property OpenCommission() As Decimal
    ReadOnly Property OpenCommissionString As String
        Get
            ' The open commission is pro-rated by the share of the position that was closed. For
            ' example, a commission of 10 on an open amount of 1000 with 250 closed gives -10 ×
            ' 0.25 = -2.5. An OpenPosAmount of 0 makes the Decimal division throw
            ' DivideByZeroException.
            Return FormatMoney((OpenCommission * -1) * (CloseAmount / OpenPosAmount))
        End Get
    End Property

    <JsonProperty("closeComment")>
    Property CloseComment() As String

    Property FormattedDateTime() As String
        Get
            Return _formattedDateTime
        End Get
        Set(value As String)
            ' This is normally assigned only by the CloseDate setter; it stores the value only
            ' when it differs from the current one.
            If value <> _formattedDateTime Then _formattedDateTime = value
        End Set
    End Property

    Property FormattedOpenDateTime() As String
        Get
            Return _formattedOpenDateTime
        End Get
        Set(value As String)
            ' This is normally assigned only by the OpenDate setter, with the same
            ' store-on-difference rule.
            If value <> _formattedOpenDateTime Then _formattedOpenDateTime = value
        End Set
    End Property

    <JsonProperty("closeProfit")>
    Property CloseProfit() As Decimal

    ReadOnly Property CloseProfitString As String
        Get
            Return FormatMoney(CloseProfit)
        End Get
    End Property

    <JsonProperty("clientTelePass")>
    Property ClientTelePass() As String

#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    ''' <summary>
    ''' Dispose only marks the item disposed, because the class holds no handles; SuppressFinalize
    ''' is part of the standard pattern.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Repeated calls are harmless: after the first call the flag stays True, and the disposing
    ''' argument is not used.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
