' Represents one row of a market order history report, deserialized from JSON. The UserId setter
' fills Username and Account from usersDictionary, and the CurrencyId setter caches the matching
' Currency from symbolsDic. The price string properties then use that Currency to round prices to
' its digits. Both lookups run only when the value changes and the tables are already loaded.
' Amount, commission, price and date strings are produced fresh on each read.
Imports Newtonsoft.Json
Public Class OpenMarketHistoryReportItem
    Implements IDisposable

#Region "Members"
    Private _userId As Long
    Private _currencyId As Long
    ''' <summary>
    ''' Stays Nothing when CurrencyId has no symbolsDic entry; the price strings then fall back to
    ''' the unformatted value.
    ''' </summary>
    Private _currency As Currency
#End Region

#Region "Properties"

#Region "Ungrouped"
    <JsonProperty("id")>
    Public Property Id As Long
    ''' <summary>
    ''' No default text, unlike OpenHistoryReportItem: these stay Nothing unless the UserId setter
    ''' finds the user.
    ''' </summary>
    Public Property Account As String
    Public Property Username As String
    <JsonProperty("userId")>
    Public Property UserId As Long
        Get
            Return _userId
        End Get
        Set(value As Long)
            ' A repeated assignment, or zero on a new item, is ignored, so the lookups run only on
            ' a real change.
            If value <> _userId Then
                _userId = value
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(_userId) Then
                    Me.Username = usersDictionary(_userId).GetUsername
                    Me.Account = GetUserNodeName(_userId, False, True)
                End If
            End If
        End Set
    End Property
    <JsonProperty("acceptedOpenPositionId")>
    Public Property AcceptedOpenPositionId As Long
    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long
        Get
            Return _currencyId
        End Get
        Set(value As Long)
            If value <> _currencyId Then
                _currencyId = value
                ' If the new id is missing from symbolsDic, the previously cached _currency is
                ' kept.
                If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(_currencyId) Then
                    _currency = symbolsDic(_currencyId)
                End If
            End If
        End Set
    End Property
    <JsonProperty("amount")>
    Public Property Amount As Decimal
    ''' <summary>
    ''' The result of FormatAmount is converted back to Decimal because the property is declared
    ''' Decimal.
    ''' </summary>
    Public ReadOnly Property AmountString As Decimal
        Get
            Return FormatAmount(Amount)
        End Get
    End Property
    <JsonProperty("requestedPrice")>
    Public Property RequestedPrice As Decimal
    Public ReadOnly Property RequestedPriceString As String
        Get
            If Not IsNumeric(RequestedPrice) Then
                Return ""
            End If
            ' A zero requested price shows as blank. A non-zero price such as 1.2345 goes through
            ' FormatPriceDigits when a currency is known; without one the raw value is returned.
            If _currency Is Nothing Then
                Return IIf(Val(RequestedPrice) = 0, "", RequestedPrice)
            Else
                Return IIf(Val(RequestedPrice) = 0, "", _currency.FormatPriceDigits(RequestedPrice))
            End If

        End Get
    End Property
    <JsonProperty("acceptedPrice")>
    Public Property AcceptedPrice As Decimal
    Public ReadOnly Property AcceptedPriceString As String
        Get
            If Not IsNumeric(AcceptedPrice) Then
                Return ""
            End If
            ' Zero is treated as no accepted price and shows blank. Otherwise the same currency
            ' formatting as RequestedPriceString applies.
            If AcceptedPrice = 0 Then
                Return ""
            End If

            If _currency Is Nothing Then
                Return AcceptedPrice
            Else
                Return _currency.FormatPriceDigits(AcceptedPrice)
            End If

        End Get
    End Property
    <JsonProperty("marketOrderTypeId")>
    Public Property MarketOrderTypeId As General.NewPosition_Enum
    <JsonProperty("comment")>
    Public Property Comment As String
    <JsonProperty("methodType")>
    Public Property MethodType As String
    <JsonProperty("currencyName")>
    Public Property CurrencyName As String
    <JsonProperty("hasSLTP")>
    Public Property HasSLTP As Boolean
    <JsonProperty("requestedCreatedDate")>
    Public Property RequestedCreatedDate As DateTime
    Public ReadOnly Property FormattedRequestedDate As String
        Get
            ' Formatted on every read rather than stored in a setter as OpenHistoryReportItem
            ' does, so it always matches the current date value.
            Return FormatSystemDateTime(RequestedCreatedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
        End Get
    End Property
    <JsonProperty("acceptedCreatedDate")>
    Public Property AcceptedCreatedDate As DateTime
    Public ReadOnly Property FormattedAcceptedDate As String
        Get
            Return FormatSystemDateTime(AcceptedCreatedDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
        End Get
    End Property
    <JsonProperty("fullyClosed")>
    Public Property FullyClosed As Boolean
    <JsonProperty("closedAmount")>
    Public Property ClosedAmount As Decimal
    Public ReadOnly Property ClosedAmountString As Object
        Get
            Return FormatAmount(ClosedAmount)
        End Get
    End Property
    <JsonProperty("managedAmount")>
    Public Property ManagedAmount As Decimal
    Public ReadOnly Property ManagedAmountString As Object
        Get
            Return FormatAmount(ManagedAmount)
        End Get
    End Property
    <JsonProperty("onHold")>
    Public Property OnHold As Boolean
    <JsonProperty("openCommission")>
    Public Property OpenCommission As Decimal
    Public ReadOnly Property OpenCommissionString As String
        Get
            Dim commchar As String = GetCommissionCharacter(PolicyCommissionType)
            ' Joins the negated commission with a policy suffix such as " @(2.5" plus the
            ' commission character and ")". The suffix is dropped when the commission is 0 or the
            ' commission type is its zero value.
            Return FormatMoney(OpenCommission * -1) & IIf(OpenCommission = 0D, "", IIf(PolicyCommissionType = Nothing, "", String.Format(" @({0}{1})", PolicyCommissionValue, commchar)))
        End Get
    End Property
    <JsonProperty("policyCommissionValue")>
    Public Property PolicyCommissionValue As Decimal
    <JsonProperty("policyCommissionType")>
    Public Property PolicyCommissionType As General.CommissionType_Enum
    <JsonProperty("handlingMarkup")>
    Public Property HandlingMarkup As Decimal
    <JsonProperty("handlingValue")>
    Public Property HandlingValue As Decimal
    <JsonProperty("handlingModeType")>
    Public Property HandlingModeType As General.RoboHandling_Enum
    <JsonProperty("roboDealerParameterType")>
    Public Property roboDealerParameterType As General.RoboDealerParametersTypes_Enum
    <JsonProperty("ipAddress")>
    Public Property IpAddress As String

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
    ''' Only sets _disposed, and only the first time. No field is released and disposing is not
    ''' read.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
