' Represents one row of an open-position history report, filled from JSON and enriched from shared
' lookup tables. The UserId and PosCurrencyID setters pull names, policy names, percentage levels
' and the Currency object from usersDictionary, symbolsDic and the permissioned policy
' dictionaries. Those tables must already be loaded when the properties are assigned. The cached
' _currency then drives the calculated price, value and PnL properties, which return zero or blank
' when no currency matched. Calculated properties are recomputed on each read, while
' FormattedDateTime is stored when PosDate changes.
Imports Newtonsoft.Json
Public Class OpenHistoryReportItem
    Implements IDisposable

#Region "Members"
    Private _posCurrencyId As Long
    ''' <summary>
    ''' Both factors are fractions, so a level of 50 becomes 0.5. They keep their default of 1 until
    ''' the UserId setter finds the user.
    ''' </summary>
    Private firstPercentageVal As Decimal = 1D
    Private secondPercentageVal As Decimal = 1D
    Private _posDate As DateTime
    Private _userId As Long
    ''' <summary>
    ''' Set only when PosCurrencyID matches a key in symbolsDic. Otherwise it stays Nothing, which
    ''' makes the calculated members return 0 or blank.
    ''' </summary>
    Private _currency As Currency
    Private _price As Decimal
#End Region

#Region "Properties"

