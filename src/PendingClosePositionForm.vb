' Holds the data for closing an open position, shaped for JSON by Newtonsoft attributes that map
' each property to a camelCase key. Every value-type property is Nullable and every attribute
' ignores nulls, so serializing writes only the fields a caller has set, and unset ones are left
' out instead of being sent as null or zero. Dispose only marks the instance as disposed.
Imports Newtonsoft.Json

Public Class PendingClosePositionForm
    Implements IDisposable
    ''' <summary>
    ''' On deserializing, a missing or null key leaves the property as Nothing rather than zero, so
    ''' callers can tell an absent value from 0.
    ''' </summary>
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId As System.Nullable(Of Long)
    <JsonProperty("currencyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyName As String
    <JsonProperty("closeProfit", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseProfit As System.Nullable(Of Decimal)
    <JsonProperty("ipAddress", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IpAddress As String
    <JsonProperty("closeRefCurrencyPrice", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseRefCurrencyPrice As System.Nullable(Of Decimal)
    <JsonProperty("closeCommission", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseCommission As System.Nullable(Of Decimal)
    <JsonProperty("closeAmount", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseAmount As System.Nullable(Of Decimal)
    <JsonProperty("closeComment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseComment As String
    ''' <summary>
    ''' With no string converter attached, Newtonsoft writes enum values as their underlying
    ''' integers.
    ''' </summary>
    <JsonProperty("handlingModeType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingModeType As System.Nullable(Of General.RoboHandling_Enum)
    <JsonProperty("handlingValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingValue As System.Nullable(Of Integer)
    <JsonProperty("handlingMarkup", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HandlingMarkup As System.Nullable(Of Integer)
    <JsonProperty("policyCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyCommissionType As System.Nullable(Of General.CommissionType_Enum)
    <JsonProperty("policyCommissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyCommissionValue As System.Nullable(Of Decimal)
    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId As System.Nullable(Of Long)
    <JsonProperty("openPositionId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenPositionId As System.Nullable(Of Long)
    <JsonProperty("marketOrderTypeId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MarketOrderTypeId As System.Nullable(Of General.NewPosition_Enum)
    <JsonProperty("requestedClosePrice", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestedClosePrice As System.Nullable(Of Decimal)
    <JsonProperty("openPositionPrice", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenPositionPrice As System.Nullable(Of Decimal)
    <JsonProperty("roboDealerParameterType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RoboDealerParameterType As System.Nullable(Of General.RoboDealerParametersTypes_Enum)
    ''' <summary>
    ''' A Date is written in Newtonsoft's default ISO 8601 form, and its Kind decides whether an
    ''' offset or Z suffix appears.
    ''' </summary>
    <JsonProperty("requestedCreatedDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequestedCreatedDate As System.Nullable(Of Date)
    <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Id As System.Nullable(Of Long)
    ''' <summary>
    ''' Strings also ignore nulls, so Nothing omits the key while an empty string is still written
    ''' as "".
    ''' </summary>
    <JsonProperty("methodType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MethodType As String

    Private _disposed As Boolean = False
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' No resources are held; this only records that disposal happened, and a repeat call leaves
    ''' the flag unchanged.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
