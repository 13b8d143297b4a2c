' Fetches one user's account history for a date range and, for statements, adds that user's
' section to a statement HTML document that persists between calls. The flow is: request the
' history, fill the financial-standings part, sort the records into closed, open and pending
' groups, load the live open positions, then write each non-empty group as a table between the
' policy header and footer. The code shares module-level state (HistoryTotals, StatementHTML,
' StatementFSHTML, CurrentStatementIndex, usersDictionary, clientGenericPoliciesDicc), so
' successive calls add to the same document. Every call, statement or not, ends by passing the raw
' result to a HistoryCallback through the calling form.
Imports System.Collections.Concurrent
Imports System.Net.Http
Imports CyteTro.General
Imports Newtonsoft.Json
Imports StackExchange.Redis
Imports System.IO.Compression
Imports Microsoft.VisualBasic.FileIO
Imports System.Resources
Imports System.Security
Imports System.Web

Partial Module mServer

#Region "History"
    ''' <summary>
    ''' Statement output is built only when isStatementHistory is set and the history request
    ''' succeeded. The callback at the end runs in every case, including when getHistory is Nothing
    ''' or unsuccessful.
    ''' </summary>
    Async Function CallGetHistory(ByVal UserId As Long, ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal isStatementHistory As Boolean, ByVal isHideOrdersFromStatement As Boolean, ByVal CallerForm As Form) As Task
        HistoryTotals = Nothing
        ' HistoryTotals is replaced on every call, so totals from an earlier user or range never
        ' carry over.
        HistoryTotals = New MoneyTotals(True)
        Dim getHistory = Await _LannoVia.TradingService.GetHistoryAsync(UserId, fromDate, toDate)
        If isStatementHistory AndAlso Not getHistory Is Nothing AndAlso getHistory.Success Then

            ' A range that reaches the present uses the live financial standings. A range that
            ' ends in the past uses a stored snapshot from the toDate day.
            If toDate >= AppNow() Then
                Dim financialStandings = Await _LannoVia.TradingService.GetFinancialStandingsAsync(UserId)
                If Not financialStandings Is Nothing AndAlso Not financialStandings.Data Is Nothing AndAlso financialStandings.Success Then
                    FillFSStatementHTML(Nothing, financialStandings.Data)
                End If
            Else
                Dim FSTime = New List(Of Long)
                FSTime.Add(UserId)
                ' The window covers the whole calendar day of toDate. For example, a toDate of
                ' 15:30 on some day queries from 00:00:00 to 23:59:59 of that same day.
                Dim financialStandingsHistory = Await _LannoVia.FSService.GetFinancialStandingsHistoryReportAsync(FSTime, New DateTime(toDate.Year, toDate.Month, toDate.Day, 0, 0, 0), New DateTime(toDate.Year, toDate.Month, toDate.Day, 23, 59, 59))
                ' An empty snapshot list falls back to live standings. A non-empty list with
                ' Success false fills nothing and has no fallback.
                If Not financialStandingsHistory Is Nothing AndAlso Not financialStandingsHistory.Data Is Nothing AndAlso financialStandingsHistory.Data.Count > 0 Then
                    If financialStandingsHistory.Success Then
                        ' When a day has several snapshots, the one with the latest CreatedDate is
                        ' used.
                        FillFSStatementHTML(financialStandingsHistory.Data.OrderBy(Function(x) x.CreatedDate).Last, Nothing)
                    End If
                Else
                    Dim financialStandings = Await _LannoVia.TradingService.GetFinancialStandingsAsync(UserId)
                    If Not financialStandings Is Nothing AndAlso Not financialStandings.Data Is Nothing AndAlso financialStandings.Success Then
                        FillFSStatementHTML(Nothing, financialStandings.Data)
                    End If
                End If
            End If
            Dim sortedHistory = New Dictionary(Of String, History)()
            ' The key combines id and HistoryType, so records that share an id but differ in type
            ' stay separate. ToDictionary throws if two records produce the same key. Entries are
            ' inserted in ascending DateTime order.
            If Not getHistory.Data Is Nothing Then sortedHistory = getHistory.Data.OrderBy(Function(x) x.DateTime).ToDictionary(Function(x) GetHistoryKey(x.id, x.HistoryType))
            Dim ClosedHistory = New Dictionary(Of String, History)
            Dim OpenedHistory = New Dictionary(Of String, History)
            Dim PendingHistory = New Dictionary(Of String, History)
            Dim ClosedOpenPositionAmounts = New Dictionary(Of String, Decimal)
            Dim floatingOpenPositions = New Dictionary(Of Long, GetOpenPositionsResult)
            Dim GetOpenedPositionsAsync = Await _LannoVia.TradingService.GetOpenPositionsAsync(UserId)
            If Not GetOpenedPositionsAsync Is Nothing AndAlso Not GetOpenedPositionsAsync.Data Is Nothing AndAlso GetOpenedPositionsAsync.Success Then
                ' Keyed by TicketId, so ToDictionary throws if the service returns the same ticket
                ' twice.
                floatingOpenPositions = GetOpenedPositionsAsync.Data.ToDictionary(Function(x) x.TicketId)
            End If
            For Each item In sortedHistory
                ' The closed section takes Close and Money records plus Entry and SLTP orders
                ' whose comment contains "canceled" or "filled". ToLower makes that match
                ' case-insensitive.
                If (item.Value.HistoryType = History_Enum.Close) Or (item.Value.HistoryType = History_Enum.Money) Or (item.Value.HistoryType = History_Enum.Entry AndAlso (item.Value.Comment.ToLower.Contains("canceled") Or item.Value.Comment.ToLower.Contains("filled"))) Or (item.Value.HistoryType = History_Enum.SLTP AndAlso (item.Value.Comment.ToLower.Contains("canceled") Or item.Value.Comment.ToLower.Contains("filled"))) Then
                    ClosedHistory.Add(item.Key, item.Value)
                End If
                ' An Open record belongs in the open table when part of it is still open. For
                ' example, Amount 10 and CloseAmount 4 qualifies; Amount 10 and CloseAmount 10
                ' does not.
                If (item.Value.HistoryType = History_Enum.Open AndAlso item.Value.Amount > item.Value.CloseAmount) Then
                    OpenedHistory.Add(item.Key, item.Value)
                End If
                If Not isHideOrdersFromStatement Then
                    ' Entry and SLTP orders without those words count as pending. They are dropped
                    ' entirely when isHideOrdersFromStatement is set.
                    If (item.Value.HistoryType = History_Enum.Entry AndAlso (Not item.Value.Comment.ToLower.Contains("canceled") And Not item.Value.Comment.ToLower.Contains("filled"))) Or (item.Value.HistoryType = History_Enum.SLTP AndAlso (Not item.Value.Comment.ToLower.Contains("canceled") And Not item.Value.Comment.ToLower.Contains("filled"))) Then
                        PendingHistory.Add(item.Key, item.Value)
                    End If
                End If
                ' Adds up, per OpenPositionId, how much was closed by Close records inside this
                ' range. For example, two closes of 3 and 2 against position "77" give 5. The
                ' second pass compares against these sums.
                If (item.Value.HistoryType = History_Enum.Close AndAlso Not item.Value.OpenPositionId = "") Then
                    If ClosedOpenPositionAmounts.ContainsKey(item.Value.OpenPositionId) Then
                        ClosedOpenPositionAmounts(item.Value.OpenPositionId) += item.Value.CloseAmount
                    Else
                        ClosedOpenPositionAmounts.Add(item.Value.OpenPositionId, item.Value.CloseAmount)
                    End If
                End If
            Next
            ' This pass needs the sums from the first loop to be complete. It looks at Open
            ' records that are fully closed now.
            For Each item In sortedHistory
                If item.Value.HistoryType = History_Enum.Open AndAlso Not OpenedHistory.ContainsKey(item.Key) Then
                    ' The position id is converted with CStr so it matches the string
                    ' OpenPositionId used as the key in ClosedOpenPositionAmounts.
                    If ClosedOpenPositionAmounts.ContainsKey(CStr(item.Value.id)) Then
                        ' The record is kept and starred when more was closed overall than inside
                        ' the range. For example, CloseAmount 10 against in-range closes of 5 is
                        ' shown; in-range closes of 10 hide it.
                        If item.Value.CloseAmount > ClosedOpenPositionAmounts(CStr(item.Value.id)) Then
                            item.Value.shouldAddStarInStatement = True
                            OpenedHistory.Add(item.Key, item.Value)
                        End If
                    Else
                        ' The position was fully closed but no closing record falls in the range,
                        ' so it is still shown as open, with a star.
                        item.Value.shouldAddStarInStatement = True
                        OpenedHistory.Add(item.Key, item.Value)
                    End If
                End If
            Next
            Dim statementHeader As String = ""
            Dim statementFooter As String = ""
            Dim currentUser As User = Nothing
            If Not usersDictionary Is Nothing AndAlso usersDictionary.ContainsKey(UserId) Then
                currentUser = usersDictionary(UserId)
            End If
            ' The header and footer stay empty strings unless both the user and that user's
            ' generic policy are found.
            If Not currentUser Is Nothing AndAlso Not clientGenericPoliciesDicc Is Nothing AndAlso clientGenericPoliciesDicc.ContainsKey(currentUser.GenericPolicyId) Then
                statementHeader = clientGenericPoliciesDicc(currentUser.GenericPolicyId).StatementHeader
                statementFooter = clientGenericPoliciesDicc(currentUser.GenericPolicyId).StatementFooter
                currentUser = Nothing
            End If
            ' StatementFSHTML is tested after the FillFSStatementHTML calls above. A user with no
            ' rows and no standings adds nothing to the document, apart from the index increment
            ' below.
            If ClosedHistory.Count > 0 Or OpenedHistory.Count > 0 Or PendingHistory.Count > 0 Or floatingOpenPositions.Count > 0 Or StatementFSHTML <> "" Then
                ' The document is set up before the first section, even when earlier users had
                ' none.
                If CurrentStatementIndex = 0 OrElse StatementHTML = "" Then
                    InitializeStatementHTML()
                End If
                StartUserStatement(UserId, fromDate, toDate, statementHeader)
                AddStatementHeader(statementHeader)
                If ClosedHistory.Count > 0 Then
                    ' Several column labels swap between premium and commission wording depending
                    ' on CommissionAsPremium.
                    CreateStatementHTMLTable(New List(Of String) From {My.Resources.GeneralStrings.Time, My.Resources.GeneralStrings.Type, My.Resources.GeneralStrings.TicketId, My.Resources.GeneralStrings.Script, My.Resources.GeneralStrings.Amount, My.Resources.GeneralStrings.TypeDetail, My.Resources.GeneralStrings.OpenTime, My.Resources.GeneralStrings.OpenPrice, My.Resources.GeneralStrings.ClosePrice, IIf(CommissionAsPremium, My.Resources.GeneralStrings.ADRFAJ, My.Resources.GeneralStrings.DPWDAJ), IIf(CommissionAsPremium, My.Resources.GeneralStrings.Premium, My.Resources.GeneralStrings.Commission), IIf(CommissionAsPremium, My.Resources.GeneralStrings.OpenPremium, My.Resources.GeneralStrings.OpenCommission), IIf(CommissionAsPremium, My.Resources.GeneralStrings.TotalMarketDifference, My.Resources.GeneralStrings.TotalPnl), My.Resources.GeneralStrings.Comment}, My.Resources.GeneralStrings.ClosedTransactions)
                    Dim ClosedTransactionsTotals As New StatementTotal
                    Dim shouldPrintNote = False
                    For Each item In ClosedHistory.Values
                        ' The Close is starred when its Open record is not among this range's
                        ' history, meaning the position was opened outside the range. Any such row
                        ' also adds one explanatory note below the table.
                        If item.HistoryType = History_Enum.Close AndAlso Not item.OpenPositionId = "" AndAlso Not sortedHistory.ContainsKey(GetHistoryKey(CLng(item.OpenPositionId), History_Enum.Open)) Then
                            item.shouldAddStarInStatement = True
                            shouldPrintNote = True
                        End If
                        ' Each row adds to ClosedTransactionsTotals, which then supplies the total
                        ' row.
                        AddStatementHTMLRow(item, StatementTableType.ClosedTransactions, ClosedTransactionsTotals)
                    Next
                    AddTransactionsTotalRow(StatementTableType.ClosedTransactions, ClosedTransactionsTotals)
                    CloseStatementHTMLTable()
                    If shouldPrintNote Then
                        AddNoteIntoStatement(My.Resources.GeneralStrings.OpenPositionForThisCloseItemIsNotWithinRequestedPeriod)
                    End If
                    ClosedTransactionsTotals = Nothing
                End If
                If OpenedHistory.Count > 0 Then
                    CreateStatementHTMLTable(New List(Of String) From {My.Resources.GeneralStrings.TicketId, My.Resources.GeneralStrings.Time, My.Resources.GeneralStrings.TypeDetail, My.Resources.GeneralStrings.Amount, My.Resources.GeneralStrings.Script, My.Resources.GeneralStrings.Price, My.Resources.GeneralStrings.SL, My.Resources.GeneralStrings.TP, My.Resources.GeneralStrings.CurrentPrice, IIf(CommissionAsPremium, My.Resources.GeneralStrings.Premium, My.Resources.GeneralStrings.Commission), IIf(CommissionAsPremium, My.Resources.GeneralStrings.TotalMarketDifference, My.Resources.GeneralStrings.TotalPnl), My.Resources.GeneralStrings.Value, My.Resources.GeneralStrings.Comment}, My.Resources.GeneralStrings.OpenedDeals)
                    Dim OpenedTransactionsTotals = New StatementTotal
                    Dim addStar = False
                    For Each item In OpenedHistory.Values
                        ' Stars are set by the second classification pass. One starred row is
                        ' enough to add the note after the table.
                        If item.shouldAddStarInStatement Then
                            addStar = True
                        End If
                        AddStatementHTMLRow(item, StatementTableType.OpenPositions, OpenedTransactionsTotals)
                    Next
                    AddTransactionsTotalRow(StatementTableType.OpenPositions, OpenedTransactionsTotals)
                    CloseStatementHTMLTable()
                    If addStar Then
                        AddNoteIntoStatement(My.Resources.GeneralStrings.ThisItemIsCurrentlyFullyClosedButItsShownSince)
                    End If
                    OpenedTransactionsTotals = Nothing
                End If
                If floatingOpenPositions.Count > 0 Then
                    CreateStatementHTMLTable(New List(Of String) From {My.Resources.GeneralStrings.TicketId, My.Resources.GeneralStrings.Time, My.Resources.GeneralStrings.TypeDetail, My.Resources.GeneralStrings.Amount, My.Resources.GeneralStrings.Script, My.Resources.GeneralStrings.Price, My.Resources.GeneralStrings.SL, My.Resources.GeneralStrings.TP, My.Resources.GeneralStrings.CurrentPrice, IIf(CommissionAsPremium, My.Resources.GeneralStrings.Premium, My.Resources.GeneralStrings.Commission), IIf(CommissionAsPremium, My.Resources.GeneralStrings.TotalMarketDifference, My.Resources.GeneralStrings.TotalPnl), My.Resources.GeneralStrings.Value, My.Resources.GeneralStrings.Comment}, My.Resources.GeneralStrings.CurrentOpenedDeals)
                    Dim FloatingTransactionsTotals = New StatementTotal
                    For Each item In floatingOpenPositions.Values
                        ' Each live position is copied into a History with only the listed fields
                        ' set, so the same row writer can render it. All other fields keep their
                        ' defaults.
                        AddStatementHTMLRow(New History With {.id = item.TicketId, .CurrencyId = item.PosCurrencyId, .Amount = item.PosAmount, .CloseAmount = item.PosClosedAmount, .DateTime = item.PosDate, .Type = item.PosType.ToString, .OpenPrice = item.PosPrice, .Commission = item.OpenCommission, .Comment = item.PosComment}, StatementTableType.FloatingOpenPositions, FloatingTransactionsTotals)
                    Next
                    AddTransactionsTotalRow(StatementTableType.FloatingOpenPositions, FloatingTransactionsTotals)
                    CloseStatementHTMLTable()
                    FloatingTransactionsTotals = Nothing
                End If
                If PendingHistory.Count > 0 Then
                    CreateStatementHTMLTable(New List(Of String) From {My.Resources.GeneralStrings.OrderId, My.Resources.GeneralStrings.Type, My.Resources.GeneralStrings.TypeDetail, My.Resources.GeneralStrings.Amount, My.Resources.GeneralStrings.Script, My.Resources.GeneralStrings.Price, My.Resources.GeneralStrings.SL, My.Resources.GeneralStrings.TP, My.Resources.GeneralStrings.Time, My.Resources.GeneralStrings.Comment}, My.Resources.GeneralStrings.PendingOrders)
                    For Each item In PendingHistory.Values
                        ' Pending orders get no totals object and no total row.
                        AddStatementHTMLRow(item, StatementTableType.PendingOrders)
                    Next
                    CloseStatementHTMLTable()
                End If
                If StatementFSHTML <> "" Then
                    AddFSStatementHTML()
                End If
                AddStatementFooter(statementFooter)
            End If
            ' The index advances for every successful statement request, even when nothing was
            ' written. After the first user, the initialization check above therefore depends on
            ' StatementHTML being empty.
            CurrentStatementIndex += 1
        End If
        ' The callback gets the unfiltered history result and the request parameters. It runs
        ' through CallerForm.InvokeIfRequired whether or not a statement was built.
        CallerForm.InvokeIfRequired(Sub()
                                        Call New HistoryCallback With {.data = getHistory, .isStatement = isStatementHistory, .qUserId = UserId, .fromDate = fromDate, .toDate = toDate}.ProcessResult()
                                    End Sub)
    End Function

#End Region

End Module
