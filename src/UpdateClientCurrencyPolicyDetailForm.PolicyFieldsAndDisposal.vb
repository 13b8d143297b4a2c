' Carries one currency's policy settings for a client-currency update as a JSON payload. Every
' field except CurrencyId is nullable and is left out of the serialized JSON when it holds
' Nothing, so a caller sends only the settings it assigns. The fields cover commission, offset,
' auto-broker, amount and quantity limits, margin, spread and trading flags, several of them
' paired with an enum-typed kind field. The disposal part only records that Dispose ran and
' releases nothing, so repeated calls have no further effect.
Imports Newtonsoft.Json

Partial Public Class UpdateClientCurrencyPolicyDetailForm
    Implements IDisposable

    ''' <summary>
    ''' JSON names do not always match the property names: this type is "closeCommissionType" while
    ''' its value below is "closedCommissionValue", and the offset and intraday type properties use
    ''' an "Id" suffix. Serializers and callers must use these exact names.
    ''' </summary>
    <JsonProperty("closeCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseCommissionType As General.CommissionType_Enum?
    <JsonProperty("limitOffsetTypeId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LimitOffsetType As General.OffsetType_Enum?
    <JsonProperty("stopOffsetTypeId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property StopOffsetType As General.OffsetType_Enum?
    <JsonProperty("closedCommissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClosedCommissionValue As Decimal?
    ''' <summary>
    ''' Long is not nullable, so NullValueHandling.Ignore never applies here: CurrencyId is always
    ''' written, as 0 when it was never assigned.
    ''' </summary>
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId As Long
    <JsonProperty("entryAutoBroker", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property EntryAutoBroker As Decimal?
    ''' <summary>
    ''' LimitOffset is a whole-number Long? while StopOffset further down is Decimal?, so a
    ''' fractional limit offset cannot be held.
    ''' </summary>
    <JsonProperty("limitOffset", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LimitOffset As Long?
    <JsonProperty("marketAutoBroker", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MarketAutoBroker As Decimal?
    <JsonProperty("maximumAmountPerDeal", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MaximumAmountPerDeal As Decimal?
    <JsonProperty("maximumQuantity", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MaximumQuantity As Decimal?
    <JsonProperty("maximumValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MaximumValue As Decimal?
    <JsonProperty("percentage", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Percentage As Decimal?
    <JsonProperty("minimumAmountPerDeal", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MinimumAmountPerDeal As Decimal?
    <JsonProperty("openCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenCommissionType As General.CommissionType_Enum?
    <JsonProperty("openCommissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenCommissionValue As Decimal?
    <JsonProperty("intraDayCommissionTypeId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IntraDayCommissionType As General.CommissionType_Enum?
    <JsonProperty("intraDayCommissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IntraDayCommissionValue As Decimal?
    <JsonProperty("requiredMargin", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequiredMargin As Decimal?
    <JsonProperty("requiredMarginType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RequiredMarginType As General.RequiredMarginType_Enum?
    <JsonProperty("spread", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Spread As Decimal?
    <JsonProperty("spreadBalance", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SpreadBalance As Decimal?
    <JsonProperty("spreadType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SpreadType As General.SpreadType_Enum?
    <JsonProperty("stopOffset", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property StopOffset As Decimal?
    ''' <summary>
    ''' These three Boolean? flags use Nothing for "not sent", which is distinct from False; False
    ''' is written as false.
    ''' </summary>
    <JsonProperty("visible", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Visible As Boolean?
    <JsonProperty("sellOnly", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SellOnly As Boolean?
    <JsonProperty("buyOnly", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property BuyOnly As Boolean?

#Region "IDisposable Support"
    ''' <summary>
    ''' Set once by Dispose(Boolean) and never reset.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Calls the Boolean overload with True and then suppresses finalization; a second call finds
    ''' _disposed already set and does nothing more.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only marks the instance as disposed: the disposing argument is not read, and no property is
    ''' cleared or released.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
