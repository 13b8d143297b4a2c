' Keeps the module's shared in-memory state consistent with the windows that display it. Currency
' renames and parent-name changes are pushed into every currency-policy dictionary, and renames
' also reach the summary records. Each dock host's title is rebuilt as a resource label followed
' by the current count in parentheses. Summary and cash-request adders store a record in its
' dictionary first, then either bind the whole grid or append one row and refresh the title. The
' remaining helpers build history and order keys, pick filter start dates, and map enum members to
' and from display labels, swapping some labels when CommissionAsPremium is set.
Imports CyteTro.General
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports StackExchange.Redis
Imports System.Reflection
Imports System.ComponentModel

Partial Module mGeneral

    ''' <summary>
    ''' Walks the five currency-policy dictionaries, skipping any that is Nothing. Only entries that
    ''' already hold currencyId are changed; a policy without that currency gets no new entry.
    ''' </summary>
    Public Sub ChangeParentNamesInCurrenciesPolicies(currencyId As Long, parentName As String)

        If clientCurrenciesPoliciesDicc IsNot Nothing Then
            For Each currentPolicy As ClientCurrenciesPolicy In clientCurrenciesPoliciesDicc.Values
                If currentPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
                    currentPolicy.CurrenciesPropsDic(currencyId).ParentName = parentName
                End If
            Next
        End If

        If dealerCurrenciesPoliciesDicc IsNot Nothing Then
            For Each currentPolicy As DealerCurrenciesPolicy In dealerCurrenciesPoliciesDicc.Values
                If currentPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
                    currentPolicy.CurrenciesPropsDic(currencyId).ParentName = parentName
                End If
            Next
        End If

        If roboDealerPoliciesDicc IsNot Nothing Then
            For Each currentPolicy As RoboDealerPolicy In roboDealerPoliciesDicc.Values
                If currentPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
                    currentPolicy.CurrenciesPropsDic(currencyId).ParentName = parentName
                End If
            Next
        End If

        If AccountCopierPoliciesDicc IsNot Nothing Then
            For Each currentPolicy As AccountCopierPolicy In AccountCopierPoliciesDicc.Values
                If currentPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
                    currentPolicy.CurrenciesPropsDic(currencyId).ParentName = parentName
                End If
            Next
        End If

        If AgentCommissionPoliciesDicc IsNot Nothing Then
            For Each currentPolicy As AgentCommissionPolicy In AgentCommissionPoliciesDicc.Values
                If currentPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
                    currentPolicy.CurrenciesPropsDic(currencyId).ParentName = parentName
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs only while the system is not finalizing and no user is selected (UserId zero or below).
    ''' A nonzero lastSelectedUserId still present in usersDictionary is preferred. Otherwise a
    ''' client login falls back to selecting its own account. If neither case applies, nothing is
    ''' selected.
    ''' </summary>
    Public Sub SelectSavedUser(callerForm As Form)

        If Not finalizingSystem AndAlso vSelectedUser.UserId <= 0 Then

            If lastSelectedUserId AndAlso usersDictionary.ContainsKey(lastSelectedUserId) Then

                SelectUser(lastSelectedUserId, True, False, callerForm)

            ElseIf loggedUserTypeID = UsersTypes_Enum.Client And usersDictionary.ContainsKey(loggedUserID) Then

                SelectUser(loggedUserID, True, False, callerForm)

            End If
        End If

    End Sub

    ''' <summary>
    ''' The key joins the id and the enum's numeric value with a dash. For example, id 42 with a
    ''' member whose value is 3 gives "42-3", so equal ids of different history types stay distinct.
    ''' </summary>
    Public Function GetHistoryKey(historyId As Long, historyType As History_Enum) As String
        Return historyId & "-" & CStr(historyType)
    End Function

    ''' <summary>
    ''' Same scheme as GetHistoryKey, using the order's id and numeric order type.
    ''' </summary>
    Public Function GetOrderKey(order As Order) As String
        Return order.OrderId & "-" & CStr(order.OrderType)
    End Function

    ''' <summary>
    ''' Copies the new name into every policy entry for this currency, unlike
    ''' ChangeParentNamesInCurrenciesPolicies without a Nothing check on the dictionaries. The
    ''' summary dictionaries are looked up by the id's string form.
    ''' </summary>
    Public Sub UpdateScriptNameInSystem(currency As Currency)

        For Each currentPolicy As ClientCurrenciesPolicy In clientCurrenciesPoliciesDicc.Values
            If currentPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then
                currentPolicy.CurrenciesPropsDic(currency.CurrencyId).CurrencyName = currency.CurrencyName
            End If
        Next

        For Each currentPolicy As DealerCurrenciesPolicy In dealerCurrenciesPoliciesDicc.Values
            If currentPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then
                currentPolicy.CurrenciesPropsDic(currency.CurrencyId).CurrencyName = currency.CurrencyName
            End If
        Next

        For Each currentPolicy As RoboDealerPolicy In roboDealerPoliciesDicc.Values
            If currentPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then
                currentPolicy.CurrenciesPropsDic(currency.CurrencyId).CurrencyName = currency.CurrencyName
            End If
        Next

        For Each currentPolicy As AccountCopierPolicy In AccountCopierPoliciesDicc.Values
            If currentPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then
                currentPolicy.CurrenciesPropsDic(currency.CurrencyId).CurrencyName = currency.CurrencyName
            End If
        Next

        For Each currentPolicy As AgentCommissionPolicy In AgentCommissionPoliciesDicc.Values
            If currentPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then
                currentPolicy.CurrenciesPropsDic(currency.CurrencyId).CurrencyName = currency.CurrencyName
            End If
        Next

        If openedSummaryDic.ContainsKey(currency.CurrencyId.ToString) Then openedSummaryDic(currency.CurrencyId.ToString).CurrencyName = currency.CurrencyName
        If closedSummaryDic.ContainsKey(currency.CurrencyId.ToString) Then closedSummaryDic(currency.CurrencyId.ToString).CurrencyName = currency.CurrencyName

        ' Raised only after all stored copies carry the new name, so anything reacting to the
        ' event reads updated data.
        currency.RaiseNameChanged(currency.CurrencyName)

    End Sub

