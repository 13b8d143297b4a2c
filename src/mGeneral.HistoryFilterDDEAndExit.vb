' Gathers general-purpose helpers used across the application's forms: filtering history records
' by the selected history mode, keeping deposit, withdrawal and credit totals in step when a
' record is deleted, type-ahead row search in Telerik grids, and the version string. It also
' handles DDE server registration, closing the Redis connection before exit or restart, and
' toggling menu and button visibility from feature settings. The history helpers read shared
' module state (systemSettings, vSelectedUser, HistoryTotals) and the FrmHistory menu checkboxes,
' so those must be set up before the helpers are called.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.Reflection
Imports NDde
Imports StackExchange.Redis

Partial Module mGeneral


    Sub BuildAutoArrangeGridviewsObject()
        ' Each line uses VB's second "=" as a comparison, so it stores whether the grid's
        ' AutoSizeColumnsMode is currently Fill; the grids themselves are not changed.
        AutoArrangeGridViews.frmClosedSummary = frmClosedSummary.dgrdClosedSummary.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmHistory = FrmHistory.dgrdHistory.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmLiveTransactions = frmLiveTransactions.dgrdTransactionsLog.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmMarginCall = frmMarginCall.dgrdMarginCall.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmPendingCashRequests = frmPendingCashRequests.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmPendingCreditLoans = frmPendingCreditLoans.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmChattingScreen = frmChattingScreen.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmPendingRoboOrders = frmPendingRoboOrders.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmLiveUsers = FrmLiveUsers.dgrdLiveUsers.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmMailBox = FrmMailBox.dgrdMailbox.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmMarketWatch = FrmMarketWatch.dgrdSymbols.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmNetTrade = frmNetTrade.dgrdNetDeals.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmNews = FrmNews.dgrdNews.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmOpenedSummary = frmOpenedSummary.dgrdOpenedSummary.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmOrders = frmOrders.dgrdOrders.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmReports = FrmReports.dgrdReport.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmTrade = FrmTrade.dgrdOpenPositions.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.FrmAlerts = FrmAlerts.dgrdAlerts.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmCashRequests = frmCashRequests.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        AutoArrangeGridViews.frmCreditLoans = frmCreditLoans.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    ''' <summary>
    ''' shouldAdd is only ever set to True, never reset to False, so the caller must pass in False
    ''' to get a meaningful answer. Positions mode also edits vSelectedUser.HistoryBindingSource
    ''' directly instead of reporting through shouldAdd.
    ''' </summary>
    Public Sub HandleHistoryShouldAddOrRemove(ByVal item As History, Optional ByRef shouldAdd As Boolean = False)
        If systemSettings Is Nothing Then Exit Sub

        ' OrdersAndDeals, and any mode not listed below, leaves shouldAdd unchanged.
        Select Case systemSettings.SelectedHistoryMode
            Case HistoryMode_Enum.OrdersAndDeals

            Case HistoryMode_Enum.Classic
                ' Classic mode accepts a record only when the FrmHistory menu item for its type is
                ' checked; Simple mode below does the same but first calls SetSimpleModeFields.
                If item.HistoryType = History_Enum.Open And FrmHistory.RadMenuItemOpenType.IsChecked Then
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Close And FrmHistory.RadMenuItemCloseType.IsChecked Then
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Entry And FrmHistory.RadMenuItemEntryType.IsChecked Then
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.SLTP And FrmHistory.RadMenuItemSLTPType.IsChecked Then
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Money And FrmHistory.RadMenuItemMoneyType.IsChecked Then
                    shouldAdd = True
                End If
            Case HistoryMode_Enum.Simple
                If item.HistoryType = History_Enum.Open And FrmHistory.RadMenuItemOpenType.IsChecked Then
                    item.SetSimpleModeFields()
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Close And FrmHistory.RadMenuItemCloseType.IsChecked Then
                    item.SetSimpleModeFields()
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Entry And FrmHistory.RadMenuItemEntryType.IsChecked Then
                    item.SetSimpleModeFields()
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.SLTP And FrmHistory.RadMenuItemSLTPType.IsChecked Then
                    item.SetSimpleModeFields()
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Money And FrmHistory.RadMenuItemMoneyType.IsChecked Then
                    item.SetSimpleModeFields()
                    shouldAdd = True
                End If
            Case HistoryMode_Enum.Positions
                If item.HistoryType = History_Enum.Money Then
                    item.SetPositionsModeFields()
                    shouldAdd = True
                ElseIf item.HistoryType = History_Enum.Open Then
                    ' An open record counts as a full position only when Amount equals
                    ' CloseAmount. Any other open record is removed from the grid if it is already
                    ' there, so a partly closed position drops out.
                    If item.Amount = item.CloseAmount Then
                        item.SetPositionsModeFields()
                        ' When the binding source is empty, the whole grid is rebound for the
                        ' current mode instead of adding the single item. The Contains check in
                        ' the other branch stops the same record from being listed twice.
                        If vSelectedUser.HistoryBindingSource.Count = 0 Then
                            BindHistoryGridView(systemSettings.SelectedHistoryMode, False)
                        Else
                            If Not vSelectedUser.HistoryBindingSource.Contains(item) Then vSelectedUser.HistoryBindingSource.Add(item)
                        End If

                        SetHistoryText()
                    Else
                        If vSelectedUser.HistoryBindingSource.Contains(item) Then
                            vSelectedUser.HistoryBindingSource.Remove(item)
                            ' Clearing DataSource after the last removal leaves the grid unbound,
                            ' which sends the next matching record through the rebind path above.
                            If vSelectedUser.HistoryBindingSource.Count = 0 Then vSelectedUser.HistoryBindingSource.DataSource = Nothing
                            SetHistoryText()
                        End If
                    End If
                End If
            Case HistoryMode_Enum.Deals
                If item.HistoryType = History_Enum.Money Or item.HistoryType = History_Enum.Open Or item.HistoryType = History_Enum.Close Then shouldAdd = True
            Case HistoryMode_Enum.Orders
                ' VB's And binds tighter than Or, so this reads as Open, or Close, or an Entry or
                ' SLTP whose comment contains "canceled" or "filled". And and Or do not
                ' short-circuit, so Comment is evaluated for every record here, including Open and
                ' Close records, and must not be Nothing.
                If item.HistoryType = History_Enum.Open Or item.HistoryType = History_Enum.Close _
                Or item.HistoryType = History_Enum.Entry And (item.Comment.ToLower.Contains("canceled") Or item.Comment.ToLower.Contains("filled")) _
                Or item.HistoryType = History_Enum.SLTP And (item.Comment.ToLower.Contains("canceled") Or item.Comment.ToLower.Contains("filled")) Then
                    item.SetOrdersModeFields()
                    shouldAdd = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The subtracted amount is the one recorded in TransactionsDic under the record's id, not a
    ''' value read from the record itself. For example, a "Deposit" record whose id maps to 500
    ''' lowers TotalDeposits by 500 and drops the entry, so a second call with the same record does
    ''' nothing. Types other than the five listed are ignored.
    ''' </summary>
    Sub DeleteHistoryTotal(ByVal item As History)
        If HistoryTotals IsNot Nothing Then
            If item.Type.ToLower = "deposit" Then
                If HistoryTotals.TransactionsDic.ContainsKey(item.id) Then
                    HistoryTotals.TotalDeposits -= HistoryTotals.TransactionsDic(item.id)
                    HistoryTotals.TransactionsDic.Remove(item.id)
                End If
            ElseIf item.Type.ToLower = "withdrawal" Then
                If HistoryTotals.TransactionsDic.ContainsKey(item.id) Then
                    HistoryTotals.TotalWithdrawals -= HistoryTotals.TransactionsDic(item.id)
                    HistoryTotals.TransactionsDic.Remove(item.id)
                End If
            ElseIf item.Type.ToLower = "adjustment" Then
                If HistoryTotals.TransactionsDic.ContainsKey(item.id) Then
                    HistoryTotals.TotalAdjustments -= HistoryTotals.TransactionsDic(item.id)
                    HistoryTotals.TransactionsDic.Remove(item.id)
                End If
            ElseIf item.Type.ToLower = "creditin" Then
                If HistoryTotals.TransactionsDic.ContainsKey(item.id) Then
                    HistoryTotals.TotalCreditIn -= HistoryTotals.TransactionsDic(item.id)
                    HistoryTotals.TransactionsDic.Remove(item.id)
                End If
            ElseIf item.Type.ToLower = "creditout" Then
                If HistoryTotals.TransactionsDic.ContainsKey(item.id) Then
                    HistoryTotals.TotalCreditOut -= HistoryTotals.TransactionsDic(item.id)
                    HistoryTotals.TransactionsDic.Remove(item.id)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Type-ahead search: letter keys build a prefix, and the next row whose column value starts
    ''' with it becomes current. The caller keeps typedChars between keystrokes by reference.
    ''' </summary>
    Sub SearchIntoGridViewWhenKeyDown(ByVal dgrd As RadGridView, ByVal searchTimer As Timer, ByRef typedChars As String, ByVal sender As Object, ByVal e As KeyEventArgs, ByVal columnName As String)
        ' reset
        If dgrd.RowCount = 0 OrElse e.KeyCode < Keys.A OrElse e.KeyCode > Keys.Z OrElse dgrd.SelectedRows.Count = 0 Then
            typedChars = String.Empty
            Exit Sub
        End If
        ' Ctrl combinations such as Ctrl+C clear the prefix and are not used for searching.
        If e.Control Then
            typedChars = String.Empty
            Exit Sub
        End If

        ' Pressing the same single letter again keeps the prefix unchanged, so repeated presses
        ' step through rows with that initial. With typedChars "B", another B stays "B" and finds
        ' the next "B..." row after the current one, because the current row is skipped.
        If Not typedChars.Equals(e.KeyCode.ToString) Then typedChars += e.KeyCode.ToString

        ' Stop followed by Start restarts the timer's interval on every accepted keystroke.
        searchTimer.Stop()
        searchTimer.Start()

        Dim currentIndex As Integer = dgrd.SelectedRows(0).Index
        Dim nIndex As Integer = FindMatchingItemInRange(dgrd, currentIndex, dgrd.Rows.Count - 1, typedChars, columnName)

        ' This wraps around to rows above the current one. When the current index is 0, the range
        ' 0 to -1 is empty and nIndex stays -1.
        If nIndex = -1 Then
            ' restart from beginning
            nIndex = FindMatchingItemInRange(dgrd, 0, currentIndex - 1, typedChars, columnName)
        End If

        If nIndex > -1 Then
            dgrd.Rows(nIndex).IsCurrent = True
            dgrd.Rows(nIndex).EnsureVisible()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first row index from min to max whose cell in columnName starts with typedChars,
    ''' compared case-insensitively with the invariant culture. The currently selected row and empty
    ''' cells never match, and -1 means no match was found.
    ''' </summary>
    Private Function FindMatchingItemInRange(ByVal dgrd As RadGridView, ByVal min As Integer, ByVal max As Integer, ByRef typedChars As String, ByVal columnName As String) As Integer
        For i As Integer = min To max
            If dgrd.SelectedRows(0).Index <> i AndAlso dgrd.Rows(i).Cells(columnName).Value IsNot Nothing _
            AndAlso dgrd.Rows(i).Cells(columnName).Value.ToString.StartsWith(typedChars.ToString, True, Globalization.CultureInfo.InvariantCulture) Then
                Return i
            End If
        Next

        Return -1
    End Function

    Public ReadOnly Property AssemblyVersion() As String
        Get
            Dim currentVersion As Version = Assembly.GetExecutingAssembly().GetName().Version
            Return currentVersion.Major & "." & currentVersion.Minor & "." & currentVersion.Build
        End Get
    End Property

    Public Sub RegisterDDEServer()
        If EnableDDEServer Then
            ' Creation and registration run on a background task that is started but not awaited,
            ' so this method returns before registration finishes. Failures are logged rather than
            ' passed back to the caller.
            Dim t As New Task(Sub()
                                  Try
                                      ' The server object is created only once with the service
                                      ' name "ARK" and then reused. The IsRegistered check makes
                                      ' repeated calls harmless.
                                      If DDEServerObj Is Nothing Then DDEServerObj = New ARKDDEServer("ARK")

                                      If Not DDEServerObj.IsRegistered Then DDEServerObj.Register()
                                  Catch ex As Exception
                                      AddLog(ex.Message, LogType_Enum._Error, ex)
                                  End Try
                              End Sub)
            t.Start()
        End If
    End Sub


    Public Sub UnRegisterDDEServer()
        ' The registration check runs on the calling thread, while Unregister itself runs later on
        ' a task.
        If DDEServerObj IsNot Nothing AndAlso DDEServerObj.IsRegistered Then
            Dim t As New Task(Sub()
                                  Try
                                      DDEServerObj.Unregister()
                                  Catch ex As Exception
                                      AddLog(ex.Message, LogType_Enum._Error, ex)
                                  End Try
                              End Sub)
            t.Start()
        End If
    End Sub

    Public Sub DestroyRedisConnection()
        If connection IsNot Nothing Then
            ' StackExchange.Redis Close(True) lets outstanding commands complete before closing.
            ' Setting the field to Nothing makes later calls do nothing.
            connection.Close(True)
            connection = Nothing
        End If
    End Sub

    Public Sub ExitApplication()
        Try
            ' The Redis connection is closed before Application.Exit, so it does not outlive the
            ' forms. Any error is logged with this method's name instead of being thrown.
            DestroyRedisConnection()
            Application.Exit()
        Catch ex As Exception
            AddLog($"{MethodInfo.GetCurrentMethod().Name}: {ex.Message}", LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub RestartApplication()
        DestroyRedisConnection()
        ' Unlike ExitApplication, an exception here is not caught.
        Application.Restart()
    End Sub

    Public Sub ShowHideMarketOrderHistoryItems()
        ' EnableRobo controls the market order history report entry in all three menus together.
        ' Collapsed also removes the items from the menu layout.
        If EnableRobo Then
            FrmReports.RadMenuItemMarketOrderHistoryReport.Visibility = ElementVisibility.Visible
            frmMDI.RadMenuItemMarketOrderHistoryReport.Visibility = ElementVisibility.Visible
            frmMDI.RadMenuItemStartMenuMarketOrderHistoryReport.Visibility = ElementVisibility.Visible
        Else
            FrmReports.RadMenuItemMarketOrderHistoryReport.Visibility = ElementVisibility.Collapsed
            frmMDI.RadMenuItemMarketOrderHistoryReport.Visibility = ElementVisibility.Collapsed
            frmMDI.RadMenuItemStartMenuMarketOrderHistoryReport.Visibility = ElementVisibility.Collapsed
        End If
    End Sub

    Public Sub ShowHideDepositFields()
        ' The deposit button is shown only when an online deposit URL is configured, meaning the
        ' URL is neither Nothing nor empty.
        If Not String.IsNullOrEmpty(OnlineDepositURL) Then
            frmMDI.btnElementeDeposit.Visibility = ElementVisibility.Visible
        Else
            frmMDI.btnElementeDeposit.Visibility = ElementVisibility.Collapsed
        End If
    End Sub

End Module
