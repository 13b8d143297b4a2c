' Fetches three position reports from the trading and admin services and delivers each result to
' the calling form through the form's InvokeIfRequired callback. The open-positions result is
' handed to the form unchanged. The open-history and closed-positions results are filtered by
' commission flags and stored in module-level lists. When the matching module flag is set, they
' are also netted into module-level dictionaries keyed by user, currency and position type. In
' that path the list is assigned, the net dictionary is built, the bind routine runs and then the
' form's controls are unfrozen, so binding sees both collections filled.
Option Strict Off
Option Explicit On

Imports CyteTro.Common.Data
Imports CyteTro.Common.Communication
Imports CyteTro.Common.BusinessLogic
Imports CyteTro.Common.Enumerations

Partial Module mServer

#Region "CallGetOpenPositionsReport"
    ''' <summary>
    ''' Being an Async Sub, the caller cannot await it, so completion is seen only through the form
    ''' callbacks. CallerForm takes precedence over generalCallerForm, and if both are Nothing the
    ''' fetched result is discarded. The result is passed on without a Nothing or Success check, so
    ''' the receiving form must handle both.
    ''' </summary>
    Public Async Sub CallGetOpenPositionsReport(ByVal UserId As List(Of Long), ByVal currencyId As String, ByVal posType As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal CallerForm As frmOpenPositionsReport, ByVal generalCallerForm As System.Windows.Forms.Form)
        'get report from server
        Dim result As MultiRows(Of OpenPositionsReportItem) = Await _LannoVia.TradingService.GetOpenPositionsReportAsync(UserId, currencyId, posType, fromDate, toDate, withDemo)

        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(
            Sub()
                ' Runs inside the InvokeIfRequired callback, so the form's property is set from
                ' within the form's own callback rather than directly from the continuation after
                ' the await.
                CallerForm.reportResult = result
            End Sub)
        ElseIf generalCallerForm IsNot Nothing Then
            generalCallerForm.InvokeIfRequired(
            Sub()
                setFormResult(generalCallerForm, result)
            End Sub)
        End If
    End Sub
#End Region

