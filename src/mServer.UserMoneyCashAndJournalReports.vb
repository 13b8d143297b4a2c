' Four report loaders share one pattern: each awaits a report call on the admin service, switches
' to the calling form's UI thread through InvokeIfRequired, and stores the returned rows in a
' module-level list. Each then closes the filter form when rows exist or shows a note when there
' are none, and calls the matching Bind routine. Each disposes the result and unfreezes the form's
' controls. Any exception, including one raised by the awaited call, is logged and reported in the
' form's note label, and the form's controls are unfrozen in that path as well.
Imports StackExchange.Redis
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Web.HttpUtility
Imports Telerik.WinControls.UI

Partial Module mServer

#Region "Reports"

    ''' <summary>
    ''' Loads the users details report for the given user ids. Demo accounts are filtered on the
    ''' client here, unlike the other reports, which pass withDemo to the server. Async Sub means
    ''' callers cannot await it, so completion is signalled only through the form's note label and
    ''' the unfreezing of its controls.
    ''' </summary>
    Public Async Sub CallGetUsersDetailsReport(userId As List(Of Long), withDemo As Boolean, CallerForm As frmUsersDetailsReport)
        Try
            ' Only the user ids go to the server. The demo flag is applied after the rows return.
            Dim result As MultiRows(Of UsersDetailsReportItem) = Await _LannoVia.AdminService.GetUsersDetailsReportAsync(userId)
            ' Everything in this lambda touches form controls or the shared report lists, so it
            ' runs on the form's UI thread rather than on the thread that resumed the await.
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If result IsNot Nothing Then
                                                            If result.Success Then
                                                                If withDemo Then
                                                                    If result.Data IsNot Nothing Then
                                                                        usersDetailsReportDic = result.Data
                                                                    End If
                                                                Else
                                                                    If result.Data IsNot Nothing Then
                                                                        ' A row is kept only if its UserId is present in
                                                                        ' usersDictionary and that user is not marked Demo.
                                                                        ' For example, with rows for users 5 (Demo), 7 (not
                                                                        ' Demo) and 9 (absent from the dictionary), only
                                                                        ' user 7's row survives.
                                                                        usersDetailsReportDic = (From Item In result.Data Where usersDictionary.ContainsKey(Item.UserId) AndAlso Not usersDictionary(Item.UserId).Demo).ToList
                                                                    End If
                                                                End If

                                                                ' If Data came back Nothing, the list is not
                                                                ' reassigned, so this count reads whatever the list
                                                                ' held from an earlier run.
                                                                If usersDetailsReportDic.Count > 0 Then
                                                                    CallerForm.Close()
                                                                Else
                                                                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                                                End If
                                                                ' Binding runs whether or not rows were found, and
                                                                ' after the form has been closed when there were
                                                                ' rows.
                                                                BindUsersDetailsReport()
                                                            Else
                                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                            End If

                                                            ' The result is disposed on both the success and the
                                                            ' failure path. Clearing the captured variable drops
                                                            ' the lambda's reference to it.
                                                            result.Dispose()
                                                            result = Nothing
                                                        Else
                                                            SetNote(CallerForm.lblNote, "Unable To Get Users Details Report, Please Try Again Later.", False)
                                                        End If

                                                        ' The form's controls are unfrozen on every path
                                                        ' through the lambda, including after Close.
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        Catch ex As Exception
            ' The log entry is prefixed with the name taken from reflection at run time.
            AddLog($"{MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            ' The catch block also marshals to the UI thread before touching the form, because the
            ' exception may surface on a background thread after the await.
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Get Users Details Report, Please Try Again Later.", False)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Loads money transactions for the given users between fromDate and toDate. Unlike the users
    ''' report, withDemo goes to the server, and the rows are stored without any client-side
    ''' filtering.
    ''' </summary>
    Public Async Sub CallGetMoneyTransactionReport(userId As List(Of Long), fromDate As Date, toDate As Date, withDemo As Boolean, CallerForm As frmMoneyTransactionsReport)
        Try
            ' The totals object is replaced with a fresh MoneyTotals(False) before the request.
            ' The Bind step of this run therefore starts from a new instance rather than the
            ' previous report's totals, even when the request fails.
            MoneyReportTotals = Nothing
            MoneyReportTotals = New MoneyTotals(False)

            ' The date range and the demo flag are passed straight through, with no check here
            ' that fromDate precedes toDate.
            Dim result As MultiRows(Of MoneyTransactionsReportItem) = Await _LannoVia.AdminService.GetMoneyTransactionsReportAsync(userId, fromDate, toDate, withDemo)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If result IsNot Nothing Then
                                                            If result.Success Then
                                                                If result.Data IsNot Nothing Then
                                                                    moneyTransactionsReportDic = result.Data
                                                                End If

                                                                ' When Data is Nothing the list keeps its previous
                                                                ' contents, and this test counts those.
                                                                If moneyTransactionsReportDic.Count > 0 Then
                                                                    CallerForm.Close()
                                                                Else
                                                                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                                                End If
                                                                ' BindMoneyTransactionsReport runs on success
                                                                ' whether or not any rows were returned.
                                                                BindMoneyTransactionsReport()
                                                            Else
                                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                            End If

                                                            result.Dispose()
                                                            result = Nothing
                                                        Else
                                                            SetNote(CallerForm.lblNote, "Unable To Get Money Transactions Report, Please Try Again Later.", False)
                                                        End If

                                                        ' The controls are unfrozen after either outcome so
                                                        ' the form stays usable when it remains open.
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        Catch ex As Exception
            AddLog($"{MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Get Money Transactions Report, Please Try Again Later.", False)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Loads cash requests for the given users and date range, with the status string forwarded to
    ''' the server unchanged as a filter. There is no demo parameter for this report.
    ''' </summary>
    Public Async Sub CallGetCashRequestsReport(userId As List(Of Long), fromDate As Date, toDate As Date, status As String, CallerForm As frmCashRequestsReport)
        Try
            ' The status value is not validated here. Whatever the form supplies is sent as is.
            Dim result As MultiRows(Of CashRequestReportItem) = Await _LannoVia.AdminService.GetCashRequestsReportAsync(userId, fromDate, toDate, status)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If result IsNot Nothing Then
                                                            If result.Success Then
                                                                If result.Data IsNot Nothing Then
                                                                    cashRequestsReportDic = result.Data
                                                                End If

                                                                ' A non-empty list closes the filter form. An empty
                                                                ' list leaves it open with the no-data note so the
                                                                ' user can change the filters.
                                                                If cashRequestsReportDic.Count > 0 Then
                                                                    CallerForm.Close()
                                                                Else
                                                                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                                                End If

                                                                BindCashRequestsReport()
                                                            Else
                                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                            End If

                                                            ' Disposal happens inside the UI-thread lambda,
                                                            ' after the data has been copied into
                                                            ' cashRequestsReportDic.
                                                            result.Dispose()
                                                            result = Nothing
                                                        Else
                                                            ' A Nothing result is treated as a failure, distinct
                                                            ' from a failed result that carries its own Message.
                                                            SetNote(CallerForm.lblNote, "Unable To Get Withdraw Requests Report, Please Try Again Later.", False)
                                                        End If

                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        Catch ex As Exception
            AddLog($"{MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Get Withdraw Requests Report, Please Try Again Later.", False)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Loads journal entries filtered by users, date range, action, action type, IP and demo flag.
    ''' All filters are forwarded to the server in one call, and the rows are stored in
    ''' JournalReportDic.
    ''' </summary>
    Public Async Sub CallGetJournalReport(userId As List(Of Long), fromDate As Date, toDate As Date, action As String, actionType As String, ip As String, withDemo As Boolean, CallerForm As frmJournalReport)
        Try
            ' Every filter, including the ip string, is passed unchanged. Any interpretation of
            ' empty values is left to the service.
            Dim result As MultiRows(Of JournalReportItem) = Await _LannoVia.AdminService.GetJournalReportAsync(userId, fromDate, toDate, action, actionType, ip, withDemo)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        If result IsNot Nothing Then
                                                            If result.Success Then
                                                                If result.Data IsNot Nothing Then
                                                                    JournalReportDic = result.Data
                                                                End If

                                                                ' As with the other reports, a previous
                                                                ' JournalReportDic is counted here when the service
                                                                ' returns no Data.
                                                                If JournalReportDic.Count > 0 Then
                                                                    CallerForm.Close()
                                                                Else
                                                                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                                                End If
                                                                ' BindJournalReport is called on success whether or
                                                                ' not any rows were returned, so the bind step sees
                                                                ' an empty list when nothing matched.
                                                                BindJournalReport()
                                                            Else
                                                                SetNote(CallerForm.lblNote, result.Message, False)
                                                            End If

                                                            result.Dispose()
                                                            result = Nothing
                                                        Else
                                                            SetNote(CallerForm.lblNote, "Unable To Get Journal Report, Please Try Again Later.", False)
                                                        End If

                                                        ' Unfreezing comes last so the controls stay locked
                                                        ' until the note or the close has been applied.
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        Catch ex As Exception
            ' Only the exception message and object are logged. The failing filter values are not
            ' included in the log entry.
            AddLog($"{MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            Extensions.InvokeIfRequired(CallerForm, Sub()
                                                        SetNote(CallerForm.lblNote, "Unable To Get Journal Report, Please Try Again Later.", False)
                                                        CallerForm.FreezeUnFreezeControls(False)
                                                    End Sub)
        End Try
    End Sub

#End Region

End Module
