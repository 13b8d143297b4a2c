''' <summary>
''' A single row of a close-market-history report, filled from JSON through the Newtonsoft property
''' names and shown through read-only string properties. Setting UserId or CurrencyId looks the id
''' up in the shared dictionaries on mGeneral to fill Username, Account and a cached Currency, which
''' the price strings then use for digit formatting. Those dictionaries must be loaded before the
''' ids are assigned; otherwise the derived fields stay unset and the prices come back unformatted.
''' Amounts, commission and dates are formatted through mGeneral helpers each time they are read.
''' </summary>
Public Class CloseMarketHistoryReportItem
    Implements IDisposable

#Region "Dispose"

    ''' <summary>
    ''' Set on the first Dispose call, so that later calls change nothing; it is the only state that
    ''' disposal touches.
    ''' </summary>
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

#End Region

#Region "Properties"

    Public Sub New()

    End Sub


    <Newtonsoft.Json.JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' Returning early on an equal value skips the lookups. Because a new item starts at 0,
            ' assigning 0 never fills Username or Account.
            If (value = _userId) Then Return
            _userId = value
            ' The lookup runs only when the dictionary is loaded and holds the id. If the id is
            ' unknown, Username and Account keep whatever values they had before.
            If (mGeneral.usersDictionary IsNot Nothing) AndAlso (mGeneral.usersDictionary.ContainsKey(_userId)) Then
                Username = mGeneral.usersDictionary(_userId).GetUsername()
                Account = mGeneral.GetUserNodeName(_userId, , True)
            End If
        End Set
    End Property
    Dim _userId As Long

    Public Overloads Property Account As String
    Public Overloads Property Username As String

    <Newtonsoft.Json.JsonProperty("id")>
    Public Overloads Property Id As Long


    <Newtonsoft.Json.JsonProperty("marketOrderTypeId")>
    Public Property MarketOrderTypeId As General.NewPosition_Enum

    <Newtonsoft.Json.JsonProperty("currencyId")>
    Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If (value = _currencyId) Then Return
            _currencyId = value
            ' Same guard as UserId. If the id is missing from symbolsDic, the cached currency
            ' keeps its previous value or stays Nothing.
            If (mGeneral.symbolsDic IsNot Nothing) AndAlso (mGeneral.symbolsDic.ContainsKey(_currencyId)) Then
                currency = mGeneral.symbolsDic(_currencyId)
            End If
        End Set
    End Property
    Dim _currencyId As Long
    ''' <summary>
    ''' Read by the price string getters. While it is Nothing, they return the raw decimal instead
    ''' of a digit-formatted price.
    ''' </summary>
    Dim currency As Currency

    <Newtonsoft.Json.JsonProperty("currencyName")>
    Public Property CurrencyName As String

    <Newtonsoft.Json.JsonProperty("acceptedClosedPositionId")>
    Public Property AcceptedClosedPositionId As Long

    <Newtonsoft.Json.JsonProperty("openPositionId")>
    Public Property OpenPositionId As Long

    <Newtonsoft.Json.JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal
    Public ReadOnly Property ClosedAmountString As Decimal
        Get
            Return mGeneral.FormatAmount(CloseAmount)
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("requestedClosePrice")>
    Public Property RequestedClosePrice As Decimal
    Public ReadOnly Property RequestedPriceString As String
        Get
            If ((Not IsNumeric(RequestedClosePrice))) Then Return "" 'employee price
            If currency Is Nothing Then
                ' A zero price renders as an empty string. For example, 0 gives "", while 1.2345
                ' with no currency gives "1.2345". IIf evaluates both branches, so the formatting
                ' call also runs when the price is zero.
                Return IIf(Val(RequestedClosePrice) = 0, "", RequestedClosePrice)
            Else
                Return IIf(Val(RequestedClosePrice) = 0, "", currency.FormatPriceDigits(RequestedClosePrice))
            End If
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("acceptedClosePrice")>
    Public Property AcceptedClosePrice As Decimal
    Public ReadOnly Property AcceptedPriceString As String
        Get
            ' A zero accepted price is returned as an empty string before any currency formatting
            ' is tried.
            If ((Not IsNumeric(AcceptedClosePrice)) OrElse AcceptedClosePrice = 0) Then Return "" 'employee price
            If currency Is Nothing Then
                Return AcceptedClosePrice
            Else
                Return currency.FormatPriceDigits(AcceptedClosePrice)
            End If
        End Get
    End Property


    <Newtonsoft.Json.JsonProperty("closeRefCurrencyPrice")>
    Public Property CloseRefCurrencyPrice As Decimal
    Public ReadOnly Property CloseRefCurrencyPriceString As String
        Get
            If ((Not IsNumeric(CloseRefCurrencyPrice))) Then Return "" 'employee price
            If currency Is Nothing Then
                ' Uses the same zero-to-empty and currency-fallback rules as the requested price.
                Return IIf(Val(CloseRefCurrencyPrice) = 0, "", CloseRefCurrencyPrice)
            Else
                Return IIf(Val(CloseRefCurrencyPrice) = 0, "", currency.FormatPriceDigits(CloseRefCurrencyPrice))
            End If
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("closeComment")>
    Public Property CloseComment As String

    <Newtonsoft.Json.JsonProperty("methodType")>
    Public Property MethodType As String


    <Newtonsoft.Json.JsonProperty("closeProfit")>
    Public Property CloseProfit As Decimal
    Public ReadOnly Property CloseProfitString As Decimal
        Get
            Return mGeneral.FormatMoney(CloseProfit)
        End Get
    End Property


    <Newtonsoft.Json.JsonProperty("closeCommission")>
    Public Property CloseCommission As Decimal
    Public ReadOnly Property CloseCommissionString As String
        Get
            Dim commissionChar As String = mGeneral.GetCommissionCharacter(PolicyCommissionType)
            ' The commission is negated so that a charge shows as a negative amount. The suffix
            ' appears only when the commission is nonzero and the policy type is not the enum's
            ' zero value. Example: a commission of 2.5 with a policy value of 0.1 gives
            ' FormatMoney(-2.5) followed by " @(0.1" plus the type's character and ")".
            Return mGeneral.FormatMoney(CloseCommission * -1) &
                IIf(CloseCommission = 0, "",
                IIf(PolicyCommissionType = Nothing, "",
                    $" @({PolicyCommissionValue}{commissionChar})"))
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("policyCommissionValue")>
    Public Property PolicyCommissionValue As Decimal

    <Newtonsoft.Json.JsonProperty("policyCommissionType")>
    Public Property PolicyCommissionType As General.CommissionType_Enum


    <Newtonsoft.Json.JsonProperty("requestedCreatedDate")>
    Public Property RequestedCreatedDate As Date
    Public ReadOnly Property FormattedRequestedDate As String
        Get
            ' The stored date is treated as coming from the server and is formatted as a date-time
            ' by the shared helper. The accepted date below uses the same arguments.
            Return mGeneral.FormatSystemDateTime(RequestedCreatedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, , True)
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("acceptedCreatedDate")>
    Public Property AcceptedCreatedDate As Date
    Public ReadOnly Property FormattedAcceptedDate As String
        Get
            Return mGeneral.FormatSystemDateTime(AcceptedCreatedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, , True)
        End Get
    End Property


    <Newtonsoft.Json.JsonProperty("handlingMarkup")>
    Public Property HandlingMarkup As Decimal

    <Newtonsoft.Json.JsonProperty("handlingValue")>
    Public Property HandlingValue As Decimal

    <Newtonsoft.Json.JsonProperty("handlingModeType")>
    Public Property HandlingModeType As General.RoboHandling_Enum

    <Newtonsoft.Json.JsonProperty("roboDealerParameterType")>
    Public Property roboDealerParameterType As General.RoboDealerParametersTypes_Enum


    <Newtonsoft.Json.JsonProperty("ipAddress")>
    Public Property IpAddress As String

#End Region

End Class
