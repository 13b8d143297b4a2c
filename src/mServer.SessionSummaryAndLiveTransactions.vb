' These routines send dashboard requests to the server and apply the replies to shared state in
' mGeneral. Each awaits an async call on a _LannoVia service, then moves back to the caller form's
' UI thread through InvokeIfRequired before touching forms or grids. The reply handling has the
' same shape in each data routine: a Nothing answer shows a fixed retry message, a failed answer
' shows the server's Message, and a successful answer stores Data in an mGeneral field and rebinds
' the matching grid. The answer is disposed once it has been used.
Imports Ark
Imports Ark.Models
Imports CyteTro.Dashboard.Modules.Requests
Imports CyteTro.Dashboard.Modules.Responses
Imports log4net
Imports Newtonsoft.Json

Imports Telerik.WinControls
Imports Telerik.WinControls.Data


Partial Module mServer

#Region "KeepAlive"
    Public Async Sub CallCheckSession(ByVal CallerForm As System.Windows.Forms.Form)
        ' The heartbeat reply goes unchecked to getCheckSessionAnswer, which runs on the caller
        ' form's thread, so that method must handle a Nothing answer.
        Dim answer = Await _LannoVia.AdminService.HeartbeatAsync()
        CallerForm.InvokeIfRequired(Sub() getCheckSessionAnswer(answer, CallerForm))
    End Sub

#End Region

#Region "Liquidity Management"

