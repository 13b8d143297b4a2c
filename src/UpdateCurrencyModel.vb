' Carries the fields of a currency update as a Newtonsoft.Json payload, and maps each property to
' its JSON key through JsonProperty. Every property is a String, a nullable value or a list, and
' each one is marked to skip nulls. A caller therefore sends only the fields it assigns, and unset
' fields are left out of the JSON instead of being written as null. Disposal only sets a flag,
' because the class holds nothing to release.
Imports Newtonsoft.Json

Public Class UpdateCurrencyModel
    Implements IDisposable

    ''' <summary>
    ''' The constructor leaves every property Nothing, and every property ignores nulls, so a new
    ''' instance serializes to {}.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "<Properties>"
    <JsonProperty("amountUnitsUnitId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AmountUnitsUnitId As String
    ''' <summary>
    ''' The Boolean properties are nullable so that False can be told apart from not set: False is
    ''' written as false, while Nothing drops the key.
    ''' </summary>
    <JsonProperty("autoStopTrade", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AutoStopTrade As Boolean?
    ''' <summary>
    ''' This value is held as a String, so it is written as a JSON string such as "30", not the
    ''' number 30; the same holds for the other numeric-looking String fields.
    ''' </summary>
    <JsonProperty("autoStopTradeSeconds", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AutoStopTradeSeconds As String
    <JsonProperty("autoCancelEntryOrders", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AutoCancelEntryOrders As Boolean?
    <JsonProperty("autoCancelSltpOrders", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AutoCancelSltpOrders As Boolean?
    <JsonProperty("closeCancelAllOnExpiry", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseCancelAllOnExpiry As Boolean?
    <JsonProperty("buyOnly", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property BuyOnly As Boolean?
    <JsonProperty("closeDay", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseDay As String
    <JsonProperty("closeTime", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseTime As String
    <JsonProperty("closed", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Closed As Boolean?
    <JsonProperty("contractSize", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ContractSize As String
    ''' <summary>
    ''' An empty list is not null, so it is written as "currencyId": [], while Nothing leaves the
    ''' key out.
    ''' </summary>
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId As List(Of Long)
    <JsonProperty("currencyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyName As String
    ''' <summary>
    ''' The three From and three To times are six separate keys, each skipped on its own when
    ''' Nothing, so a payload can carry a From without its matching To.
    ''' </summary>
    <JsonProperty("dailyCloseTimeFrom1", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeFrom1 As String
    <JsonProperty("dailyCloseTimeFrom2", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeFrom2 As String
    <JsonProperty("dailyCloseTimeFrom3", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeFrom3 As String
    <JsonProperty("dailyCloseTimeTo1", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeTo1 As String
    <JsonProperty("dailyCloseTimeTo2", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeTo2 As String
    <JsonProperty("dailyCloseTimeTo3", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DailyCloseTimeTo3 As String
    <JsonProperty("decimalDigits", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DecimalDigits As String
    <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Description As String
    <JsonProperty("directCalculation", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DirectCalculation As Boolean?
    <JsonProperty("expiryDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ExpiryDate As String
    <JsonProperty("feederName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property FeederName As String
    <JsonProperty("moveIfClosed", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MoveIfClosed As Boolean?
    <JsonProperty("openDay", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenDay As String
    <JsonProperty("openTime", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property OpenTime As String
    <JsonProperty("refDirectCalculation", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RefDirectCalculation As Boolean?
    ''' <summary>
    ''' The key on the wire is the attribute's "referenceCurrencyID", with an upper-case ID;
    ''' renaming the property does not change it.
    ''' </summary>
    <JsonProperty("referenceCurrencyID", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ReferenceCurrencyId As Long?
    <JsonProperty("requotable", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Requotable As Boolean?
    <JsonProperty("rowColor", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RowColor As String
    <JsonProperty("sellOnly", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SellOnly As Boolean?
    <JsonProperty("spreadFromBid", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SpreadFromBid As Boolean?
    <JsonProperty("tickDigits", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TickDigits As String
    <JsonProperty("used", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Used As Boolean?
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Once set, this stays True, and it makes later Dispose calls do nothing.
    ''' </summary>
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument changes nothing here, since there are no owned members to release;
    ''' only the first call sets the flag.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