#Region "Dashboard"

    ''' <summary>
    ''' Each setter below follows one pattern: it is skipped when its host window is Nothing, and
    ''' otherwise the title becomes the label plus the count. With three open summaries, for
    ''' example, this one shows the OpenedSummary text followed by " (3)".
    ''' </summary>
    Public Sub SetOpenedSummaryText()

        If frmMDI.openedSummaryHost IsNot Nothing Then frmMDI.openedSummaryHost.Text = My.Resources.GeneralStrings.OpenedSummary & " (" & openedSummaryDic.Count & ")"

    End Sub

    Public Sub SetClosedSummaryText()

        If frmMDI.closedSummaryHost IsNot Nothing Then frmMDI.closedSummaryHost.Text = My.Resources.GeneralStrings.ClosedSummary & " (" & closedSummaryDic.Count & ")"

    End Sub

    Public Sub SetPendingCashRequestsText()

        If frmMDI.pendingCashRequestsHost IsNot Nothing Then frmMDI.pendingCashRequestsHost.Text = My.Resources.GeneralStrings.PendingCashRequests & " (" & pendingCashRequestsDic.Count & ")"

    End Sub

    Public Sub SetPendingCreditLoansText()

        If frmMDI.pendingCreditLoansHost IsNot Nothing Then frmMDI.pendingCreditLoansHost.Text = My.Resources.GeneralStrings.PendingCreditLoans & " (" & pendingCreditLoansDic.Count & ")"

    End Sub

    Public Sub SetChattingText()
        If frmMDI.chattingHost IsNot Nothing Then

            frmMDI.chattingHost.Text = My.Resources.GeneralStrings.Chatting & " (" & chattingDic.Count & ")"
        End If
    End Sub

    Public Sub SetPendingRoboOrdersText()
        If frmMDI.pendingRoboOrdersHost IsNot Nothing Then

            frmMDI.pendingRoboOrdersHost.Text = My.Resources.GeneralStrings.PendingRoboOrders & " (" & pendingRoboOrdersDic.Count & ")"
        End If
    End Sub

    Public Sub SetLiveTransactionsText()
        If frmMDI.transactionsLogHost IsNot Nothing Then

            ' Counts rows in the binding source rather than a dictionary, so the number matches
            ' what the grid holds.
            frmMDI.transactionsLogHost.Text = My.Resources.GeneralStrings.LiveTransactions & " (" & LiveTransactionsBindingSource.Count & ")"
        End If
    End Sub

    Public Sub SetMarginCallText()
        If frmMDI.marginCallHost IsNot Nothing Then

            frmMDI.marginCallHost.Text = My.Resources.GeneralStrings.MarginCall & " (" & MarginCallBindingSource.Count & ")"
        End If
    End Sub

    Public Sub SetTradeText()
        If frmMDI.tradeHost IsNot Nothing Then
            ' Counts are taken from the selected user, so the title follows whichever account is
            ' selected.
            frmMDI.tradeHost.Text = My.Resources.GeneralStrings.Deals & " (" & vSelectedUser.OpenPositionsDic.Count & ")"
        End If
    End Sub

    Public Sub SetAlertsText()

        ' An exception raised while reading the count or setting the title is logged under this
        ' method's name and not rethrown. The setters below that use Try follow the same pattern.
        Try

            If frmMDI.alertsHost IsNot Nothing Then frmMDI.alertsHost.Text = My.Resources.GeneralStrings.Alerts & " (" & vSelectedUser.PriceAlertsDic.Count & ")"

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub SetMailboxText()

        Try
            If frmMDI.mailBoxHost IsNot Nothing Then frmMDI.mailBoxHost.Text = My.Resources.GeneralStrings.Mailbox & " (" & mailsDic.Count & ")"
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub SetNewsText()

        Try

            If frmMDI.newsHost IsNot Nothing Then frmMDI.newsHost.Text = My.Resources.GeneralStrings.News & " (" & NewsDic.Count & ")"

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub SetCashRequestsText()
        Try

            If frmMDI.cashrequestsHost Is Nothing Then Exit Sub
            frmMDI.cashrequestsHost.Text = My.Resources.GeneralStrings.CashRequests & " (" & vSelectedUser.CashRequestsDic.Count & ")"

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub SetCreditLoansText()
        Try

            If frmMDI.creditLoansHost Is Nothing Then Exit Sub
            frmMDI.creditLoansHost.Text = My.Resources.GeneralStrings.CreditLoans & " (" & vSelectedUser.CreditLoansDic.Count & ")"

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region


    Public Sub SetLiveUsersText()

        If frmMDI.liveUsersHost IsNot Nothing Then frmMDI.liveUsersHost.Text = My.Resources.GeneralStrings.LiveUsers & " (" & LiveUsersBindingSource.Count & ")"

    End Sub

    ''' <summary>
    ''' The count is whatever the caller passes, so calling with no argument shows " (0)".
    ''' </summary>
    Public Sub SetReportsText(Optional count As Integer = 0)

        If frmMDI.reportsHost IsNot Nothing Then frmMDI.reportsHost.Text = My.Resources.GeneralStrings.Reports & " (" & count & ")"

    End Sub

    Public Sub SetHistoryText()
        If frmMDI.historyHost IsNot Nothing Then

            frmMDI.historyHost.Text = My.Resources.GeneralStrings.History & " (" & vSelectedUser.HistoryBindingSource.Count & ")"
        End If
    End Sub

    Public Sub SetOrdersText()
        If frmMDI.entryOrdersHost IsNot Nothing Then

            frmMDI.entryOrdersHost.Text = My.Resources.GeneralStrings.Orders & " (" & vSelectedUser.OrdersDic.Count & ")"
        End If
    End Sub

    Public Sub SetMWText()

        ' Only symbols flagged IsShown are counted, not every entry in symbolsDic.
        If frmMDI.marketWatchHost IsNot Nothing Then frmMDI.marketWatchHost.Text = My.Resources.GeneralStrings.Quotes & " (" & (From Currency In symbolsDic.Values Where Currency.IsShown).Count & ")"

    End Sub


    ''' <summary>
    ''' Returns early unless both navigator nodes exist, so the three titles are updated together or
    ''' not at all.
    ''' </summary>
    Public Sub SetNavigatorText()

        If frmMDI.navigatorHost IsNot Nothing Then
            If frmNavigator.ClientsNode Is Nothing Then Exit Sub
            If frmNavigator.DealersNode Is Nothing Then Exit Sub

            ' Departments are counted with dealers, and offices are counted with clients.
            Dim dealersCount As Integer = (From user As User In usersDictionary.Values Where user.UserTypeId = UsersTypes_Enum.Dealer Or user.UserTypeId = UsersTypes_Enum.Department).Count
            Dim clientsCount As Integer = (From user As User In usersDictionary.Values Where user.UserTypeId = UsersTypes_Enum.Client Or user.UserTypeId = UsersTypes_Enum.Office).Count
            frmNavigator.ClientsNode.Text = cGeneralStrings.Accounts & " (" & clientsCount & ")"
            frmNavigator.DealersNode.Text = cGeneralStrings.Dealers & " (" & dealersCount & ")"
            ' Because + binds tighter than &, the two counts are added before being joined to the
            ' text. For example, 5 clients, 2 offices, 3 dealers and 1 department give Accounts
            ' (7), Dealers (4) and Navigator (11).
            frmMDI.navigatorHost.Text = My.Resources.GeneralStrings.Navigator & " (" & clientsCount + dealersCount & ")"
        End If

    End Sub

