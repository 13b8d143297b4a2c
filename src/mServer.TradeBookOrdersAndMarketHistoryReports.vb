' Runs admin report requests and a policy override against the admin service, then hands each
' result to a handler on the calling form. Each public Async Sub awaits the service, then passes
' the result through the form's InvokeIfRequired to a private Completed handler. For the report
' screens, that handler checks for Nothing, then Success, then Data, and fills a module-level
' collection (tradeBookReportDic, ordersReportDic, OpenMarketHistoryReportDic or
' CloseMarketHistoryReportDic). It then closes the form if rows exist or shows a note, calls the
' matching Bind routine, disposes the result and unfreezes the form's controls.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Data
Imports System.Reflection
Imports CyteTro.CommissionPackage
Imports Telerik.WinControls.UI
Imports CyteTro.ArkDataMapping

Partial Module mServer

#Region "Trade Book Report"
    ''' <summary>
    ''' Merges two result sets into one trade book list: one opening row per open-history item and
    ''' one closing row per closed position. If either Data is Nothing, the clear and both loops are
    ''' skipped, so the count check and the bind see whatever tradeBookReportDic already held.
    ''' </summary>
    Private Sub CallGetTradeBookReportCompleted(ByVal closedPositionsReport As MultiRows(Of ClosedPositionsReportItem), ByVal openHistoryReport As MultiRows(Of OpenHistoryReportItem), ByVal ignoreZeroOpenCommission As Boolean, ByVal ignoreSettlementRecords As Boolean, ByVal ignoreZeroOpenCloseCommission As Boolean, ByVal ignoreZeroCloseCommission As Boolean, ByVal CallerForm As frmTradeBookReport)
        If closedPositionsReport IsNot Nothing AndAlso openHistoryReport IsNot Nothing Then
            If closedPositionsReport.Success AndAlso openHistoryReport.Success Then
                If closedPositionsReport.Data IsNot Nothing AndAlso openHistoryReport.Data IsNot Nothing Then
                    ' Cleared before adding so rows from an earlier request do not pile up with
                    ' the new ones.
                    tradeBookReportDic.Clear()

                    ' Opening rows use the open amount, open commission, PosPrice and floating
                    ' PnL. Both TicketID and OpenTicketID get the item's own TicketID because the
                    ' row is the opening itself.
                    For Each item In openHistoryReport.Data
                        If ignoreZeroOpenCommission AndAlso item.OpenCommission = 0 Then
                            Continue For
                        End If

                        ' When PosComment is Nothing, the ?. yields Nothing, "= True" is not true
                        ' and the row is kept. The match is a lowercase substring test, so a
                        ' comment such as "Daily SETTLEMENT" is skipped.
                        If ignoreSettlementRecords AndAlso item.PosComment?.ToLower().Contains("settlement") = True Then
                            Continue For
                        End If

                        tradeBookReportDic.Add(New TradeBookReportItem With {
                                               .Account = item.Account,
                                               .AmountString = String.Format("{0}", item.OpenAmountString),
                                               .CommissionString = item.openCommissionString,
                                               .CurPolicy = item.CurPolicy,
                                               .CurrencyName = item.CurrencyName,
                                               .FormattedDateTime = item.FormattedDateTime,
                                               .GenPolicy = item.GenPolicy,
                                               .Price = item.PosPrice,
                                               .OpenTicketID = item.TicketID,
                                               .Parent = item.Parent,
                                               .ParentCurrencyName = item.ParentCurrencyName,
                                               .Percentage = item.Percentage,
                                               .PosComment = item.PosComment,
                                               .PosCurrencyID = item.PosCurrencyID,
                                               .posPnlString = item.floatingPosPnlString,
                                               .PosType = item.PosType,
                                               .TicketID = item.TicketID,
                                               .UserID = item.UserId,
                                               .Username = item.Username})
                    Next

                    ' Closing rows take the close amount, close commission, close price, close
                    ' profit and CloseComment. OpenTicketID links back to the opening ticket, and
                    ' PosType is passed through GetOppositeDirection so the row shows the closing
                    ' side.
                    For Each item In closedPositionsReport.Data
                        ' The three commission flags overlap. With OpenCommission 5 and
                        ' CloseCommission 0, this check and the close-only check at 59 skip the
                        ' row, while the open-only check at 55 keeps it. Or is not
                        ' short-circuiting, but both operands are plain comparisons, so the result
                        ' equals OrElse.
                        If ignoreZeroOpenCloseCommission AndAlso (item.CloseCommission = 0 Or item.OpenCommission = 0) Then
                            Continue For
                        End If

                        If ignoreZeroOpenCommission AndAlso item.OpenCommission = 0 Then
                            Continue For
                        End If

                        If ignoreZeroCloseCommission AndAlso item.CloseCommission = 0 Then
                            Continue For
                        End If

                        ' Closed rows are tested on CloseComment rather than PosComment, with the
                        ' same Nothing and case rules as the open rows.
                        If ignoreSettlementRecords AndAlso item.CloseComment?.ToLower().Contains("settlement") = True Then
                            Continue For
                        End If

                        tradeBookReportDic.Add(New TradeBookReportItem With {
                                               .Account = item.Account,
                                               .AmountString = item.CloseAmountString,
                                               .CommissionString = item.CloseCommissionString,
                                               .CurPolicy = item.CurPolicy,
                                               .CurrencyName = item.CurrencyName,
                                               .FormattedDateTime = item.FormattedDateTime,
                                               .GenPolicy = item.GenPolicy,
                                               .Price = item.ClosePrice,
                                               .OpenTicketID = item.OpenTicketID,
                                               .Parent = item.Parent,
                                               .ParentCurrencyName = item.ParentCurrencyName,
                                               .Percentage = item.Percentage,
                                               .PosComment = item.CloseComment,
                                               .PosCurrencyID = item.PosCurrencyID,
                                               .posPnlString = item.CloseProfitString,
                                               .PosType = GetOppositeDirection(item.PosType),
                                               .TicketID = item.TicketID,
                                               .UserID = item.UserId,
                                               .Username = item.Username})
                    Next
                End If

                ' Any rows close the form and leave the results to the bind. With none, the form
                ' stays open with a note. BindTradeBookReport runs in both cases.
                If tradeBookReportDic.Count > 0 Then
                    CallerForm.Close()
                Else
                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                End If

                BindTradeBookReport()
            Else
                ' If both requests failed, only the closed-positions message is shown.
                If Not closedPositionsReport.Success Then
                    SetNote(CallerForm.lblNote, closedPositionsReport.Message, False)
                Else
                    SetNote(CallerForm.lblNote, openHistoryReport.Message, False)
                End If
            End If

            closedPositionsReport.Dispose()
            closedPositionsReport = Nothing

            openHistoryReport.Dispose()
            openHistoryReport = Nothing
        Else
            SetNote(CallerForm.lblNote, "Unable To Get Trade Book Report, Please Try Again Later.", False)
        End If

        ' Runs on every path, so the form's controls come back whatever the outcome.
        CallerForm.FreezeUnFreezeControls(False)
    End Sub
    ''' <summary>
    ''' As an Async Sub it cannot be awaited by callers. The two requests run one after the other:
    ''' the open-history call starts only once closed positions has returned. The handler takes its
    ''' flags in a different order (settlement before open/close), so the call at 123 must keep that
    ''' positional mapping.
    ''' </summary>
    Public Async Sub CallGetTradeBookReport(ByVal UserId As List(Of Long), ByVal currencyId As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal ignoreZeroOpenCommission As Boolean, ByVal ignoreZeroCloseCommission As Boolean, ByVal ignoreZeroOpenCloseCommission As Boolean, ByVal ignoreSettlementRecords As Boolean, ByVal CallerForm As frmTradeBookReport)
        Dim closedPositionsReport As MultiRows(Of ClosedPositionsReportItem)
        Dim openHistoryReport As MultiRows(Of OpenHistoryReportItem)

        closedPositionsReport = Await _LannoVia.AdminService.GetClosedPositionsReportAsync(UserId, currencyId, fromDate, toDate, withDemo)
        openHistoryReport = Await _LannoVia.AdminService.GetOpenHistoryReportAsync(UserId, currencyId, 0, fromDate, toDate, withDemo)

        ' The handler touches form controls, so it is routed through the form. When CallerForm is
        ' Nothing, the ?. skips the call and both results are dropped undisposed.
        CallerForm?.InvokeIfRequired(Sub() CallGetTradeBookReportCompleted(closedPositionsReport, openHistoryReport, ignoreZeroOpenCommission, ignoreSettlementRecords, ignoreZeroOpenCloseCommission, ignoreZeroCloseCommission, CallerForm))
    End Sub
#End Region

#Region "Orders Report"
    ''' <summary>
    ''' The service's Data list itself is assigned to ordersReportDic. When Data is Nothing, the
    ''' previous contents stay and drive the count check and bind.
    ''' </summary>
    Private Sub CallGetOrdersReportCompleted(ByVal OrdersReport As MultiRows(Of OrdersReportItem), ByVal CallerForm As frmOrdersReport, ByVal generalCallerForm As Form)
        If OrdersReport IsNot Nothing Then
            If OrdersReport.Success Then
                If OrdersReport.Data IsNot Nothing Then
                    ordersReportDic = OrdersReport.Data
                End If

                ' Same outcome rule as the trade book: rows close the form, none leave it open
                ' with a note, and the bind runs either way.
                If ordersReportDic.Count > 0 Then
                    CallerForm.Close()
                Else
                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                End If

                BindOrdersReport()
            Else
                SetNote(CallerForm.lblNote, OrdersReport.Message, False)
            End If

            OrdersReport.Dispose()
            OrdersReport = Nothing
        Else
            SetNote(CallerForm.lblNote, "Unable To Get Orders Report, Please Try Again Later.", False)
        End If

        CallerForm.FreezeUnFreezeControls(False)
    End Sub
    ''' <summary>
    ''' Used when no orders report form exists. There is no close, note or unfreeze. Failures go
    ''' through ShowGeneralMessage, and BindOrdersReport runs even with zero rows.
    ''' </summary>
    Private Sub CallGenralGetOrdersReportCompleted(ByVal OrdersReport As MultiRows(Of OrdersReportItem), ByVal CallerForm As frmOrdersReport, ByVal generalCallerForm As Form)
        If OrdersReport IsNot Nothing Then
            If OrdersReport.Success Then
                If OrdersReport.Data IsNot Nothing Then
                    ordersReportDic = OrdersReport.Data
                End If

                BindOrdersReport()
            Else
                ShowGeneralMessage(OrdersReport.Message)
            End If

            OrdersReport.Dispose()
            OrdersReport = Nothing
        Else
            ShowGeneralMessage("Unable To Get Orders Report, Please Try Again Later.")
        End If
    End Sub
    ''' <summary>
    ''' The report form takes precedence. generalCallerForm is used only when CallerForm is Nothing,
    ''' and if both are Nothing the result is discarded.
    ''' </summary>
    Public Async Sub CallGetOrdersReport(ByVal UserId As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date, ByVal currencyId As String, ByVal orderType As Long, ByVal withDemo As Boolean, ByVal CallerForm As frmOrdersReport, ByVal generalCallerForm As Form)
        Dim OrdersReport As MultiRows(Of OrdersReportItem)

        OrdersReport = Await _LannoVia.AdminService.GetOrdersReportAsync(UserId, fromDate, toDate, currencyId, orderType, withDemo)
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(Sub() CallGetOrdersReportCompleted(OrdersReport, CallerForm, generalCallerForm))
        Else
            If generalCallerForm IsNot Nothing Then
                generalCallerForm.InvokeIfRequired(Sub() CallGenralGetOrdersReportCompleted(OrdersReport, CallerForm, generalCallerForm))
            End If
        End If

    End Sub
#End Region

#Region "OpenMarket History Report"
    ''' <summary>
    ''' With ignoreSamePrice, only rows whose RequestedPrice differs from AcceptedPrice are kept in
    ''' a new list. Requested 1.2000 and accepted 1.2000 is dropped; accepted 1.2003 is kept.
    ''' Without the flag the service list is used as is.
    ''' </summary>
    Private Sub CallGetOpenMarketHistoryReportCompleted(ByVal OpenMarketReport As MultiRows(Of OpenMarketHistoryReportItem), ByVal ignoreSamePrice As Boolean, ByVal CallerForm As frmMarketOrderHistoryReport)
        If OpenMarketReport IsNot Nothing Then
            If OpenMarketReport.Success Then
                If OpenMarketReport.Data IsNot Nothing Then
                    If ignoreSamePrice Then
                        OpenMarketHistoryReportDic = OpenMarketReport.Data.Where(Function(item) item.RequestedPrice <> item.AcceptedPrice).ToList
                    Else
                        OpenMarketHistoryReportDic = OpenMarketReport.Data
                    End If
                End If

                ' If Data was Nothing, this count reads the collection left from an earlier
                ' request.
                If OpenMarketHistoryReportDic.Count > 0 Then
                    CallerForm.Close()
                Else
                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                End If

                BindOpenMarketHistoryReport()
            Else
                SetNote(CallerForm.lblNote, OpenMarketReport.Message, False)
            End If

            OpenMarketReport.Dispose()
            OpenMarketReport = Nothing
        Else
            SetNote(CallerForm.lblNote, "Unable To Get Open Market History Report, Please Try Again Later.", False)
        End If

        CallerForm.FreezeUnFreezeControls(False)
    End Sub
    ''' <summary>
    ''' Filtering by price is not sent to the service. The full list is downloaded and
    ''' ignoreSamePrice is applied in the handler.
    ''' </summary>
    Public Async Sub CallGetOpenMarketHistoryReport(ByVal UserId As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal ignoreSamePrice As Boolean, ByVal CallerForm As frmMarketOrderHistoryReport)
        Dim OpenMarketReport As MultiRows(Of OpenMarketHistoryReportItem)

        OpenMarketReport = Await _LannoVia.AdminService.GetOpenMarketHistoryReportAsync(UserId, fromDate, toDate, withDemo)
        CallerForm.InvokeIfRequired(Sub() CallGetOpenMarketHistoryReportCompleted(OpenMarketReport, ignoreSamePrice, CallerForm))
    End Sub
