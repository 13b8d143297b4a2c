' Builds and sends the admin report queries for live transactions, open-position history, closed
' positions and orders, each as a GET request against the base address in _url. Every method first
' turns one currency id string into a list of ids by looking it up in symbolsDic. An entry of
' Currency type is kept as it is, and any other known entry is widened to the Currency-type
' entries that CurrencyIsChild links to it. User ids are joined with commas into the path, both
' dates pass through FormatSystemDateTime, and the remaining filters go through
' GetQueryParameters. Any exception is logged with AddLog and the method returns Nothing, so
' callers must handle a Nothing result.
Partial Public Class AdminService
    Inherits BaseService

#Region "Reports"

    Public Async Function GetLiveTransactionsReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, ticketOrderId As String, trxLogActionTypeId As String, trxLogTransTypeId As String, trxSubTypeId As String, currencyId As String, ipAddress As String, createdById As String, withDemo As Boolean, method As String) As Task(Of MultiRows(Of LiveTransaction)) Implements IAdminService.GetLiveTransactionsReportAsync
        Try
            ' Example of the expansion: currencyId "5" names a non-Currency symbol, and
            ' Currency-type symbols 7 and 9 satisfy CurrencyIsChild with 5. The list then becomes
            ' 7, 9 and is sent as "7,9". If no symbol matches, 5 itself is sent.
            Dim currencyIds As New List(Of Long)
            ' IsNumeric must pass before CLng runs. An empty, non-numeric or unknown id leaves the
            ' list empty, and currencyIds is then passed as Nothing.
            If IsNumeric(currencyId) AndAlso symbolsDic.ContainsKey(CLng(currencyId)) Then
                If symbolsDic(CLng(currencyId)).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                    currencyIds.Add(CLng(currencyId))
                Else
                    ' The matches are keyed on CurrencyId, and only their values are read below.
                    Dim currencies = symbolsDic.Values.Where(Function(cur) cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And CurrencyIsChild(cur.CurrencyId, CLng(currencyId))).ToDictionary(Function(x) x.CurrencyId)
                    If currencies.Count > 0 Then
                        For Each currency In currencies.Values
                            currencyIds.Add(currency.CurrencyId)
                        Next
                    Else
                        ' When the symbol has no Currency-type children, the requested id is kept
                        ' as the filter instead of sending no currency filter.
                        currencyIds.Add(CLng(currencyId))
                    End If
                End If
            End If

            ' userId is joined into the path, so ids 12 and 34 give /user/12,34/transactionLogs.
            ' Each empty optional string is changed to Nothing, so GetQueryParameters receives
            ' Nothing rather than empty text for a filter the caller left blank.
            Dim url = _url & String.Format("/user/{0}/transactionLogs", String.Join(",", userId)) &
                      GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "ticketOrderId", IIf(ticketOrderId = "", Nothing, ticketOrderId),
                                         "trxLogActionTypeId", IIf(trxLogActionTypeId = "", Nothing, trxLogActionTypeId),
                                         "trxLogTransTypeId", IIf(trxLogTransTypeId = "", Nothing, trxLogTransTypeId),
                                         "trxSubTypeId", IIf(trxSubTypeId = "", Nothing, trxSubTypeId),
                                         "currencyIds", IIf(currencyIds.Count = 0, Nothing, String.Join(",", currencyIds)),
                                         "ipAddress", IIf(ipAddress = "", Nothing, ipAddress),
                                         "method", IIf(method = "", Nothing, method),
                                         "createdById", IIf(createdById = "", Nothing, createdById),
                                         "withDemo", withDemo)
            ' The third argument passes this method's name to RestClient. The response body is
            ' then read as a MultiRows of LiveTransaction.
            Dim response = Await RestClient.Get(url, False, "GetLiveTransactionsReportAsync")
            Return response.Get(Of MultiRows(Of LiveTransaction))
        Catch ex As Exception
            ' Failures in the symbol lookup, the request or reading the response all end here, and
            ' the report comes back as Nothing after logging.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetOpenHistoryReportAsync(userId As List(Of Long), currencyId As String, posType As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of OpenHistoryReportItem)) Implements IAdminService.GetOpenHistoryReportAsync
        Try
            ' The currency expansion here matches GetLiveTransactionsReportAsync. Change all four
            ' report methods together so every report filters on the same ids.
            Dim currencyIds As New List(Of Long)
            If IsNumeric(currencyId) AndAlso symbolsDic.ContainsKey(CLng(currencyId)) Then
                If symbolsDic(CLng(currencyId)).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                    currencyIds.Add(CLng(currencyId))
                Else
                    Dim currencies = symbolsDic.Values.Where(Function(cur) cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And CurrencyIsChild(cur.CurrencyId, CLng(currencyId))).ToDictionary(Function(x) x.CurrencyId)
                    If currencies.Count > 0 Then
                        For Each currency In currencies.Values
                            currencyIds.Add(currency.CurrencyId)
                        Next
                    Else
                        currencyIds.Add(CLng(currencyId))
                    End If
                End If
            End If

            ' posType is placed in the path as given, after the comma-joined user ids. An empty
            ' posType therefore leaves an empty path segment, because it is not changed to Nothing
            ' like the query filters are.
            Dim url = _url & String.Format("/report/open/history/report/{0}/{1}", String.Join(",", userId), posType) &
                      GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "currencyIds", IIf(currencyIds.Count = 0, Nothing, String.Join(",", currencyIds)),
                                         "withDemo", withDemo)
            ' Only the dates, the expanded currency list and the demo flag travel as query
            ' parameters for this report.
            Dim response = Await RestClient.Get(url, False, "GetOpenHistoryReportAsync")

            Return response.Get(Of MultiRows(Of OpenHistoryReportItem))
        Catch ex As Exception
            ' The error is logged and Nothing is returned in place of the rows.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetClosedPositionsReportAsync(userId As List(Of Long), currencyId As String, fromDate As Date, toDate As Date, withDemo As Boolean) As Task(Of MultiRows(Of ClosedPositionsReportItem)) Implements IAdminService.GetClosedPositionsReportAsync
        Try
            ' The same expansion rule applies: a Currency-type id is kept, other known ids widen
            ' to their Currency-type children, and unknown or non-numeric ids give no filter.
            Dim currencyIds As New List(Of Long)
            If IsNumeric(currencyId) AndAlso symbolsDic.ContainsKey(CLng(currencyId)) Then
                If symbolsDic(CLng(currencyId)).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                    currencyIds.Add(CLng(currencyId))
                Else
                    Dim currencies = symbolsDic.Values.Where(Function(cur) cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And CurrencyIsChild(cur.CurrencyId, CLng(currencyId))).ToDictionary(Function(x) x.CurrencyId)
                    If currencies.Count > 0 Then
                        For Each currency In currencies.Values
                            currencyIds.Add(currency.CurrencyId)
                        Next
                    Else
                        currencyIds.Add(CLng(currencyId))
                    End If
                End If
            End If

            ' Only the user ids go into this path. The other filters are dates, currencies and
            ' withDemo.
            Dim url = _url & String.Format("/report/closed/positions/{0}", String.Join(",", userId)) &
                      GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "currencyIds", IIf(currencyIds.Count = 0, Nothing, String.Join(",", currencyIds)),
                                         "withDemo", withDemo)
            ' The request is tagged with this method's name, and the body is read as a MultiRows
            ' of ClosedPositionsReportItem.
            Dim response = Await RestClient.Get(url, False, "GetClosedPositionsReportAsync")

            Return response.Get(Of MultiRows(Of ClosedPositionsReportItem))
        Catch ex As Exception
            ' The error is logged and Nothing is returned, so the caller sees no rows rather than
            ' an exception.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

    Public Async Function GetOrdersReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date, currencyId As String, orderType As Long, withDemo As Boolean) As Task(Of MultiRows(Of OrdersReportItem)) Implements IAdminService.GetOrdersReportAsync
        Try

            ' The same currency expansion as the other report methods builds currencyIds before
            ' the URL is assembled.
            Dim currencyIds As New List(Of Long)
            If IsNumeric(currencyId) AndAlso symbolsDic.ContainsKey(CLng(currencyId)) Then
                If symbolsDic(CLng(currencyId)).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                    currencyIds.Add(CLng(currencyId))
                Else
                    Dim currencies = symbolsDic.Values.Where(Function(cur) cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And CurrencyIsChild(cur.CurrencyId, CLng(currencyId))).ToDictionary(Function(x) x.CurrencyId)
                    If currencies.Count > 0 Then
                        For Each currency In currencies.Values
                            currencyIds.Add(currency.CurrencyId)
                        Next
                    Else
                        currencyIds.Add(CLng(currencyId))
                    End If
                End If
            End If

            ' orderType is formatted into the path after the user ids, so users 12 and 34 with
            ' orderType 2 give /report/orders/12,34/2.
            Dim url = _url & String.Format("/report/orders/{0}/{1}", String.Join(",", userId), orderType) &
                      GetQueryParameters("fromDate", FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "toDate", FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, True),
                                         "currencyIds", IIf(currencyIds.Count = 0, Nothing, String.Join(",", currencyIds)),
                                         "withDemo", withDemo)
            ' The request is tagged with this method's name for RestClient.
            Dim response = Await RestClient.Get(url, False, "GetOrdersReportAsync")

            Return response.Get(Of MultiRows(Of OrdersReportItem))
        Catch ex As Exception
            ' The error is logged and Nothing is returned, the same as in every other report
            ' method here.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try
    End Function

#End Region

End Class