#Region "Closed Summary"

    Public Async Sub CallGetClosedSummary(UserId As Long, fromDate As Date, toDate As Date, ByVal CallerForm As System.Windows.Forms.Form)
        Dim answer = Await _LannoVia.TradingService.GetClosedSummaryAsync(UserId, fromDate, toDate)
        CallerForm.InvokeIfRequired(
            Sub()
                If answer IsNot Nothing Then
                    If answer.Success Then

                        ' Old records are cleared first so the results replace earlier ones
                        ' instead of adding to them. This happens even when Data is empty, so an
                        ' empty reply leaves an empty grid.
                        mGeneral.DisposeClosedSummaries()

                        ' The shared period form is closed only when it was opened for a closed
                        ' summary, so a request from another report type leaves it open.
                        If My.Forms.frmSpecificPeriod.requiredType = General.SpecificPeriodType_Enum.ClosedSummary Then
                            My.Forms.frmSpecificPeriod.Close()
                        End If

                        If answer.Data IsNot Nothing AndAlso answer.Data.Count > 0 Then
                            For Each closedSummary As GetClosedSummaryResult In answer.Data
                                Dim posType As General.NewPosition_Enum = closedSummary.PosTypeId
                                Dim closeAmount As Decimal = closedSummary.CloseAmount
                                Dim posPrice As Decimal = closedSummary.PosPrice
                                Dim closePrice As Decimal = closedSummary.ClosePrice
                                ' A missing reference-currency price is stored as 0 rather than
                                ' left unset.
                                Dim closeRefCurrencyPrice As Decimal = 0
                                If closedSummary.CloseRefCurrencyPrice.HasValue Then
                                    closeRefCurrencyPrice = closedSummary.CloseRefCurrencyPrice.Value
                                End If
                                Dim posCurrencyId As String = CStr(closedSummary.PosCurrencyId)

                                ' CloseForId is turned into a string and read with Val, which
                                ' keeps only the leading numeric part. "123" gives 123, "12x"
                                ' gives 12, and text with no leading digits gives 0. Each record
                                ' is added with the new action and the final True flag.
                                AddUpdateClosedSummaryRecord(CLng(Val(CStr(closedSummary.CloseForId))), posType, posCurrencyId, closeAmount, posPrice, closePrice, closeRefCurrencyPrice, General.TrxLogAction_Enum._New, True)
                            Next
                        End If

                        mGeneral.BindClosedSummaryGridView()

                    Else
                        mGeneral.ShowGeneralMessage(answer.Message)
                    End If

                    ' Disposal comes after the loop because the records have already been copied
                    ' out of answer.Data.
                    answer.Dispose()
                    answer = Nothing
                Else
                    mGeneral.ShowGeneralMessage("Unable To Get Closed Summary, Please Try Again Later.")
                End If

                ' This runs in every branch, including a Nothing answer, so the period form's
                ' controls are unfrozen whether the request succeeded or failed.
                My.Forms.frmSpecificPeriod.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

#End Region

#End Region

#Region "Reports"

#Region "Positions Reports"

#Region "Live Transactions"

    Public Async Sub CallGetLiveTransactions(UserId As Long, fromDate As Date, toDate As Date, numberOfRecordsLimit As Long, CallerForm As System.Windows.Forms.Form)

        Dim answer = Await _LannoVia.AdminService.GetLiveTransactionsAsync(UserId, fromDate, toDate, numberOfRecordsLimit)
        CallerForm.InvokeIfRequired(
            Sub()
                If answer IsNot Nothing Then
                    If answer.Success Then

                        If answer.Data IsNot Nothing Then
                            ' Transactions are keyed by their id as a string, and ToDictionary
                            ' throws if two ids repeat. When Data is Nothing, the previous
                            ' dictionary stays in place and is bound again.
                            mGeneral.liveTransactionsDic = answer.Data.ToDictionary(Function(x) CStr(x.id))
                        End If

                        mGeneral.BindLiveTransactionsGridView()

                    Else
                        mGeneral.ShowGeneralMessage(answer.Message)
                    End If

                    answer.Dispose()
                    answer = Nothing
                Else
                    mGeneral.ShowGeneralMessage("Unable To Get Live Transactions, Please Try Again Later.")
                End If
            End Sub)

    End Sub

#End Region

#Region "Margin Call"

    Public Async Sub CallGetMarginCall(UserId As List(Of Long), ByVal CallerForm As System.Windows.Forms.Form)
        Dim answer = Await _LannoVia.FSService.GetMarginCallAsync(UserId)
        CallerForm.InvokeIfRequired(
            Sub()
                If answer IsNot Nothing Then
                    If answer.Success Then

                        If answer.Data IsNot Nothing Then
                            ' Margin-call rows are keyed by userId, so each user can appear only
                            ' once in the reply.
                            mGeneral.marginCallDic = answer.Data.ToDictionary(Function(x) x.userId)
                        End If

                        mGeneral.BindMarginCallGridView()

                    Else
                        mGeneral.ShowGeneralMessage(answer.Message)
                    End If

                    answer.Dispose()
                    answer = Nothing
                Else
                    mGeneral.ShowGeneralMessage("Unable To Get Margin Call, Please Try Again Later.")
                End If
            End Sub)
    End Sub

#End Region

    Public Async Sub CallGetLiveTransactionsReport(UserId As List(Of Long),
                                                   fromDate As Date,
                                                   toDate As Date,
                                                   ticketOrderId As String,
                                                   trxLogActionTypeId As String,
                                                   trxLogTransTypeId As String,
                                                   trxSubTypeId As String,
                                                   currencyId As String,
                                                   ipAddress As String,
                                                   createdById As String,
                                                   withDemo As Boolean,
                                                   method As String,
                                                   CallerForm As frmTransactionsReport)

        ' Totals are reset before the request is sent, so the report binding starts from fresh
        ' totals and not from the previous run.
        mGeneral.liveTransactionsTotals = Nothing
        mGeneral.liveTransactionsTotals = New LiveTransactionsTotals

        Dim answer = Await _LannoVia.AdminService.GetLiveTransactionsReportAsync(UserId, fromDate, toDate, ticketOrderId, trxLogActionTypeId,
                                                                                   trxLogTransTypeId, trxSubTypeId, currencyId, ipAddress,
                                                                                   createdById, withDemo, method)

        CallerForm.InvokeIfRequired(
            Sub()
                If answer IsNot Nothing Then

                    If answer.Success Then

                        If answer.Data IsNot Nothing Then
                            ' The dictionary is replaced only when Data is present. Otherwise the
                            ' count check below sees the previous report's contents.
                            mGeneral.liveTransactionsReportDic = answer.Data
                        End If

                        ' When the report has rows, the criteria form closes. When it is empty,
                        ' the form stays open and shows a no-data note. The binding below runs in
                        ' both cases.
                        If mGeneral.liveTransactionsReportDic.Count > 0 Then
                            CallerForm.Close()
                        Else
                            mGeneral.SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                        End If

                        mGeneral.BindLiveTransacstionsReport()

                    Else
                        mGeneral.ShowGeneralMessage(answer.Message)
                    End If

                    answer.Dispose()
                    answer = Nothing
                Else
                    mGeneral.ShowGeneralMessage("Unable To Get Transactions Report, Please Try Again Later.")
                End If

                ' This runs in every branch, so the criteria form's controls are unfrozen after
                ' success, a server failure or a missing answer.
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)

    End Sub

#End Region

#End Region

End Module
