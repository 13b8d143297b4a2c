' Represents one account-history record (an opened or closed position, a pending-order event or a
' money transaction) and derives the display strings a bound view shows from its raw values.
' Newtonsoft fills the JsonProperty members through their setters, so each setter also recomputes
' the dependent text and raises PropertyChanged. The order in which values arrive matters: for
' example, CloseProfitString is only correct once HistoryType, amounts, commissions and
' UserCurrencyBidPrice are all set. Because of this, most setters re-run every Set* helper that
' reads them. Money-type records also add their Amount into the shared HistoryTotals accumulators.
Imports System.ComponentModel
Imports Newtonsoft.Json

<System.Serializable()> Public Class History
    Implements ICloneable, IDisposable, INotifyPropertyChanged

    <NonSerialized()> Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any exception thrown by a subscriber is swallowed here, so a failing binding handler cannot
    ''' abort a setter cascade partway through deserialization.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Symbol used to format prices to the right number of digits. It is resolved from CurrencyId
    ''' through mGeneral.symbolsDic, or by name for Close records. While it is Nothing, the price
    ''' strings fall back to the raw decimal text.
    ''' </summary>
    Private currency As Currency

#Region "Properties"
    Private _id As Long = 0
    <JsonProperty("id")> Public Property id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' Equal values exit early in this and the other guarded setters, so repeated
            ' assignments raise no PropertyChanged and skip the recomputations below.
            If value = _id Then Exit Property
            _id = value
            NotifyPropertyChanged("id")
        End Set
    End Property

    ''' <summary>
    ''' DateTime.MaxValue is the "not set" default for this and the other date fields.
    ''' </summary>
    Private _dateTime As DateTime = DateTime.MaxValue
    <JsonProperty("dateTime")> Public Property DateTime() As DateTime
        Get
            Return _dateTime
        End Get
        Set(ByVal value As DateTime)
            If value.CompareTo(_dateTime) = 0 Then Exit Property
            _dateTime = value
            ' The formatted text is stored alongside the raw value, and only FormattedDateTime is
            ' announced to bindings; no notification is raised for the DateTime property itself.
            Me.FormattedDateTime = mGeneral.FormatSystemDateTime(_dateTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            NotifyPropertyChanged("FormattedDateTime")
        End Set
    End Property

    Private _FormattedOrderHitDateTime As String
    Public Property FormattedOrderHitDateTime() As String
        Get
            Return _FormattedOrderHitDateTime
        End Get
        Set(ByVal value As String)
            _FormattedOrderHitDateTime = value
        End Set
    End Property
    Private _orderHitDate As DateTime = DateTime.MaxValue
    <JsonProperty("orderHitDate")> Public Property OrderHitDate() As DateTime
        Get
            Return _orderHitDate
        End Get
        Set(ByVal value As DateTime)
            If value.CompareTo(_orderHitDate) = 0 Then Exit Property
            _orderHitDate = value
            ' MaxValue means the order never hit, so the display is left blank instead of
            ' formatting the sentinel date.
            If _orderHitDate = DateTime.MaxValue Then
                FormattedOrderHitDateTime = ""
            Else
                FormattedOrderHitDateTime = mGeneral.FormatSystemDateTime(_orderHitDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
            NotifyPropertyChanged("FormattedOrderHitDateTime")
        End Set
    End Property

    Private _amount As Decimal = 0
    <JsonProperty("amount")> Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            If value = _amount Then Exit Property
            ' Stored amounts are rounded to two decimals through MathRound. Both the display
            ' string and the deposit/withdrawal totals are then rebuilt from the rounded value.
            _amount = MathRound(value, 2, True)

            SetShownAmount()
            SetHitoryTotals()

        End Set
    End Property

    Private _closeAmount As Decimal = 0
    <JsonProperty("closeAmount")> Public Property CloseAmount() As Decimal
        Get
            Return _closeAmount
        End Get
        Set(ByVal value As Decimal)
            If value = _closeAmount Then Exit Property
            ' A close amount changes both the shown amount and this close's pro-rata share of the
            ' opening commission, and that share feeds into the profit string.
            _closeAmount = MathRound(value, 2, True)

            SetShownAmount()
            SetOpenCommission()
            SetCloseProfit()
        End Set
    End Property

    Private _closePositionOpenAmount As Decimal = 0
    ''' <summary>
    ''' Size of the position that this close belongs to. It is the denominator of the pro-rata
    ''' commission share used in SetOpenCommission and SetCloseProfit.
    ''' </summary>
    <JsonProperty("openAmount")> Public Property ClosePositionOpenAmount() As Decimal
        Get
            Return _closePositionOpenAmount
        End Get
        Set(ByVal value As Decimal)
            If value = _closePositionOpenAmount Then Exit Property
            _closePositionOpenAmount = MathRound(value, 2, True)

            SetOpenCommission()
            SetCloseProfit()
        End Set
    End Property

    Private _shownAmount As String = ""
    Public Property ShownAmount() As String
        Get
            Return _shownAmount
        End Get
        Set(ByVal value As String)
            If value = _shownAmount Then Exit Property
            _shownAmount = value
            NotifyPropertyChanged("ShownAmount")
        End Set
    End Property

    Private _openPositionId As String = ""
    <JsonProperty("openPositionId")> Public Property OpenPositionId() As String
        Get
            Return _openPositionId
        End Get
        Set(ByVal value As String)
            If value = _openPositionId Then Exit Property
            _openPositionId = value
            NotifyPropertyChanged("OpenPositionId")
        End Set
    End Property

    Private _openPositionCreatedDate As DateTime = DateTime.MaxValue
    <JsonProperty("openPositionCreatedDate")> Public Property OpenPositionCreatedDate() As DateTime
        Get
            Return _openPositionCreatedDate
        End Get
        Set(ByVal value As DateTime)
            If value = _openPositionCreatedDate Then Exit Property
            _openPositionCreatedDate = value
            OpenFormattedDateTime = mGeneral.FormatSystemDateTime(_openPositionCreatedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            NotifyPropertyChanged("OpenFormattedDateTime")
        End Set
    End Property

    Private _currencyId As Long = 0
    <JsonProperty("currencyId")> Public Property CurrencyId() As Long
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Long)
            If value = _currencyId Then Exit Property
            _currencyId = value
            NotifyPropertyChanged("CurrencyId")
            ' The lookup only succeeds once the symbol dictionary is loaded and contains the id;
            ' otherwise currency stays as it was and prices keep their raw text.
            If mGeneral.symbolsDic IsNot Nothing AndAlso mGeneral.symbolsDic.ContainsKey(_currencyId) Then
                currency = mGeneral.symbolsDic(_currencyId)
                ' A name that is already present is kept. Because currency is already assigned at
                ' this point, the CurrencyName setter's SetCurrencyUsingName call does nothing.
                If CurrencyName = "" Then
                    CurrencyName = currency.CurrencyName
                End If
                ' All five price strings depend on currency for their digit count, so each of them
                ' is re-announced once the currency is known.
                NotifyPropertyChanged("ClosePriceString")
                NotifyPropertyChanged("OpenPriceString")
                NotifyPropertyChanged("RefCurrencyPriceString")
                NotifyPropertyChanged("OrderSLPriceString")
                NotifyPropertyChanged("OrderTPPriceString")
            End If
        End Set
    End Property

    Private _CloseTicketId As String
    <JsonProperty("closeTicketId")> Public Property CloseTicketId() As String
        Get
            Return _CloseTicketId
        End Get
        Set(ByVal value As String)
            _CloseTicketId = value
        End Set
    End Property

    Private _closePrice As Decimal = 0
    <JsonProperty("closePrice")> Public Property ClosePrice() As Decimal
        Get
            Return _closePrice
        End Get
        Set(ByVal value As Decimal)
            If value = _closePrice Then Exit Property
            _closePrice = value
            NotifyPropertyChanged("ClosePriceString")
        End Set
    End Property

    Public ReadOnly Property ClosePriceString() As String
        Get
            ' A zero price is shown as blank, not as "0".
            If ClosePrice = 0 Then Return ""
            If currency Is Nothing Then Return ClosePrice
            Return currency.FormatPriceDigits(ClosePrice)
        End Get
    End Property

    Private _openPrice As Decimal = 0
    <JsonProperty("openPrice")> Public Property OpenPrice() As Decimal
        Get
            Return _openPrice
        End Get
        Set(ByVal value As Decimal)
            If value = _openPrice Then Exit Property
            _openPrice = value
            NotifyPropertyChanged("OpenPriceString")
        End Set
    End Property
    Public ReadOnly Property OpenPriceString() As String
        Get
            If OpenPrice = 0 Then Return ""
            If currency Is Nothing Then Return OpenPrice
            Return currency.FormatPriceDigits(OpenPrice)
        End Get
    End Property

    Private _refCurrencyPrice As Decimal = 0
    <JsonProperty("refCurrencyPrice")> Public Property RefCurrencyPrice() As Decimal
        Get
            Return _refCurrencyPrice
        End Get
        Set(ByVal value As Decimal)
            If value = _refCurrencyPrice Then Exit Property
            _refCurrencyPrice = value
            NotifyPropertyChanged("RefCurrencyPriceString")
        End Set
    End Property
    Public ReadOnly Property RefCurrencyPriceString() As String
        Get
            ' Returns blank whenever mGeneral.finalizingSystem is set, before any dictionary
            ' lookup is attempted.
            If mGeneral.finalizingSystem Then Return ""
            If RefCurrencyPrice = 0 Then Return ""
            If currency Is Nothing Then Return RefCurrencyPrice
            ' Reference prices are formatted with the reference currency's own digit count, not
            ' this record's symbol. When the reference symbol isn't loaded, the raw value is shown
            ' instead.
            If Not mGeneral.symbolsDic.ContainsKey(currency.ReferenceCurrencyId) Then Return RefCurrencyPrice

            Return mGeneral.symbolsDic(currency.ReferenceCurrencyId).FormatPriceDigits(RefCurrencyPrice)
        End Get
    End Property

    Private _userCurrencyBidPrice As Decimal = 0
    <JsonProperty("userCurrencyBidPrice")> Public Property UserCurrencyBidPrice() As Decimal
        Get
            Return _userCurrencyBidPrice
        End Get
        Set(ByVal value As Decimal)
            If value = _userCurrencyBidPrice Then Exit Property
            _userCurrencyBidPrice = value
            NotifyPropertyChanged("UserCurrencyBidPriceString")
            ' The bid price is the conversion rate into the user's base currency, so every money
            ' string that goes through convertToUserBaseCurrency is rebuilt here.
            SetCloseProfit()
            SetShownAmount()
            SetOpenCommission()
            SetCommissionString()
        End Set
    End Property
    Public ReadOnly Property UserCurrencyBidPriceString() As String
        Get
            If UserCurrencyBidPrice = 0 Then Return ""
            Return UserCurrencyBidPrice
        End Get
    End Property

    Private _comment As String = ""
    <JsonProperty("comment")> Public Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If value = _comment Then Exit Property
            _comment = value
            NotifyPropertyChanged("Comment")
        End Set
    End Property

    Private _Method As String
    <JsonProperty("method")> Public Property Method() As String
        Get
            Return _Method
        End Get
        Set(ByVal value As String)
            _Method = value
        End Set
    End Property

    Private _currencyName As String = ""
    <JsonProperty("currencyName")> Public Property CurrencyName() As String
        Get
            Return _currencyName
        End Get
        Set(ByVal value As String)
            If value = _currencyName Then Exit Property
            _currencyName = value
            ' Called before the notification so that a Close record can resolve its symbol by name
            ' when no CurrencyId match was available.
            SetCurrencyUsingName()
            NotifyPropertyChanged("CurrencyName")
        End Set
    End Property

    Private _openCommission As Decimal = 0
    <JsonProperty("openPositionCommission")> Public Property OpenCommission() As Decimal
        Get
            Return _openCommission
        End Get
        Set(ByVal value As Decimal)
            If value = _openCommission Then Exit Property
            ' Commissions are rounded with the third MathRound argument set to False, while
            ' amounts use True.
            _openCommission = MathRound(value, 2, False)
            SetOpenCommission()
            SetCloseProfit()
        End Set
    End Property

    Private _commission As Decimal = 0
    <JsonProperty("commission")> Public Property Commission() As Decimal
        Get
            Return _commission
        End Get
        Set(ByVal value As Decimal)
            If value = _commission Then Exit Property
            _commission = MathRound(value, 2, False)
            SetCommissionString()
            SetCloseProfit()
        End Set
    End Property

    ''' <summary>
    ''' Despite its name, this is held as a Decimal. It stores the negated commission converted into
    ''' the user's base currency.
    ''' </summary>
    Private _commissionString As Decimal = 0
    Public Property CommissionString() As Decimal
        Get
            Return FormatMoney(_commissionString)
        End Get
        Set(ByVal value As Decimal)
            If value = _commissionString Then Exit Property
            _commissionString = value
            NotifyPropertyChanged("CommissionString")
        End Set
    End Property

    Private _openCommissionString As Decimal = 0
    Public Property OpenCommissionString() As Decimal
        Get
            Return FormatMoney(_openCommissionString)
        End Get
        Set(ByVal value As Decimal)
            If value = _openCommissionString Then Exit Property
            _openCommissionString = value
            NotifyPropertyChanged("OpenCommissionString")
        End Set
    End Property

    Private _closeProfit As Decimal = 0
    <JsonProperty("closeProfit")> Public Property CloseProfit() As Decimal
        Get
            Return _closeProfit
        End Get
        Set(ByVal value As Decimal)
            If value = _closeProfit Then Exit Property
            ' The rounded profit is stored here, and only the derived CloseProfitString raises a
            ' notification.
            _closeProfit = MathRound(value, 2, False)
            SetCloseProfit()
        End Set
    End Property

    Private _closeProfitString As String
    Public Property CloseProfitString() As String
        Get
            Return _closeProfitString
        End Get
        Set(ByVal value As String)
            If value = _closeProfitString Then Exit Property
            _closeProfitString = value
            NotifyPropertyChanged("CloseProfitString")
        End Set
    End Property

    Public Sub SetCloseProfit()
        Try

            ' Non-close records with zero profit show blank. A Close record always gets a string,
            ' even when its profit is zero.
            If CloseProfit = 0 And HistoryType <> General.History_Enum.Close Then
                closeProfitString() = ""
            Else
                ' When commission is treated as a premium, the close's displayed profit is net of
                ' both its own commission and its share of the opening commission. For example, a
                ' profit of 100, a commission of 3 and an open-commission share of 4 give 93
                ' before conversion to the base currency. The ClosePositionOpenAmount check keeps
                ' the division below from running with a zero divisor.
                If mGeneral.CommissionAsPremium AndAlso HistoryType = General.History_Enum.Close AndAlso ClosePositionOpenAmount() <> 0 Then
                    ' The share of the opening commission scales with the fraction of the position
                    ' closed. For example, closing 2 of 5 units with an opening commission of 10
                    ' gives 2/5*10 = 4.
                    Dim openCommissionPercentage As Decimal = (CloseAmount / ClosePositionOpenAmount) * OpenCommission
                    closeProfitString() = mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency(CloseProfit - mGeneral.FormatMoney(Commission) - mGeneral.FormatMoney(openCommissionPercentage), UserCurrencyBidPrice))
                Else
                    closeProfitString() = mGeneral.FormatMoney(mGeneral.convertToUserBaseCurrency(CloseProfit, UserCurrencyBidPrice))
                End If
            End If

        Catch ex As Exception
            ' Failures are logged under the method's name rather than propagated, so a setter that
            ' calls this still completes.
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private _CreatedById As Long
    <JsonProperty("createdById")> Public Property CreatedById() As Long
        Get
            Return _CreatedById
        End Get
        Set(ByVal value As Long)
            _CreatedById = value
        End Set
    End Property

    Private _OrderHitPrice As Decimal
    <JsonProperty("orderHitPrice")> Public Property OrderHitPrice() As Decimal
        Get
            Return _OrderHitPrice
        End Get
        Set(ByVal value As Decimal)
            _OrderHitPrice = value
        End Set
    End Property

    Private _orderSLPrice As String = ""
    <JsonProperty("orderSLPrice")> Public Property OrderSLPrice() As String
        Get
            Return _orderSLPrice
        End Get
        Set(ByVal value As String)
            If value = _orderSLPrice Then Exit Property
            ' Val turns an empty or zero input into 0, so "", "0" and "0.00" are all stored as "",
            ' while "1.2345" is kept unchanged.
            _orderSLPrice = IIf(Val(value) = 0, "", value)
            NotifyPropertyChanged("OrderSLPriceString")
        End Set
    End Property
    Public ReadOnly Property OrderSLPriceString() As String
        Get
            ' A stored "" is not numeric, so a missing stop-loss shows as blank before any
            ' formatting is attempted.
            If Not IsNumeric(OrderSLPrice) Then Return ""
            If currency Is Nothing Then Return IIf(Val(OrderSLPrice) = 0, "", OrderSLPrice)
            Return currency.FormatPriceDigits(IIf(Val(OrderSLPrice) = 0, "", OrderSLPrice))
        End Get
    End Property

    Private _orderTPPrice As String = ""
    <JsonProperty("orderTPPrice")> Public Property OrderTPPrice() As String
        Get
            Return _orderTPPrice
        End Get
        Set(ByVal value As String)
            If _orderTPPrice = value Then Exit Property
            _orderTPPrice = IIf(Val(value) = 0, "", value)
            NotifyPropertyChanged("OrderTPPriceString")
        End Set
    End Property
    Public ReadOnly Property OrderTPPriceString() As String
        Get
            If Not IsNumeric(OrderTPPrice) Then Return ""
            If currency Is Nothing Then Return IIf(Val(OrderTPPrice) = 0, "", OrderTPPrice)
            Return currency.FormatPriceDigits(IIf(Val(OrderTPPrice) = 0, "", OrderTPPrice))
        End Get
    End Property

    Private _Deleted As Boolean
    <JsonProperty("deleted")> Public Property Deleted() As Boolean
        Get
            Return _Deleted
        End Get
        Set(ByVal value As Boolean)
            _Deleted = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 until the JSON historyType value is assigned. Until then none of the
    ''' Open/Close/Money branches in the helpers apply.
    ''' </summary>
    Private _historyType As General.History_Enum = 0
    <JsonProperty("historyType")> Public Property HistoryType() As General.History_Enum
        Get
            Return _historyType
        End Get
        Set(ByVal value As General.History_Enum)
            If value = _historyType Then Exit Property
            _historyType = value
            NotifyPropertyChanged("HistoryType")
            ' Every helper that branches on HistoryType is re-run. That includes
            ' SetCurrencyUsingName, so a Close record whose name arrived before its type still
            ' gets its symbol resolved.
            SetShownAmount()
            SetOpenCommission()
            SetCurrencyUsingName()
            SetCloseProfit()
        End Set
    End Property

    Private _type As String = ""
    <JsonProperty("type")> Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            If value = _type Then Exit Property
            _type = value
            ' Retyping a record moves its amount into the total bucket that matches the new type.
            SetHitoryTotals()
            SetShownAmount()
            SetShownType()
            NotifyPropertyChanged("Type")
        End Set
    End Property

    Private _shownType As String = ""
    Public Property ShownType() As String
        Get
            Return _shownType
        End Get
        Set(ByVal value As String)
            If value = _shownType Then Exit Property
            _shownType = value
            NotifyPropertyChanged("ShownType")
        End Set
    End Property

    Public ReadOnly Property DirectionType() As String
        Get
            ' A close trades against the position's direction, so closing a "buy" is shown as
            ' "Sell" and closing a "sell" as "Buy". Any other type on a close gives blank.
            If HistoryType = General.History_Enum.Close Then
                If Type.ToLower = "buy" Then
                    Return "Sell"
                ElseIf Type.ToLower = "sell" Then
                    Return "Buy"
                Else
                    Return ""
                End If
            ElseIf HistoryType = General.History_Enum.Open Then
                Return Type
            Else
                Return ShownType
            End If
        End Get
    End Property

    Private Sub SetCommissionString()
        ' Commission is shown as a negative charge in the user's base currency.
        CommissionString() = FormatMoney(convertToUserBaseCurrency(Commission * -1, UserCurrencyBidPrice))
    End Sub

    Private Sub SetShownAmount()
        If HistoryType = General.History_Enum.Open Then
            ' Open records show the opened amount next to the amount closed so far, for example "5
            ' / 2".
            ShownAmount = FormatAmount(Amount) & " / " & FormatAmount(CloseAmount)
        ElseIf HistoryType = General.History_Enum.Close Then
            ShownAmount = FormatAmount(CloseAmount)
        ElseIf HistoryType = General.History_Enum.Money Then
            ' Withdrawals and credit-outs are negated so that money leaving the account displays
            ' as negative, for example 100 becomes -100 before conversion.
            If Type.ToLower = "withdrawal" Or Type.ToLower = "creditout" Then
                ShownAmount = FormatAmount(convertToUserBaseCurrency(Amount * -1, UserCurrencyBidPrice))
            Else
                ShownAmount = FormatAmount(convertToUserBaseCurrency(Amount, UserCurrencyBidPrice))
            End If
        Else
            ShownAmount = FormatAmount(Amount)
        End If
    End Sub

    Private Sub SetShownType()
        ' The money-transaction labels come from the enum descriptions only in premium-commission
        ' mode. In all other cases the raw type text is shown.
        If mGeneral.CommissionAsPremium Then
            If Type.ToLower = "deposit" Then
                ShownType = GetEnumDescription(General.MoneyTransaction_Enum.Deposit, True)
            ElseIf Type.ToLower = "withdrawal" Then
                ShownType = GetEnumDescription(General.MoneyTransaction_Enum.Withdrawal, True)
            ElseIf Type.ToLower = "adjustment" Then
                ShownType = GetEnumDescription(General.MoneyTransaction_Enum.Adjustment, True)
            ElseIf Type.ToLower = "creditin" Then
                ShownType = GetEnumDescription(General.MoneyTransaction_Enum.Credit_In, True)
            ElseIf Type.ToLower = "creditout" Then
                ShownType = GetEnumDescription(General.MoneyTransaction_Enum.Credit_Out, True)
            Else
                ShownType = Type
            End If
        Else
            ShownType = Type
        End If
    End Sub

    Private Sub SetOpenCommission()
        ' Close records show only their pro-rata part of the opening commission (closed / opened ×
        ' commission); other records show the full opening commission. Both are negated and
        ' converted. With a zero ClosePositionOpenAmount the else branch runs, so there is no
        ' division by zero.
        If HistoryType = General.History_Enum.Close AndAlso ClosePositionOpenAmount() <> 0 Then
            OpenCommissionString() = FormatMoney(convertToUserBaseCurrency(((CloseAmount / ClosePositionOpenAmount) * OpenCommission) * -1, Me.UserCurrencyBidPrice))
        Else
            OpenCommissionString() = FormatMoney(convertToUserBaseCurrency(OpenCommission * -1, Me.UserCurrencyBidPrice))
        End If
    End Sub

    Private Sub SetHitoryTotals()
        ' Does nothing until the shared HistoryTotals object exists, so only assignments made
        ' after it is created contribute.
        If HistoryTotals Is Nothing Then Exit Sub

        ' Only the five money types are counted; trade types leave the totals untouched. Each
        ' branch calls DeleteHistoryTotal with this record before adding anything. Dictionary.Add
        ' throws if this id is still a key of TransactionsDic when it runs.
        If Type.ToLower = "deposit" Then
            DeleteHistoryTotal(Me)
            HistoryTotals.TotalDeposits += Amount
            HistoryTotals.TransactionsDic.Add(id, Amount)
        ElseIf Type.ToLower = "withdrawal" Then
            DeleteHistoryTotal(Me)
            HistoryTotals.TotalWithdrawals += Amount
            HistoryTotals.TransactionsDic.Add(id, Amount)
        ElseIf Type.ToLower = "adjustment" Then
            DeleteHistoryTotal(Me)
            HistoryTotals.TotalAdjustments += Amount
            HistoryTotals.TransactionsDic.Add(id, Amount)
        ElseIf Type.ToLower = "creditin" Then
            DeleteHistoryTotal(Me)
            HistoryTotals.TotalCreditIn += Amount
            HistoryTotals.TransactionsDic.Add(id, Amount)
        ElseIf Type.ToLower = "creditout" Then
            DeleteHistoryTotal(Me)
            HistoryTotals.TotalCreditOut += Amount
            HistoryTotals.TransactionsDic.Add(id, Amount)
        End If
    End Sub

    Private _formattedDateTime As String

    Public Property FormattedDateTime() As String
        Get
            Return _formattedDateTime
        End Get
        Set(ByVal value As String)
            If value = _formattedDateTime Then Exit Property
            _formattedDateTime = value
        End Set
    End Property

    Private _openFormattedDateTime As String

    Public Property OpenFormattedDateTime() As String
        Get
            Return _openFormattedDateTime
        End Get
        Set(ByVal value As String)
            If value = _openFormattedDateTime Then Exit Property
            _openFormattedDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Open records are "in" and Close records are "out"; every other type gives blank.
    ''' </summary>
    Public ReadOnly Property Direction() As String
        Get
            If HistoryType = General.History_Enum.Open Then
                Return "in"
            ElseIf HistoryType = General.History_Enum.Close Then
                Return "out"
            Else
                Return ""
            End If
        End Get
    End Property

 
    ''' <summary>
    ''' This field and the ones that follow up to the end of the region are plain cache fields
    ''' without change notification. They are filled by the SetPositionsModeFields,
    ''' SetOrdersModeFields and SetSimpleModeFields methods.
    ''' </summary>
    Private _PositionModeCloseProfit As String
    Public Property PositionModeCloseProfit() As String
        Get
            Return _PositionModeCloseProfit
        End Get
        Set(ByVal value As String)
            _PositionModeCloseProfit = value
        End Set
    End Property

    Private _PositionModeCommission As String
    Public Property PositionModeCommission() As String
        Get
            Return _PositionModeCommission
        End Get
        Set(ByVal value As String)
            _PositionModeCommission = value
        End Set
    End Property

    Private _PositionModeClosePrice As String
    Public Property PositionModeClosePrice() As String
        Get
            Return _PositionModeClosePrice
        End Get
        Set(ByVal value As String)
            _PositionModeClosePrice = value
        End Set
    End Property

    Private _PositionModeOpenDate As String
    Public Property PositionModeOpenDate() As String
        Get
            Return _PositionModeOpenDate
        End Get
        Set(ByVal value As String)
            _PositionModeOpenDate = value
        End Set
    End Property

    Private _PositionModeDateTime As String
    Public Property PositionModeDateTime() As String
        Get
            Return _PositionModeDateTime
        End Get
        Set(ByVal value As String)
            _PositionModeDateTime = value
        End Set
    End Property

    Private _OrdersModeDateTime As String
    Public Property OrdersModeDateTime() As String
        Get
            Return _OrdersModeDateTime
        End Get
        Set(ByVal value As String)
            _OrdersModeDateTime = value
        End Set
    End Property

    Private _OrdersModeAmount As String
    Public Property OrdersModeAmount() As String
        Get
            Return _OrdersModeAmount
        End Get
        Set(ByVal value As String)
            _OrdersModeAmount = value
        End Set
    End Property

    Private _SimpleModeSellPriceString As String
    Public Property SimpleModeSellPriceString() As String
        Get
            Return _SimpleModeSellPriceString
        End Get
        Set(ByVal value As String)
            _SimpleModeSellPriceString = value
        End Set
    End Property

    Private _SimpleModeBuyPriceString As String
    Public Property SimpleModeBuyPriceString() As String
        Get
            Return _SimpleModeBuyPriceString
        End Get
        Set(ByVal value As String)
            _SimpleModeBuyPriceString = value
        End Set
    End Property

#End Region

    Public shouldAddStarInStatement As Boolean = False

    ''' <summary>
    ''' Builds the position-view summary for an Open record from the selected user's Close records
    ''' that point back to it.
    ''' </summary>
    Public Sub SetPositionsModeFields()

        PositionModeDateTime = FormattedDateTime
        If HistoryType = General.History_Enum.Open Then

            ' The OpenPositionId string is checked with IsNumeric before it is compared with the
            ' numeric id. Matches are ordered by time and keyed through GetHistoryKey.
            Dim positionCloseHistories As Dictionary(Of String, History) = (From historyItem In vSelectedUser.HistoryDic.Values
                                                                            Where IsNumeric(historyItem.OpenPositionId) AndAlso historyItem.OpenPositionId = id
                                                                            Order By historyItem.DateTime
                                                                            Select historyItem).ToDictionary(Function(x) mGeneral.GetHistoryKey(x.id, x.HistoryType))

            If positionCloseHistories.Count > 0 Then
                ' The close price is the amount-weighted mean of all closes. For example, 2 units
                ' at 1.10 and 3 units at 1.20 give (2.2 + 3.6) / 5 = 1.16.
                Dim totalClosePrice As Decimal = positionCloseHistories.Sum(Function(x) x.Value.ClosePrice * x.Value.CloseAmount)
                Dim totalPositionsAmoutns As Decimal = positionCloseHistories.Sum(Function(x) x.Value.CloseAmount)
                Dim averageClosePrice As Decimal = totalClosePrice / totalPositionsAmoutns
                If averageClosePrice = 0 Then
                    PositionModeClosePrice = ""
                ElseIf currency Is Nothing Then
                    PositionModeClosePrice = averageClosePrice
                Else
                    PositionModeClosePrice = currency.FormatPriceDigits(averageClosePrice)
                End If
                ' Takes the formatted time of the last entry in the time-ordered set of closes.
                PositionModeOpenDate = positionCloseHistories.Last.Value.FormattedDateTime
            End If

            ' With no matching closes both sums are 0, so the profit is formatted from zero. The
            ' commission then reflects only this record's own commission.
            PositionModeCloseProfit = mGeneral.FormatMoney(positionCloseHistories.Sum(Function(x) x.Value.CloseProfit))
            PositionModeCommission = mGeneral.FormatMoney(positionCloseHistories.Sum(Function(x) x.Value.Commission) + Commission)

        End If
    End Sub

    Public Sub SetSimpleModeFields()
        ' For a buy, the open price is the buy side and the close price is the sell side; a sell
        ' swaps them. Other types leave both fields unchanged.
        If Type.ToLower = "buy" Then
            SimpleModeBuyPriceString = OpenPriceString
            SimpleModeSellPriceString = ClosePriceString
        ElseIf Type.ToLower = "sell" Then
            SimpleModeBuyPriceString = ClosePriceString
            SimpleModeSellPriceString = OpenPriceString
        End If
    End Sub

    Public Sub SetOrdersModeFields()
        ' Canceled Entry or SLTP orders show nothing filled, for example "5 / 0". Close records
        ' show their closed amount on both sides, and all other records show Amount twice.
        If (HistoryType = General.History_Enum.Entry Or HistoryType = General.History_Enum.SLTP) AndAlso Comment.ToLower.Contains("canceled") Then
            OrdersModeAmount() = Amount & " / " & 0
        ElseIf HistoryType = General.History_Enum.Close Then
            OrdersModeAmount = CloseAmount & " / " & CloseAmount
        Else
            OrdersModeAmount() = Amount & " / " & Amount
        End If

        ' Order events are dated by when the order hit, which is blank if it never did. All other
        ' records use the record time.
        If (HistoryType = General.History_Enum.Entry Or HistoryType = General.History_Enum.SLTP) Then
            OrdersModeDateTime = FormattedOrderHitDateTime
        Else
            OrdersModeDateTime = FormattedDateTime
        End If
    End Sub

#Region "CurrencyBuilder"

    Private Sub SetCurrencyUsingName()
        ' The name lookup applies only to Close records and only while no symbol has been
        ' resolved, so it never overrides a symbol found from CurrencyId.
        If HistoryType = General.History_Enum.Close AndAlso currency Is Nothing Then
            currency = GetCurrencyByNameCaseInsensitive(Me._currencyName)
        End If
    End Sub

#End Region

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone is shallow: the clone shares the same currency object and also copies
        ' the event's handler list.
        Dim x As History = DirectCast(Me.MemberwiseClone(), History)
        ' Clearing the copied handler list means changes to the clone do not notify the original's
        ' subscribers.
        x.PropertyChangedEvent = Nothing
        Return x
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern. 
    Protected Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated Dispose calls no-ops. Setting it is the only work Dispose does.
        If _disposed Then
            Return
        End If

        _disposed = True
    End Sub

    Dim _disposed As Boolean
End Class