#Region "Filters"

    ''' <summary>
    ''' Returns the start date for a period filter. Any period not listed below keeps the default of
    ''' midnight today.
    ''' </summary>
    Public Function SpecificPeriodInLocalTime(period As Periods_Enum) As Date

        Dim fromDate As Date = New Date(AppNow.Year, AppNow.Month, AppNow.Day, 0, 0, 0)

        Select Case period
            Case General.Periods_Enum.LastDay
                ' The rolling periods start from the current time truncated to whole seconds and
                ' step back in days or months.
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddDays(-1)
            Case General.Periods_Enum.Last2Days
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddDays(-2)
            Case General.Periods_Enum.Last4Days
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddDays(-4)
            Case General.Periods_Enum.LastWeek
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddDays(-7)
            Case General.Periods_Enum.Last2Weeks
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddDays(-14)
            Case General.Periods_Enum.LastMonth
                ' AddMonths clamps to the month's last day, so stepping back from March 31 gives
                ' the end of February.
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddMonths(-1)
            Case General.Periods_Enum.Last2Months
                fromDate = New Date(AppNow.Year, AppNow.Month, AppNow.Day, AppNow.Hour, AppNow.Minute, AppNow.Second).AddMonths(-2)
            Case General.Periods_Enum.AllHistory
                ' Date.MinValue lets every record pass the filter.
                fromDate = Date.MinValue
        End Select

        Return fromDate

    End Function

