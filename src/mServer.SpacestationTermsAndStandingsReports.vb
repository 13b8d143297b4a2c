' Wraps asynchronous server calls for accepting terms and for the current and historical financial
' standings reports, and hands each response back to the calling form through
' Extensions.InvokeIfRequired. Each handler awaits one service call, then on the form's thread
' treats a Nothing response as failure and a failed response as a message for the form's note
' label, while any exception shows a fixed retry message. Report rows are filtered to Client users
' found in usersDictionary, stored in module-level lists, and then bound by
' BindFinancialStandingsReport or BindFinancialStandingsHistoryReport. The current report can also
' build net totals grouped by parent user, or drive a money settlement that turns each client's
' balance or assets value into withdrawal and deposit transactions.
Imports System.Diagnostics.CodeAnalysis
Imports System.Net.Http
Imports CyteTro.General
Imports log4net

Partial Module mServer

    ''' <summary>
    ''' The loading and the screen work are done by the overload without a form, through frmMDI.
    ''' </summary>
    Public Sub CallGetSpacestationSettings(CallerForm As Form)
        ' CallerForm is not used; passing a form only picks this overload.
        CallGetSpacestationSettings()
    End Sub

    ''' <summary>
    ''' Async Sub, so callers cannot await it and never see its errors. The outcome is shown only by
    ''' closing the dialog on success or by writing a note on it.
    ''' </summary>
    Public Async Sub CallAcceptTerms(CallerForm As frmAcceptTerms)
        Try
            Dim respObj As Row(Of Dummy) = Nothing
            ' The code after the Await may not run on the form's thread, so all control access
            ' below goes through InvokeIfRequired.
            respObj = Await mGeneral._LannoVia.AdminService.AcceptTermsAsync
            Extensions.InvokeIfRequired(CallerForm,
                              Sub()
                                  If respObj IsNot Nothing Then
                                      If respObj.Success Then
                                          ' Sets the module-level accepted flag before the dialog
                                          ' is closed.
                                          loggedUserTermsAccepted = True
                                          CallerForm.Close()
                                      Else
                                          SetNote(CallerForm.lblNote, respObj.Message, False)
                                      End If

                                      ' The response is disposed after both its success and
                                      ' failure branches have read it.
                                      respObj.Dispose()
                                      respObj = Nothing
                                  Else
                                      ' A Nothing response gets the same fixed message as an
                                      ' exception.
                                      SetNote(CallerForm.lblNote, "Unable To Accept Terms, Please Try Again Later.", False)
                                  End If

                                  ' Controls are unfrozen on every outcome, including failure, so
                                  ' the user can retry.
                                  CallerForm.FreezeUnFreezeControls(False)
                              End Sub)
        Catch ex As Exception
            ' Any exception thrown by the awaited service call ends up here. This path shows the
            ' generic message and still unfreezes the dialog.
            Extensions.InvokeIfRequired(CallerForm,
                              Sub()
                                  SetNote(CallerForm.lblNote, "Unable To Accept Terms, Please Try Again Later.", False)
                                  CallerForm.FreezeUnFreezeControls(False)
                              End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Has two modes. If CallerForm is set, the report dialog is used and generalCallerForm is
    ''' ignored; otherwise generalCallerForm is used, and there isMoneySettlement can go on to a
    ''' settlement. If both forms are Nothing, the response is fetched but nothing is bound or
    ''' shown. userId, withDemo and withTotals are passed to the server call unchanged.
    ''' </summary>
    Public Async Sub CallGetFinancialStandingsReport(userId As List(Of Long), withDemo As Boolean, withTotals As Boolean, isMoneySettlement As Boolean, CallerForm As frmFinancialStandingsReport, generalCallerForm As Form)
        Try
            Dim RespObj As MultiRows(Of FinancialStandingsReportItem) = Nothing
            RespObj = Await mGeneral._LannoVia.TradingService.GetFinancialStandingsReportAsync(userId, withDemo, withTotals)
            If Not CallerForm Is Nothing Then
                Extensions.InvokeIfRequired(CallerForm, Sub()
                                                            If RespObj IsNot Nothing Then
                                                                If RespObj.Success Then
                                                                    If RespObj.Data IsNot Nothing Then
                                                                        ' Keeps only rows whose UserId is a key in
                                                                        ' usersDictionary and whose user type is Client.
                                                                        ' Rows for unknown users or other user types are
                                                                        ' dropped. If Data is Nothing, the list from the
                                                                        ' previous call is kept.
                                                                        financialStandingsReportDic = RespObj.Data.Where(Function(Item) usersDictionary.ContainsKey(Item.UserId) AndAlso usersDictionary(Item.UserId).UserTypeId = UsersTypes_Enum.Client).ToList
                                                                    End If

                                                                    ' A non-empty list closes the dialog; an empty one
                                                                    ' leaves it open with a no-data note.
                                                                    If financialStandingsReportDic.Count > 0 Then
                                                                        CallerForm.Close()
                                                                    Else
                                                                        SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                                                    End If

                                                                    ' The net dictionary is rebuilt from scratch on each
                                                                    ' call, with one entry per parent user ID, so totals
                                                                    ' never carry over from an earlier report.
                                                                    If IsNetFinancialStanding Then
                                                                        netFinancialStandingsReportDic = New Dictionary(Of Long, NetFinancialStandingsReportItem)

                                                                        For Each Item As FinancialStandingsReportItem In financialStandingsReportDic
                                                                            ' -1 is only a starting value; only rows whose user
                                                                            ' is in usersDictionary are added, under that user's
                                                                            ' ParentId.
                                                                            Dim parentId As Long = -1
                                                                            If usersDictionary.ContainsKey(Item.UserId) Then
                                                                                parentId = usersDictionary(Item.UserId).ParentId
                                                                                Dim parentItem As NetFinancialStandingsReportItem

                                                                                ' Gets or creates the parent's entry. Example: two
                                                                                ' clients under parent 10 with balances 100 and -40
                                                                                ' produce one entry keyed 10 with Balance 60 and
                                                                                ' Count 2.
                                                                                If netFinancialStandingsReportDic.ContainsKey(parentId) Then
                                                                                    parentItem = netFinancialStandingsReportDic(parentId)
                                                                                Else
                                                                                    parentItem = New NetFinancialStandingsReportItem
                                                                                    parentItem.UserId = parentId

                                                                                    netFinancialStandingsReportDic.Add(parentId, parentItem)
                                                                                End If

                                                                                parentItem.Balance += Item.Balance
                                                                                parentItem.MarginLevel += Item.MarginLevel
                                                                                parentItem.OriginalCredit += Item.OriginalCredit
                                                                                parentItem.OriginalEquity += Item.OriginalEquity
                                                                                parentItem.UsedMargin += Item.UsedMargin
                                                                                parentItem.CurrentPL += Item.CurrentPL
                                                                                parentItem.TotalOpenCommission += Item.TotalOpenCommission
                                                                                parentItem.TotalCloseCommission += Item.TotalCloseCommission
                                                                                parentItem.TotalCloseProfit += Item.TotalCloseProfit
                                                                                parentItem.FreeMargin += Item.FreeMargin
                                                                                parentItem.Credit += Item.Credit
                                                                                parentItem.CreditBR += Item.CreditBR
                                                                                parentItem.CreditSB += Item.CreditSB
                                                                                parentItem.Equity += Item.Equity
                                                                                parentItem.EquityBR += Item.EquityBR
                                                                                parentItem.EquitySB += Item.EquitySB
                                                                                ' The three assets totals are accumulated from the
                                                                                ' rows' string-named assets properties, while the
                                                                                ' other fields add like-named properties.
                                                                                parentItem.AssetsValue += Item.AssetsValueString
                                                                                parentItem.AssetsValueBR += Item.AssetsValueBRString
                                                                                parentItem.AssetsValueSB += Item.AssetsValueSBString
                                                                                ' PercentageValue is summed like the other fields,
                                                                                ' not averaged; Count records how many rows went
                                                                                ' into each entry.
                                                                                parentItem.PercentageValue += Item.PercentageValue
                                                                                parentItem.Count += 1

                                                                                ' Runs once the direct parent's entry holds this
                                                                                ' row, passing the same parent ID and row.
                                                                                SumNetFsItemToParents(parentId, Item)
                                                                            End If
                                                                        Next
                                                                    End If

                                                                    ' Binding runs after the net totals are built and
                                                                    ' whether or not any rows survived the filter.
                                                                    BindFinancialStandingsReport()
                                                                Else
                                                                    SetNote(CallerForm.lblNote, RespObj.Message, False)
                                                                End If

                                                                ' Disposed only after all reads of the response,
                                                                ' including the net-total loop.
                                                                RespObj.Dispose()
                                                                RespObj = Nothing
                                                            Else
                                                                SetNote(CallerForm.lblNote, "Unable To Get Financial Standings Report, Please Try Again Later.", False)
                                                            End If

                                                            ' Always unfreezes the dialog, even after Close
                                                            ' above has run on a non-empty result.
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        End Sub)

            ElseIf generalCallerForm IsNot Nothing Then
                ' General-form mode has no note label, so outcomes are reported through
                ' ShowGeneralMessage instead.
                Extensions.InvokeIfRequired(generalCallerForm,
                                    Sub()
                                        ' In settlement mode the waiting bar is stopped first,
                                        ' before any message box or error can appear.
                                        If isMoneySettlement Then
                                            StopWaitingBar()
                                        End If

                                        If RespObj IsNot Nothing Then
                                            If RespObj.Success Then
                                                If RespObj.Data IsNot Nothing Then
                                                    ' Same Client-only filter as the dialog branch; a
                                                    ' Nothing Data again keeps the previous list.
                                                    financialStandingsReportDic = RespObj.Data.Where(Function(Item) usersDictionary.ContainsKey(Item.UserId) AndAlso usersDictionary(Item.UserId).UserTypeId = UsersTypes_Enum.Client).ToList
                                                End If

                                                ' Binds the report before asking about settlement,
                                                ' so the user can see the figures behind the
                                                ' question.
                                                BindFinancialStandingsReport()

                                                If isMoneySettlement Then

                                                    ' Nothing is built or sent unless the user answers
                                                    ' Yes; the transactions come from the filtered list
                                                    ' bound just above.
                                                    If Message(My.Resources.GeneralStrings.MoneySettlementEnvironmentIsReady, My.Resources.GeneralStrings.MoneySettlement, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                                        Dim RequestObject As NewMoneyTransactionModel = New NewMoneyTransactionModel() With {.NewMoneyTransactionForms = New DisposableList(Of MultiMoneyTransaction)}

                                                        ' globalMoneySettlementBase picks the field to
                                                        ' settle on. For any other value the request list
                                                        ' stays empty and nothing is sent.
                                                        If globalMoneySettlementBase = MoneySettlementBase_Enum.Balance Then

                                                            For Each Item In financialStandingsReportDic

                                                                ' Each transaction moves the value toward zero.
                                                                ' Example: a balance of 250 gives a withdrawal of
                                                                ' 250, a balance of -75 gives a deposit of 75, and 0
                                                                ' gives no transaction. Each date is AppNow
                                                                ' formatted for the server.
                                                                If Item.Balance > 0 Then
                                                                    RequestObject.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {
                                                                                                                  .TrxAmount = Math.Abs(Item.Balance),
                                                                                                                  .TrxComment = "Balance Base Money Settlement (" & GetEnumDescription(MoneyTransaction_Enum.Withdrawal, True) & ")",
                                                                                                                  .TrxDate = FormatSystemDateTime(AppNow, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True),
                                                                                                                  .TrxType = MoneyTransaction_Enum.Withdrawal,
                                                                                                                  .UserId = Item.UserId})
                                                                ElseIf Item.Balance < 0 Then
                                                                    ' For a negative balance, Math.Abs turns the amount
                                                                    ' positive and the Deposit type gives the direction.
                                                                    RequestObject.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {
                                                                                                                  .TrxAmount = Math.Abs(Item.Balance),
                                                                                                                  .TrxComment = "Balance Base Money Settlement (" & GetEnumDescription(MoneyTransaction_Enum.Deposit, True) & ")",
                                                                                                                  .TrxDate = FormatSystemDateTime(AppNow, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True),
                                                                                                                  .TrxType = MoneyTransaction_Enum.Deposit,
                                                                                                                  .UserId = Item.UserId})
                                                                End If
                                                            Next

                                                        ElseIf globalMoneySettlementBase = MoneySettlementBase_Enum.Assets Then

                                                            For Each Item In financialStandingsReportDic

                                                                ' Same rule as the balance branch, applied to
                                                                ' AssetsValueString. Example: 500 gives a withdrawal
                                                                ' of 500 and -20 gives a deposit of 20.
                                                                If Item.AssetsValueString > 0 Then
                                                                    RequestObject.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {
                                                                                                                  .TrxAmount = Math.Abs(Item.AssetsValueString),
                                                                                                                  .TrxComment = "Assets Base Money Settlement (" & GetEnumDescription(MoneyTransaction_Enum.Withdrawal, True) & ")",
                                                                                                                  .TrxDate = FormatSystemDateTime(AppNow, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True),
                                                                                                                  .TrxType = MoneyTransaction_Enum.Withdrawal,
                                                                                                                  .UserId = Item.UserId})

                                                                ElseIf Item.AssetsValueString < 0 Then
                                                                    ' A negative assets value becomes a positive deposit
                                                                    ' amount; zero values are skipped.
                                                                    RequestObject.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {
                                                                                                                  .TrxAmount = Math.Abs(Item.AssetsValueString),
                                                                                                                  .TrxComment = "Assets Base Money Settlement (" & GetEnumDescription(MoneyTransaction_Enum.Deposit, True) & ")",
                                                                                                                  .TrxDate = FormatSystemDateTime(AppNow, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True),
                                                                                                                  .TrxType = MoneyTransaction_Enum.Deposit,
                                                                                                                  .UserId = Item.UserId})
                                                                End If

                                                            Next

                                                        End If

                                                        ' Sends only when at least one client has a non-zero
                                                        ' value. It shows a processing message and starts
                                                        ' the waiting bar, then passes the request with
                                                        ' True, no specific form, and generalCallerForm.
                                                        If RequestObject.NewMoneyTransactionForms.Count > 0 Then
                                                            ShowGeneralMessage(My.Resources.GeneralStrings.ProcessingMoneySettlement)
                                                            StartWaitingBar()
                                                            RequestCreateNewMoneyTransaction(RequestObject, True, Nothing, generalCallerForm)
                                                        End If

                                                        ' Disposed once the request call returns, whether or
                                                        ' not anything was sent.
                                                        RequestObject.Dispose()
                                                        RequestObject = Nothing
                                                    End If

                                                End If
                                            Else
                                                ' A failed response's message is shown as a general
                                                ' message, and nothing is bound.
                                                ShowGeneralMessage(RespObj.Message)
                                            End If

                                            ' Disposed after every branch that reads the response,
                                            ' including the settlement build.
                                            RespObj.Dispose()
                                            RespObj = Nothing
                                        Else
                                            ' A Nothing response gets the same fixed text as the
                                            ' exception path.
                                            ShowGeneralMessage("Unable To Get Financial Standings Report, Please Try Again Later.")
                                        End If

                                    End Sub)
            End If
        Catch ex As Exception
            ' Chooses the form with the same precedence as the success path, so errors appear
            ' where results would have.
            If Not CallerForm Is Nothing Then
                Extensions.InvokeIfRequired(CallerForm, Sub()
                                                            SetNote(CallerForm.lblNote, "Unable To Get Financial Standings Report, Please Try Again Later.", False)
                                                            ' Unfreezing here lets the user retry after an
                                                            ' exception.
                                                            CallerForm.FreezeUnFreezeControls(False)
                                                        End Sub)
            ElseIf generalCallerForm IsNot Nothing Then
                Extensions.InvokeIfRequired(generalCallerForm,
                                    Sub()
                                        ' Matches the success path: the waiting bar is stopped in
                                        ' settlement mode before the error is shown.
                                        If isMoneySettlement Then
                                            StopWaitingBar()
                                        End If
                                        ShowGeneralMessage("Unable To Get Financial Standings Report, Please Try Again Later.")
                                    End Sub)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the dialog branch of the current report, but without net totals or settlement. The
    ''' user list and date range are passed to the FSService history call unchanged.
    ''' </summary>
    Public Async Sub CallGetFinancialStandingsHistoryReport(userId As List(Of Long), fromDate As DateTime, toDate As DateTime, CallerForm As frmFinancialStandingsHistoryReport)
        Try
            Dim RespObj As MultiRows(Of FinancialStandingsHistoryReportItem) = Nothing
            RespObj = Await mGeneral._LannoVia.FSService.GetFinancialStandingsHistoryReportAsync(userId, fromDate, toDate)
            Extensions.InvokeIfRequired(CallerForm,
                              Sub()
                                  If RespObj IsNot Nothing Then
                                      If RespObj.Success Then
                                          If RespObj.Data IsNot Nothing Then
                                              ' Only rows for Client users known to
                                              ' usersDictionary are kept. A Nothing Data keeps the
                                              ' previous history list.
                                              financialStandingsHistoryReportDic = RespObj.Data.Where(Function(Item) usersDictionary.ContainsKey(Item.UserId) AndAlso usersDictionary(Item.UserId).UserTypeId = UsersTypes_Enum.Client).ToList
                                          End If

                                          ' Rows left after filtering close the dialog; none
                                          ' leaves it open with the no-data note.
                                          If financialStandingsHistoryReportDic.Count > 0 Then
                                              CallerForm.Close()
                                          Else
                                              SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                                          End If

                                          ' Binding runs whether or not any rows remain.
                                          BindFinancialStandingsHistoryReport()
                                      Else
                                          SetNote(CallerForm.lblNote, RespObj.Message, False)
                                      End If

                                      ' The response is disposed after both its success and
                                      ' failure branches have read it.
                                      RespObj.Dispose()
                                      RespObj = Nothing
                                  Else
                                      ' A Nothing response is treated as a failure with fixed
                                      ' retry text.
                                      SetNote(CallerForm.lblNote, "Unable To Get Financial Standings History Report, Please Try Again Later.", False)
                                  End If

                                  ' Controls are re-enabled on every outcome of the response
                                  ' handling.
                                  CallerForm.FreezeUnFreezeControls(False)
                              End Sub)
        Catch ex As Exception
            ' Exceptions from the history call show the same fixed text and also unfreeze the
            ' dialog.
            Extensions.InvokeIfRequired(CallerForm,
                              Sub()
                                  SetNote(CallerForm.lblNote, "Unable To Get Financial Standings History Report, Please Try Again Later.", False)
                                  CallerForm.FreezeUnFreezeControls(False)
                              End Sub)
        End Try
    End Sub

End Module
