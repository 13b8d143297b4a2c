''' <summary>
''' Represents one open trading position and keeps its derived figures (open amount, PnL, value,
''' required margin) current as its inputs and the live prices of its currency change. Setters that
''' alter what the position contributes to the selected user's net trade record call
''' AddUpdateNetTradeRecord: a _Delete entry for the old figures, then a _New entry for the new
''' ones, or a single entry for the increase or decrease. The PnL and value setters add their change
''' to the user's FinancialStandings totals, so those totals move by deltas rather than being
''' re-summed. Prices reach the position through the WithEvents currency objects chosen by
''' PosCurrencyId, so the currency id should be set before the type, amount and price. Setters that
''' log trade records read PosCurrencyId, PosType, PosPrice and the other fields, so the order in
''' which fields are assigned decides what each logged record carries.
''' </summary>
<Serializable>
Public Class OpenPosition
    Implements System.IDisposable, ICloneable, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Applies to the event's backing field, so subscribed handlers are left out when the object is
    ''' serialized.
    ''' </summary>
    <NonSerialized>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Assigned by the PosCurrencyId setter from mGeneral.symbolsDic. Because the field is
    ''' WithEvents, assigning it rewires the Handles methods below to the new currency's Ask, Bid
    ''' and Name changes.
    ''' </summary>
    Public WithEvents currency As Currency
    ''' <summary>
    ''' The currency found through currency.ReferenceCurrencyId. Its bid or ask drives
    ''' PosRefCurrentPrice in the same way that currency drives PosCurrentPrice.
    ''' </summary>
    Public WithEvents refCurrency As Currency

#Region "Notify Property Changed"
    ''' <summary>
    ''' Does nothing while the global mGeneral.PositionNotifyEnabled flag is off. Any exception from
    ''' the flag check or from a subscriber is swallowed, so a setter that has already updated its
    ''' field and the user's totals still runs to its end.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            If mGeneral.PositionNotifyEnabled Then
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Props"

    Private _posId As String
    Private _posCurrencyId As Long

    Private _posCurrencyName As String

    Private _posAmount As Decimal
    Private _posClosedAmount As Decimal
    Private _posComment As String = ""
    Private _posOpenCommission As Decimal
    Private _userCurrencyBidPrice As Decimal
    Private _posDate As DateTime

    Private _posPrice As Decimal
    Private _posRefCurrencyPrice As Decimal

    Private _posCurrentPrice As Decimal
    Private _posRefCurrentPrice As Decimal

    Private _posCurrentPriceString As String

    Private _posType As General.NewPosition_Enum
    Private _posFormattedDateTime As String

    Private _posPnL As Decimal
    Private _posValue As Decimal
    Private _posRequiredMargin As Decimal

    ''' <summary>
    ''' Comma-joined texts built by SetSl and SetTp from the per-order dictionaries below. They are
    ''' not serialized to JSON.
    ''' </summary>
    Private _posSl As String
    Private _posTp As String

    ''' <summary>
    ''' Keyed by order id, with each order's SL or TP text as the value. A key is present only while
    ''' that order's text is non-empty.
    ''' </summary>
    Private _slList As New Dictionary(Of String, String)
    Private _tpList As New Dictionary(Of String, String)

    ''' <summary>
    ''' Mapped to the JSON name ticketId. It is also the key checked against mGeneral.visibleDeals
    ''' before tick-driven notifications are raised.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("ticketId")>
    Public Property PosId As String
        Get
            Return _posId
        End Get
        Set(value As String)
            If value <> _posId Then
                _posId = value
                NotifyPropertyChanged("PosId")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("posAmount")>
    Public Property PosAmount As Decimal
        Get
            Return _posAmount
        End Get
        Set(value As Decimal)
            ' An increase logs a _New record for the added amount, and a decrease logs a _Delete
            ' record for the removed amount, both at the current price and type. The open
            ' commission travels with the record only when the amount drops to zero. Example: 10
            ' to 15 logs _New for 5 with no commission; 15 to 0 logs _Delete for 15 with the whole
            ' commission. The logged difference uses the unrounded value, and the stored amount is
            ' rounded to 2 places afterwards.
            If value <> _posAmount Then
                Dim comm As Decimal = 0D
                If value = 0 Then
                    comm = _posOpenCommission
                End If
                If value > _posAmount Then
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, value - _posAmount, PosPrice, comm, UserCurrencyBidPrice, PosRefCurrencyPrice)
                Else
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, _posAmount - value, PosPrice, comm, UserCurrencyBidPrice, PosRefCurrencyPrice)
                End If
                _posAmount = mGeneral.MathRound(value, 2, True)
                PosPnL = CalculatePosPnL()
                PosValue = CalculatePosValue()
                PosRequiredMargin = CalculatePosRequiredMargin()
                ' The event names PosOpenAmount, the derived property shown to the user, rather
                ' than PosAmount.
                NotifyPropertyChanged("PosOpenAmount")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("posClosedAmount")>
    Public Property PosClosedAmount As Decimal
        Get
            Return _posClosedAmount
        End Get
        Set(value As Decimal)
            ' Mirrors PosAmount with the roles reversed: closing more logs a _Delete for the extra
            ' closed amount, and reopening logs a _New. The commission is attached only when the
            ' closed amount reaches the full PosAmount. Example: amount 10, closed 4 to 10 logs
            ' _Delete for 6 together with the commission.
            If value <> _posClosedAmount Then
                Dim comm As Decimal = 0D
                If value = _posAmount Then
                    comm = _posOpenCommission
                End If
                If value > _posClosedAmount Then
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, value - _posClosedAmount, PosPrice, comm, UserCurrencyBidPrice, PosRefCurrencyPrice)
                Else
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, _posClosedAmount - value, PosPrice, comm, UserCurrencyBidPrice, PosRefCurrencyPrice)
                End If
                _posClosedAmount = mGeneral.MathRound(value, 2, True)
                PosPnL = CalculatePosPnL()
                PosValue = CalculatePosValue()
                PosRequiredMargin = CalculatePosRequiredMargin()
                NotifyPropertyChanged("PosOpenAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount minus closed amount, rounded to 2 places and floored at zero. Amount 10 with 4 closed
    ''' gives 6, and amount 4 with 10 closed gives 0. Margin, value and PnL are all computed from
    ''' this figure, not from PosAmount.
    ''' </summary>
    Public ReadOnly Property PosOpenAmount As Decimal
        Get
            If PosAmount >= PosClosedAmount Then
                Return mGeneral.FormatAmount(mGeneral.MathRound(PosAmount - PosClosedAmount, 2, True))
            Else
                Return mGeneral.FormatAmount(0)
            End If
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("posComment")>
    Public Property PosComment As String
        Get
            Return _posComment
        End Get
        Set(value As String)
            If value <> _posComment Then
                _posComment = value
                NotifyPropertyChanged("PosComment")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("openCommission")>
    Public Property PosOpenCommission As Decimal
        Get
            Return _posOpenCommission
        End Get
        Set(value As Decimal)
            ' A commission change is logged as a record with amount 0 that carries only the
            ' commission difference, so the position's amount in the net record stays the same.
            If value <> _posOpenCommission Then
                If value > _posOpenCommission Then
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, 0, PosPrice, value - _posOpenCommission, UserCurrencyBidPrice, PosRefCurrencyPrice)
                Else
                    mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, 0, PosPrice, _posOpenCommission - value, UserCurrencyBidPrice, PosRefCurrencyPrice)
                End If
                _posOpenCommission = value
                NotifyPropertyChanged("PosOpenCommissionString")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("refCurrencyPrice")>
    Public Property PosRefCurrencyPrice As Decimal
        Get
            Return _posRefCurrencyPrice
        End Get
        Set(value As Decimal)
            ' Replaces the position's whole contribution: a _Delete built with the old ref price,
            ' then a _New with the new one, both at the current open amount. Only the margin is
            ' recomputed, because only its percentage branch reads this price.
            If value <> _posRefCurrencyPrice Then
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, PosOpenAmount, PosPrice, PosOpenCommission, UserCurrencyBidPrice, _posRefCurrencyPrice)
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, PosOpenAmount, PosPrice, PosOpenCommission, UserCurrencyBidPrice, value)
                _posRefCurrencyPrice = value
                PosRequiredMargin = CalculatePosRequiredMargin()
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal
        Get
            Return _userCurrencyBidPrice
        End Get
        Set(value As Decimal)
            ' Same replace-in-place pattern as PosRefCurrencyPrice, keyed on the old and new bid
            ' prices. The commission text is refreshed because it is converted using this rate.
            If value <> _userCurrencyBidPrice Then
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, PosOpenAmount, PosPrice, PosOpenCommission, _userCurrencyBidPrice, PosRefCurrencyPrice)
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, PosOpenAmount, PosPrice, PosOpenCommission, value, PosRefCurrencyPrice)
                _userCurrencyBidPrice = value
                NotifyPropertyChanged("PosOpenCommissionString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows only the share of commission that belongs to the still-open part, negated and
    ''' converted to the user's base currency. Example: commission 8, amount 10, open 6 gives 8 ×
    ''' 6/10 = 4.8, shown as −4.8. The zero-amount branch shows the whole commission and avoids
    ''' dividing by zero.
    ''' </summary>
    Public ReadOnly Property PosOpenCommissionString
        Get
            If PosAmount = 0 Then
                Return mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency((PosOpenCommission * -1), UserCurrencyBidPrice))
            Else
                Return mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency((PosOpenCommission * (PosOpenAmount / PosAmount)) * -1, UserCurrencyBidPrice))
            End If
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId As Long
        Get
            Return _posCurrencyId
        End Get
        Set(value As Long)
            ' When the id is not found in symbolsDic, currency keeps its previous value, so the
            ' calculations below may return 0 until a currency is present. The name is refreshed
            ' through GetCurrencyName in every case.
            If value <> _posCurrencyId Then
                _posCurrencyId = value

                If mGeneral.symbolsDic IsNot Nothing Then
                    If (mGeneral.symbolsDic.ContainsKey(_posCurrencyId)) Then
                        currency = mGeneral.symbolsDic(_posCurrencyId)
                        refCurrency = mGeneral.GetCurrencyById(currency.ReferenceCurrencyId)

                        NotifyPropertyChanged("PosPriceString")
                    End If
                End If
                PosCurrencyName = mGeneral.GetCurrencyName(_posCurrencyId)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("posDate")>
    Public Property PosDate As DateTime
        Get
            Return _posDate
        End Get
        Set(value As DateTime)
            If value <> _posDate Then
                _posDate = value
                ' Caches the display string so bindings do not reformat the date on every read.
                ' Only PosFormattedDateTime raises a notification.
                PosFormattedDateTime = mGeneral.FormatSystemDateTime(_posDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    Public Property PosSl As String
        Get
            Return _posSl
        End Get
        Set(value As String)
            If value <> _posSl Then
                _posSl = value
                NotifyPropertyChanged("PosSl")
            End If
        End Set
    End Property

    Public Property PosTp As String
        Get
            Return _posTp
        End Get
        Set(value As String)
            If value <> _posTp Then
                _posTp = value
                NotifyPropertyChanged("PosTp")
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("posPrice")>
    Public Property PosPrice As Decimal
        Get
            Return _posPrice
        End Get
        Set(value As Decimal)
            ' Withdraws the record logged at the old price and adds one at the new price before
            ' storing it, so the old price must still be in _posPrice when the _Delete is issued.
            If value <> _posPrice Then
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, PosType, PosOpenAmount, _posPrice, PosOpenCommission, UserCurrencyBidPrice, PosRefCurrencyPrice)
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, PosType, PosOpenAmount, value, PosOpenCommission, UserCurrencyBidPrice, PosRefCurrencyPrice)
                _posPrice = value
                NotifyPropertyChanged("PosPriceString")
                PosPnL = CalculatePosPnL()
                PosValue = CalculatePosValue()
                PosRequiredMargin = CalculatePosRequiredMargin()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the unformatted price while no currency is known.
    ''' </summary>
    Public ReadOnly Property PosPriceString
        Get
            If currency Is Nothing Then
                Return PosPrice
            End If

            Return currency.FormatPriceDigits(PosPrice)
        End Get
    End Property

    ''' <summary>
    ''' Holds the price that was current before the latest change, captured before the new value
    ''' overwrites it.
    ''' </summary>
    Public PosLastCurrentPrice As Decimal
    Public Property PosCurrentPrice As Decimal
        Get
            Return _posCurrentPrice
        End Get
        Set(value As Decimal)
            ' A tick recomputes only PnL. Value and margin use PosPrice, not the current price.
            ' The display string uses the currency's digit formatting when a currency is present.
            If value <> _posCurrentPrice Then
                PosLastCurrentPrice = _posCurrentPrice
                _posCurrentPrice = value

                Dim cur As Currency = currency
                If Not cur Is Nothing Then
                    PosCurrentPriceString = cur.FormatPriceDigits(_posCurrentPrice)
                Else
                    PosCurrentPriceString = value
                End If

                PosPnL = CalculatePosPnL()
            End If
        End Set
    End Property
    Public Property PosRefCurrentPrice As Decimal
        Get
            Return _posRefCurrentPrice
        End Get
        Set(value As Decimal)
            If value <> _posRefCurrentPrice Then
                _posRefCurrentPrice = value
                PosPnL = CalculatePosPnL()
            End If
        End Set
    End Property

    Public Property PosCurrentPriceString As String
        Get
            Return _posCurrentPriceString
        End Get
        Set(value As String)
            ' Notifies only while this position's id is in mGeneral.visibleDeals. A hidden
            ' position stays silent, and PushVisualPositions raises the event later.
            If value <> _posCurrentPriceString Then
                _posCurrentPriceString = value
                If mGeneral.visibleDeals IsNot Nothing Then
                    If mGeneral.visibleDeals.Contains(_posId) Then
                        NotifyPropertyChanged("PosCurrentPriceString")
                    End If
                End If
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("posType")> _
    Public Property PosType As General.NewPosition_Enum
        Get
            Return _posType
        End Get
        Set(value As General.NewPosition_Enum)
            ' Replaces the logged record under the old type with one under the new type, then
            ' recomputes. It reseeds both current prices from the side matching the new type: Buy
            ' reads Bid and Sell reads Ask, the same as the handlers below. This setter does not
            ' recompute margin.
            If value <> _posType Then
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._Delete, PosCurrencyId, _posType, PosOpenAmount, PosPrice, PosOpenCommission, UserCurrencyBidPrice, PosRefCurrencyPrice)
                mGeneral.vSelectedUser.AddUpdateNetTradeRecord(General.TrxLogAction_Enum._New, PosCurrencyId, value, PosOpenAmount, PosPrice, PosOpenCommission, UserCurrencyBidPrice, PosRefCurrencyPrice)
                _posType = value
                NotifyPropertyChanged("PosType")
                PosPnL = CalculatePosPnL()
                PosValue = CalculatePosValue()

                If Not currency Is Nothing Then
                    If _posType = General.NewPosition_Enum.Buy Then
                        PosCurrentPrice = currency.Bid
                    Else
                        PosCurrentPrice = currency.Ask
                    End If
                End If

                If Not refCurrency Is Nothing Then
                    If _posType = General.NewPosition_Enum.Buy Then
                        PosRefCurrentPrice = refCurrency.Bid
                    Else
                        PosRefCurrentPrice = refCurrency.Ask
                    End If
                End If

            End If
        End Set
    End Property

    Public Property PosCurrencyName As String
        Get
            Return _posCurrencyName
        End Get
        Set(value As String)
            If value <> _posCurrencyName Then
                _posCurrencyName = value
                NotifyPropertyChanged("PosCurrencyName")
            End If
        End Set
    End Property

    Public Property PosFormattedDateTime As String
        Get
            Return _posFormattedDateTime
        End Get
        Set(value As String)
            If value <> _posFormattedDateTime Then
                _posFormattedDateTime = value
                NotifyPropertyChanged("PosFormattedDateTime")
            End If
        End Set
    End Property

    Public Property PosPnL As Decimal
        Get
            Return _posPnL
        End Get
        Set(value As Decimal)
            ' Rounds to 2 places and adds the change to TotalPnL, so the total stays the sum of
            ' every position's stored PnL. Example: 10.00 to 12.50 adds 2.50. A new value that
            ' rounds to the stored one adds 0. Like the price string, the notification is limited
            ' to visible deals.
            If value <> _posPnL Then
                Dim pnl As Decimal = mGeneral.MathRound(value, 2, False)
                mGeneral.vSelectedUser.FinancialStandings.TotalPnL += (pnl - _posPnL)
                _posPnL = pnl

                If mGeneral.visibleDeals IsNot Nothing Then
                    If mGeneral.visibleDeals.Contains(_posId) Then
                        NotifyPropertyChanged("PosPnLString")
                    End If
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property PosPnLString
        Get
            ' Appends the user's script sign to the formatted, converted PnL.
            Return mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency(PosPnL, -1)) & mGeneral.SelectedUserScriptSign
        End Get
    End Property

    Public Property PosValue As Decimal
        Get
            Return _posValue
        End Get
        Set(value As Decimal)
            ' Same delta pattern as PosPnL, applied to FinancialStandings.TotalValues.
            If value <> _posValue Then
                Dim rounded As Decimal = mGeneral.MathRound(value, 2, False)
                mGeneral.vSelectedUser.FinancialStandings.TotalValues += (rounded - _posValue)
                _posValue = rounded
                NotifyPropertyChanged("PosValueString")
            End If
        End Set
    End Property

    Public ReadOnly Property PosValueString
        Get
            Return mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency(PosValue, -1))
        End Get
    End Property

    Public Property PosRequiredMargin As Decimal
        Get
            Return _posRequiredMargin
        End Get
        Set(value As Decimal)
            If value <> _posRequiredMargin Then
                ' Unlike PnL and value, margin is not added to any running total.
                _posRequiredMargin = mGeneral.MathRound(value, 2, False)
                NotifyPropertyChanged("PosRequiredMarginString")
            End If
        End Set
    End Property

    Public ReadOnly Property PosRequiredMarginString
        Get
            Return mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency(PosRequiredMargin, -1))
        End Get
    End Property
