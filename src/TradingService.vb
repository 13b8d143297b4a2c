' Wraps a trading REST API. Each public method builds a URL under the trading root set in the
' constructor. It sends one GET, POST, PUT or DELETE through the inherited RestClient and converts
' the RawApiResponse with Get(Of T) into a Row or MultiRows of the expected item type. Request
' bodies, where present, are the model argument serialized by Json.NET; other inputs travel as
' path segments or as name/value pairs handed to GetQueryParameters. Every method shares one error
' rule: any exception, whether from building the URL, sending the request or converting the
' response, is logged through AddLog and becomes a Nothing result, so callers test for Nothing
' instead of catching. The only state kept here is _url and the disposal flag, and UpdateToken
' passes a new token on to RestClient.
Imports System.Net.Http
Imports Newtonsoft.Json
Public Class TradingService
    Inherits BaseService
    Implements ITradingService, IDisposable

    ''' <summary>
    ''' Root for every request path, set once in the constructor and cleared on disposal; each
    ''' method appends its own resource path to it, so changing the suffix moves every endpoint
    ''' together.
    ''' </summary>
    Private _url As String

    ''' <summary>
    ''' Guards Dispose(Boolean) so that a second call does nothing and the base cleanup is reached
    ''' only once from this class.
    ''' </summary>
    Private _disposed As Boolean

    ''' <summary>
    ''' Hands the base URL to BaseService first, then derives the trading root from the same value.
    ''' </summary>
    Public Sub New(ByVal baseUrl As String)
        MyBase.New(baseUrl)
        ' VB names are not case sensitive, so BaseUrl here resolves to the baseUrl parameter,
        ' which shadows any base member. The suffix is appended verbatim: a base of "a" gives
        ' "a/trading/api/v1", and a base ending in a slash would produce a double slash.
        _url = BaseUrl & "/trading/api/v1"
    End Sub

    ''' <summary>
    ''' Single public disposal entry shared by both interfaces; it runs the managed cleanup path and
    ''' then tells the garbage collector that no finalizer pass is needed for this object.
    ''' </summary>
    Public Overrides Sub Dispose() Implements ITradingService.Dispose, IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Follows the usual dispose pattern: managed state is released only when disposing is True,
    ''' the flag is set inside the guard, and the same disposing value is passed on to the base
    ''' class.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' The URL is the only state this class releases; both of its fields are managed
                ' values.
                _url = Nothing
            End If

            _disposed = True
            ' Base cleanup runs after this class has released its own state and only inside the
            ' guard, so BaseService receives one call per instance from here.
            MyBase.Dispose(disposing)
        End If
    End Sub

    ''' <summary>
    ''' Passes the token straight to RestClient, through which every request in this class is sent;
    ''' this class keeps no copy of the token.
    ''' </summary>
    Public Sub UpdateToken(value As String) Implements ITradingService.UpdateToken
        RestClient.UpdateToken(value)
    End Sub

    ''' <summary>
    ''' Reads the finance report for several users, with flags for demo accounts and for totals. An
    ''' empty userId list sends Nothing as the userIds value; otherwise the ids are comma-joined, so
    ''' {12, 40} becomes "12,40". A Nothing list throws on .Count, and the Catch below turns that
    ''' into a Nothing result.
    ''' </summary>
    Public Async Function GetFinancialStandingsReportAsync(userId As List(Of Long), withDemo As Boolean, withTotals As Boolean) As Task(Of MultiRows(Of FinancialStandingsReportItem)) Implements ITradingService.GetFinancialStandingsReportAsync
        Try
            ' IIf is an ordinary function, so both branches are evaluated. For an empty list
            ' String.Join just returns an empty string, which is then discarded in favour of
            ' Nothing, so no exception comes from that branch.
            Dim url As String = _url & "/report/finance" & GetQueryParameters("withDemo", withDemo, "withTotals", withTotals, "userIds", IIf(userId.Count = 0, Nothing, String.Join(",", userId)))
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetFinancialStandingsReportAsync")
            ' Conversion failures inside Get(Of T) are caught by the same handler as request
            ' failures, so both kinds of error look alike to callers.
            Return result.Get(Of MultiRows(Of FinancialStandingsReportItem))()
        Catch ex As Exception
            ' The exception is logged with its message and then swallowed; the Nothing return is
            ' the only failure signal any method in this class gives its caller.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fetches one user's history between two dates, with the user id in the path. The withOpen
    ''' flag is fixed to True and cannot be changed by callers.
    ''' </summary>
    Public Async Function GetHistoryAsync(userId As Long, fromDate As Date, toDate As Date) As Task(Of MultiRows(Of History)) Implements ITradingService.GetHistoryAsync
        Try
            ' Both dates use the same FormatSystemDateTime arguments as every other date-ranged
            ' call in this class. Changing them here alone would make date ranges inconsistent
            ' between endpoints.
            Dim url As String = _url & String.Format("/user/{0}/history", userId) & GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "withOpen", True)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetHistoryAsync")
            Return result.Get(Of MultiRows(Of History))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same date window and formatting as GetHistoryAsync, but on the closedSummary
    ''' resource and without the withOpen flag.
    ''' </summary>
    Public Async Function GetClosedSummaryAsync(userId As Long, fromDate As Date, toDate As Date) As Task(Of MultiRows(Of GetClosedSummaryResult)) Implements ITradingService.GetClosedSummaryAsync
        Try
            Dim url As String = _url & String.Format("/user/{0}/closedSummary", userId) & GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True))
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetClosedSummaryAsync")
            Return result.Get(Of MultiRows(Of GetClosedSummaryResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes no date range; the user id, placed in the path, is the only input.
    ''' </summary>
    Public Async Function GetOpenedSummaryAsync(userId As Long) As Task(Of MultiRows(Of GetOpenedSummaryResult)) Implements ITradingService.GetOpenedSummaryAsync
        Try
            Dim url As String = _url & String.Format("/user/{0}/openedSummary", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetOpenedSummaryAsync")
            Return result.Get(Of MultiRows(Of GetOpenedSummaryResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the open-positions report request. The comma-joined user ids and posType are path
    ''' segments, the dates are formatted like the other ranged calls, and currencyId is expanded
    ''' into a list sent as currencyIds. An empty userId list joins to an empty string, which leaves
    ''' an empty segment: "/report/open/positions//" followed by posType.
    ''' </summary>
    Public Async Function GetOpenPositionsReportAsync(userId As List(Of Long), currencyId As String, posType As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of OpenPositionsReportItem)) Implements ITradingService.GetOpenPositionsReportAsync
        Try
            ' The list stays empty when currencyId is not numeric or is not a key of symbolsDic;
            ' currencyIds is then sent as Nothing.
            Dim currencyIdList As New List(Of Long)
            ' Only numeric strings are looked up. The later Add calls convert the string to Long
            ' implicitly, and they rely on this check having passed.
            If IsNumeric(currencyId) Then
                If symbolsDic.ContainsKey(currencyId) Then
                    ' A plain currency contributes just its own id, so "5" gives currencyIds "5".
                    If symbolsDic(currencyId).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                        'in case of currency we should get report for the currency´s symbols and for the currency itself
                        currencyIdList.Add(currencyId)
                    Else
                        'in case of virtual currency we should get report for virtual currency´s child currencies
                        Dim symbolIds = symbolsDic.Values.Where(Function(cur) cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And CurrencyIsChild(cur.CurrencyId, currencyId)).ToDictionary(Function(x) x.CurrencyId)
                        ' symbolIds holds every Currency-type entry that CurrencyIsChild reports
                        ' as a child of currencyId, keyed by CurrencyId. The non-short-circuit And
                        ' calls CurrencyIsChild for every entry. ToDictionary throws on a repeated
                        ' CurrencyId, and the Catch turns that into a Nothing result.
                        If symbolIds.Count > 0 Then
                            ' With virtual id "7" and children 3 and 4, the list becomes 3 and 4
                            ' and the request carries currencyIds "3,4", in the dictionary's
                            ' enumeration order.
                            For Each cur As Currency In symbolIds.Values
                                currencyIdList.Add(cur.CurrencyId)
                            Next
                        Else
                            ' A known virtual id with no matching children falls back to its own
                            ' id, so the currency filter is still sent.
                            currencyIdList.Add(currencyId)
                        End If
                    End If
                End If
            End If

            ' currencyIds uses the same IIf pattern as the finance report: it is Nothing when no
            ' id was collected above, otherwise the ids are comma-joined.
            Dim url As String = _url & String.Format("/report/open/positions/{0}/{1}", String.Join(",", userId), posType) & GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "currencyIds", IIf(currencyIdList.Count = 0, Nothing, String.Join(",", currencyIdList)), "withDemo", withDemo)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetOpenPositionsReportAsync")
            Return result.Get(Of MultiRows(Of OpenPositionsReportItem))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists a user's entry orders. The same /entryOrder resource is used with POST to create, PUT
    ''' with an order id to update, and DELETE with a JSON body to remove.
    ''' </summary>
    Public Async Function GetEntryOrdersAsync(userId As Long) As Task(Of MultiRows(Of GetEntryOrdersResult)) Implements ITradingService.GetEntryOrdersAsync
        Try
            Dim url As String = _url & String.Format("/entryOrder/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetEntryOrdersAsync")
            Return result.Get(Of MultiRows(Of GetEntryOrdersResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other reads this returns a single Row, and its path sits under /client/trading
    ''' instead of a resource directly under the root.
    ''' </summary>
    Public Async Function GetUserPendingPositionsAsync(userId As Long) As Task(Of Row(Of GetPendingPositionsResult)) Implements ITradingService.GetUserPendingPositionsAsync
        Try
            Dim url As String = _url & String.Format("/client/trading/getClientPendingOrders/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetUserPendingPositionsAsync")
            Return result.Get(Of Row(Of GetPendingPositionsResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Exit orders live under /sltp; NewExitOrderAsync, UpdateExitOrderAsync and
    ''' DeleteExitOrderAsync use that same path with POST, PUT and DELETE.
    ''' </summary>
    Public Async Function GetExitOrdersAsync(userId As Long) As Task(Of MultiRows(Of GetSLTPOrdersResult)) Implements ITradingService.GetExitOrdersAsync
        Try
            Dim url As String = _url & String.Format("/sltp/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetExitOrdersAsync")
            Return result.Get(Of MultiRows(Of GetSLTPOrdersResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts a serialized ManualNewMarketModel to the manual market path. NewMarketPositionAsync
    ''' posts to the client path instead, so the two are separate endpoints with separate models and
    ''' result types.
    ''' </summary>
    Public Async Function ManualNewPositionAsync(model As ManualNewMarketModel) As Task(Of MultiRows(Of ManualNewMarketResult)) Implements ITradingService.ManualNewPositionAsync
        Try
            Dim url As String = _url & "/trading/manual/new/market"
            ' Json.NET default settings apply here and in every other serialize call: property
            ' names as declared on the model, with null members written out.
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "ManualNewPositionAsync")
            Return result.Get(Of MultiRows(Of ManualNewMarketResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Resets finances for the listed users. Everything travels in the query, and isMoneySettlement
    ''' goes out under the name tag. There is no empty-list check like the finance report has, so an
    ''' empty list passes an empty string as the userIds value.
    ''' </summary>
    Public Async Function ResetFinancialStandingsAsync(userIds As List(Of Long), isMoneySettlement As Boolean) As Task(Of Row(Of Dummy)) Implements ITradingService.ResetFinancialStandingsAsync
        Try
            Dim url As String = _url & "/userFinancials/resetFinance" & GetQueryParameters("userIds", String.Join(",", userIds), "tag", isMoneySettlement)
            ' No body is passed for this POST; the query string built above carries all inputs.
            Dim result As RawApiResponse = Await RestClient.Post(url, Nothing, False, "ResetFinancialStandingsAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Client-side counterpart of ManualNewPositionAsync on the /client/trading path; its reply is
    ''' read as NewMarketResult rows.
    ''' </summary>
    Public Async Function NewMarketPositionAsync(model As NewMarketModel) As Task(Of MultiRows(Of NewMarketResult)) Implements ITradingService.NewMarketPositionAsync
        Try
            Dim url As String = _url & "/client/trading/new/market"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "NewMarketPositionAsync")
            Return result.Get(Of MultiRows(Of NewMarketResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function NewEntryOrderAsync(model As NewEntryOrderModel) As Task(Of MultiRows(Of NewEntryOrderResult)) Implements ITradingService.NewEntryOrderAsync
        Try
            Dim url As String = _url & "/entryOrder"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "NewEntryOrderAsync")
            Return result.Get(Of MultiRows(Of NewEntryOrderResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function NewExitOrderAsync(model As NewExitOrderModel) As Task(Of MultiRows(Of NewExitOrderResult)) Implements ITradingService.NewExitOrderAsync
        Try
            Dim url As String = _url & "/sltp"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "NewExitOrderAsync")
            Return result.Get(Of MultiRows(Of NewExitOrderResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirrors ManualNewPositionAsync on the manual close path; MarketClosePositionAsync is its
    ''' client-path counterpart.
    ''' </summary>
    Public Async Function ManualClosePositionAsync(model As ManualCloseMarketModel) As Task(Of MultiRows(Of ManualCloseMarketResult)) Implements ITradingService.ManualClosePositionAsync
        Try
            Dim url As String = _url & "/trading/manual/close/market"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "ManualClosePositionAsync")
            Return result.Get(Of MultiRows(Of ManualCloseMarketResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function MarketClosePositionAsync(model As CloseMarketModel) As Task(Of MultiRows(Of CloseMarketResult)) Implements ITradingService.MarketClosePositionAsync
        Try
            Dim url As String = _url & "/client/trading/close/market"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "MarketClosePositionAsync")
            Return result.Get(Of MultiRows(Of CloseMarketResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Closing by hedge posts to a sub-path of the client close path, using its own model and
    ''' result types.
    ''' </summary>
    Public Async Function ClosePositionByHedgeAsync(model As CloseMarketByHedgeModel) As Task(Of MultiRows(Of CloseMarketByHedgeResult)) Implements ITradingService.ClosePositionByHedgeAsync
        Try
            Dim url As String = _url & "/client/trading/close/market/hedge"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, False, "ClosePositionByHedgeAsync")
            Return result.Get(Of MultiRows(Of CloseMarketByHedgeResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes open positions by id with no body. The ids are comma-joined into ticketIDs, so {101,
    ''' 102} gives "101,102"; an empty list passes an empty string.
    ''' </summary>
    Public Async Function DeleteOpenPositionAsync(positionIds As List(Of Long)) As Task(Of MultiRows(Of DeletePositionResult)) Implements ITradingService.DeleteOpenPositionAsync
        Try
            ' The ticketIDs name keeps its own casing, unlike the camelCase query names used
            ' elsewhere, and is sent exactly as written.
            Dim url As String = _url & "/trading" & GetQueryParameters("ticketIDs", String.Join(",", positionIds))
            Dim result As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteOpenPositionAsync")
            Return result.Get(Of MultiRows(Of DeletePositionResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The entry order to remove is identified by a JSON body on a DELETE, unlike position deletes,
    ''' which use the query string.
    ''' </summary>
    Public Async Function DeleteEntryOrderAsync(model As DeleteEntryOrderModel) As Task(Of MultiRows(Of DeleteOrderResult)) Implements ITradingService.DeleteEntryOrderAsync
        Try
            Dim url As String = _url & "/entryOrder"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Delete(url, json, False, "DeleteEntryOrderAsync")
            Return result.Get(Of MultiRows(Of DeleteOrderResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteExitOrderAsync(model As DeleteExitOrderModel) As Task(Of MultiRows(Of DeleteOrderResult)) Implements ITradingService.DeleteExitOrderAsync
        Try
            Dim url As String = _url & "/sltp"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Delete(url, json, False, "DeleteExitOrderAsync")
            Return result.Get(Of MultiRows(Of DeleteOrderResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same shape as DeleteOpenPositionAsync, but aimed at the deleteCloseMarket sub-path.
    ''' </summary>
    Public Async Function DeleteClosePositionAsync(positionIds As List(Of Long)) As Task(Of MultiRows(Of DeletePositionResult)) Implements ITradingService.DeleteClosePositionAsync
        Try
            Dim url As String = _url & "/trading/deleteCloseMarket" & GetQueryParameters("ticketIDs", String.Join(",", positionIds))
            Dim result As RawApiResponse = Await RestClient.Delete(url, Nothing, False, "DeleteClosePositionAsync")
            Return result.Get(Of MultiRows(Of DeletePositionResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same path and date formatting as GetHistoryAsync, but with PUT and no body; the
    ''' visible flag takes the place of withOpen.
    ''' </summary>
    Public Async Function UpdateHistoryVisibilityAsync(userId As Long, fromDate As Date, toDate As Date, visible As Boolean) As Task(Of Row(Of Dummy)) Implements ITradingService.UpdateHistoryVisibilityAsync
        Try
            Dim url As String = _url & String.Format("/user/{0}/history", userId) & GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True), "visible", visible)
            Dim result As RawApiResponse = Await RestClient.Put(url, Nothing, False, "UpdateHistoryVisibilityAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a MultiManualNewPosition body by PUT to the update path for new market positions; the
    ''' reply is converted to Row(Of Dummy), like the other update calls.
    ''' </summary>
    Public Async Function UpdateOpenPositionAsync(model As MultiManualNewPosition) As Task(Of Row(Of Dummy)) Implements ITradingService.UpdateOpenPositionAsync
        Try
            Dim url As String = _url & "/trading/update/new/market"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, False, "UpdateOpenPositionAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Close-side twin of UpdateOpenPositionAsync, using the update path for closed market
    ''' positions and a MultiManualClose body.
    ''' </summary>
    Public Async Function UpdateClosePositionAsync(model As MultiManualClose) As Task(Of Row(Of Dummy)) Implements ITradingService.UpdateClosePositionAsync
        Try
            Dim url As String = _url & "/trading/update/close/market"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, False, "UpdateClosePositionAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The only update here that puts an id in the PUT path, so 55 gives "/entryOrder/55". It also
    ''' passes True as the RestClient flag, where the other trading updates pass False.
    ''' </summary>
    Public Async Function UpdateEntryOrderAsync(orderID As Long, model As MultiEntry) As Task(Of Row(Of Dummy)) Implements ITradingService.UpdateEntryOrderAsync
        Try
            Dim url As String = _url & String.Format("/entryOrder/{0}", orderID)
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, True, "UpdateEntryOrderAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateExitOrderAsync(model As MultiSLTP) As Task(Of Row(Of Dummy)) Implements ITradingService.UpdateExitOrderAsync
        Try
            Dim url As String = _url & "/sltp"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, False, "UpdateExitOrderAsync")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Single-row read of one user's financial standings, separate from the multi-user report built
    ''' by GetFinancialStandingsReportAsync.
    ''' </summary>
    Public Async Function GetFinancialStandingsAsync(userId As Long) As Task(Of Row(Of GetFinancialStandingsResult)) Implements ITradingService.GetFinancialStandingsAsync
        Try
            Dim url As String = _url & String.Format("/userFinancials/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetFinancialStandingsAsync")
            Return result.Get(Of Row(Of GetFinancialStandingsResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' GET on /trading/{userId}. DeleteOpenPositionAsync uses the bare /trading path with DELETE
    ''' and ticket ids instead.
    ''' </summary>
    Public Async Function GetOpenPositionsAsync(userId As Long) As Task(Of MultiRows(Of GetOpenPositionsResult)) Implements ITradingService.GetOpenPositionsAsync
        Try
            Dim url As String = _url & String.Format("/trading/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetOpenPositionsAsync")
            Return result.Get(Of MultiRows(Of GetOpenPositionsResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The create, update and delete calls for price alerts, frequent alerts and cash requests, as
    ''' well as DoSettlement and TransferPositionAsync, pass True as the RestClient flag; the GET
    ''' reads for those resources pass False.
    ''' </summary>
    Public Async Function CreatePriceAlertAsync(model As NewPriceAlertModel) As Task(Of MultiRows(Of PriceAlertResult)) Implements ITradingService.CreatePriceAlertAsync
        Try
            Dim url As String = _url & "/priceAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, True, "CreatePriceAlertAsync")
            Return result.Get(Of MultiRows(Of PriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Awaited like the other methods despite lacking the Async suffix; it posts the serialized
    ''' SettlementModel and reads the reply as Row(Of Dummy).
    ''' </summary>
    Public Async Function DoSettlement(model As SettlementModel) As Task(Of Row(Of Dummy)) Implements ITradingService.DoSettlement
        Try
            Dim url As String = _url & "/settlements/settlement"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, True, "DoSettlement")
            Return result.Get(Of Row(Of Dummy))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Cash requests share one /cashRequest path for POST, PUT and DELETE, each with a JSON body,
    ''' and are read from /cashRequest/{userId}.
    ''' </summary>
    Public Async Function CreateCashRequestAsync(model As NewCashRequestModel) As Task(Of MultiRows(Of CashRequestResult)) Implements ITradingService.CreateCashRequestAsync
        Try
            Dim url As String = _url & "/cashRequest"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, True, "CreateCashRequestAsync")
            Return result.Get(Of MultiRows(Of CashRequestResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Frequent alerts follow the same layout as price alerts (POST, PUT and DELETE on one path,
    ''' GET with the user id), with their own models.
    ''' </summary>
    Public Async Function CreateFrequentPriceAlertAsync(model As NewFrequentPriceAlertModel) As Task(Of MultiRows(Of FrequentPriceAlertResult)) Implements ITradingService.CreateFrequentPriceAlertAsync
        Try
            Dim url As String = _url & "/frequentAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Post(url, json, True, "CreateFrequentPriceAlertAsync")
            Return result.Get(Of MultiRows(Of FrequentPriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The path carries no id, so whatever identifies the alert being updated has to be inside the
    ''' model.
    ''' </summary>
    Public Async Function UpdatePriceAlertAsync(model As UpdatePriceAlertModel) As Task(Of MultiRows(Of PriceAlertResult)) Implements ITradingService.UpdatePriceAlertAsync
        Try
            Dim url As String = _url & "/priceAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, True, "UpdatePriceAlertAsync")
            Return result.Get(Of MultiRows(Of PriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateCashRequestAsync(model As UpdateCashRequestModel) As Task(Of MultiRows(Of CashRequestResult)) Implements ITradingService.UpdateCashRequestAsync
        Try
            Dim url As String = _url & "/cashRequest"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, True, "UpdateCashRequestAsync")
            Return result.Get(Of MultiRows(Of CashRequestResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function UpdateFrequentPriceAlertAsync(model As UpdateFrequentPriceAlertModel) As Task(Of MultiRows(Of FrequentPriceAlertResult)) Implements ITradingService.UpdateFrequentPriceAlertAsync
        Try
            Dim url As String = _url & "/frequentAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, True, "UpdateFrequentPriceAlertAsync")
            Return result.Get(Of MultiRows(Of FrequentPriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A DELETE with a JSON body; the reply is read as PriceAlertResult rows, the same type as
    ''' create and update.
    ''' </summary>
    Public Async Function DeletePriceAlertAsync(model As DeletePriceAlertModel) As Task(Of MultiRows(Of PriceAlertResult)) Implements ITradingService.DeletePriceAlertAsync
        Try
            Dim url As String = _url & "/priceAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Delete(url, json, True, "DeletePriceAlertAsync")
            Return result.Get(Of MultiRows(Of PriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteCashRequestAsync(model As DeleteCashRequestModel) As Task(Of MultiRows(Of CashRequestResult)) Implements ITradingService.DeleteCashRequestAsync
        Try
            Dim url As String = _url & "/cashRequest"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Delete(url, json, True, "DeleteCashRequestAsync")
            Return result.Get(Of MultiRows(Of CashRequestResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function DeleteFrequentPriceAlertAsync(model As DeleteFrequentPriceAlertModel) As Task(Of MultiRows(Of FrequentPriceAlertResult)) Implements ITradingService.DeleteFrequentPriceAlertAsync
        Try
            Dim url As String = _url & "/frequentAlerts"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Delete(url, json, True, "DeleteFrequentPriceAlertAsync")
            Return result.Get(Of MultiRows(Of FrequentPriceAlertResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads return form types such as PriceAlertForm rather than the result types that the write
    ''' calls return.
    ''' </summary>
    Public Async Function GetPriceAlertsAsync(userId As Long) As Task(Of MultiRows(Of PriceAlertForm)) Implements ITradingService.GetPriceAlertsAsync
        Try
            Dim url As String = _url & String.Format("/priceAlerts/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetPriceAlertsAsync")
            Return result.Get(Of MultiRows(Of PriceAlertForm))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetCashRequestsAsync(userId As Long) As Task(Of MultiRows(Of CashRequestForm)) Implements ITradingService.GetCashRequestsAsync
        Try
            Dim url As String = _url & String.Format("/cashRequest/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetCashRequestsAsync")
            Return result.Get(Of MultiRows(Of CashRequestForm))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetFrequentPriceAlertsAsync(userId As Long) As Task(Of MultiRows(Of FrequentPriceAlertForm)) Implements ITradingService.GetFrequentPriceAlertsAsync
        Try
            Dim url As String = _url & String.Format("/frequentAlerts/{0}", userId)
            Dim result As RawApiResponse = Await RestClient.Get(url, False, "GetFrequentPriceAlertsAsync")
            Return result.Get(Of MultiRows(Of FrequentPriceAlertForm))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Transfers a position by PUT with a JSON body on the trading transfer path, returning
    ''' TransferPositionResult rows.
    ''' </summary>
    Public Async Function TransferPositionAsync(model As TransferPositionModel) As Task(Of MultiRows(Of TransferPositionResult)) Implements ITradingService.TransferPositionAsync
        Try
            Dim url As String = _url & "/trading/transfer/position"
            Dim json As String = JsonConvert.SerializeObject(model)
            Dim result As RawApiResponse = Await RestClient.Put(url, json, True, "TransferPositionAsync")
            Return result.Get(Of MultiRows(Of TransferPositionResult))()
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

End Class