#End Region

#Region "CloseMarket History Report"
    ''' <summary>
    ''' Mirrors the open-market handler, but compares RequestedClosePrice with AcceptedClosePrice
    ''' when ignoreSamePrice is set.
    ''' </summary>
    Private Sub CallGetCloseMarketHistoryReportCompleted(ByVal CloseMarketReport As MultiRows(Of CloseMarketHistoryReportItem), ByVal ignoreSamePrice As Boolean, ByVal CallerForm As frmMarketOrderHistoryReport)
        If CloseMarketReport IsNot Nothing Then
            If CloseMarketReport.Success Then
                If CloseMarketReport.Data IsNot Nothing Then
                    If ignoreSamePrice Then
                        CloseMarketHistoryReportDic = CloseMarketReport.Data.Where(Function(item) item.RequestedClosePrice <> item.AcceptedClosePrice).ToList
                    Else
                        CloseMarketHistoryReportDic = CloseMarketReport.Data
                    End If
                End If

                ' Rows close the form, while an empty result keeps it open with the no-data note.
                ' The bind runs in both cases.
                If CloseMarketHistoryReportDic.Count > 0 Then
                    CallerForm.Close()
                Else
                    SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                End If

                BindCloseMarketHistoryReport()
            Else
                SetNote(CallerForm.lblNote, CloseMarketReport.Message, False)
            End If

            CloseMarketReport.Dispose()
            CloseMarketReport = Nothing
        Else
            SetNote(CallerForm.lblNote, "Unable To Get Close Market History Report, Please Try Again Later.", False)
        End If

        CallerForm.FreezeUnFreezeControls(False)
    End Sub
    ''' <summary>
    ''' One request for the given users and date range. The price filter is again deferred to the
    ''' handler on the form.
    ''' </summary>
    Public Async Sub CallGetCloseMarketHistoryReport(ByVal UserId As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal ignoreSamePrice As Boolean, ByVal CallerForm As frmMarketOrderHistoryReport)
        Dim CloseMarketReport As MultiRows(Of CloseMarketHistoryReportItem)

        CloseMarketReport = Await _LannoVia.AdminService.GetCloseMarketHistoryReportAsync(UserId, fromDate, toDate, withDemo)
        CallerForm.InvokeIfRequired(Sub() CallGetCloseMarketHistoryReportCompleted(CloseMarketReport, ignoreSamePrice, CallerForm))
    End Sub
#End Region

    ''' <summary>
    ''' The Dummy row carries only Success and Message. Every outcome, including a Nothing result,
    ''' is reported through ShowGeneralMessage, and CallerForm serves only to route the call.
    ''' </summary>
    Private Sub CallOverrideClientCurrenciesPolicyCompleted(ByVal row As Row(Of Dummy), ByVal CallerForm As Form)
        If row IsNot Nothing Then
            If row.Success Then
                ShowGeneralMessage("Override Policy Done Successfully.")
            Else
                ShowGeneralMessage(row.Message)
            End If

            row.Dispose()
            row = Nothing

        Else
            ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
        End If
    End Sub
    ''' <summary>
    ''' Sends one override request for a single user id and reports the outcome through the form
    ''' without returning anything to the caller.
    ''' </summary>
    Public Async Sub CallOverrideClientCurrenciesPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim row As Row(Of Dummy)

        row = Await _LannoVia.AdminService.OverrideClientCurrenciesPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(Sub() CallOverrideClientCurrenciesPolicyCompleted(row, CallerForm))
    End Sub
End Module
