' Holds one transaction-log row, filled from JSON through the JsonProperty key names, and exposes
' ready-made display strings to a bound UI through INotifyPropertyChanged. Most setters store a
' value only when it differs and then raise change events for the raw property or for the string
' properties built from it. Some setters also fill cached text from the shared lookups
' usersDictionary and symbolsDic, unless finalizingSystem is set. The commission setters also move
' running sums on liveTransactionsTotals. Price strings use currency formatting only after
' currencyId has matched an entry in symbolsDic, and the type detail text depends on both
' trxLogTransTypeId and trxSubTypeId.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports CyteTro.General

Public Class LiveTransaction
    Implements INotifyPropertyChanged
    Implements IDisposable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Any exception thrown by a PropertyChanged handler is caught and dropped here, so a failing
    ''' subscriber cannot stop a setter partway through its remaining steps or notifications.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Set only by the currencyId setter when symbolsDic has the id. While it is Nothing, the price
    ''' strings fall back to the plain decimal value with no currency digit formatting.
    ''' </summary>
    Private _currency As Currency
    Private _id As Int64
    <JsonProperty("id")>
    Public Property id As Int64
        Get
            Return _id
        End Get
        Set(value As Int64)
            ' In a one-line If, statements joined by a colon all belong to the Then branch, so the
            ' notification is raised only when the id actually changes. The same pattern is used
            ' by the other one-line setters below.
            If value <> _id Then _id = value : NotifyPropertyChanged("id")
        End Set
    End Property

    Private _ticketOrderId As Int64
    <JsonProperty("ticketOrderId")>
    Public Property ticketOrderId As Int64
        Get
            Return _ticketOrderId
        End Get
        Set(value As Int64)
            If value <> _ticketOrderId Then _ticketOrderId = value : NotifyPropertyChanged("ticketOrderId")
        End Set
    End Property

    Private _userId As Int64
    <JsonProperty("userId")>
    Public Property userId As Int64
        Get
            Return _userId
        End Get
        Set(value As Int64)
            If value <> _userId Then
                _userId = value
                ' The account and parent names are looked up only when userId changes. If
                ' finalizingSystem is set or the id is not in usersDictionary, both strings keep
                ' their earlier text, which starts as NoPrivNode.
                If Not finalizingSystem AndAlso usersDictionary.ContainsKey(_userId) Then
                    StringAccount = GetUserNodeName(_userId, False, True)
                    ' The parent's name comes from the same dictionary entry's ParentId, passed
                    ' through the same GetUserNodeName call with the same flags.
                    StringAccountParentName = GetUserNodeName(usersDictionary(_userId).ParentId, False, True)
                End If
                NotifyPropertyChanged("userId")
            End If
        End Set
    End Property

    Private _amount As Decimal
    <JsonProperty("amount")>
    Public Property amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            If value <> _amount Then
                ' The incoming value is compared before rounding, while the stored value has
                ' already been passed through MathRound with two places. Only amountString is
                ' announced, because that is the text the view reads.
                _amount = MathRound(value, 2, True)
                NotifyPropertyChanged("amountString")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Has no declared type, so it returns Object. It is recomputed on every read from the current
    ''' amount.
    ''' </summary>
    Public ReadOnly Property amountString
        Get
            Return FormatAmount(amount)
        End Get
    End Property
    ''' <summary>
    ''' Both names keep this resource text until a userId lookup in usersDictionary succeeds.
    ''' </summary>
    Public Property StringAccount As String = My.Resources.GeneralStrings.NoPrivNode
    Public Property StringAccountParentName As String = My.Resources.GeneralStrings.NoPrivNode

    Private _trxLogActionTypeId As TrxLogAction_Enum
    <JsonProperty("trxLogActionTypeId")>
    Public Property trxLogActionTypeId As TrxLogAction_Enum
        Get
            Return _trxLogActionTypeId
        End Get
        Set(value As TrxLogAction_Enum)
            If value <> _trxLogActionTypeId Then
                _trxLogActionTypeId = value
                ' The description is cached when the value is set rather than computed on each
                ' read. SetTypeDetail is run again because the detail text depends on this type
                ' together with trxSubTypeId.
                StringTrxLogActionType = GetEnumDescription(_trxLogActionTypeId, True)
                SetTypeDetail()
                NotifyPropertyChanged("trxLogActionTypeId")
            End If
        End Set
    End Property
    Public Property StringTrxLogActionType As String
    Public Property StringTrxLogTransTypeId As String
    Private _trxLogTransTypeId As TrxLogTransTypes_Enum
    <JsonProperty("trxLogTransTypeId")>
    Public Property trxLogTransTypeId As TrxLogTransTypes_Enum
        Get
            Return _trxLogTransTypeId
        End Get
        Set(value As TrxLogTransTypes_Enum)
            If value <> _trxLogTransTypeId Then
                _trxLogTransTypeId = value
                StringTrxLogTransTypeId = GetEnumDescription(_trxLogTransTypeId, True)
                SetTypeDetail()
                NotifyPropertyChanged("trxLogTransTypeId")
                ' priceString and closePriceString both choose between blank and a value according
                ' to the transaction type, so they must be refreshed when the type changes.
                NotifyPropertyChanged("priceString")
                NotifyPropertyChanged("closePriceString")
            End If
        End Set
    End Property

    Private _trxSubTypeId As Int64
    <JsonProperty("trxSubTypeId")>
    Public Property trxSubTypeId As Int64
        Get
            Return _trxSubTypeId
        End Get
        Set(value As Int64)
            If value <> _trxSubTypeId Then
                _trxSubTypeId = value
                ' A subtype change alone can change the detail text, for example from Buy to Sell
                ' under _New.
                SetTypeDetail()
                NotifyPropertyChanged("trxSubTypeId")
            End If
        End Set
    End Property
    Private _ipAddress As String
    <JsonProperty("ipAddress")>
    Public Property ipAddress As String
        Get
            Return _ipAddress
        End Get
        Set(value As String)
            If value <> _ipAddress Then
                _ipAddress = value
                NotifyPropertyChanged("ipAddressString")
            End If
        End Set
    End Property
    Public ReadOnly Property ipAddressString
        Get
            ' Starts as NoPrivNode and keeps it while finalizingSystem is set. If the creator is
            ' in usersDictionary, the stored ipAddress is shown. If createdById is 0 and not in
            ' the dictionary, the server label is shown. Any other unknown creator stays
            ' NoPrivNode.
            ipAddressString = My.Resources.GeneralStrings.NoPrivNode
            If Not finalizingSystem Then
                If usersDictionary.ContainsKey(createdById) Then
                    ipAddressString = ipAddress
                ElseIf createdById = 0 Then
                    ipAddressString = cGeneralStrings.Server
                End If
            End If
        End Get
    End Property
    Private _comment As String
    <JsonProperty("comment")>
    Public Property Comment As String
        Get
            Return _comment
        End Get
        Set(value As String)
            If value <> _comment Then
                _comment = value
                NotifyPropertyChanged("comment")
            End If
        End Set
    End Property
    Public ReadOnly Property StringCreatedBy As String
        Get
            ' Builds a prefix from CreatedByType for the creator's UserTypeId, then the creator's
            ' node name, then the parent's name inside " @[...]". It uses the same NoPrivNode and
            ' server fallbacks as ipAddressString.
            StringCreatedBy = My.Resources.GeneralStrings.NoPrivNode
            If Not finalizingSystem Then
                If usersDictionary.ContainsKey(createdById) Then
                    Dim user = usersDictionary(createdById)
                    Dim sUser = CreatedByType(user.UserTypeId)
                    StringCreatedBy = sUser & GetUserNodeName(createdById, False, True) & " @[" & GetUserNodeName(user.ParentId, False, True) & "]"
                ElseIf createdById = 0 Then
                    StringCreatedBy = cGeneralStrings.Server
                End If
            End If
        End Get
    End Property
    Private _createdById As Int64
    <JsonProperty("createdById")>
    Public Property createdById As Int64
        Get
            Return _createdById
        End Get
        Set(value As Int64)
            ' There is no equality check here, so every assignment raises all three notifications.
            ' The two dependent strings are announced because both read createdById.
            _createdById = value
            NotifyPropertyChanged("createdById")
            NotifyPropertyChanged("StringCreatedBy")
            NotifyPropertyChanged("ipAddressString")
        End Set
    End Property
    Private _createdDate As DateTime
    <JsonProperty("createdDate")>
    Public Property createdDate As DateTime
        Get
            Return _createdDate
        End Get
        Set(value As DateTime)
            If value <> _createdDate Then
                _createdDate = value
                ' The formatted text is cached once at set time. Its own setter raises the
                ' FormattedDateTime notification only when the text changes.
                FormattedDateTime = FormatSystemDateTime(_createdDate, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True)
                NotifyPropertyChanged("createdDate")
            End If
        End Set
    End Property

    Private _price As Decimal
    <JsonProperty("price")>
    Public Property price As Decimal
        Get
            Return _price
        End Get
        Set(value As Decimal)
            If value <> _price Then
                _price = value
                NotifyPropertyChanged("priceString")
            End If
        End Set
    End Property

    Public ReadOnly Property priceString As String
        Get
            ' For any type other than _New or _Liquidate, a zero price shows as blank. _New and
            ' _Liquidate show the price even when it is zero. Return price converts the decimal to
            ' String implicitly.
            If trxLogTransTypeId <> TrxLogTransTypes_Enum._New AndAlso trxLogTransTypeId <> TrxLogTransTypes_Enum._Liquidate AndAlso price = 0 Then
                Return ""
            Else
                If IsNothing(_currency) Then
                    Return price
                Else
                    Return _currency.FormatPriceDigits(price)
                End If
            End If
        End Get
    End Property

    Private _openCommission As Decimal
    <JsonProperty("openCommission")>
    Public Property openCommission As Decimal
        Get
            Return _openCommission
        End Get
        Set(value As Decimal)
            ' The value is rounded first, and the total moves by the negated difference. For
            ' example, stored 0 and new 1.50 takes 1.50 off TotalOpenCommission. An unchanged
            ' value gives a difference of zero, so the total does not move.
            value = MathRound(value, 2, False)
            If Not IsNothing(liveTransactionsTotals) Then _
             liveTransactionsTotals.TotalOpenCommission += (value - _openCommission) * -1
            ' The value is rounded before the total moves, so the total and the stored value use
            ' the same rounded figure.
            If value <> _openCommission Then _openCommission = MathRound(value, 2, False) : NotifyPropertyChanged("openCommissionString")
        End Set
    End Property
    Public ReadOnly Property openCommissionString As String
        Get
            ' The suffix is left out when the commission is zero or its type is Fixed. Otherwise
            ' the policy value and its commission character follow, so a value of 0.1 gives
            ' "@(0.1" plus that character plus ")". The amount itself is shown negated, as money.
            Dim sComm = GetCommissionCharacter(Me.OpenCommissionType)
            Return FormatMoney(openCommission * -1) & IIf(openCommission = 0, "", IIf(OpenCommissionType = CommissionType_Enum.Fixed, "", String.Format(" @({0}{1})", OpenCommissionValue, sComm)))
        End Get
    End Property


    Private _method As String
    <JsonProperty("method")>
    Public Property method As String
        Get
            Return _method
        End Get

        Set(value As String)
            If value <> _method Then _method = value : NotifyPropertyChanged("method")
        End Set
    End Property

    Private _currencyId As Int64
    <JsonProperty("currencyId")>
    Public Property currencyId As Int64
        Get
            Return _currencyId
        End Get
        Set(value As Int64)
            ' While finalizingSystem is set, the assignment is ignored and the old id stays. When
            ' the id is not in symbolsDic (or symbolsDic is Nothing), the new id is stored but
            ' _currency and the script fields keep whatever they held before.
            If Not finalizingSystem AndAlso value <> _currencyId Then
                _currencyId = value
                NotifyPropertyChanged("currencyId")
                If Not IsNothing(symbolsDic) AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    _currency = symbolsDic(_currencyId)
                    ScriptDescrition = _currency.Description
                    ' The contract size is cached as text with two custom digits, and description
                    ' and contract size are refreshed together.
                    ScriptContractSize = FormatCustomDigits(_currency.ContractSize, 2)
                    NotifyPropertyChanged("priceString")
                    NotifyPropertyChanged("closePriceString")
                    NotifyPropertyChanged("closeRefCurrencyPriceString")
                    NotifyPropertyChanged("slPriceString")
                    ' All five price strings use _currency.FormatPriceDigits, so each is refreshed
                    ' once a currency is cached.
                    NotifyPropertyChanged("tpPriceString")
                End If
            End If
        End Set
    End Property
    Public Property ScriptDescrition As String
    Public Property ScriptContractSize As String
    Private _currencyName As String
    <JsonProperty("currencyName")>
    Public Property currencyName As String
        Get
            Return _currencyName
        End Get
        Set(value As String)
            If value <> _currencyName Then
                _currencyName = value
                NotifyPropertyChanged("currencyName")
            End If
        End Set
    End Property
    Private _openCommissionValue As Decimal
    ''' <summary>
    ''' The JSON key is openPolicyCommissionValue, which differs from the property name. The close
    ''' commission fields below follow the same pattern.
    ''' </summary>
    <JsonProperty("openPolicyCommissionValue")>
    Public Property OpenCommissionValue As Decimal
        Get
            Return _openCommissionValue
        End Get
        Set(value As Decimal)
            If value <> _openCommissionValue Then _openCommissionValue = value : NotifyPropertyChanged("openCommissionString")
        End Set
    End Property
    Private _openCommissionType As CommissionType_Enum
    <JsonProperty("openPolicyCommissionType")>
    Public Property OpenCommissionType As CommissionType_Enum
        Get
            Return _openCommissionType
        End Get
        Set(value As CommissionType_Enum)
            If value <> _openCommissionType Then _openCommissionType = value : NotifyPropertyChanged("openCommissionString")
        End Set
    End Property
    Private _closeCommissionValue As Decimal
    <JsonProperty("closePolicyCommissionValue")>
    Public Property CloseCommissionValue As Decimal
        Get
            Return _closeCommissionValue
        End Get
        Set(value As Decimal)
            If value <> _closeCommissionValue Then _closeCommissionValue = value : NotifyPropertyChanged("closeCommissionString")
        End Set
    End Property
    Private _closeCommissionType As CommissionType_Enum
    <JsonProperty("closePolicyCommissionType")>
    Public Property CloseCommissionType As CommissionType_Enum
        Get
            Return _closeCommissionType
        End Get
        Set(value As CommissionType_Enum)
            If value <> _closeCommissionType Then _closeCommissionType = value : NotifyPropertyChanged("closeCommissionString")
        End Set
    End Property

    Private _closeCommission As Decimal
    <JsonProperty("closeCommission")>
    Public Property closeCommission As Decimal
        Get
            Return _closeCommission
        End Get
        Set(value As Decimal)
            ' The value is rounded before it is compared, and here the total moves only inside the
            ' change check. For example, stored 3.00 and new 1.25 gives a difference of -1.75, so
            ' 1.75 is added to TotalCloseCommission.
            value = MathRound(value, 2, False)
            If value <> _closeCommission Then
                If Not IsNothing(liveTransactionsTotals) Then _
                liveTransactionsTotals.TotalCloseCommission += (value - _closeCommission) * -1
                _closeCommission = MathRound(value, 2, False)
                NotifyPropertyChanged("closeCommissionString")
            End If
        End Set
    End Property
    Public ReadOnly Property closeCommissionString As String
        Get
            Dim sComm = GetCommissionCharacter(CloseCommissionType)
            ' Uses the same layout as openCommissionString, built from the close commission
            ' fields: a negated money figure, with no suffix when the commission is zero or its
            ' type is Fixed.
            Return FormatMoney(closeCommission * -1) & IIf(closeCommission = 0, "", IIf(CloseCommissionType = CommissionType_Enum.Fixed, "", String.Format(" @({0}{1})", CloseCommissionValue, sComm)))
        End Get
    End Property

    Private _closePrice As Decimal
    <JsonProperty("closePrice")>
    Public Property closePrice As Decimal
        Get
            Return _closePrice
        End Get
        Set(value As Decimal)
            If value <> _closePrice Then
                _closePrice = value
                NotifyPropertyChanged("closePriceString")
            End If
        End Set
    End Property

    Public ReadOnly Property closePriceString As String
        Get
            ' Only _Liquidate shows a zero close price. Every other type shows blank when
            ' closePrice is zero.
            If trxLogTransTypeId <> TrxLogTransTypes_Enum._Liquidate AndAlso closePrice = 0 Then
                Return ""
            Else
                If IsNothing(_currency) Then
                    Return closePrice
                Else
                    Return _currency.FormatPriceDigits(closePrice)
                End If
            End If
        End Get
    End Property

    Private _closeProfit As Decimal
    <JsonProperty("closeProfit")>
    Public Property closeProfit As Decimal
        Get
            Return _closeProfit
        End Get
        Set(value As Decimal)
            ' The value is rounded to two places when stored. The string below turns a zero profit
            ' into blank instead of a formatted zero.
            If value <> _closeProfit Then _closeProfit = MathRound(value, 2, False) : NotifyPropertyChanged("closeProfitString")
        End Set
    End Property
    Public ReadOnly Property closeProfitString As String
        Get
            If closeProfit = 0 Then
                Return ""
            Else
                Return FormatMoney(closeProfit)
            End If
        End Get
    End Property
    Private _openPositionId As Int64
    <JsonProperty("openPositionId")>
    Public Property openPositionId As Int64
        Get
            Return _openPositionId
        End Get
        Set(value As Int64)
            If value <> _openPositionId Then _openPositionId = value : NotifyPropertyChanged("openPositionIdString")
        End Set
    End Property

    ''' <summary>
    ''' DateTime.MaxValue means no open position date. The setter turns it into blank display text
    ''' instead of formatting it.
    ''' </summary>
    Private _openPositionCreatedDate As DateTime = DateTime.MaxValue
    <JsonProperty("openPositionCreatedDate")>
    Public Property OpenPositionCreatedDate As DateTime
        Get
            Return _openPositionCreatedDate
        End Get
        Set(value As DateTime)
            If value <> _openPositionCreatedDate Then
                _openPositionCreatedDate = value
                If _openPositionCreatedDate = DateTime.MaxValue Then
                    OpenFormattedDateTime = ""
                Else
                    OpenFormattedDateTime = FormatSystemDateTime(_openPositionCreatedDate, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True)
                End If

                NotifyPropertyChanged("OpenFormattedDateTime")
            End If
        End Set
    End Property

    Private _openFormattedDateTime As String
    ''' <summary>
    ''' This setter raises no event of its own. The OpenPositionCreatedDate setter announces
    ''' OpenFormattedDateTime after it assigns the text.
    ''' </summary>
    Public Property OpenFormattedDateTime As String
        Get
            Return _openFormattedDateTime
        End Get
        Set(value As String)
            If value <> _openFormattedDateTime Then _openFormattedDateTime = value
        End Set
    End Property
    Public ReadOnly Property openPositionIdString As String
        Get
            ' IIf evaluates both branches and returns Object. A zero id shows as blank, and any
            ' other id shows as its number.
            Return IIf(openPositionId = 0, "", openPositionId)
        End Get
    End Property

    Private _closeRefCurrencyPrice As Decimal
    <JsonProperty("closeRefCurrencyPrice")>
    Public Property closeRefCurrencyPrice As Decimal
        Get
            Return _closeRefCurrencyPrice
        End Get
        Set(value As Decimal)
            If value <> _closeRefCurrencyPrice Then
                _closeRefCurrencyPrice = value
                NotifyPropertyChanged("closeRefCurrencyPriceString")
            End If
        End Set
    End Property

    Public ReadOnly Property closeRefCurrencyPriceString As String
        Get
            ' Digits follow the instrument's reference currency, looked up in symbolsDic through
            ' _currency.ReferenceCurrencyId, not the instrument itself. When either lookup misses,
            ' the raw decimal is used. Zero is blank in every branch, and finalizingSystem makes
            ' the text blank.
            If finalizingSystem Then Return ""
            If IsNothing(_currency) Then
                Return IIf(closeRefCurrencyPrice = 0, "", closeRefCurrencyPrice)
            ElseIf symbolsDic.ContainsKey(_currency.ReferenceCurrencyId) Then
                Return IIf(closeRefCurrencyPrice = 0, "", symbolsDic(_currency.ReferenceCurrencyId).FormatPriceDigits(closeRefCurrencyPrice))
            Else
                Return IIf(closeRefCurrencyPrice = 0, "", closeRefCurrencyPrice)
            End If
        End Get
    End Property

    Private _slPrice As Decimal
    <JsonProperty("slPrice")>
    Public Property slPrice As Decimal
        Get
            Return _slPrice
        End Get
        Set(value As Decimal)
            If value <> _slPrice Then
                _slPrice = value
                NotifyPropertyChanged("slPriceString")
            End If
        End Set
    End Property

    Public ReadOnly Property slPriceString As String
        Get
            ' A zero stop-loss means none is set, so it shows as blank. tpPriceString below
            ' follows the same rule.
            If IsNothing(_currency) Then
                Return IIf(slPrice = 0, "", slPrice)
            Else
                Return IIf(slPrice = 0, "", _currency.FormatPriceDigits(slPrice))
            End If
        End Get
    End Property

    Private _tpPrice As Decimal
    <JsonProperty("tpPrice")>
    Public Property tpPrice As Decimal
        Get
            Return _tpPrice
        End Get
        Set(value As Decimal)
            If value <> _tpPrice Then
                _tpPrice = value
                NotifyPropertyChanged("tpPriceString")
            End If
        End Set
    End Property
    Public ReadOnly Property tpPriceString As String
        Get
            If IsNothing(_currency) Then
                Return IIf(tpPrice = 0, "", tpPrice)
            Else
                Return IIf(tpPrice = 0, "", _currency.FormatPriceDigits(tpPrice))
            End If
        End Get
    End Property
    ''' <summary>
    ''' Written only by SetTypeDetail. No change event is raised for it.
    ''' </summary>
    Public Property StringTypeDetail As String
    Private _formattedDateTime As String
    Public Property FormattedDateTime As String
        Get
            Return _formattedDateTime
        End Get
        Set(value As String)
            If value <> _formattedDateTime Then _formattedDateTime = value : NotifyPropertyChanged("FormattedDateTime")
        End Set
    End Property
    ''' <summary>
    ''' How trxSubTypeId is read depends on the transaction type. For _New and _Liquidate it is
    ''' matched against NewPosition_Enum, for _Entry against OrderType_Enum, and for _Money against
    ''' MoneyTransaction_Enum. _SLTP, _Cash and _Loan ignore the subtype. Any combination that
    ''' matches no case leaves StringTypeDetail as it was.
    ''' </summary>
    Private Sub SetTypeDetail()
        Select Case trxLogTransTypeId
            Case TrxLogTransTypes_Enum._New
                Select Case trxSubTypeId
                    Case NewPosition_Enum.Buy : StringTypeDetail = "Buy"
                    Case NewPosition_Enum.Sell : StringTypeDetail = "Sell"
                End Select
            Case TrxLogTransTypes_Enum._Liquidate
                Select Case trxSubTypeId
                    Case NewPosition_Enum.Buy : StringTypeDetail = "Buy"
                    Case NewPosition_Enum.Sell : StringTypeDetail = "Sell"
                End Select
            Case TrxLogTransTypes_Enum._Entry
                Select Case trxSubTypeId
                    Case OrderType_Enum.BuyLimit : StringTypeDetail = "Buy Limit"
                    Case OrderType_Enum.BuyStop : StringTypeDetail = "Buy Stop"
                    Case OrderType_Enum.SellLimit : StringTypeDetail = "Sell Limit"
                    Case OrderType_Enum.SellStop : StringTypeDetail = "Sell Stop"
                End Select
            Case TrxLogTransTypes_Enum._SLTP
                StringTypeDetail = "SLTP"
            Case TrxLogTransTypes_Enum._Money
                Select Case trxSubTypeId
                    ' Money subtypes use their enum descriptions instead of fixed English words,
                    ' so the text follows GetEnumDescription.
                    Case MoneyTransaction_Enum.Deposit : StringTypeDetail = GetEnumDescription(MoneyTransaction_Enum.Deposit, True)
                    Case MoneyTransaction_Enum.Withdrawal : StringTypeDetail = GetEnumDescription(MoneyTransaction_Enum.Withdrawal, True)
                    Case MoneyTransaction_Enum.Adjustment : StringTypeDetail = GetEnumDescription(MoneyTransaction_Enum.Adjustment, True)
                    Case MoneyTransaction_Enum.Credit_In : StringTypeDetail = GetEnumDescription(MoneyTransaction_Enum.Credit_In, True)
                    Case MoneyTransaction_Enum.Credit_Out : StringTypeDetail = GetEnumDescription(MoneyTransaction_Enum.Credit_Out, True)
                End Select
            Case TrxLogTransTypes_Enum._Cash : StringTypeDetail = GetEnumDescription(TrxLogTransTypes_Enum._Cash, True)
            Case TrxLogTransTypes_Enum._Loan : StringTypeDetail = GetEnumDescription(TrxLogTransTypes_Enum._Loan, True)
        End Select
    End Sub
#Region "IDisposable Support"

    Private _disposed As Boolean

    ''' <summary>
    ''' Runs Dispose(True) and then stops the finalizer from being called for this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only marks the instance as disposed. Later calls find the flag already set and do nothing
    ''' more.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If (Not _disposed) Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