#End Region


#Region "Calculation"
    ''' <summary>
    ''' Returns 0 while there is no currency, the system is not ready, or it is finalizing. It also
    ''' sets the user's PnlCalculating flag whenever price or type is zero, which marks the result
    ''' as not yet calculable.
    ''' </summary>
    Public Function CalculatePosPnL() As Decimal
        Dim cur As Currency = currency
        If cur Is Nothing Or mGeneral.systemIsReady = False Or mGeneral.finalizingSystem Then
            Return 0
        End If

        Dim res As Decimal = cur.CalculatePnL(PosOpenAmount, PosPrice, PosType, True, -1, -1)
        If mGeneral.vSelectedUser IsNot Nothing Then
            mGeneral.vSelectedUser.PnlCalculating = (PosPrice = 0 Or PosType = 0) 'not calculatable
        End If
        Return res
    End Function

    ''' <summary>
    ''' Uses the same guards as PnL and returns 0 while any of them applies.
    ''' </summary>
    Public Function CalculatePosValue() As Decimal
        If currency Is Nothing Or mGeneral.systemIsReady = False Or mGeneral.finalizingSystem Then
            Return 0
        End If

        Return currency.CalculateValue(PosOpenAmount, PosPrice, PosType)
    End Function


    ''' <summary>
    ''' Each missing prerequisite returns 0: system state, user, currency, policy, or a policy entry
    ''' for this currency. Fixed: open amount × margin, so 6 × 50 = 300. Percentage: open amount ×
    ''' price × contract size × rate/100, so 6 × 1.2 × 100000 × 1% = 7200. When the currency's
    ''' reference is not the super-root currency, the result is also multiplied by
    ''' IsRefDirectCalculationPrice(PosRefCurrencyPrice). Any other margin type returns 0.
    ''' </summary>
    Public Function CalculatePosRequiredMargin() As Decimal
        If mGeneral.finalizingSystem Or mGeneral.systemIsReady = False Then
            Return 0
        End If
        If mGeneral.vSelectedUser Is Nothing Then
            Return 0
        End If
        If currency Is Nothing Then
            Return 0
        End If
        If mGeneral.vSelectedUser.CurrencyPolicy Is Nothing Then
            Return 0
        End If
        If mGeneral.vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(PosCurrencyId) = False Then
            Return 0
        End If
        Dim RequiredMarginType As General.RequiredMarginType_Enum = mGeneral.vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(PosCurrencyId).RequiredMarginType
        Dim RequiredMargin As Decimal = mGeneral.vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(PosCurrencyId).RequiredMargin
        If RequiredMarginType = General.RequiredMarginType_Enum.Fixed Then
            Return PosOpenAmount * RequiredMargin
        ElseIf RequiredMarginType = General.RequiredMarginType_Enum.Percentage Then
            If (currency.ReferenceCurrencyId = mGeneral.SuperRootCurrencyID) Then
                Return (PosOpenAmount * PosPrice * CurrencyContractSize() * (RequiredMargin / 100))
            End If
            Return (PosOpenAmount * PosPrice * CurrencyContractSize() * (RequiredMargin / 100)) * currency.IsRefDirectCalculationPrice(PosRefCurrencyPrice)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns 0 without a currency, which makes the percentage margin 0.
    ''' </summary>
    Private Function CurrencyContractSize() As Decimal
        If (currency Is Nothing) Then
            Return 0
        End If
        Return currency.ContractSize
    End Function


