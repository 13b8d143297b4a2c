' Defines two kinds of record for pending position requests: a bindable row object whose setters
' raise change notices for themselves and for display strings derived from them, and a JSON form
' whose nullable fields are left out when unset. In the row object, assigning CurrencyId looks up
' and caches a currency. The derived strings OpenAmount, RequestedPriceString and ProfitString use
' that cached currency to format prices and recompute profit. Until a currency is cached, they
' fall back to the raw values. Getters of derived strings log any exception and return an empty
' value instead of throwing.
Imports System.ComponentModel
Imports Newtonsoft.Json

''' <summary>
''' Row object for one pending request. Each setter compares the new value with the stored one and
''' does nothing when they are equal, so no notice is raised for a repeated value.
''' </summary>
Public Class PendingPositionItem : Implements IDisposable, INotifyPropertyChanged

    ''' <summary>
    ''' Cached result of GetCurrencyById, set only in the CurrencyId setter. Because _CurrencyId
    ''' starts at 0, assigning 0 never runs the lookup and this stays Nothing, so price formatting
    ''' and the P&amp;L recompute are skipped.
    ''' </summary>
    Private _currency As Currency

#Region "Properties"
    Dim _UserId As Long
    Public ReadOnly Property StringAccount As String
        Get
            ' The error is logged with the getter's own method name, found by reflection, and the
            ' getter then falls through to an empty string.
            Try
                Return GetUserNodeName(_UserId, False, True)
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Public Property UserId() As Long
        Get
            Return _UserId
        End Get
        Set(ByVal value As Long)
            ' Changing the user also invalidates StringAccount, since that name is computed from
            ' _UserId on each read.
            If value <> _UserId Then
                _UserId = value
                NotifyPropertyChanged("UserId")
                NotifyPropertyChanged("StringAccount")
            End If
        End Set
    End Property
    Dim _RequestDate As Date?
    Public ReadOnly Property RequestDateString As String
        Get
            Try
                ' An unset date gives an empty string rather than a formatted default date.
                If Me.RequestDate.HasValue Then
                    Return FormatSystemDateTime(Me.RequestDate.Value, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True)
                Else
                    Return ""
                End If
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Public Property RequestDate() As Date?
        Get
            Return _RequestDate
        End Get
        Set(ByVal value As Date?)
            _RequestDate = value
            ' RequestDate and RequestDateString are raised on every assignment, including Nothing.
            NotifyPropertyChanged("RequestDate")
            NotifyPropertyChanged("RequestDateString")
        End Set
    End Property
    Dim _Comment As String
    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' raises no notice; the same holds for the other string setters.
            If value <> _Comment Then
                _Comment = value
                NotifyPropertyChanged("Comment")
            End If
        End Set
    End Property

    Dim _CurrencyId As Long
    Public Property CurrencyId() As Long
        Get
            Return _CurrencyId
        End Get
        Set(ByVal value As Long)
            If value <> _CurrencyId Then
                _CurrencyId = value
                ' The currency is fetched before the notices go out, so handlers that read
                ' OpenAmount, RequestedPriceString or ProfitString already see the new currency's
                ' formatting.
                _currency = GetCurrencyById(_CurrencyId)
                NotifyPropertyChanged("CurrencyId")
                NotifyPropertyChanged("OpenAmount")
                NotifyPropertyChanged("RequestedPriceString")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _CurrencyName As String
    Public Property CurrencyName() As String
        Get
            Return _CurrencyName
        End Get
        Set(ByVal value As String)
            If value <> _CurrencyName Then
                _CurrencyName = value
                NotifyPropertyChanged("CurrencyName")
            End If
        End Set
    End Property
    Dim _IpAddress As String
    Public Property IpAddress() As String
        Get
            Return _IpAddress
        End Get
        Set(ByVal value As String)
            If value <> _IpAddress Then
                _IpAddress = value
                NotifyPropertyChanged("IpAddress")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shows the amount still open, Amount minus ClosedAmount. In Manual handling mode the price is
    ''' appended: with Amount 10, ClosedAmount 4 and RequestedPrice 1.2345 the result is
    ''' FormatAmount(6) &amp; " @ " &amp; the price. When a currency is cached, the price is first
    ''' passed through that currency's FormatPriceDigits. Other modes show the open amount alone.
    ''' </summary>
    Public ReadOnly Property OpenAmount As String
        Get
            Try
                If Me.HandlingModeType = RoboHandling_Enum.Manual Then
                    Dim _reqPriceString As Decimal = Me.RequestedPrice
                    If _currency IsNot Nothing Then
                        _reqPriceString = _currency.FormatPriceDigits(Me.RequestedPrice)
                    End If
                    Return String.Format("{0} @ {1}", FormatAmount(Me.Amount - Me.ClosedAmount), _reqPriceString)
                Else
                    Return FormatAmount(Me.Amount - Me.ClosedAmount)
                End If
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            ' On an exception the Integer 0 is converted to the return string.
            Return 0
        End Get
    End Property
    Dim _Amount As Decimal
    Public Property Amount() As Decimal
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal)
            ' Amount feeds both the open amount and the close-request P&L, so both derived strings
            ' are raised.
            If value <> _Amount Then
                _Amount = value
                ' Amount and the derived OpenAmount and ProfitString are raised.
                NotifyPropertyChanged("Amount")
                NotifyPropertyChanged("OpenAmount")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _ClosedAmount As Decimal
    Public Property ClosedAmount() As Decimal
        Get
            Return _ClosedAmount
        End Get
        Set(ByVal value As Decimal)
            ' Only the derived OpenAmount and ProfitString notices are raised here, since both
            ' subtract ClosedAmount from Amount.
            If value <> _ClosedAmount Then
                _ClosedAmount = value
                NotifyPropertyChanged("OpenAmount")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Combines the mode's description with value and markup; for example, value 3 and markup 2
    ''' give "&lt;description&gt; (3/2)".
    ''' </summary>
    Public ReadOnly Property HandlingInfo As String
        Get
            Try
                Return String.Format("{0} ({1}/{2})", GetEnumDescription(Me.HandlingModeType, True), Me.HandlingValue, Me.HandlingMarkup)
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property

    Dim _HandlingModeType As RoboHandling_Enum
    Public Property HandlingModeType() As RoboHandling_Enum
        Get
            Return _HandlingModeType
        End Get
        Set(ByVal value As RoboHandling_Enum)
            ' OpenAmount is raised because its format depends on whether the mode is Manual.
            If value <> _HandlingModeType Then
                _HandlingModeType = value
                NotifyPropertyChanged("HandlingInfo")
                NotifyPropertyChanged("OpenAmount")
            End If
        End Set
    End Property
    Dim _HandlingValue As Integer
    Public Property HandlingValue() As Integer
        Get
            Return _HandlingValue
        End Get
        Set(ByVal value As Integer)
            If value <> _HandlingValue Then
                _HandlingValue = value
                NotifyPropertyChanged("HandlingInfo")
            End If
        End Set
    End Property
    Dim _HandlingMarkup As Integer
    Public Property HandlingMarkup() As Integer
        Get
            Return _HandlingMarkup
        End Get
        Set(ByVal value As Integer)
            If value <> _HandlingMarkup Then
                _HandlingMarkup = value
                NotifyPropertyChanged("HandlingInfo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a Decimal despite its name. The getter passes it through the cached currency's
    ''' FormatPriceDigits when one exists, and ProfitString compares that output with
    ''' RequestedPrice.
    ''' </summary>
    Dim _RequestedPriceString As Decimal
    Public Property RequestedPriceString() As Decimal
        Get
            If _currency IsNot Nothing Then
                Return _currency.FormatPriceDigits(_RequestedPriceString)
            End If
            Return _RequestedPriceString
        End Get
        Set(ByVal value As Decimal)
            ' The comparison uses the stored value, not the formatted getter value.
            If value <> _RequestedPriceString Then
                _RequestedPriceString = value
                NotifyPropertyChanged("RequestedPriceString")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _RequestedPrice As Decimal
    Public Property RequestedPrice() As Decimal
        Get
            Return _RequestedPrice
        End Get
        Set(ByVal value As Decimal)
            ' The field is stored before RequestedPriceString is assigned, so the ProfitString
            ' notice raised inside that setter already sees the new RequestedPrice.
            If value <> _RequestedPrice Then
                _RequestedPrice = value
                ' Mirrors the raw price into RequestedPriceString; its setter raises its own
                ' notices only if the value differs.
                Me.RequestedPriceString = _RequestedPrice
                NotifyPropertyChanged("RequestedPrice")
                NotifyPropertyChanged("OpenAmount")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _OpenPositionPrice As Decimal
    Public Property OpenPositionPrice As Decimal
        Get
            Return _OpenPositionPrice
        End Get
        Set(value As Decimal)
            If value <> _OpenPositionPrice Then
                ' This price is read only when ProfitString recomputes P&L, so ProfitString is raised.
                _OpenPositionPrice = value
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Public ReadOnly Property NewOrCloseString As String
        Get
            Try
                Return GetEnumDescription(Me.NewOrClose, True)
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Dim _NewOrClose As NewOrClose_Enum
    Public Property NewOrClose() As NewOrClose_Enum
        Get
            Return _NewOrClose
        End Get
        Set(ByVal value As NewOrClose_Enum)
            ' ProfitString is raised because it returns text only for close requests.
            If value <> _NewOrClose Then
                _NewOrClose = value
                NotifyPropertyChanged("NewOrCloseString")
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _MarketOrderTypeId As NewPosition_Enum
    Public Property MarketOrderTypeId() As NewPosition_Enum
        Get
            Return _MarketOrderTypeId
        End Get
        Set(ByVal value As NewPosition_Enum)
            If value <> _MarketOrderTypeId Then
                _MarketOrderTypeId = value
                NotifyPropertyChanged("MarketOrderTypeId")
            End If
        End Set
    End Property
    Public ReadOnly Property RoboDealerParameterTypeString As String
        Get
            Try
                Return GetEnumDescription(Me.RoboDealerParameterType, True)
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Dim _RoboDealerParameterType As RoboDealerParametersTypes_Enum
    Public Property RoboDealerParameterType() As RoboDealerParametersTypes_Enum
        Get
            Return _RoboDealerParameterType
        End Get
        Set(ByVal value As RoboDealerParametersTypes_Enum)
            If value <> _RoboDealerParameterType Then
                _RoboDealerParameterType = value
                NotifyPropertyChanged("RoboDealerParameterTypeString")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the commission negated, for example Commission 5 becomes FormatMoney(-5). A suffix "
    ''' @(&lt;PolicyCommissionValue&gt;&lt;character&gt;)" is appended only when Commission is
    ''' nonzero and PolicyCommissionType is not the enum's zero value, which is what comparing with
    ''' Nothing tests.
    ''' </summary>
    Public ReadOnly Property CommissionString As String
        Get
            Try
                ' The commission character is fetched before the checks, so it is computed even
                ' when the suffix is dropped.
                Dim _ch As String = GetCommissionCharacter(Me.PolicyCommissionType)
                ' IIf evaluates both branches, so String.Format runs even when its result is
                ' discarded.
                Return FormatMoney(Me.Commission * -1) & IIf(Me.Commission = 0, "", IIf(PolicyCommissionType = Nothing, "", String.Format(" @({0}{1})", Me.PolicyCommissionValue, _ch)))
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Dim _Commission As Decimal
    Public Property Commission() As Decimal
        Get
            Return _Commission
        End Get
        Set(ByVal value As Decimal)
            ' Commission, PolicyCommissionType and PolicyCommissionValue all feed
            ' CommissionString, so each of their setters raises only that notice.
            If value <> _Commission Then
                _Commission = value
                NotifyPropertyChanged("CommissionString")
            End If
        End Set
    End Property

    Dim _PolicyCommissionType As CommissionType_Enum
    Public Property PolicyCommissionType() As CommissionType_Enum
        Get
            Return _PolicyCommissionType
        End Get
        Set(ByVal value As CommissionType_Enum)
            If value <> _PolicyCommissionType Then
                _PolicyCommissionType = value
                NotifyPropertyChanged("CommissionString")
            End If
        End Set
    End Property

    Dim _PolicyCommissionValue As Decimal
    Public Property PolicyCommissionValue() As Decimal
        Get
            Return _PolicyCommissionValue
        End Get
        Set(ByVal value As Decimal)
            If value <> _PolicyCommissionValue Then
                _PolicyCommissionValue = value
                NotifyPropertyChanged("CommissionString")
            End If
        End Set
    End Property
    Dim _Id As Long
    Public Property Id() As Long
        Get
            Return _Id
        End Get
        Set(ByVal value As Long)
            If value <> _Id Then
                _Id = value
                NotifyPropertyChanged("Id")
            End If
        End Set
    End Property
    Dim _MethodType As String
    Public Property MethodType() As String
        Get
            Return _MethodType
        End Get
        Set(ByVal value As String)
            If value <> _MethodType Then
                _MethodType = value
                NotifyPropertyChanged("MethodType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns text only for close requests; any other NewOrClose value yields an empty string.
    ''' </summary>
    Public ReadOnly Property ProfitString As String
        Get
            Try
                ' If a currency is cached and its formatted requested price differs from
                ' RequestedPrice, P&L is recomputed. The inputs are the formatted open amount,
                ' OpenPositionPrice, MarketOrderTypeId and the formatted price. Otherwise the
                ' stored Profit is formatted as is.
                If Me.NewOrClose = NewOrClose_Enum._Close Then
                    If Me.RequestedPrice <> Me.RequestedPriceString AndAlso _currency IsNot Nothing Then
                        Return FormatMoneyString(_currency.CalculatePnL(FormatAmount(Me.Amount - Me.ClosedAmount), Me.OpenPositionPrice, MarketOrderTypeId, False, Me.RequestedPriceString, -1))
                    Else
                        Return FormatMoneyString(Me.Profit)
                    End If
                End If
            Catch ex As Exception
                AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            End Try
            Return String.Empty
        End Get
    End Property
    Dim _Profit As Decimal
    Public Property Profit() As Decimal
        Get
            Return _Profit
        End Get
        Set(ByVal value As Decimal)
            ' A new Profit changes only ProfitString, and only when the non-recompute branch is
            ' taken.
            If value <> _Profit Then
                _Profit = value
                NotifyPropertyChanged("ProfitString")
            End If
        End Set
    End Property
    Dim _OpenPositionId As String
    Public Property OpenPositionId() As String
        Get
            Return _OpenPositionId
        End Get
        Set(ByVal value As String)
            If value <> _OpenPositionId Then
                _OpenPositionId = value
                NotifyPropertyChanged("OpenPositionId")
            End If
        End Set
    End Property
#End Region

#Region "INotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' All notices go through this method. Exceptions thrown by subscribers are swallowed, so a
    ''' failing handler cannot abort a setter halfway through its later notices. With no
    ''' subscribers, RaiseEvent does nothing.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "IDisposable Members"

    ''' <summary>
    ''' Set once by Dispose(Boolean); it only guards against repeat calls, since the object holds
    ''' nothing to release.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Standard dispose pattern: releases through Dispose(True), then tells the garbage collector
    ''' no finalizer needs to run for this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Marks the object disposed on the first call; later calls, and the disposing flag, change
    ''' nothing.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            _disposed = True
        End If
    End Sub

#End Region
End Class

''' <summary>
''' JSON form for creating or updating a pending open position. Every value property is nullable and
''' carries NullValueHandling.Ignore, so Newtonsoft.Json leaves unset members out of the serialized
''' object and a partial form sends only the fields that were assigned. Member names are mapped to
''' camelCase keys by each JsonProperty attribute.
''' </summary>
Public Class PendingOpenPositionForm : Implements IDisposable

#Region "Properties"


    <JsonProperty("comment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Comment As String

    ''' <summary>
    ''' Serialized as "managedAmount"; like every member here, it is dropped from the output when
    ''' Nothing.
    ''' </summary>
    <JsonProperty("managedAmount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ManagedAmount As Decimal?

    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId As Long?

    <JsonProperty("currencyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyName As String

    <JsonProperty("ipAddress", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IpAddress As String

    <JsonProperty("amount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Amount As Decimal?

    <JsonProperty("handlingModeType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingModeType As RoboHandling_Enum?

    <JsonProperty("handlingValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingValue As Integer?

    <JsonProperty("handlingMarkup", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingMarkup As Integer?

    <JsonProperty("policyCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyCommissionType As CommissionType_Enum?

    <JsonProperty("policyCommissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyCommissionValue As Decimal?

    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId As Long?

    <JsonProperty("requestedPrice", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestedPrice As Decimal?

    ''' <summary>
    ''' Nullable enum; when set, it is written through Newtonsoft.Json's default enum handling under
    ''' "marketOrderTypeId".
    ''' </summary>
    <JsonProperty("marketOrderTypeId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MarketOrderTypeId As NewPosition_Enum?

    <JsonProperty("hasSLTP", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HasSLTP As Boolean?

    <JsonProperty("onHold", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OnHold As Boolean?

    <JsonProperty("roboDealerParameterType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RoboDealerParameterType As RoboDealerParametersTypes_Enum?

    <JsonProperty("closedAmount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClosedAmount As Decimal?

    <JsonProperty("openCommission", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenCommission As Decimal?

    ''' <summary>
    ''' A nullable date, so an absent "requestedCreatedDate" in the JSON leaves it Nothing rather
    ''' than a default date.
    ''' </summary>
    <JsonProperty("requestedCreatedDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestedCreatedDate As Date?

    <JsonProperty("fullyClosed", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property FullyClosed As Boolean?

    <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Id As Long?

    <JsonProperty("methodType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MethodType As String


#End Region
#Region "IDisposable Members"

    ''' <summary>
    ''' Same disposed guard as in the row class; the form owns no resources, so disposing only sets
    ''' this flag.
    ''' </summary>
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Idempotent: only the first call changes state.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            _disposed = True
        End If
    End Sub

#End Region

End Class
