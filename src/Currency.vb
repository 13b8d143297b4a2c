' Holds the live quote and the trading settings of one symbol, filled from JSON by Newtonsoft
' through the JsonProperty-marked members. Raw feed prices go into SourceBid and SourceAsk.
' RefreshBidAskValues applies the spread policy for this CurrencyId and writes the result into Bid
' and Ask. Each price setter rounds to DecimalDigits, builds its display string and sends a DDE
' update. It raises PropertyChanged only while mGeneral.visibleMWCurrencies contains this id, and
' for bid and ask also while popup forms are open. Rounding uses whatever DecimalDigits holds at
' that moment, so prices assigned before decimalDigits are rounded with its earlier value.
Imports System.ComponentModel

<Serializable()>
Public Class Currency
    Implements INotifyPropertyChanged
    Implements IDisposable

    ''' <summary>
    ''' Applied to the event's backing field, so subscribers are left out when the object goes
    ''' through binary serialization.
    ''' </summary>
    <NonSerialized()>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Exceptions thrown by a handler are logged here. A failing handler does not stop the handlers
    ''' after it from being called.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        ' Passes the event's backing delegate rather than using RaiseEvent, so the helper can call
        ' each subscriber on its own.
        RaisePropertyChangedToEach(PropertyChangedEvent, Me, info)
    End Sub

#Region "Properties"
    Private _isShown As Boolean
    Property IsShown As Boolean
        Get
            Return _isShown
        End Get
        Set(value As Boolean)
            ' Assigning the same value returns early. No PropertyChanged is raised even for a new
            ' value, so any binding on IsShown is not updated by this setter.
            If value = _isShown Then Exit Property
            _isShown = value
        End Set
    End Property

    Private _BidString As String
    Public Property BidString As String
        Get
            Return _BidString
        End Get
        Set(value As String)
            _BidString = value
        End Set
    End Property

    Private _bid As Decimal
    Property Bid As Decimal
        Get
            Return _bid
        End Get
        Set(value As Decimal)
            ' LastBid takes the previous bid before every assignment, including one that repeats
            ' the current value, so LastBid and Bid can end up equal.
            LastBid = _bid
            ' Rounds to the current DecimalDigits, so the stored bid never carries more places
            ' than the symbol shows.
            _bid = MathRound(value, DecimalDigits, False)
            DDEAdvise("bid")
            BidString = FormatPriceDigits(_bid)
            ' Notifications are skipped while the symbol is neither in the visible market-watch
            ' list nor shown in a popup form. BidChanged below is raised either way, so event
            ' listeners still see every update.
            If (mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId)) Or (PopupForms IsNot Nothing AndAlso PopupForms.Count > 0) Then
                NotifyPropertyChanged("BidString")
                ' StringSpread is derived from both Bid and Ask, so it has to be re-announced
                ' whenever either side changes.
                NotifyPropertyChanged("StringSpread")
            End If
            RaiseEvent BidChanged(_bid)
        End Set
    End Property

    Private _AskString As String
    Public Property AskString As String
        Get
            Return _AskString
        End Get
        Set(value As String)
            _AskString = value
        End Set
    End Property

    Private _ask As Decimal
    Property Ask As Decimal
        Get
            Return _ask
        End Get
        Set(value As Decimal)
            ' Mirrors the Bid setter: LastAsk keeps the previous ask, then the new value is
            ' rounded, sent over DDE, formatted and announced.
            LastAsk = _ask
            _ask = MathRound(value, DecimalDigits, False)
            DDEAdvise("ask")
            AskString = FormatPriceDigits(_ask)
            ' Uses the same visibility rule as Bid: either the market-watch list holds this id or
            ' at least one popup form is registered in PopupForms.
            If (mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId)) Or (PopupForms IsNot Nothing AndAlso PopupForms.Count > 0) Then
                NotifyPropertyChanged("AskString")
                NotifyPropertyChanged("StringSpread")
            End If
            RaiseEvent AskChanged(_ask)
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the spread-adjusted Bid and Ask from SourceBid and SourceAsk. With no spread policy
    ''' loaded, the source prices are copied through unchanged. With a policy loaded but no entry
    ''' for this CurrencyId, the method returns without touching Bid or Ask.
    ''' </summary>
    Public Sub RefreshBidAskValues()
        Dim CalcBid As Decimal = SourceBid
        Dim CalcAsk As Decimal = SourceAsk

        If mGeneral.spreadsPolicy IsNot Nothing AndAlso mGeneral.spreadsPolicy.CurrenciesDetails IsNot Nothing Then
            If Not mGeneral.spreadsPolicy.CurrenciesPropsDic.ContainsKey(CurrencyId) Then Exit Sub

            ' Spread and SpreadBalance are stored in points and scaled to price units by
            ' 10^-DecimalDigits. Example: 20 points at 4 digits gives 0.0020.
            Dim Spread As Decimal = mGeneral.spreadsPolicy.CurrenciesPropsDic(CurrencyId).Spread * (10 ^ (-1 * DecimalDigits))
            Dim SpreadType As General.SpreadType_Enum = mGeneral.spreadsPolicy.CurrenciesPropsDic(CurrencyId).SpreadType
            Dim Mark_up As Decimal = mGeneral.spreadsPolicy.CurrenciesPropsDic(CurrencyId).SpreadBalance * (10 ^ (-1 * DecimalDigits))

            Dim CalcBaseBid, CalcBaseAsk As Decimal

            ' SpreadFromBid keeps the source bid and ask as separate bases. Otherwise both bases
            ' become the rounded midpoint. Example: source 1.1000 and 1.1010 give a base of 1.1005
            ' on both sides.
            If SpreadFromBid Then
                CalcBaseBid = SourceBid
                CalcBaseAsk = SourceAsk
            Else
                CalcBaseBid = MathRound((SourceBid + SourceAsk) / 2, DecimalDigits, False)
                CalcBaseAsk = CalcBaseBid
            End If

            ' The mark-up shifts the bid. Example: with a mid base of 1.1005 and a mark-up of
            ' 0.0005, the bid becomes 1.1010.
            CalcBid = CalcBaseBid + Mark_up

            ' Fixed places the ask one spread above the new bid: 1.1010 + 0.0020 = 1.1030.
            ' SourcePlus adds spread and mark-up to the base ask. With SpreadFromBid set and
            ' source 1.1000/1.1010, that gives 1.1010 + 0.0020 + 0.0005 = 1.1035. For any other
            ' SpreadType, CalcAsk stays at SourceAsk.
            If SpreadType = General.SpreadType_Enum.Fixed Then
                CalcAsk = CalcBid + Spread
            ElseIf SpreadType = General.SpreadType_Enum.SourcePlus Then
                CalcAsk = CalcBaseAsk + Spread + Mark_up
            End If
        End If

        ' Bid is assigned before Ask. Between the two calls, StringSpread is computed from the new
        ' bid and the old ask, and it is announced again after Ask is set.
        Bid = CalcBid
        Ask = CalcAsk
    End Sub

    Private _bidJSON As Decimal
    <Newtonsoft.Json.JsonProperty("bid")>
    Private WriteOnly Property BidJSON As Decimal
        Set(value As Decimal)
            ' Newtonsoft sets this private write-only property for the JSON "bid" field. The feed
            ' value goes both into SourceBid and straight into Bid, so a freshly deserialized
            ' quote shows the raw price until RefreshBidAskValues runs.
            _bidJSON = MathRound(value, DecimalDigits, False)
            SourceBid = _bidJSON
            Me.Bid = _bidJSON
        End Set
    End Property

    Private _sourceBid As Decimal
    Public Property SourceBid As Decimal
        Get
            Return _sourceBid
        End Get
        Set(value As Decimal)
            ' Source prices are rounded the same way as Bid and Ask but raise no notification and
            ' send no DDE update.
            _sourceBid = MathRound(value, DecimalDigits, False)
        End Set
    End Property

    Private _askJSON As Decimal
    <Newtonsoft.Json.JsonProperty("ask")>
    Private WriteOnly Property AskJSON As Decimal
        Set(value As Decimal)
            ' Same route as BidJSON: the JSON "ask" value becomes both SourceAsk and the displayed
            ' Ask.
            _askJSON = MathRound(value, DecimalDigits, False)
            SourceAsk = _askJSON
            Ask = _askJSON
        End Set
    End Property


    Private _sourceAsk As Decimal
    Public Property SourceAsk As Decimal
        Get
            Return _sourceAsk
        End Get
        Set(value As Decimal)
            _sourceAsk = MathRound(value, DecimalDigits, False)
        End Set
    End Property

    Public Property HighString As String

    Private _high As Decimal
    <Newtonsoft.Json.JsonProperty("high")>
    Public Property High As Decimal
        Get
            Return _high
        End Get
        Set(value As Decimal)
            ' High, Low, Open and Close share one pattern: round, send a DDE update under their
            ' own item name, store the formatted string, and notify only while the symbol is
            ' visible in market watch.
            _high = MathRound(value, DecimalDigits, False)
            DDEAdvise("high")
            HighString = FormatPriceDigits(_high)
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then NotifyPropertyChanged("HighString")
        End Set
    End Property

    Public Property LowString As String

    Private _low As Decimal
    <Newtonsoft.Json.JsonProperty("low")>
    Public Property Low As Decimal
        Get
            Return _low
        End Get
        Set(value As Decimal)
            _low = MathRound(value, DecimalDigits, False)
            DDEAdvise("low")
            LowString = FormatPriceDigits(_low)
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then NotifyPropertyChanged("LowString")
        End Set
    End Property

    Public Property OpenString As String

    Private _open As Decimal
    <Newtonsoft.Json.JsonProperty("open")>
    Public Property Open As Decimal
        Get
            Return _open
        End Get
        Set(value As Decimal)
            _open = MathRound(value, DecimalDigits, False)
            DDEAdvise("open")
            OpenString = FormatPriceDigits(_open)
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then NotifyPropertyChanged("OpenString")
        End Set
    End Property


    Public Property CloseString As String

    Private _close As Decimal
    <Newtonsoft.Json.JsonProperty("close")>
    Public Property Close As Decimal
        Get
            Return _close
        End Get
        Set(value As Decimal)
            _close = MathRound(value, DecimalDigits, False)
            DDEAdvise("close")
            CloseString = FormatPriceDigits(_close)
            ' Close also feeds NetChange and PercentageChange, so both are re-announced with it.
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then
                NotifyPropertyChanged("CloseString")
                NotifyPropertyChanged("NetChange")
                NotifyPropertyChanged("PercentageChange")
            End If
        End Set
    End Property


    ReadOnly Property NetChange As String
        Get
            Dim ret As String
            ' Returns an empty string when either Close or the last price is zero. This also keeps
            ' PercentageChange from dividing by zero.
            If Close = 0 OrElse CDbl(LastPrice) = 0 Then
                ret = ""
            Else
                ' Example: LastPrice "1.1050" and Close 1.1000 give 0.005, which is then formatted
                ' to DecimalDigits places.
                ret = FormatPriceDigits(CDbl(LastPrice) - Close)
            End If

            Return ret
        End Get
    End Property

    ReadOnly Property PercentageChange As String
        Get
            Dim ret As String
            If Close = 0 OrElse CDbl(LastPrice) = 0 Then
                ret = ""
            Else
                ' The change relative to Close in percent, passed on with 2 as the digit argument
                ' and suffixed with "%". Example: (1.1050 - 1.1000) / 1.1000 * 100 is about 0.4545
                ' before formatting.
                ret = FormatPriceToDynamicDigits(((CDbl(LastPrice) - Close) / Close * 100), 2) & "%"
            End If

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Starts at DateTime.MaxValue, so the first real time always passes the equality check below.
    ''' </summary>
    Private _lastTime As Date = DateTime.MaxValue
    <Newtonsoft.Json.JsonProperty("time")>
    Public Property LastTime As Date
        Get
            Return _lastTime
        End Get
        Set(value As Date)
            If value = _lastTime Then Exit Property

            _lastTime = value
            ' Writes the backing field directly, so LastRefreshTime follows each new quote time
            ' without going through its own setter.
            _lastRefreshTime = value
            ' Builds the display string through the Time setter, which announces it only while the
            ' symbol is visible.
            Time = FormatSystemDateTime(_lastTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, False, False, True)
        End Set
    End Property

    Private _time As String
    Public Property Time As String
        Get
            Return _time
        End Get
        Set(value As String)
            _time = value
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then NotifyPropertyChanged("Time")
        End Set
    End Property

    Private _lastRefreshTime As Date = DateTime.MaxValue
    Public Property LastRefreshTime As Date
        Get
            Return _lastRefreshTime
        End Get
        Set(value As Date)
            If value = _lastRefreshTime Then Exit Property

            _lastRefreshTime = value
        End Set
    End Property

    Private _lastPrice As String

    <Newtonsoft.Json.JsonProperty("lastPrice")>
    Public Property LastPrice As String
        Get
            Return _lastPrice
        End Get
        Set(value As String)
            ' An empty string is ignored, so the previous last price stays in place.
            If value = "" Then Exit Property

            ' The incoming string is converted to Decimal, rounded to DecimalDigits and stored
            ' back as a string. NetChange and PercentageChange then parse it again with CDbl.
            _lastPrice = FormatPriceDigits(value)

            DDEAdvise("last")

            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then
                NotifyPropertyChanged("LastPrice")
                NotifyPropertyChanged("NetChange")
                NotifyPropertyChanged("PercentageChange")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("amountUnitId")>
    Public Property AmountUnitId As Long

    <Newtonsoft.Json.JsonProperty("autoStopTrade")>
    Public Property AutoStopTrade As Boolean

    <Newtonsoft.Json.JsonProperty("autoStopTradeSeconds")>
    Public Property AutoStopTradeSeconds As Long

    <Newtonsoft.Json.JsonProperty("autoCancelEntryOrders")>
    Public Property AutoCancelEntryOrders As Boolean

    <Newtonsoft.Json.JsonProperty("autoCancelSltpOrders")>
    Public Property AutoCancelSltpOrders As Boolean

    <Newtonsoft.Json.JsonProperty("closeCancelAllOnExpiry")>
    Public Property CloseCancelAllOnExpiry As Boolean

    <Newtonsoft.Json.JsonProperty("buyOnly")>
    Public Property BuyOnly As Boolean

    <Newtonsoft.Json.JsonProperty("closeDay")>
    Public Property CloseDay As General.OurDayOfWeek

    <Newtonsoft.Json.JsonProperty("closeTime")>
    Public Property CloseTime As Date

    <Newtonsoft.Json.JsonProperty("closed")>
    Public Property Closed As Boolean

    Private _contractSize As Decimal
    <Newtonsoft.Json.JsonProperty("contractSize")>
    Public Property ContractSize As Decimal
        Get
            Return _contractSize
        End Get
        Set(value As Decimal)
            ' ContractSize, CurrencyFeederName, CurrencyName, CurrencyId and ParentName notify on
            ' every real change, without the visibility check used by the price properties.
            If value = _contractSize Then Exit Property
            _contractSize = value
            NotifyPropertyChanged("ContractSize")
        End Set
    End Property

    Private _currencyFeederName As String
    <Newtonsoft.Json.JsonProperty("feederName")>
    Public Property CurrencyFeederName As String
        Get
            Return _currencyFeederName
        End Get
        Set(value As String)
            If value = _currencyFeederName Then Exit Property
            _currencyFeederName = value
            NotifyPropertyChanged("CurrencyFeederName")
        End Set
    End Property

    Private _currencyName As String

    <Newtonsoft.Json.JsonProperty("name")>
    Public Property CurrencyName As String
        Get
            Return _currencyName
        End Get
        Set(value As String)
            If value = _currencyName Then Exit Property
            _currencyName = value
            NotifyPropertyChanged("CurrencyName")
        End Set
    End Property

    Public ReadOnly Property CurrencyNameWithId
        Get
            ' Appends the id only when IsSuperRootUser() is true. Example: name "ABC" with id 7
            ' shows "ABC ~ CID: (7)" for that user and plain "ABC" for others.
            Return $"{CurrencyName}{IIf(IsSuperRootUser(), $" ~ CID: ({CurrencyId})", "")}"
        End Get
    End Property

    Private _currencyId As Long
    <Newtonsoft.Json.JsonProperty("id")>
    Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If value = _currencyId Then Exit Property

            _currencyId = value
            NotifyPropertyChanged("CurrencyId")
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("currencyTypeId")>
    Public Property CurrencyTypeId As General.CurrencyType_Enum

    ''' <summary>
    ''' The six daily close window bounds start at Date.MaxValue, ignore repeated values and raise
    ''' no notification.
    ''' </summary>
    Private _dailyCloseTimeTo1 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeTo1")>
    Public Property dailyCloseTimeTo1 As Date
        Get
            Return _dailyCloseTimeTo1
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeTo1 Then Exit Property

            _dailyCloseTimeTo1 = value
        End Set
    End Property

    Private _dailyCloseTimeTo2 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeTo2")>
    Public Property dailyCloseTimeTo2 As Date
        Get
            Return _dailyCloseTimeTo2
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeTo2 Then Exit Property

            _dailyCloseTimeTo2 = value
        End Set
    End Property

    Private _dailyCloseTimeTo3 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeTo3")>
    Public Property dailyCloseTimeTo3 As Date
        Get
            Return _dailyCloseTimeTo3
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeTo3 Then Exit Property

            _dailyCloseTimeTo3 = value
        End Set
    End Property

    Private _dailyCloseTimeFrom1 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeFrom1")>
    Public Property dailyCloseTimeFrom1 As Date
        Get
            Return _dailyCloseTimeFrom1
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeFrom1 Then Exit Property

            _dailyCloseTimeFrom1 = value
        End Set
    End Property

    Private _dailyCloseTimeFrom2 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeFrom2")>
    Public Property dailyCloseTimeFrom2 As Date
        Get
            Return _dailyCloseTimeFrom2
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeFrom2 Then Exit Property

            _dailyCloseTimeFrom2 = value
        End Set
    End Property

    Private _dailyCloseTimeFrom3 As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("dailyCloseTimeFrom3")>
    Public Property dailyCloseTimeFrom3 As Date
        Get
            Return _dailyCloseTimeFrom3
        End Get
        Set(value As Date)
            If value = _dailyCloseTimeFrom3 Then Exit Property
            _dailyCloseTimeFrom3 = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("decimalDigits")>
    Public Property DecimalDigits As Integer

    Private _description As String = ""
    <Newtonsoft.Json.JsonProperty("description")>
    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If value = _description Then Exit Property
            _description = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("directCalculation")>
    Public Property DirectCalculation As Boolean

    Private _expiryDate As Date = Date.MaxValue
    <Newtonsoft.Json.JsonProperty("expiryDate")>
    Public Property ExpiryDate As Date
        Get
            Return _expiryDate
        End Get
        Set(value As Date)
            If value = _expiryDate Then Exit Property

            _expiryDate = value
            ' Only the date part is compared, so any time on the last representable day yields an
            ' empty FormattedExpiry.
            If value.Date = Date.MaxValue.Date Then
                FormattedExpiry = ""
            Else
                FormattedExpiry = FormatSystemDateTime(value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, False, False, False)
            End If
        End Set
    End Property


    <Newtonsoft.Json.JsonProperty("moveIfClosed")>
    Public Property MoveIfClosed As Boolean

    <Newtonsoft.Json.JsonProperty("openDay")>
    Public Property OpenDay As General.OurDayOfWeek

    <Newtonsoft.Json.JsonProperty("openTime")>
    Public Property OpenTime As Date

    Private _parentId As Long
    <Newtonsoft.Json.JsonProperty("parentId")>
    Public Property ParentId As Long
        Get
            Return _parentId
        End Get
        Set(value As Long)
            ' A value equal to the current id returns before ParentName is set. An object whose
            ' first parentId is 0 therefore keeps ParentName at Nothing.
            If value = _parentId Then Exit Property
            _parentId = value
            ' Uses the parent's name when symbolsDic holds that id; otherwise it falls back to the
            ' Root resource string.
            If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_parentId) Then
                ParentName = symbolsDic(_parentId).CurrencyName
            Else
                ParentName = My.Resources.GeneralStrings.Root
            End If

            ' Passes the current _currencyId. If ParentId is assigned before CurrencyId, the call
            ' receives the earlier id value.
            ChangeParentNamesInCurrenciesPolicies(_currencyId, ParentName)
        End Set
    End Property

    Private _parentName As String
    Public Property ParentName As String
        Get
            Return _parentName
        End Get
        Set(value As String)
            If value = _parentName Then Exit Property
            _parentName = value
            NotifyPropertyChanged("ParentName")
        End Set
    End Property

    Private _statusImage As Image
    Property StatusImage As Image
        Get
            Return _statusImage
        End Get
        Set(value As Image)
            ' Compared by reference, so assigning a different Image instance with identical pixels
            ' still counts as a change.
            If value Is _statusImage Then Exit Property
            _statusImage = value
            If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then NotifyPropertyChanged("StatusImage")
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("refDirectCalculation")>
    Public Property RefDirectCalculation As Boolean

    <Newtonsoft.Json.JsonProperty("referenceCurrencyId")>
    Public Property ReferenceCurrencyId As Long

    <Newtonsoft.Json.JsonProperty("requotable")>
    Public Property Requotable As Boolean

    <Newtonsoft.Json.JsonProperty("rowColor")>
    Public Property RowColor As String

    <Newtonsoft.Json.JsonProperty("sellOnly")>
    Public Property SellOnly As Boolean

    <Newtonsoft.Json.JsonProperty("spreadFromBid")>
    Public Property SpreadFromBid As Boolean

    <Newtonsoft.Json.JsonProperty("tickDigits")>
    Public Property TickDigits As Integer

    <Newtonsoft.Json.JsonProperty("activated")>
    Public Property Activated As Boolean

    <Newtonsoft.Json.JsonProperty("isVisible")>
    Public Property IsVisible As Boolean

    <Newtonsoft.Json.JsonProperty("priceFormula")>
    Public Property PriceFormula As String

    Private _used As Boolean
    <Newtonsoft.Json.JsonProperty("used")>
    Public Property Used As Boolean
        Get
            Return _used
        End Get
        Set(value As Boolean)
            If value = _used Then Exit Property

            _used = value
            ' When a symbol that is currently shown stops being used, it is removed from market
            ' watch. IsShown is not changed here.
            If Not _used And _isShown Then
                FrmMarketWatch.ShowHideCurrencyOnMarketWatch(Me, False)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("copiedCurrencyId")>
    Public Property CopiedCurrencyId As Long

    Private _formattedExpiryDate As String
    Public Property FormattedExpiry As String
        Get
            Return _formattedExpiryDate
        End Get
        Set(value As String)
            If value = _formattedExpiryDate Then Exit Property
            _formattedExpiryDate = value
            NotifyPropertyChanged("FormattedExpiry")
        End Set
    End Property

    ReadOnly Property StringSpread As String
        Get
            ' Spread in points: (Ask - Bid) scaled by 10^DecimalDigits and converted with CLng.
            ' Example: 1.1030 - 1.1010 at 4 digits gives "20".
            Return CLng((Ask - Bid) * (10 ^ (DecimalDigits))).ToString
        End Get
    End Property

    Private _stringOpenCommission As String
    Public Property StringOpenCommission As String
        Get
            Return _stringOpenCommission
        End Get
        Set(value As String)
            ' The commission, amount, quantity and margin display strings notify on every change,
            ' whether or not the symbol is visible.
            If value = _stringOpenCommission Then Exit Property
            _stringOpenCommission = value
            NotifyPropertyChanged("StringOpenCommission")
        End Set
    End Property

    Private _stringIntraDayCommission As String
    Public Property StringIntradayCommission As String
        Get
            Return _stringIntraDayCommission
        End Get
        Set(value As String)
            If value = _stringIntraDayCommission Then Exit Property
            _stringIntraDayCommission = value
            NotifyPropertyChanged("StringIntraDayCommission")
        End Set
    End Property

    Private _stringCloseCommission As String
    Public Property StringCloseCommission As String
        Get
            Return _stringCloseCommission
        End Get
        Set(value As String)
            If value = _stringCloseCommission Then Exit Property
            _stringCloseCommission = value
            NotifyPropertyChanged("StringCloseCommission")
        End Set
    End Property

    Private _stringMinimumAmount As String
    Public Property StringMinimumAmount As String
        Get
            Return _stringMinimumAmount
        End Get
        Set(value As String)
            If value = _stringMinimumAmount Then Exit Property
            _stringMinimumAmount = value
            NotifyPropertyChanged("StringMinimumAmount")
        End Set
    End Property

    Private _stringMaximumAmount As String
    Public Property StringMaximumAmount As String
        Get
            Return _stringMaximumAmount
        End Get
        Set(value As String)
            If value = _stringMaximumAmount Then Exit Property
            _stringMaximumAmount = value
            NotifyPropertyChanged("StringMaximumAmount")
        End Set
    End Property

    Private _stringMaximumQuantity As String
    Public Property StringMaximumQuantity As String
        Get
            Return _stringMaximumQuantity
        End Get
        Set(value As String)
            If value = _stringMaximumQuantity Then Exit Property
            _stringMaximumQuantity = value
            NotifyPropertyChanged("StringMaximumQuantity")
        End Set
    End Property

    Private _stringInitialMargin As String
    Public Property StringInitialMargin As String
        Get
            Return _stringInitialMargin
        End Get
        Set(value As String)
            If value = _stringInitialMargin Then Exit Property
            _stringInitialMargin = value
            NotifyPropertyChanged("StringInitialMargin")
        End Set
    End Property

    <NonSerialized()>
    Public PopupForms As New List(Of Form)

    ''' <summary>
    ''' Starts at 10000 until a market-watch position is assigned.
    ''' </summary>
    Private _indexInMarketWatch As Integer = 10000
    Public Property IndexInMarketWatch As Integer
        Get
            Return _indexInMarketWatch
        End Get
        Set(value As Integer)
            If value = _indexInMarketWatch Then Exit Property
            _indexInMarketWatch = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Re-announces every market-watch column at once. While the symbol is hidden, the setters skip
    ''' these notifications, so calling this brings bound views up to the current values.
    ''' </summary>
    Public Sub PushVisualCurrencies()
        If mGeneral.visibleMWCurrencies IsNot Nothing AndAlso mGeneral.visibleMWCurrencies.Contains(_currencyId) Then
            NotifyPropertyChanged("AskString")
            NotifyPropertyChanged("BidString")
            NotifyPropertyChanged("HighString")
            NotifyPropertyChanged("LowString")
            NotifyPropertyChanged("OpenString")
            NotifyPropertyChanged("CloseString")
            NotifyPropertyChanged("NetChange")
            NotifyPropertyChanged("PercentageChange")
            NotifyPropertyChanged("Time")
            NotifyPropertyChanged("LastPrice")
            NotifyPropertyChanged("StringSpread")
            NotifyPropertyChanged("StatusImage")
        End If
    End Sub

