' Connects an embedded web chart page to the application's financial chart records for the
' selected user, offering three series: equity, PnL and margin level. The constructor loads the
' page on a background task, registers this object as the page's scripting object and queues
' InitParams. The page then calls back onChartDragged for older candles, getLiveData for the
' latest stored candle and getNewTickData for live values. Each callback answers by queuing a
' script call that carries JSON or plain text. GlobalScriptName, set by onChartDragged, gates tick
' updates, and param, the last tick value sent, is used to skip repeated ticks.
Imports System.Globalization
Imports Newtonsoft.Json

Public Class MyFSTradingView
    ''' <summary>
    ''' Typed as Object, so calls such as LoadUrlAndWait and QueueScriptCall are bound at run time.
    ''' It stays Nothing until the constructor's background task assigns it, and the callbacks
    ''' return early while it is Nothing.
    ''' </summary>
    Public webView As Object
    ''' <summary>
    ''' Id of the user this chart belongs to. Callbacks act only when the globally selected user has
    ''' the same id, and a value of 0 (Nothing for Long) counts as unset.
    ''' </summary>
    Public userId As Long
    ''' <summary>
    ''' Series name last requested by onChartDragged; while it is Nothing or empty, getNewTickData
    ''' sends nothing.
    ''' </summary>
    Public GlobalScriptName As String

    ''' <summary>
    ''' Last tick value sent to the page, as invariant-culture text, which getNewTickData compares
    ''' against to skip repeats. All three series share this one value, so after a series switch the
    ''' first comparison is against the previous series' value.
    ''' </summary>
    Private param As String = ""


    ''' <summary>
    ''' Returns at once, because loading and initialisation run on a pool thread. The fields are
    ''' assigned inside that task, so until it runs the callbacks see webView as Nothing and do
    ''' nothing. The outer Catch only covers starting the task; failures inside it are logged by the
    ''' inner Catch.
    ''' </summary>
    Public Sub New(webView As Object, userId As Long)
        Try
            Task.Run(Sub()
                         Try
                         Dim FSChartLink As String = mGeneral.FSChartLink
                         Me.userId = userId
                         Me.webView = webView
                         ' Registered before the page loads so the page's scripts can call this
                         ' class's public methods as soon as they run.
                         Me.webView.ObjectForScripting = Me
                         ' Blocks this background thread until the page has loaded, so InitParams
                         ' is only queued for a loaded page.
                         webView.LoadUrlAndWait(FSChartLink)
                         Dim symbolsObj As New ChartScripts()
                         symbolsObj.SymbolsList = New List(Of ChartScript)
                         ' All three series are offered with 5 decimal digits, and their names are
                         ' the same strings the callbacks' Select Case statements match on.
                         symbolsObj.SymbolsList.Add(New ChartScript With {.Name = cGeneralStrings.ChartEquity, .DecimalDigits = 5})
                         symbolsObj.SymbolsList.Add(New ChartScript With {.Name = cGeneralStrings.ChartPnL, .DecimalDigits = 5})
                         symbolsObj.SymbolsList.Add(New ChartScript With {.Name = cGeneralStrings.ChartMarginLevel, .DecimalDigits = 5})
                         Dim _symbolList As String = JsonConvert.SerializeObject(symbolsObj)
                         ' Picks the page theme from the global dark-mode flag.
                         Dim theme As String = IIf(isDarkMode, "dark", "light")
                         Dim DefaultScriptName As String = cGeneralStrings.ChartPnL
                         ' Passes, in order, the series shown first (PnL), the JSON series list,
                         ' the theme and the global GMT offset, each inside single quotes in the
                         ' script text.
                         Me.webView.QueueScriptCall(String.Format("InitParams('{0}','{1}','{2}','{3}')", DefaultScriptName, _symbolList, theme, mGeneral.globalGMTOffset))
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                     End Sub)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Page callback for older candles. It posts up to rows candles for symbolInfo, dated strictly
    ''' before beforeDate and sorted oldest first, through postChartData. Work runs on a pool
    ''' thread, and errors such as an unparsable date are logged with nothing posted.
    ''' </summary>
    Public Sub onChartDragged(ByVal interval As String, ByVal symbolInfo As String, ByVal beforeDate As String, ByVal rows As Long)
        Try
            Task.Run(Sub()
                         Try
                         ' A userId of 0 compares equal to Nothing and stops the request.
                         If Not Me.webView Is Nothing AndAlso Me.userId <> Nothing Then
                             ' The charting flag blocks requests only when it is explicitly False.
                             ' When systemSettings is Nothing, the comparison yields Nothing,
                             ' GetValueOrDefault gives False and the request goes ahead. The
                             ' chart's user must also be the selected user.
                             If Not (mGeneral.systemSettings?.EnableFSCharting = False).GetValueOrDefault() AndAlso Not mGeneral.vSelectedUser Is Nothing AndAlso mGeneral.vSelectedUser.UserId = userId Then
                                 ' Storing the series here enables getNewTickData, which sends
                                 ' nothing until a series name is set.
                                 GlobalScriptName = symbolInfo
                                 Dim candleItemsResult As List(Of ChartDataItem) = New List(Of ChartDataItem)()
                                 Dim dFormats As String() = {"dd/MM/yyyy HH:mm", "dd/MM/yyyy"}
                                 ' Accepts day/month/year with or without a 24-hour hours:minutes
                                 ' time, and a date alone means midnight of that day. Any other
                                 ' shape throws FormatException, which the Catch logs.
                                 Dim dateStr As DateTime = DateTime.ParseExact(beforeDate, dFormats, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None)
                                 ' A series name that matches no case leaves the list empty, so an
                                 ' empty JSON list is posted.
                                 Select Case symbolInfo
                                     Case cGeneralStrings.ChartPnL
                                         ' Records are walked newest first, so the first rows
                                         ' matches are the ones nearest before the date. For
                                         ' example, rows = 3 with five of this user's records
                                         ' earlier than the date yields the latest three. The
                                         ' count is checked only after adding, so rows of 0 or
                                         ' less still returns one candle.
                                         For Each item In mGeneral.FSChartRecordsList.OrderByDescending(Function(x) x.DateTime)

                                             'if current item date is less than dateStr and item user is same user as viewing user
                                             If item.DateTime < dateStr AndAlso item.UserId = mGeneral.vSelectedUser.UserId Then
                                                 candleItemsResult.Add(New ChartDataItem With {.OpenPrice = item.PnL.Open, .ClosePrice = item.PnL.Close, .HighPrice = item.PnL.High, .LowPrice = item.PnL.Low, .DateTime = item.DateTime, .CandleDate = item.Milliseconds})
                                                 If candleItemsResult.Count >= rows Then
                                                     Exit For
                                                 End If
                                             End If


                                         Next
                                         ' When no record is older than the date, the user's last
                                         ' record in list order is sent instead. If the user has
                                         ' no records at all, the method exits and posts nothing.
                                         If candleItemsResult.Count = 0 Then
                                             Dim singleRecord As FSChartRecord = Nothing
                                             'give thelast data we have on database for this scriptname
                                             singleRecord = (From x In mGeneral.FSChartRecordsList Where x.UserId = userId Select x).LastOrDefault()
                                             If singleRecord Is Nothing Then Exit Sub
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.PnL.Open, .ClosePrice = singleRecord.PnL.Close, .HighPrice = singleRecord.PnL.High, .LowPrice = singleRecord.PnL.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                         End If
                                     ' Same selection as the PnL case, reading the Equity values.
                                     Case cGeneralStrings.ChartEquity
                                         For Each item In mGeneral.FSChartRecordsList.OrderByDescending(Function(x) x.DateTime)

                                             'if current item date is less than dateStr and item user is same user as viewing user
                                             If item.DateTime < dateStr AndAlso item.UserId = mGeneral.vSelectedUser.UserId Then
                                                 candleItemsResult.Add(New ChartDataItem With {.OpenPrice = item.Equity.Open, .ClosePrice = item.Equity.Close, .HighPrice = item.Equity.High, .LowPrice = item.Equity.Low, .DateTime = item.DateTime, .CandleDate = item.Milliseconds})
                                                 If candleItemsResult.Count >= rows Then
                                                     Exit For
                                                 End If
                                             End If


                                         Next
                                         If candleItemsResult.Count = 0 Then
                                             Dim singleRecord As FSChartRecord = Nothing
                                             'give thelast data we have on database for this scriptname
                                             singleRecord = (From x In mGeneral.FSChartRecordsList Where x.UserId = userId Select x).LastOrDefault()
                                             If singleRecord Is Nothing Then Exit Sub
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.Equity.Open, .ClosePrice = singleRecord.Equity.Close, .HighPrice = singleRecord.Equity.High, .LowPrice = singleRecord.Equity.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                         End If
                                     ' Same selection again, reading the MarginLevel values.
                                     Case cGeneralStrings.ChartMarginLevel
                                         For Each item In mGeneral.FSChartRecordsList.OrderByDescending(Function(x) x.DateTime)

                                             'if current item date is less than dateStr and item user is same user as viewing user
                                             If item.DateTime < dateStr AndAlso item.UserId = mGeneral.vSelectedUser.UserId Then
                                                 candleItemsResult.Add(New ChartDataItem With {.OpenPrice = item.MarginLevel.Open, .ClosePrice = item.MarginLevel.Close, .HighPrice = item.MarginLevel.High, .LowPrice = item.MarginLevel.Low, .DateTime = item.DateTime, .CandleDate = item.Milliseconds})
                                                 If candleItemsResult.Count >= rows Then
                                                     Exit For
                                                 End If
                                             End If


                                         Next
                                         If candleItemsResult.Count = 0 Then
                                             Dim singleRecord As FSChartRecord = Nothing

                                             'give thelast data we have on database for this scriptname
                                             singleRecord = (From x In mGeneral.FSChartRecordsList Where x.UserId = userId Select x).LastOrDefault()
                                             If singleRecord Is Nothing Then Exit Sub
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.MarginLevel.Open, .ClosePrice = singleRecord.MarginLevel.Close, .HighPrice = singleRecord.MarginLevel.High, .LowPrice = singleRecord.MarginLevel.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                         End If
                                 End Select
                                 ' Candles were collected newest first, and the page receives them
                                 ' in ascending time order.
                                 candleItemsResult = candleItemsResult.OrderBy(Function(x) x.DateTime).ToList()
                                 Dim candleItemsresultStr As String = JsonConvert.SerializeObject(candleItemsResult)
                                 ' The JSON text is embedded as a single-quoted string argument of
                                 ' the script call.
                                 Me.webView.QueueScriptCall(String.Format("postChartData('{0}')", candleItemsresultStr))
                                 candleItemsResult = Nothing
                             End If
                         End If
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                     End Sub)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Page callback for the latest stored candle of symbolInfo. It takes the selected user's last
    ''' record in list order, regardless of rows, and posts it as a one-item list through
    ''' postLiveChartData. beforeDate is still parsed, so an invalid value aborts with a logged
    ''' error.
    ''' </summary>
    Public Sub getLiveData(ByVal interval As String, ByVal symbolInfo As String, ByVal beforeDate As String, ByVal rows As Object)
        Try

            Task.Run(Sub()
                         Try
                         ' Same guards as onChartDragged, but this callback does not set
                         ' GlobalScriptName, so it does not enable tick updates.
                         If Not Me.webView Is Nothing AndAlso Me.userId <> Nothing Then
                             If Not (mGeneral.systemSettings?.EnableFSCharting = False).GetValueOrDefault() AndAlso Not mGeneral.vSelectedUser Is Nothing AndAlso mGeneral.vSelectedUser.UserId = userId Then
                                 Dim singleRecord As FSChartRecord = Nothing
                                 Dim candleItemsResult As List(Of ChartDataItem) = New List(Of ChartDataItem)()
                                 'give thelast data we have on database for this scriptname
                                 Dim dFormats As String() = {"dd/MM/yyyy HH:mm", "dd/MM/yyyy"}
                                 Dim dateStr As DateTime = DateTime.ParseExact(beforeDate, dFormats, DateTimeFormatInfo.InvariantInfo, DateTimeStyles.None)
                                 singleRecord = (From x In mGeneral.FSChartRecordsList Where x.UserId = userId Select x).LastOrDefault()
                                 ' With no records for the user nothing is posted, and an unknown
                                 ' series name posts an empty JSON list.
                                 If Not singleRecord Is Nothing Then
                                     Select Case symbolInfo
                                         Case cGeneralStrings.ChartPnL
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.PnL.Open, .ClosePrice = singleRecord.PnL.Close, .HighPrice = singleRecord.PnL.High, .LowPrice = singleRecord.PnL.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                         Case cGeneralStrings.ChartEquity
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.Equity.Open, .ClosePrice = singleRecord.Equity.Close, .HighPrice = singleRecord.Equity.High, .LowPrice = singleRecord.Equity.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                         Case cGeneralStrings.ChartMarginLevel
                                             candleItemsResult.Add(New ChartDataItem With {.OpenPrice = singleRecord.MarginLevel.Open, .ClosePrice = singleRecord.MarginLevel.Close, .HighPrice = singleRecord.MarginLevel.High, .LowPrice = singleRecord.MarginLevel.Low, .DateTime = singleRecord.DateTime, .CandleDate = singleRecord.Milliseconds})
                                     End Select

                                     Dim candleItemsresultStr As String = JsonConvert.SerializeObject(candleItemsResult)
                                     Me.webView.QueueScriptCall(String.Format("postLiveChartData('{0}')", candleItemsresultStr))
                                     candleItemsResult = Nothing
                                 End If
                             End If
                         End If
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                     End Sub)


        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike the other callbacks, this runs on the calling thread. It posts the series' current
    ''' value and the current time through updateLiveTickData, but only when the value differs from
    ''' the last one sent.
    ''' </summary>
    Public Sub getNewTickData(ByVal symbolName As String)
        Try
            If webView Is Nothing OrElse userId = Nothing Then Return
            ' A Nothing charting flag lets the call proceed, since If treats a Nothing Boolean as
            ' False. GlobalScriptName starts as Nothing, which compares equal to String.Empty, so
            ' ticks wait for the first onChartDragged request.
            If (mGeneral.systemSettings?.EnableFSCharting = False OrElse (mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId <> userId OrElse GlobalScriptName = String.Empty)) Then Return


            Dim currentTime As String = mGeneral.GetNowInMilliSeconds()
            Select Case symbolName
                Case cGeneralStrings.ChartPnL
                    ' Val reads only a period as decimal separator, matching the invariant-culture
                    ' text stored in param, and an empty param reads as 0. For example, param
                    ' "12.5" with TotalPnL 12.5 exits without posting, while TotalPnL 13 stores
                    ' "13" and posts it.
                    Dim newValue As Double = Val(param)
                    If (newValue = mGeneral.vSelectedUser?.FinancialStandings?.TotalPnL) Then Exit Sub
                    param = Convert.ToString(mGeneral.vSelectedUser?.FinancialStandings?.TotalPnL, CultureInfo.InvariantCulture)
                Case cGeneralStrings.ChartEquity
                    Dim newValue As Double = Val(param)
                    If (newValue = mGeneral.vSelectedUser?.FinancialStandings?.Equity) Then Exit Sub
                    param = Convert.ToString(mGeneral.vSelectedUser?.FinancialStandings?.Equity, CultureInfo.InvariantCulture)
                Case cGeneralStrings.ChartMarginLevel
                    Dim newValue As Double = Val(param)
                    If (newValue = mGeneral.vSelectedUser?.FinancialStandings?.MarginLevel) Then Exit Sub
                    param = Convert.ToString(mGeneral.vSelectedUser?.FinancialStandings?.MarginLevel, CultureInfo.InvariantCulture)
            End Select

            ' An unrecognised symbolName matches no case and reposts the previous param value with
            ' the new time.
            Me.webView.QueueScriptCall(String.Format("updateLiveTickData('{0}','{1}')", param, currentTime))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