#Region "GetOpenHistoryReport"
    ''' <summary>
    ''' CallerForm is used without a Nothing check, unlike the other two report methods. The
    ''' ignoreZeroCommission flag is applied here after the fetch and is not sent to the service.
    ''' </summary>
    Public Async Sub CallGetOpenHistoryReport(ByVal UserId As List(Of Long), ByVal currencyId As String, ByVal posType As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal ignoreZeroCommission As Boolean, ByVal CallerForm As frmOpenHistoryReport)
        'get report from server
        Dim result As MultiRows(Of OpenHistoryReportItem) = Await _LannoVia.AdminService.GetOpenHistoryReportAsync(UserId, currencyId, posType, fromDate, toDate, withDemo)

        CallerForm.InvokeIfRequired(
        Sub()
            If result IsNot Nothing Then
                If result.Success Then
                    If result.Data IsNot Nothing Then
                        If ignoreZeroCommission Then
                            ' Keeps only rows whose OpenCommission is strictly greater than zero,
                            ' so rows with negative commission are dropped as well as zero ones.
                            openHistoryReportDic = result.Data.Where(Function(item) item.OpenCommission > 0).ToList
                        Else
                            openHistoryReportDic = result.Data
                        End If
                    Else
                        ' A successful reply with no Data becomes an empty list, so the Count
                        ' check and the netting loop below never see Nothing.
                        openHistoryReportDic = New List(Of OpenHistoryReportItem)()
                    End If

                    ' A non-empty list closes the dialog, and an empty one keeps it open with a
                    ' note. In both cases the netting and BindOpenHistoryReport below still run.
                    If openHistoryReportDic.Count > 0 Then
                        'Success
                        CallerForm.Close()
                    Else
                        SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                    End If

                    ' Rows sharing user, currency and position type are merged under a string key,
                    ' for example user 7, currency 3, type 1 giving "U7C3T1". The dictionary is
                    ' rebuilt from scratch on every call.
                    If IsNetOpenHistory Then
                        netOpenHistoryReportDic = New Dictionary(Of String, NetOpenHistoryReportItem)
                        For Each item As OpenHistoryReportItem In openHistoryReportDic
                            Dim itemUserId As Long = item.UserId
                            If netOpenHistoryReportDic.ContainsKey("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType) Then
                                Dim tempItem As NetOpenHistoryReportItem = netOpenHistoryReportDic.Item("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType)
                                ' PosPrice becomes the OpenAmount-weighted average, computed
                                ' before OpenAmount is accumulated below. For example, 100 at 1.10
                                ' merged with 50 at 1.16 gives (110 + 58) / 150 = 1.12. If the
                                ' amounts sum to zero, the division is skipped and the earlier
                                ' price is kept.
                                If tempItem.OpenAmount + item.OpenAmount <> 0 Then
                                    tempItem.PosPrice = ((tempItem.OpenAmount * tempItem.PosPrice) + (item.OpenAmount * item.PosPrice)) / (tempItem.OpenAmount + item.OpenAmount)
                                End If
                                tempItem.CloseAmount += item.CloseAmount
                                tempItem.OpenAmount += item.OpenAmount
                                tempItem.posPnl += item.posPnl
                                tempItem.posValue += item.posValue
                                tempItem.OpenCommission += item.OpenCommission
                                tempItem.PercentageValue += item.PercentageValue
                                ' Count records how many source rows were merged into this net
                                ' row.
                                tempItem.Count += 1
                            Else
                                ' The first row for a key seeds every field, including
                                ' CurrencyName, which later rows for the same key do not change.
                                Dim newNetItem As New NetOpenHistoryReportItem()
                                newNetItem.UserId = itemUserId
                                newNetItem.PosCurrencyID = item.PosCurrencyID
                                newNetItem.CloseAmount = item.CloseAmount
                                newNetItem.OpenAmount = item.OpenAmount
                                newNetItem.OpenCommission = item.OpenCommission
                                newNetItem.posPnl = item.posPnl
                                newNetItem.posValue = item.posValue
                                newNetItem.PosPrice = item.PosPrice
                                newNetItem.PosType = item.PosType
                                newNetItem.CurrencyName = item.CurrencyName
                                newNetItem.PercentageValue = item.PercentageValue
                                newNetItem.Count = 1
                                netOpenHistoryReportDic.Add("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType, newNetItem)
                            End If

                        Next
                    End If

                    BindOpenHistoryReport()
                Else
                    SetNote(CallerForm.lblNote, result.Message, False)
                End If
                ' The result is disposed only on the path where the service returned an object.
                result.Dispose()
                result = Nothing
            Else
                SetNote(CallerForm.lblNote, "Unable To Get Open History Report, Please Try Again Later.", False)
            End If

            ' Runs on every branch of the callback, so the form's controls are re-enabled whether
            ' the call succeeded, failed or returned nothing.
            CallerForm.FreezeUnFreezeControls(False)
        End Sub)
    End Sub
#End Region

#Region "GetClosedPositionsReport"
    ''' <summary>
    ''' The three commission flags are applied one after another, so when several are set their
    ''' conditions combine. For example, setting both ignoreZeroOpenCommission and
    ''' ignoreZeroCloseCommission keeps only rows with both commissions above zero, while
    ''' ignoreZeroOpenCloseCommission alone keeps rows with either above zero.
    ''' </summary>
    Public Async Sub CallGetClosedPositionsReport(ByVal UserId As List(Of Long), ByVal currencyId As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal withDemo As Boolean, ByVal ignoreZeroOpenCommission As Boolean, ByVal ignoreZeroCloseCommission As Boolean, ByVal ignoreZeroOpenCloseCommission As Boolean, ByVal CallerForm As frmClosedPositionsReport)

        Dim result As MultiRows(Of ClosedPositionsReportItem) = Await _LannoVia.AdminService.GetClosedPositionsReportAsync(UserId, currencyId, fromDate, toDate, withDemo)

        ' When CallerForm is Nothing, the fetched result is ignored entirely and no state is
        ' updated.
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        'Success
                        If result.Data IsNot Nothing Then
                            closedPositionsReportDic = result.Data
                            If ignoreZeroOpenCloseCommission Then
                                closedPositionsReportDic = closedPositionsReportDic.Where(Function(item) item.CloseCommission > 0 Or item.OpenCommission > 0).ToList()
                            End If
                            If ignoreZeroOpenCommission Then
                                closedPositionsReportDic = closedPositionsReportDic.Where(Function(item) item.OpenCommission > 0).ToList()
                            End If
                            If ignoreZeroCloseCommission Then
                                closedPositionsReportDic = closedPositionsReportDic.Where(Function(item) item.CloseCommission > 0).ToList()
                            End If
                        Else
                            closedPositionsReportDic = New List(Of ClosedPositionsReportItem)()
                        End If

                        If closedPositionsReportDic.Count > 0 Then
                            'Success
                            CallerForm.Close()
                        Else
                            SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                        End If

                        If IsNetClosedPositions Then
                            ' Tracks OpenTicketIDs across the whole report, not per key, so each
                            ' ticket's OpenPosAmount is added at most once. A ticket that first
                            ' appeared under one key adds nothing to another key.
                            Dim processedTickets As New Dictionary(Of Long, Long)
                            netClosedPositionsReportDic = New Dictionary(Of String, NetClosedPositionsReportItem)
                            For Each item As ClosedPositionsReportItem In closedPositionsReportDic
                                Dim itemUserId As Long = item.UserId
                                If netClosedPositionsReportDic.ContainsKey("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType) Then
                                    Dim tempItem As NetClosedPositionsReportItem = netClosedPositionsReportDic.Item("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType)
                                    ' OpenPrice, ClosePrice and CloseRefCurrencyPrice are each
                                    ' weighted by CloseAmount and must be computed before
                                    ' CloseAmount is accumulated below. For example, closes of 30
                                    ' at 1.20 and 70 at 1.10 give (36 + 77) / 100 = 1.13.
                                    If tempItem.CloseAmount + item.CloseAmount <> 0 Then
                                        tempItem.OpenPrice = ((tempItem.CloseAmount * tempItem.OpenPrice) + (item.CloseAmount * item.OpenPrice)) / (tempItem.CloseAmount + item.CloseAmount)
                                    End If
                                    If tempItem.CloseAmount + item.CloseAmount <> 0 Then
                                        tempItem.ClosePrice = ((tempItem.CloseAmount * tempItem.ClosePrice) + (item.CloseAmount * item.ClosePrice)) / (tempItem.CloseAmount + item.CloseAmount)
                                    End If
                                    If tempItem.CloseAmount + item.CloseAmount <> 0 Then
                                        tempItem.CloseRefCurrencyPrice = ((tempItem.CloseAmount * tempItem.CloseRefCurrencyPrice) + (item.CloseAmount * item.CloseRefCurrencyPrice)) / (tempItem.CloseAmount + item.CloseAmount)
                                    End If
                                    tempItem.CloseAmount += item.CloseAmount
                                    If Not processedTickets.ContainsKey(item.OpenTicketID) Then
                                        tempItem.OpenPosAmount += item.OpenPosAmount
                                        processedTickets.Add(item.OpenTicketID, item.OpenTicketID)
                                    End If
                                    ' Prorates the open commission by the share of the open
                                    ' position that this close covers. For example, 50 closed from
                                    ' a 200 position that carried 10 commission adds 50 / 200 * 10
                                    ' = 2.5. This runs for every row, including repeated tickets.
                                    tempItem.OpenCommission += ((item.CloseAmount / item.OpenPosAmount) * item.OpenCommission)
                                    tempItem.CloseCommission += item.CloseCommission

                                    tempItem.CloseProfit += item.CloseProfit
                                    tempItem.PercentageValue += item.PercentageValue
                                    tempItem.Count += 1
                                Else
                                    Dim newNetItem As New NetClosedPositionsReportItem
                                    newNetItem.UserId = itemUserId
                                    newNetItem.PosCurrencyID = item.PosCurrencyID
                                    newNetItem.CloseAmount = item.CloseAmount
                                    ' If the ticket was already counted under another key,
                                    ' OpenPosAmount keeps its default value for this new net row.
                                    If Not processedTickets.ContainsKey(item.OpenTicketID) Then
                                        newNetItem.OpenPosAmount = item.OpenPosAmount
                                        processedTickets.Add(item.OpenTicketID, item.OpenTicketID)
                                    End If
                                    newNetItem.OpenCommission = ((item.CloseAmount / item.OpenPosAmount) * item.OpenCommission)
                                    newNetItem.CloseCommission = item.CloseCommission
                                    newNetItem.OpenPrice = item.OpenPrice
                                    newNetItem.ClosePrice = item.ClosePrice
                                    newNetItem.CloseRefCurrencyPrice = item.CloseRefCurrencyPrice
                                    newNetItem.PosType = item.PosType
                                    newNetItem.CloseProfit = item.CloseProfit
                                    newNetItem.PercentageValue = item.PercentageValue
                                    newNetItem.Count = 1
                                    netClosedPositionsReportDic.Add("U" & itemUserId & "C" & item.PosCurrencyID & "T" & item.PosType, newNetItem)
                                End If

                            Next
                        End If

                        ' Binding runs even when the filtered list is empty, so the bound view is
                        ' refreshed to show no rows.
                        BindClosedPositionsReport()

                    Else
                        'Failed
                        SetNote(CallerForm.lblNote, result.Message, False)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Get Closed Positions Report, Please Try Again Later.", False)
                End If

                ' Re-enables the form's controls on success, failure and empty-reply paths alike,
                ' but only when CallerForm exists.
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
        End If
    End Sub
#End Region

End Module