#Region "Functions"
    ''' <summary>
    ''' Formats with "F" plus DecimalDigits and converts the string back to Decimal. The result is
    ''' the price rounded to the symbol's digits. Example: 1.234567 at 5 digits gives 1.23457.
    ''' </summary>
    Function FormatPriceDigits(ByVal vPrice As Decimal) As Decimal
        Return vPrice.ToString("F" & DecimalDigits)
    End Function

    Function FormatAvgPriceDigits(ByVal vPrice As Decimal) As Decimal
        ' Same as FormatPriceDigits but keeps four extra places, for average prices.
        Return vPrice.ToString("F" & DecimalDigits + 4)
    End Function

    ''' <summary>
    ''' Position value is amount × ContractSize × open price × reference factor. The reference price
    ''' is always taken with spread. Example: 2 × 100000 × 1.1 with a factor of 1 gives 220000; a
    ''' Sell gives -220000.
    ''' </summary>
    Function CalculateValue(ByVal PosAmount As Decimal, ByVal OpenPrice As Decimal, ByVal PosType As General.NewPosition_Enum)
        Dim Value As Decimal = PosAmount * ContractSize * OpenPrice * IsRefDirectCalculationPrice(ReferenceCurrencyCURRENTPrice(PosType, True))
        If PosType = General.NewPosition_Enum.Sell Then
            Value *= -1
        End If

        Return Value
    End Function

    ''' <summary>
    ''' ClosePrice and ReferencePrice use -1 to mean "not given", so a real price of -1 cannot be
    ''' passed in.
    ''' </summary>
    Function CalculatePnL(ByVal PosAmount As Decimal, ByVal OpenPrice As Decimal, ByVal PosType As General.NewPosition_Enum, ByVal WithSpread As Boolean, Optional ByVal ClosePrice As Decimal = -1, Optional ByVal ReferencePrice As Decimal = -1)
        Dim PnL As Decimal

        Dim CalcClosePrice As Decimal
        If ClosePrice = -1 Then
            ' A Buy closes at the bid and a Sell at the ask. WithSpread picks the spread-adjusted
            ' price over the raw source price.
            If PosType = General.NewPosition_Enum.Buy Then
                If WithSpread Then
                    CalcClosePrice = Bid
                Else
                    CalcClosePrice = SourceBid
                End If
            Else
                If WithSpread Then
                    CalcClosePrice = Ask
                Else
                    CalcClosePrice = SourceAsk
                End If
            End If
        Else
            CalcClosePrice = ClosePrice
        End If

        Dim CalcRefPrice As Decimal
        If ReferencePrice = -1 Then
            ' With no reference price given, it is looked up with the same side and spread choice
            ' as the close price.
            CalcRefPrice = ReferenceCurrencyCURRENTPrice(PosType, WithSpread)
        Else
            CalcRefPrice = ReferencePrice
        End If

        ' Example: Buy of 1 with ContractSize 100000 and DirectCalculation set, opening at 1.1000
        ' and closing at 1.1050 with a reference factor of 1, gives 100000 × 0.0050 = 500. Without
        ' DirectCalculation, both prices are inverted first: opening at 100 and closing at 110
        ' gives about 100000 × (0.0090909 - 0.01), about -90.91.
        PnL = PosAmount * ContractSize * (IsDirectCalcPrice(CalcClosePrice) - IsDirectCalcPrice(OpenPrice)) * IsRefDirectCalculationPrice(CalcRefPrice)

        If PosType = General.NewPosition_Enum.Sell Then
            ' Sell positions profit when the price falls, so the sign is flipped.
            PnL = PnL * -1
        End If

        Return PnL
    End Function

    Private Function IsDirectCalcPrice(ByVal vPrice As Decimal) As Decimal
        Dim OpPrice As Decimal

        ' A zero price maps to zero instead of dividing, so a missing quote yields a zero term
        ' rather than an exception.
        If vPrice = 0 Then
            OpPrice = 0
        Else
            If DirectCalculation Then
                OpPrice = vPrice
            Else
                OpPrice = 1 / vPrice
            End If
        End If

        Return OpPrice
    End Function

    Function ReferenceCurrencyCURRENTPrice(ByVal PosType As General.NewPosition_Enum, ByVal WithSpread As Boolean) As Decimal
        Dim sRefPrice As Decimal
        ' The super-root reference counts as a rate of 1. An id missing from symbolsDic gives 0,
        ' which makes IsRefDirectCalculationPrice return 0 and so zeroes the value or PnL.
        ' symbolsDic must be non-null here, because ContainsKey is called without a check.
        If ReferenceCurrencyId = SuperRootCurrencyID Then
            sRefPrice = 1
        ElseIf Not symbolsDic.ContainsKey(ReferenceCurrencyId) Then
            sRefPrice = 0
        Else
            ' Uses the same side rule as the close price: bid for Buy, ask for Sell, and raw or
            ' spread-adjusted prices according to WithSpread.
            If PosType = General.NewPosition_Enum.Buy Then
                If WithSpread Then
                    sRefPrice = symbolsDic(ReferenceCurrencyId).Bid
                Else
                    sRefPrice = symbolsDic(ReferenceCurrencyId).SourceBid
                End If
            Else
                If WithSpread Then
                    sRefPrice = symbolsDic(ReferenceCurrencyId).Ask
                Else
                    sRefPrice = symbolsDic(ReferenceCurrencyId).SourceAsk
                End If
            End If
        End If

        Return sRefPrice
    End Function

    Public Function IsRefDirectCalculationPrice(ByVal vPrice As Decimal) As Decimal
        Dim OpPrice As Decimal

        ' Converts the reference price to a multiplier. RefDirectCalculation uses it as is;
        ' otherwise it uses its inverse. Zero stays zero. Example: a reference price of 1.25
        ' without RefDirectCalculation gives 0.8.
        If vPrice = 0 Then
            OpPrice = 0
        Else
            If RefDirectCalculation Then
                OpPrice = vPrice
            Else
                OpPrice = 1 / vPrice
            End If
        End If

        Return OpPrice
    End Function
#End Region

    ''' <summary>
    ''' LastBid and LastAsk are set by the Bid and Ask setters to the value held just before each
    ''' assignment.
    ''' </summary>
    Public LastBid As Decimal
    Public LastAsk As Decimal

    Public Event NameChanged(ByVal Name As String)
    Public Event BidChanged(ByVal Bid As Decimal)
    Public Event AskChanged(ByVal Ask As Decimal)

    Private Sub DDEAdvise(ByVal linkItem As String)
        ' DDE updates go out only when settings exist, DDE is enabled in both flags and a server
        ' object is present.
        If systemSettings IsNot Nothing AndAlso systemSettings.DDEEnabled AndAlso EnableDDEServer AndAlso DDEServerObj IsNot Nothing Then
            ' Each update runs Advise on its own task, so price setters do not wait for DDE.
            ' CurrencyName is read when the task runs, not when it is queued.
            Dim eThread As New Task(Sub() DDEServerObj.Advise(Me.CurrencyName, linkItem))
            eThread.Start()
        End If
    End Sub


#Region "IDisposable Support"
    Private disposedValue As Boolean  ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Nothing is released. The flag only records that Dispose ran.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Suppresses finalization so the collector skips the finalizer queue for this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Friend Sub RaiseNameChanged(ByVal Name As String)
        ' A failing NameChanged handler is logged with this method's name instead of propagating
        ' to the caller.
        Try
            RaiseEvent NameChanged(Name)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
