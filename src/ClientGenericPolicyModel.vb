' Describes a client's generic policy settings as a JSON shape for Newtonsoft.Json. Every value is
' nullable and marked to be skipped when Nothing, so a serialized instance carries only the
' settings that were assigned. When deserializing, absent or null fields stay Nothing, so callers
' can tell "not given" apart from False or zero. Dispose only records a flag; it releases nothing
' and leaves the properties usable.
Imports Newtonsoft.Json

Public Class ClientGenericPolicyModel
    Implements IDisposable
    ''' <summary>
    ''' A nullable Boolean has three states: Nothing drops "autoLiquidation" from the output, while
    ''' False is still written as false.
    ''' </summary>
    <JsonProperty("autoLiquidation", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AutoLiquidation As Boolean?

    <JsonProperty("calculateCloseCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CalculateCloseCommissionType As General.HedgeCalculationType_Enum?

    <JsonProperty("calculateOpenCommissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CalculateOpenCommissionType As General.HedgeCalculationType_Enum?

    <JsonProperty("openCommissionOnSameDayCloseId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenCommissionOnSameDayCloseId As General.SameDayCloseCalculationType_Enum?

    <JsonProperty("closeCommissionOnSameDayCloseId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseCommissionOnSameDayCloseId As General.SameDayCloseCalculationType_Enum?

    <JsonProperty("dailyStatement", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyStatement As Boolean?

    <JsonProperty("enableHedging", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property EnableHedging As Boolean?

    <JsonProperty("enableGaldaRix", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property EnableGaldaRix As Boolean?


    <JsonProperty("sendMarginCallEmail", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SendMarginCallEmail As Boolean?

    <JsonProperty("hedgeOnMarginCall", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HedgeOnMarginCall As Boolean?

    <JsonProperty("partialLiquidation", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PartialLiquidation As Boolean?

    ''' <summary>
    ''' Kept as free text, with no parsing or format check here, so any string value is written
    ''' exactly as given.
    ''' </summary>
    <JsonProperty("gmtOffset", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property GmtOffset As String

    <JsonProperty("hedgeCalculationType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HedgeCalculationType As General.HedgeCalculationType_Enum?

    ''' <summary>
    ''' The Decimal? fields have no bounds check in this class. A negative or zero value is
    ''' serialized like any other number, and only Nothing is omitted.
    ''' </summary>
    <JsonProperty("liquidationPoint", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LiquidationPoint As Decimal?

    <JsonProperty("liquidationType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LiquidationType As General.LiquidationType_Enum?

    <JsonProperty("marginCallType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MarginCallType As General.MarginCallType_Enum?

    <JsonProperty("marginCallValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MarginCallValue As Decimal?

    <JsonProperty("maxQuantityAllCurrencies", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MaxQuantityAllCurrencies As Decimal?

    <JsonProperty("monthlyStatement", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MonthlyStatement As Boolean?

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyName As String

    <JsonProperty("slideNews", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SlideNews As String

    <JsonProperty("statementFooter", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property StatementFooter As String

    <JsonProperty("statementHeader", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property StatementHeader As String

    <JsonProperty("weeklyStatement", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property WeeklyStatement As Boolean?

    ''' <summary>
    ''' Nothing omits "policyIds" entirely, whereas an empty list is still written as an empty JSON
    ''' array, so the receiver sees the two cases differently.
    ''' </summary>
    <JsonProperty("policyIds", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property policyIds As List(Of Long)

    ''' <summary>
    ''' Set once by Dispose and never reset.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Calls the overload with True and then suppresses finalization. Repeat calls change nothing
    ''' further because the flag check skips them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only the first call has an effect: it sets _disposed to True, whatever the value of
    ''' disposing.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub

End Class
