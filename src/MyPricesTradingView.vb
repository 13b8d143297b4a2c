' Bridges a Telerik-hosted web chart page and the application's chart data service, exposing
' itself to the page's JavaScript as the scripting object. The constructor loads the page and
' queues an InitParams call with the symbol list, theme, GMT offset and broker/user tag. The page
' then calls onChartDragged for history and getLiveData for refreshes, and each reply is pushed
' back through QueueScriptCall. Bid changes on the selected currency stream single ticks through
' getNewTickData. The currency and currentInterval fields are set by onChartDragged and read by
' the other callbacks, so live data and ticks are not sent until a history request has selected a
' currency.
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI
Imports System.Globalization

Public Class MyPricesTradingView
    ''' <summary>
    ''' Held as Object, so members such as LoadUrlAndWait and QueueScriptCall are resolved late, at
    ''' run time.
    ''' </summary>
    Public webView As Object
    ''' <summary>
    ''' Interval code of the latest history request; getLiveData posts only when its own interval
    ''' still matches this.
    ''' </summary>
    Public currentInterval As String
    ''' <summary>
    ''' Handles BidChanged so that every bid change on the selected currency is forwarded to the
    ''' chart as a tick.
    ''' </summary>
    Public WithEvents currency As Currency
    ''' <summary>
    ''' Guards only the assignment of currency in onChartDragged.
    ''' </summary>
    Private ReadOnly currencyLock As New Object

    ''' <summary>
    ''' The setup runs on a background task, so the constructor returns before the page has loaded.
    ''' </summary>
    Public Sub New(webView As Object, scriptName As String)
        Try
            Task.Run(Sub()
                         Dim url As String = PricesChartLink

                         'initialize the web browser object
                         Me.webView = webView
                         ' The page must be able to reach this object before it loads, because its
                         ' datafeed calls back into the public methods below.
                         Me.webView.ObjectForScripting = Me 'make this object accessible to JS
                         webView.LoadUrlAndWait(url)

                         ' Only entries of the Currency type go to the page, with upper-cased
                         ' names and their decimal digits; a null symbolsDic gives a null list.
                         Dim chartScriptsForJS As New ChartScripts With {
                             .SymbolsList = symbolsDic?.Values.Where(Function(x) x.CurrencyTypeId = General.CurrencyType_Enum.Currency).Select(Function(x) New ChartScript With {
                                 .Name = x.CurrencyName.ToUpper,
                                .DecimalDigits = x.DecimalDigits}).ToList
                         }

                         Dim jsonString As String = JsonConvert.SerializeObject(chartScriptsForJS)

                         ' For example, isDarkMode True passes 'dark' as the third InitParams
                         ' argument.
                         Dim theme As String = IIf(isDarkMode, "dark", "light")

                         Dim defaultSymbol As String = scriptName.ToUpper()

                         ' Values are escaped because each is placed inside a single-quoted
                         ' JavaScript string literal; broker name and user ID are joined with ##
                         ' into one argument.
                         Me.webView.QueueScriptCall($"InitParams('{EscapeForScript(defaultSymbol)}','{EscapeForScript(jsonString)}','{theme}','{globalGMTOffset}','1','{EscapeForScript(SelectedBroker?.CompanyName)}##{loggedUserID}')") 'define datafeed using JS method

                     End Sub)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the page's interval code 1 to 9 onto the service's interval names, from 1MIN up to
    ''' 1MON.
    ''' </summary>
    Private Function GetIntervalString(jsInterval As String) As String
        Select Case jsInterval
            Case 1
                Return "1MIN"
            Case 2
                Return "5MIN"
            Case 3
                Return "15MIN"
            Case 4
                Return "30MIN"
            Case 5
                Return "1HR"
            Case 6
                Return "4HR"
            Case 7
                Return "1DAY"
            Case 8
                Return "1WEEK"
            Case 9
                Return "1MON"
            ' Any unknown code falls back to one minute.
            Case Else
                Return "1MIN"
        End Select
    End Function

    ''' <summary>
    ''' Gives the length of the same interval codes in milliseconds, for example code 2 is 5 × 60000
    ''' = 300000.
    ''' </summary>
    Private Function GetIntervalMillis(jsInterval As String) As Long
        Select Case jsInterval
            Case 1
                Return 60000
            Case 2
                Return 300000
            Case 3
                Return 900000
            Case 4
                Return 1800000
            Case 5
                Return 3600000
            Case 6
                Return 14400000
            Case 7
                Return 86400000
            Case 8
                Return 604800000
            Case 9
                ' One month is taken as 2629800000 ms, which is 30.4375 days.
                Return 2629800000
            Case Else
                Return 60000
        End Select
    End Function

    ''' <summary>
    ''' Backslashes are doubled first, so the backslashes added before quotes are not doubled again;
    ''' for example a'b becomes a\'b, and Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscapeForScript(value As String) As String
        Return If(value, "").Replace("\", "\\").Replace("'", "\'")
    End Function


#Region "Called by JavaScript"
    ''' <summary>
    ''' Called by the page for a block of history ending at beforeDate; it also selects the currency
    ''' and interval that the live updates use.
    ''' </summary>
    Public Sub onChartDragged(interval As String, symbolInfo As String, beforeDate As String, rows As Long)
        Try
            Task.Run(Async Function()
                         Try
                         ' An unknown symbol sets currency to Nothing, which then stops live data
                         ' and ticks as well.
                         SyncLock currencyLock
                             currency = GetCurrencyByNameCaseInsensitive(symbolInfo)
                         End SyncLock

                         If webView Is Nothing OrElse currency Is Nothing Then
                             Return Nothing
                         End If

                         currentInterval = interval

                         Dim chartData As New List(Of ChartDataItem)

                         Dim dateFormats() As String = {"dd/MM/yyyy HH:mm", "dd/MM/yyyy"}

                         ' Accepts day-first dates with or without hours and minutes; any other
                         ' text throws and is logged by the inner Catch.
                         Dim selectedDate As Date = Date.ParseExact(beforeDate, dateFormats, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None)

                         ' The last argument is True here and False in getLiveData.
                         Dim multiClosePricesRows = Await _LannoVia.ChartService.GetChartDataAsync(currency.CurrencyId, "bid", GetIntervalString(interval), selectedDate, rows, True)

                         ' A failed or empty response still posts an empty JSON array, so the page
                         ' always gets a reply.
                         If multiClosePricesRows IsNot Nothing AndAlso multiClosePricesRows.Data IsNot Nothing AndAlso multiClosePricesRows.Success Then
                             chartData = multiClosePricesRows.Data.Select(Function(x) New ChartDataItem With {
                                                                              .OpenPrice = x.OpenPrice,
                                                                              .ClosePrice = x.ClosePrice,
                                                                              .HighPrice = x.HighPrice,
                                                                              .LowPrice = x.LowPrice,
                                                                              .DateTime = x.UTCDate,
                                                                              .CandleDate = GetDateInMilliSeconds(x.UTCDate)
                                                                          }).ToList.OrderBy(Function(x) x.DateTime).ToList
                         End If

                         Dim allDataForJS As String = JsonConvert.SerializeObject(chartData)

                         ' The JSON is put inside quotes without escaping.
                         webView.QueueScriptCall($"postChartData('{allDataForJS}')")

                         chartData = Nothing
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                         Return Nothing
                     End Function)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called by the page to refresh recent candles for the currency that onChartDragged selected.
    ''' </summary>
    Public Sub getLiveData(interval As String, symbolInfo As String, beforeDate As String, rows As Object)
        Try
            Task.Run(Async Function()
                         Try
                         If webView Is Nothing OrElse currency Is Nothing Then
                             Return Nothing
                         End If

                         ' Waits half a second before asking the service for data.
                         Await Task.Delay(TimeSpan.FromMilliseconds(500))

                         Dim chartData As New List(Of ChartDataItem)

                         Dim dateFormats() As String = {"dd/MM/yyyy HH:mm", "dd/MM/yyyy"}

                         Dim selectedDate As Date = Date.ParseExact(beforeDate, dateFormats, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None)

                         Dim multiClosePricesRows = Await _LannoVia.ChartService.GetChartDataAsync(currency.CurrencyId, "bid", GetIntervalString(interval), selectedDate, CLng(rows), False)

                         If multiClosePricesRows IsNot Nothing AndAlso multiClosePricesRows.Data IsNot Nothing AndAlso multiClosePricesRows.Success Then
                             ' Candle times are moved one second (1000 ms) earlier than in the
                             ' history data.
                             chartData = multiClosePricesRows.Data.Select(Function(x) New ChartDataItem With {
                                                                              .OpenPrice = x.OpenPrice,
                                                                              .ClosePrice = x.ClosePrice,
                                                                              .HighPrice = x.HighPrice,
                                                                              .LowPrice = x.LowPrice,
                                                                              .DateTime = x.UTCDate,
                                                                              .CandleDate = GetDateInMilliSeconds(x.UTCDate) - 1000
                                                                          }).ToList.OrderBy(Function(x) x.DateTime).ToList
                         End If

                         ' The result is dropped if the user switched symbol or interval while the
                         ' request was running, so stale candles never reach the current chart.
                         If currency?.CurrencyName.ToUpper = symbolInfo.ToUpper AndAlso interval = currentInterval Then
                             Dim allDataForJS As String = JsonConvert.SerializeObject(chartData)

                             webView.QueueScriptCall($"postLiveChartData('{allDataForJS}')")
                         End If

                         chartData = Nothing
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                         Return Nothing
                     End Function)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Sends the current bid as a single tick, formatted so that the decimal separator is always a
    ''' dot.
    ''' </summary>
    Public Sub getNewTickData()
        Try
            Task.Run(Sub()
                         If webView IsNot Nothing AndAlso currency IsNot Nothing Then
                             ' Formatted with the invariant culture.
                             Dim newPrice As String = currency.SourceBid.ToString(CultureInfo.InvariantCulture)

                             webView.QueueScriptCall($"updateLiveTickData('{newPrice}')")
                         End If
                     End Sub)

        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub currency_BidChanged(Bid As Decimal) Handles currency.BidChanged
        getNewTickData()
    End Sub
End Class
