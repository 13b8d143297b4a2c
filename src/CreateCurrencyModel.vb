' Holds a currency's settings as flat properties that Newtonsoft.Json maps to the camelCase keys
' named in each JsonProperty attribute, so the attribute strings, not the property names, fix the
' JSON shape. Flags are Booleans, the two day fields use General.OurDayOfWeek, and every other
' value travels as a string that nothing here parses or checks. Disposal only sets a private flag,
' which lets instances sit in Using blocks.
Imports Newtonsoft.Json

Public Class CreateCurrencyModel
	Implements IDisposable

	<JsonProperty("amountUnitId")>
	Public Property AmountUnitId() As String
	<JsonProperty("autoStopTrade")>
	Public Property AutoStopTrade() As Boolean
	<JsonProperty("autoStopTradeSeconds")>
	Public Property AutoStopTradeSeconds() As String
	<JsonProperty("autoCancelEntryOrders")>
	Public Property AutoCancelEntryOrders() As Boolean
	<JsonProperty("autoCancelSltpOrders")>
	Public Property AutoCancelSltpOrders() As Boolean
	<JsonProperty("closeCancelAllOnExpiry")>
	Public Property CloseCancelAllOnExpiry() As Boolean
	<JsonProperty("buyOnly")>
	Public Property BuyOnly() As Boolean
	<JsonProperty("closeDay")>
	Public Property CloseDay() As General.OurDayOfWeek
	<JsonProperty("closeTime")>
	Public Property CloseTime() As String
	<JsonProperty("closed")>
	Public Property Closed() As Boolean
	<JsonProperty("contractSize")>
	Public Property ContractSize() As String
	<JsonProperty("currencyFeederName")>
	Public Property CurrencyFeederName() As String
	<JsonProperty("currencyName")>
	Public Property CurrencyName() As String
	<JsonProperty("currencyType")>
	Public Property CurrencyType() As String
	''' <summary>
	''' Three numbered From/To pairs, each under its own key; nothing here checks that a From has a
	''' matching To or that the text is a valid time.
	''' </summary>
	<JsonProperty("dailyCloseTimeFrom1")>
	Public Property DailyCloseTimeFrom1() As String
	<JsonProperty("dailyCloseTimeFrom2")>
	Public Property DailyCloseTimeFrom2() As String
	<JsonProperty("dailyCloseTimeFrom3")>
	Public Property DailyCloseTimeFrom3() As String
	<JsonProperty("dailyCloseTimeTo1")>
	Public Property DailyCloseTimeTo1() As String
	<JsonProperty("dailyCloseTimeTo2")>
	Public Property DailyCloseTimeTo2() As String
	<JsonProperty("dailyCloseTimeTo3")>
	Public Property DailyCloseTimeTo3() As String
	<JsonProperty("decimalDigits")>
	Public Property DecimalDigits() As String
	<JsonProperty("description")>
	Public Property Description() As String
	<JsonProperty("directCalculation")>
	Public Property DirectCalculation() As Boolean
	<JsonProperty("expiryDate")>
	Public Property ExpiryDate() As String
	<JsonProperty("moveIfClosed")>
	Public Property MoveIfClosed() As Boolean
	<JsonProperty("openDay")>
	Public Property OpenDay() As General.OurDayOfWeek
	<JsonProperty("openTime")>
	Public Property OpenTime() As String
	''' <summary>
	''' The key keeps the uppercase ID spelling, unlike the property name, and the attribute makes
	''' output use exactly this key.
	''' </summary>
	<JsonProperty("parentCurrencyID")>
	Public Property ParentCurrencyId() As String
	<JsonProperty("refDirectCalculation")>
	Public Property RefDirectCalculation() As Boolean
	<JsonProperty("referenceCurrencyID")>
	Public Property ReferenceCurrencyId() As String
	<JsonProperty("requotable")>
	Public Property Requotable() As Boolean
	<JsonProperty("rowColor")>
	Public Property RowColor() As String
	<JsonProperty("sellOnly")>
	Public Property SellOnly() As Boolean
	<JsonProperty("spreadFromBid")>
	Public Property SpreadFromBid() As Boolean
	<JsonProperty("tickDigits")>
	Public Property TickDigits() As String
	<JsonProperty("used")>
	Public Property Used() As Boolean

#Region "Implements IDisposable"
	Private _disposed As Boolean

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	''' <summary>
	''' Sets _disposed on the first call only; later calls find it set and do nothing, and no other
	''' state is released.
	''' </summary>
	Protected Sub Dispose(disposing As Boolean)
		If Not Me._disposed Then
			Me._disposed = True
		End If
	End Sub
#End Region
End Class
