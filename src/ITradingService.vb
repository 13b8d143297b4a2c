''' <summary>
''' Declares the contract for a trading backend: multi-user reports, per-user queries, commands that
''' open, close, delete, edit or transfer positions and orders, price alerts, cash requests and
''' settlement. Every operation except Dispose and UpdateToken is asynchronous and wraps its payload
''' in Row (one result) or MultiRows (a set of results). Commands with no payload return Row(Of
''' Dummy), so callers get only the wrapper back. Dispose is an ordinary member here, since the
''' interface does not inherit IDisposable, so a Using block cannot take a variable typed as
''' ITradingService.
''' </summary>
Public Interface ITradingService

    Sub Dispose()

    Sub UpdateToken(value As String)

    ''' <summary>
    ''' This report and GetOpenPositionsReportAsync take a List(Of Long) to cover several users in
    ''' one call, while the per-user queries below take a single userId.
    ''' </summary>
    Function GetFinancialStandingsReportAsync(userId As List(Of Long), withDemo As Boolean, withTotals As Boolean) As Threading.Tasks.Task(Of MultiRows(Of FinancialStandingsReportItem))

    ''' <summary>
    ''' History and the closed summary are bounded by fromDate and toDate. The open-position queries
    ''' take no range because they return current state.
    ''' </summary>
    Function GetHistoryAsync(userId As Long, fromDate As Date, toDate As Date) As Threading.Tasks.Task(Of MultiRows(Of History))

    Function GetClosedSummaryAsync(userId As Long, fromDate As Date, toDate As Date) As Threading.Tasks.Task(Of MultiRows(Of GetClosedSummaryResult))

    Function GetOpenedSummaryAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of GetOpenedSummaryResult))

    Function GetOpenPositionsReportAsync(userId As List(Of Long), currencyId As String, posType As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Threading.Tasks.Task(Of MultiRows(Of OpenPositionsReportItem))

    Function GetEntryOrdersAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of GetEntryOrdersResult))

    ''' <summary>
    ''' Pending positions come back as a single Row, not MultiRows, so one result covers the whole
    ''' user.
    ''' </summary>
    Function GetUserPendingPositionsAsync(userId As Long) As Threading.Tasks.Task(Of Row(Of GetPendingPositionsResult))

    Function GetExitOrdersAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of GetSLTPOrdersResult))

    Function ManualNewPositionAsync(model As ManualNewMarketModel) As Threading.Tasks.Task(Of MultiRows(Of ManualNewMarketResult))

    ''' <summary>
    ''' Resetting acts on several users at once. isMoneySettlement is passed through as a flag, and
    ''' the caller receives only a Dummy row.
    ''' </summary>
    Function ResetFinancialStandingsAsync(userIds As List(Of Long), isMoneySettlement As Boolean) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function NewMarketPositionAsync(model As NewMarketModel) As Threading.Tasks.Task(Of MultiRows(Of NewMarketResult))

    Function NewEntryOrderAsync(model As NewEntryOrderModel) As Threading.Tasks.Task(Of MultiRows(Of NewEntryOrderResult))

    Function NewExitOrderAsync(model As NewExitOrderModel) As Threading.Tasks.Task(Of MultiRows(Of NewExitOrderResult))

    Function ManualClosePositionAsync(model As ManualCloseMarketModel) As Threading.Tasks.Task(Of MultiRows(Of ManualCloseMarketResult))

    Function MarketClosePositionAsync(model As CloseMarketModel) As Threading.Tasks.Task(Of MultiRows(Of CloseMarketResult))

    Function ClosePositionByHedgeAsync(model As CloseMarketByHedgeModel) As Threading.Tasks.Task(Of MultiRows(Of CloseMarketByHedgeResult))

    ''' <summary>
    ''' Deletions of open and closed positions are keyed by a plain list of position ids, while
    ''' order deletions take a model object.
    ''' </summary>
    Function DeleteOpenPositionAsync(positionIds As List(Of Long)) As Threading.Tasks.Task(Of MultiRows(Of DeletePositionResult))

    Function DeleteEntryOrderAsync(model As DeleteEntryOrderModel) As Threading.Tasks.Task(Of MultiRows(Of DeleteOrderResult))

    Function DeleteExitOrderAsync(deleteExitOrderModel As DeleteExitOrderModel) As Threading.Tasks.Task(Of MultiRows(Of DeleteOrderResult))

    Function DeleteClosePositionAsync(positionIds As List(Of Long)) As Threading.Tasks.Task(Of MultiRows(Of DeletePositionResult))

    ''' <summary>
    ''' Visibility is set for one user's history across a date range rather than per record.
    ''' </summary>
    Function UpdateHistoryVisibilityAsync(userId As Long, fromDate As Date, toDate As Date, visible As Boolean) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function UpdateOpenPositionAsync(model As MultiManualNewPosition) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function UpdateClosePositionAsync(model As MultiManualClose) As Threading.Tasks.Task(Of Row(Of Dummy))

    ''' <summary>
    ''' The entry-order update takes orderID as a separate argument next to its model, while
    ''' UpdateExitOrderAsync takes only its model.
    ''' </summary>
    Function UpdateEntryOrderAsync(orderID As Long, model As MultiEntry) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function UpdateExitOrderAsync(model As MultiSLTP) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function GetFinancialStandingsAsync(userId As Long) As Threading.Tasks.Task(Of Row(Of GetFinancialStandingsResult))

    Function GetOpenPositionsAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of GetOpenPositionsResult))

    Function CreatePriceAlertAsync(model As NewPriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of PriceAlertResult))

    ''' <summary>
    ''' DoSettlement lacks the Async suffix but still returns a Task, so it must be awaited like the
    ''' other members.
    ''' </summary>
    Function DoSettlement(model As SettlementModel) As Threading.Tasks.Task(Of Row(Of Dummy))

    Function CreateCashRequestAsync(model As NewCashRequestModel) As Threading.Tasks.Task(Of MultiRows(Of CashRequestResult))

    Function CreateFrequentPriceAlertAsync(model As NewFrequentPriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of FrequentPriceAlertResult))

    ''' <summary>
    ''' Alert and cash-request edits and deletions return the same result types as their create
    ''' calls.
    ''' </summary>
    Function UpdatePriceAlertAsync(model As UpdatePriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of PriceAlertResult))

    Function UpdateCashRequestAsync(model As UpdateCashRequestModel) As Threading.Tasks.Task(Of MultiRows(Of CashRequestResult))

    Function UpdateFrequentPriceAlertAsync(model As UpdateFrequentPriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of FrequentPriceAlertResult))

    Function DeletePriceAlertAsync(model As DeletePriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of PriceAlertResult))

    Function DeleteCashRequestAsync(model As DeleteCashRequestModel) As Threading.Tasks.Task(Of MultiRows(Of CashRequestResult))

    Function DeleteFrequentPriceAlertAsync(model As DeleteFrequentPriceAlertModel) As Threading.Tasks.Task(Of MultiRows(Of FrequentPriceAlertResult))

    Function GetPriceAlertsAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of PriceAlertForm))

    Function GetCashRequestsAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of CashRequestForm))

    Function GetFrequentPriceAlertsAsync(userId As Long) As Threading.Tasks.Task(Of MultiRows(Of FrequentPriceAlertForm))

    Function TransferPositionAsync(model As TransferPositionModel) As Threading.Tasks.Task(Of MultiRows(Of TransferPositionResult))
End Interface