#End Region

#Region "UiString"
    ''' <summary>
    ''' Looks up the member's field by name and uses its Description attribute, or the member's own
    ''' name when it has none.
    ''' </summary>
    Public Function GetEnumDescription(EnumConstant As [Enum], Optional useCommissionAsPremiumFlag As Boolean = True) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim attributes() As DescriptionAttribute = fi.GetCustomAttributes(GetType(DescriptionAttribute), False)

        Dim desc As String

        desc = If(attributes.Length > 0, attributes(0).Description, EnumConstant.ToString)
        ' When CommissionAsPremium is on and the caller allows it, a few statement and account
        ' labels are replaced. For example, the deposit key becomes "Advance" and "Margin Level"
        ' becomes "Value Level". Passing False for the flag always gives the plain description.
        If CommissionAsPremium AndAlso (useCommissionAsPremiumFlag) Then
            If desc = statementDepositeKey Then
                Return "Advance"
            ElseIf desc = statementWithdrawaleKey Then
                Return "Refund"
            ElseIf desc = statementCreditInKey Then
                Return "TrustIn"
            ElseIf desc = statementCreditOutKey Then
                Return "TrustOut"
            ElseIf desc = "Equity" Then
                Return cValue
            ElseIf desc = "Margin Level" Then
                Return "Value Level"
            Else
                Return desc
            End If
        Else
            Return desc
        End If
    End Function

    ''' <summary>
    ''' First undoes the label swaps made by GetEnumDescription, so a displayed label maps back to
    ''' its original description.
    ''' </summary>
    Public Function GetEnumValueFromDescription(Of T)(description As String) As T
        If CommissionAsPremium Then
            If description = "Advance" Then
                description = statementDepositeKey
            ElseIf description = "Refund" Then
                description = statementWithdrawaleKey
            ElseIf description = "TrustIn" Then
                description = statementCreditInKey
            ElseIf description = "TrustOut" Then
                description = statementCreditOutKey
            ElseIf description = cValue Then
                description = "Equity"
            ElseIf description = "Value Level" Then
                description = "Margin Level"
            End If
        End If
        Dim enumType As Type = GetType(T)
        If Not enumType.IsEnum Then Throw New ArgumentException
        Dim fields() As FieldInfo = enumType.GetFields()
        ' Only Description attributes are matched, not member names. SingleOrDefault throws if two
        ' members share the same description.
        Dim match = (From Field As FieldInfo In fields, Att In Field.GetCustomAttributes(GetType(DescriptionAttribute), False)
                     Where DirectCast(Att, DescriptionAttribute).Description = description).SingleOrDefault
        If match IsNot Nothing Then
            Return CType(match.Field.GetRawConstantValue(), T)
        End If
        ' When nothing matches, the result is T's default value, which for an enum is its zero
        ' value.
        Return Nothing
    End Function