#Region "General"
    <JsonProperty("ticketID")>
    Public Property TicketID As Long
    <JsonProperty("userID")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' An assignment equal to the current value is ignored, so setting 0 on a new item does
            ' nothing and the display strings keep their NoPriv defaults. A user missing from
            ' usersDictionary also leaves them unchanged.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Me.Username = usersDictionary(_userId).GetUsername
                    Me.Account = GetUserNodeName(_userId, False, True)
                    Me.Parent = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)
                    ' Policy names are filled only when the permissioned dictionaries hold the
                    ' user's policy ids; otherwise NoPrivPolicy stays.
                    If permessionedClientGenericPoliciesDicc IsNot Nothing AndAlso
                        permessionedClientGenericPoliciesDicc.ContainsKey(usersDictionary(_userId).GenericPolicyId) Then
                        Me.GenPolicy = permessionedClientGenericPoliciesDicc(usersDictionary(_userId).GenericPolicyId).PolicyName
                    End If
                    If permessionedClientCurrenciesPoliciesDicc IsNot Nothing AndAlso
                        permessionedClientCurrenciesPoliciesDicc.ContainsKey(usersDictionary(_userId).CurrenciesPolicyId) Then
                        Me.CurPolicy = permessionedClientCurrenciesPoliciesDicc(usersDictionary(_userId).CurrenciesPolicyId).PolicyName
                    End If

                    ' The first CanControlPercentage flag that is set, checked from 1 to 4, picks
                    ' which adjacent pair of the user's percentage levels is used. For example,
                    ' with only CanControlPercentage2 set and levels 80 and 50, the factors become
                    ' 0.8 and 0.5 and Percentage shows 50.
                    If loggedDealerGenericPolicy.CanControlPercentage1 Then
                        firstPercentageVal = 1D
                        secondPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100D

                    ElseIf loggedDealerGenericPolicy.CanControlPercentage2 Then
                        firstPercentageVal = usersDictionary(_userId).PercentageLevel1 / 100D
                        secondPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100D

                    ElseIf loggedDealerGenericPolicy.CanControlPercentage3 Then
                        firstPercentageVal = usersDictionary(_userId).PercentageLevel2 / 100D
                        secondPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100D

                    ElseIf loggedDealerGenericPolicy.CanControlPercentage4 Then
                        firstPercentageVal = usersDictionary(_userId).PercentageLevel3 / 100D
                        secondPercentageVal = usersDictionary(_userId).PercentageLevel4 / 100D

                    Else
                        ' With no control flag the second factor is 0, so Percentage shows zero.
                        ' The first factor becomes level 4 / 100 only when EnablePercentageFeature
                        ' is on, and 1 otherwise.
                        firstPercentageVal = IIf(EnablePercentageFeature, usersDictionary(_userId).PercentageLevel4 / 100D, 1)
                        secondPercentageVal = 0
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PercentageValue As Decimal
        Get
            ' Converts the fraction back to a percent, so 0.5 gives 50, and passes it to
            ' FormatCustomDigits with 2 as the digits argument.
            Return mGeneral.FormatCustomDigits(secondPercentageVal * 100, 2)
        End Get
    End Property

    Public ReadOnly Property Percentage As String
        Get
            Return PercentageValue & "%"
        End Get
    End Property
    ''' <summary>
    ''' Display text defaults to the no-privilege resource strings and is replaced only by the
    ''' lookups in the UserId and PosCurrencyID setters.
    ''' </summary>
    Public Property Parent As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property GenPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Public Property CurPolicy As String = My.Resources.GeneralStrings.NoPrivPolicy
    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property Username As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property ParentCurrencyName As String = My.Resources.GeneralStrings.NoPrivNode
    <JsonProperty("posCurrencyID")>
    Public Property PosCurrencyID As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            If value <> _posCurrencyId Then
                _posCurrencyId = value
                ' If the new id is missing from symbolsDic, the previously cached _currency and
                ' names are kept.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_posCurrencyId) Then
                    _currency = symbolsDic(_posCurrencyId)
                    ' A non-empty CurrencyName is kept. An unset Nothing string compares equal to
                    ' "" in VB, so it is filled. If currencyName is assigned after posCurrencyID,
                    ' that value replaces the looked-up one.
                    If CurrencyName = "" Then
                        CurrencyName = symbolsDic(_posCurrencyId).CurrencyName
                    End If
                    ' The parent name is filled only when the currency's ParentId is itself a key
                    ' in symbolsDic.
                    If symbolsDic.ContainsKey(_currency.ParentId) Then
                        ParentCurrencyName = symbolsDic(_currency.ParentId).CurrencyName
                    End If
                End If
            End If
        End Set
    End Property
    Public Property FormattedDateTime As String
    <JsonProperty("posDate")>
    Public Property PosDate As DateTime
        Get
            Return _posDate
        End Get
        Set(value As DateTime)
            ' The formatted text is stored only on a change, so assigning the default DateTime to
            ' a new item leaves FormattedDateTime as Nothing.
            If DateTime.Compare(value, _posDate) <> 0 Then
                _posDate = value
                FormattedDateTime = FormatSystemDateTime(_posDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property
    <JsonProperty("openAmount")>
    Public Property OpenAmount As Decimal
    Public ReadOnly Property OpenAmountString As Object
        Get
            Return FormatAmount(OpenAmount)
        End Get
    End Property
    <JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal
    Public ReadOnly Property CloseAmountString As Object
        Get
            Return FormatAmount(CloseAmount)
        End Get
    End Property
    <JsonProperty("posPrice")>
    Public Property PosPrice As Decimal
        Get
            ' With a known currency the getter returns the price reduced to that currency's price
            ' digits. The PnL and value properties below read this formatted price, not the raw
            ' _price.
            If _currency Is Nothing Then
                Return _price
            Else
                Return _currency.FormatPriceDigits(_price)
            End If
        End Get
        Set(value As Decimal)
            If value <> _price Then
                _price = value
            End If
        End Set
    End Property
    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum
    <JsonProperty("openCommission")>
    Public Property OpenCommission As Decimal
    <JsonProperty("currencyName")>
    Public Property CurrencyName As String
    <JsonProperty("methodType")>
    Public Property MethodType As String
    <JsonProperty("policyCommType")>
    Public Property PolicyCommType As General.CommissionType_Enum
    <JsonProperty("policyCommValue")>
    Public Property PolicyCommValue As Decimal
    <JsonProperty("posComment")>
    Public Property PosComment As String

#End Region

#Region "Calculated"

    Public ReadOnly Property openCommissionString As String
        Get
            ' Negated, so a positive commission displays as a negative amount.
            Return FormatMoney(OpenCommission * -1)
        End Get
    End Property
    Public ReadOnly Property openCommissionPolicyString As String
        Get
            Dim commchar As String = GetCommissionCharacter(PolicyCommType)
            ' Blank when no commission was charged or when PolicyCommType is its zero value, since
            ' comparing an enum to Nothing tests for 0. Otherwise a value of 2.5 yields " @(2.5"
            ' plus the commission character and ")".
            Return IIf(OpenCommission = 0D, "", IIf(PolicyCommType = Nothing, "", String.Format(" @({0}{1})", PolicyCommValue, commchar)))
        End Get
    End Property
    Public ReadOnly Property posPnl As Decimal
        Get
            If _currency Is Nothing Then
                Return 0D
            End If
            ' Uses the full OpenAmount and ignores CloseAmount, unlike floatingPosPnl below.
            Return _currency.CalculatePnL(OpenAmount, PosPrice, PosType, False, -1D, -1D)
        End Get
    End Property
    Public ReadOnly Property posPnlString As Object
        Get
            Return FormatMoney(posPnl)
        End Get
    End Property
    Public ReadOnly Property floatingPosPnl As Decimal
        Get
            ' Only the still-open part counts: opened 5 and closed 2 gives 3 lots. A fully closed
            ' or over-closed position returns 0 without calling CalculatePnL.
            Dim openLots As Decimal = FormatAmount(OpenAmount - CloseAmount)
            If _currency Is Nothing Then
                Return 0D
            End If
            If openLots <= 0 Then Return 0D
            Return _currency.CalculatePnL(openLots, PosPrice, PosType, False, -1D, -1D)
        End Get
    End Property
    Public ReadOnly Property floatingPosPnlString As Object
        Get
            ' Only a positive floating PnL is shown; zero and losses give an empty string.
            If floatingPosPnl > 0 Then
                Return FormatMoney(floatingPosPnl)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property posCurrentPrice As Decimal
        Get
            If _currency Is Nothing Then
                Return 0D
            Else
                ' A Buy reads the currency's SourceBid and any other type reads its SourceAsk, the
                ' live side opposite to the position's own side.
                If PosType = General.NewPosition_Enum.Buy Then
                    Return _currency.SourceBid
                Else
                    Return _currency.SourceAsk
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property posCurrentPriceString As String
        Get
            If _currency Is Nothing Then Return ""
            Return _currency.FormatPriceDigits(posCurrentPrice)
        End Get
    End Property
    Public ReadOnly Property posValue As Decimal
        Get
            If _currency Is Nothing Then
                Return 0D
            End If
            ' Value of the full OpenAmount at the formatted PosPrice, or 0 with no currency.
            Return _currency.CalculateValue(OpenAmount, PosPrice, PosType)
        End Get
    End Property
    Public ReadOnly Property posValueString As Object
        Get
            Return FormatMoney(posValue)
        End Get
    End Property
#End Region

#End Region

#Region "Implementing IDisposable"
    ' Track whether Dispose has been called.
    Private _disposed As Boolean = False
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only records that disposal happened, and only the first time. No field is released and the
    ''' disposing argument is not read.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