#End Region

#Region "Handling currency"

    ''' <summary>
    ''' A Sell position follows the currency's Ask and a Buy position follows its Bid. Each handler
    ''' ignores the side it does not use.
    ''' </summary>
    Private Sub currency_AskChanged(ByVal Ask As Decimal) Handles currency.AskChanged
        If PosType = General.NewPosition_Enum.Sell Then
            PosCurrentPrice = Ask
        End If
    End Sub

    Private Sub currency_BidChanged(ByVal Bid As Decimal) Handles currency.BidChanged
        If PosType = General.NewPosition_Enum.Buy Then
            PosCurrentPrice = Bid
        End If
    End Sub

    ''' <summary>
    ''' Same side rule for the reference currency, feeding PosRefCurrentPrice.
    ''' </summary>
    Private Sub refCurrency_AskChanged(ByVal Ask As Decimal) Handles refCurrency.AskChanged
        If PosType = General.NewPosition_Enum.Sell Then
            PosRefCurrentPrice = Ask
        End If
    End Sub

    Private Sub refCurrency_BidChanged(ByVal Bid As Decimal) Handles refCurrency.BidChanged
        If PosType = General.NewPosition_Enum.Buy Then
            PosRefCurrentPrice = Bid
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Raises the two tick-driven notifications that the setters hold back for positions outside
    ''' visibleDeals. It does nothing for a position that is still not visible.
    ''' </summary>
    Public Sub PushVisualPositions()
        If mGeneral.visibleDeals IsNot Nothing Then
            If mGeneral.visibleDeals.Contains(_posId) Then
                NotifyPropertyChanged("PosCurrentPriceString")
                NotifyPropertyChanged("PosPnLString")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns an OpenPositionClone, not an OpenPosition. Values are copied as plain properties:
    ''' the currency objects and the SL/TP dictionaries are not copied. Currency id and type are
    ''' assigned before amount and price.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cloned As New OpenPositionClone
        cloned.PosId = PosId
        cloned.PosCurrencyId = PosCurrencyId
        cloned.PosType = PosType
        cloned.PosAmount = PosAmount
        cloned.PosPrice = PosPrice
        cloned.PosClosedAmount = PosClosedAmount
        cloned.PosComment = PosComment
        cloned.PosCurrentPrice = PosCurrentPrice
        cloned.PosRefCurrentPrice = PosRefCurrentPrice
        cloned.UserCurrencyBidPrice = UserCurrencyBidPrice
        cloned.refCurrencyPrice = PosRefCurrencyPrice
        cloned.PosDate = PosDate
        cloned.PosOpenCommission = PosOpenCommission
        cloned.PosCurrencyName = PosCurrencyName
        cloned.PosPnL = PosPnL
        cloned.PosRequiredMargin = PosRequiredMargin
        cloned.PosValue = PosValue
        Return cloned
    End Function

    ''' <summary>
    ''' Replaces this order's entry, or removes it when the order's SL text is empty, then rebuilds
    ''' PosSl from every entry in dictionary order. Example: A "1.10" and B "1.05" give "1.10,
    ''' 1.05"; updating B to "" gives "1.10". An order with no id is ignored.
    ''' </summary>
    Public Sub SetSl(ByVal order As Order)
        Dim sl As String = ""
        If (order.OrderId IsNot Nothing) Then
            If _slList.ContainsKey(order.OrderId) Then
                _slList.Remove(order.OrderId)
                If order.OrderSlString <> "" Then
                    _slList.Add(order.OrderId, order.OrderSlString)
                End If
            ElseIf order.OrderSlString <> "" Then
                _slList.Add(order.OrderId, order.OrderSlString)
            End If

            For Each orderSl In _slList.Values
                If sl = "" Then
                    sl = orderSl
                Else
                    sl = sl + ", " + orderSl
                End If
            Next

            PosSl = sl
        End If
    End Sub

    ''' <summary>
    ''' Same procedure as SetSl, applied to take-profit texts and PosTp.
    ''' </summary>
    Public Sub SetTp(ByVal order As Order)
        Dim tp As String = ""
        If (order.OrderId IsNot Nothing) Then
            If _tpList.ContainsKey(order.OrderId) Then
                _tpList.Remove(order.OrderId)
                If order.OrderTpString <> "" Then
                    _tpList.Add(order.OrderId, order.OrderTpString)
                End If
            ElseIf order.OrderTpString <> "" Then
                _tpList.Add(order.OrderId, order.OrderTpString)
            End If

            For Each orderTp In _tpList.Values
                If tp = "" Then
                    tp = orderTp
                Else
                    tp = tp + ", " + orderTp
                End If
            Next

            PosTp = tp
        End If
    End Sub

    ''' <summary>
    ''' Keeps the displayed name in step with renames of the subscribed currency.
    ''' </summary>
    Private Sub currency_NameChanged(Name As String) Handles currency.NameChanged
        PosCurrencyName = Name
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposes both currency references and sets them to Nothing, which also detaches the
        ' WithEvents handlers. The flag is set even when disposing is False.
        If Not Me.disposedValue Then
            If disposing Then
                If Not refCurrency Is Nothing Then
                    refCurrency.Dispose()
                End If
                refCurrency = Nothing
                If Not currency Is Nothing Then
                    currency.Dispose()
                End If
                currency = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Runs the disposal on a background thread and returns at once, so cleanup may still be in
    ''' progress when Dispose returns. Because the thread is a background thread, it does not keep
    ''' the process alive.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim thread As Threading.Thread = New Threading.Thread(Sub()
                                                                   Me.Dispose(True)
                                                                   GC.SuppressFinalize(Me)
                                                               End Sub)
        thread.IsBackground = True
        thread.Start()
    End Sub
#End Region

End Class