#End Region

#Region "OpenClosedSummary"

    ''' <summary>
    ''' A duplicate CurrencyId is ignored. While SettlementLockerEnabled is set, or when FirstTime
    ''' is True, only the dictionary is filled and the grid and title are left unchanged.
    ''' </summary>
    Public Sub AddOpenSummary(openSumm As OpenSummaryRecord, FirstTime As Boolean)

        If Not finalizingSystem AndAlso Not openedSummaryDic.ContainsKey(openSumm.CurrencyId) Then

            openedSummaryDic.Add(openSumm.CurrencyId, openSumm)
            If Not SettlementLockerEnabled Then
                If openedSummaryDic.Count = 1 Then
                    ' The first record binds the whole grid instead of appending one row. This
                    ' pairs with DeleteOpenSummary clearing the DataSource once the dictionary
                    ' empties.
                    If Not FirstTime Then BindOpenedSummaryGridView()
                Else
                    If Not FirstTime Then
                        openedSummaryBindingSource.Add(openSumm)
                        SetOpenedSummaryText()
                    End If
                End If
            End If

            ' Set for every record stored, including first-time loads and while the locker is
            ' enabled.
            frmOpenedSummary.DoRefreshVisibleRecords = True

        End If

    End Sub

    ''' <summary>
    ''' The row is removed from the grid only when it is bound there and the locker is off. The
    ''' record is disposed before it leaves the dictionary.
    ''' </summary>
    Public Sub DeleteOpenSummary(currencyID As String)
        If Not finalizingSystem AndAlso openedSummaryDic.ContainsKey(currencyID) Then
            If openedSummaryBindingSource.Contains(openedSummaryDic(currencyID)) AndAlso Not SettlementLockerEnabled Then
                openedSummaryBindingSource.Remove(openedSummaryDic(currencyID))
            End If
            openedSummaryDic(currencyID).Dispose()
            openedSummaryDic.Remove(currencyID)
            If openedSummaryDic.Count = 0 Then
                ' Clearing the source means the next AddOpenSummary takes the count-equals-one
                ' path and binds again.
                openedSummaryBindingSource.DataSource = Nothing
            End If
            SetOpenedSummaryText()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AddOpenSummary for closed records: the same duplicate check, locker check and
    ''' first-record binding, but no refresh flag is set.
    ''' </summary>
    Public Sub AddClosedSummary(closeSumm As CloseSummaryRecord, FirstTime As Boolean)

        If Not finalizingSystem AndAlso Not closedSummaryDic.ContainsKey(closeSumm.CurrencyId) Then

            closedSummaryDic.Add(closeSumm.CurrencyId, closeSumm)

            If Not SettlementLockerEnabled Then
                If closedSummaryDic.Count = 1 Then
                    If Not FirstTime Then BindClosedSummaryGridView()
                Else
                    If Not FirstTime Then
                        closedSummaryBindingSource.Add(closeSumm)
                        SetClosedSummaryText()
                    End If
                End If
            End If

        End If

    End Sub

#End Region

#Region "Cash Requests"

    ''' <summary>
    ''' Unlike the summary adders, this one has no locker or first-time check. The first pending
    ''' request binds the grid, and later ones append a row and update the title.
    ''' </summary>
    Public Sub AddPendingCashRequest(request As CashRequest)

        If Not finalizingSystem AndAlso Not pendingCashRequestsDic.ContainsKey(request.RequestId) Then

            pendingCashRequestsDic.Add(request.RequestId, request)

            If pendingCashRequestsDic.Count = 1 Then
                BindPendingCashRequestsGridView()
            Else
                pendingCashRequestsBindingSource.Add(request)
                SetPendingCashRequestsText()
            End If

        End If

    End Sub

#End Region


End Module
