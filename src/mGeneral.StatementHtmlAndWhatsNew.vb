' Builds an HTML account statement piece by piece in the shared StatementHTML string: table totals
' rows are appended per table type, a financial-standings block is prepared separately in
' StatementFSHTML, and the document is then closed, written to StatementFilePath, opened and both
' buffers cleared. The markup implies this call order: close the table with
' CloseStatementHTMLTable, add the standings with AddFSStatementHTML, close the document with
' FinalizeStatementHTML, then call OpenStatementHTMLFile. The module also adds financial-standings
' figures up each user's parent chain and shows the changelog page once per version for each user
' group. It also holds small grid, text box, epoch time, chart loading and garbage collection
' helpers.
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Web.HttpUtility
Imports System.Net.Http
Imports System.Threading
Imports System.Net.Sockets
Imports System.Web.UI
Imports CyteTro.Ark
Imports CyteTro.General
Imports CyteTro.RabbitGeneral
Imports CyteTro.RabbitGeneral.ItemUnion
Imports CyteTro.RabbitObjects
Imports CyteTro.RemoteObjects
Imports CyteTro.RiskProfile
Imports CyteTro.SendEmailComponent
Imports CyteTro.TaskSchedulerComponent
Imports CyteTro.ServerComponents
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO
Imports log4net
Imports Newtonsoft.Json
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI.TaskBoard
Imports Telerik.WinControls.UI.Persistence
Imports CyteTro.Fix
Imports CyteTro.WebApiRequest
Imports StackExchange.Redis
Imports CyteTro.FirebaseObjects
Imports CyteTro.FirebaseComponent
Imports System.Linq
Imports System.Net.Mail
Imports TelerikExport
Partial Module mGeneral

#Region "Disable"
    ''' <summary>
    ''' Stops the grid from selecting each newly added row; any exception is swallowed, so on
    ''' failure the grid keeps its previous behaviour and the caller is not told.
    ''' </summary>
    Public Sub DisableSelectLastAddedRow(dgrd As Telerik.WinControls.UI.RadGridView)
        Try
            dgrd.MasterTemplate.SelectLastAddedRow = False
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "PageBOStatement"

    ''' <summary>
    ''' Appends one bold totals row whose cell positions match the column layout of the given table
    ''' type. A zero total prints as an empty cell, not a formatted zero. Because IIf evaluates all
    ''' of its arguments, FormatMoneyString still runs when the value is hidden or zero.
    ''' </summary>
    Public Sub AddTransactionsTotalRow(statementType As StatementTableType, totals As StatementTotal)

        Select Case statementType
            Case StatementTableType.ClosedTransactions

                Dim moneyTotals As String = ""

                ' moneyTotals stays "" when the totals hold no money-type entries, and the check
                ' further down then adds no second row.
                GetStatementMoneyTotals(totals, moneyTotals)

                ' Fourteen cells: the Totals label sits in the ninth, commission in the eleventh,
                ' open commission in the twelfth and profit in the thirteenth. Both commission
                ' cells are blanked whenever MustHideTotalCommissions returns True.
                StatementHTML &= "<tr>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & My.Resources.GeneralStrings.Totals & "</strong></td>
                                                         <td></td>
                                                         <td><strong>" & IIf(MustHideTotalCommissions(), "", IIf(totals.commission = 0, "", FormatMoneyString(totals.commission))) & "</strong></td>
                                                         <td><strong>" & IIf(MustHideTotalCommissions(), "", IIf(totals.openCommission = 0, "", FormatMoneyString(totals.openCommission))) & "</strong></td>
                                                         <td><strong>" & IIf(totals.profit = 0, "", FormatMoneyString(totals.profit)) & "</strong></td>
                                                         <td></td>
                                                     </tr>"

                If moneyTotals <> "" Then
                    StatementHTML &= moneyTotals
                End If
            Case StatementTableType.OpenPositions
                ' Thirteen cells: the label is third, the amount (formatted with FormatAmount, not
                ' as money) fourth, commission tenth, profit eleventh and value twelfth.
                StatementHTML &= "<tr>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & My.Resources.GeneralStrings.Totals & "</strong></td>
                                                         <td><strong>" & IIf(totals.amount = 0, "", FormatAmount(totals.amount)) & "</strong></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & IIf(MustHideTotalCommissions(), "", IIf(totals.commission = 0, "", FormatMoneyString(totals.commission))) & "</strong></td>
                                                         <td><strong>" & IIf(totals.profit = 0, "", FormatMoneyString(totals.profit)) & "</strong></td>
                                                         <td><strong>" & IIf(totals.value = 0, "", FormatMoneyString(totals.value)) & "</strong></td>
                                                         <td></td>
                                                     </tr>"
            ' Same layout as the open positions row, so both tables line up under the same
            ' columns.
            Case StatementTableType.FloatingOpenPositions

                StatementHTML &= "<tr>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & My.Resources.GeneralStrings.Totals & "</strong></td>
                                                         <td><strong>" & IIf(totals.amount = 0, "", FormatAmount(totals.amount)) & "</strong></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & IIf(MustHideTotalCommissions(), "", IIf(totals.commission = 0, "", FormatMoneyString(totals.commission))) & "</strong></td>
                                                         <td><strong>" & IIf(totals.profit = 0, "", FormatMoneyString(totals.profit)) & "</strong></td>
                                                         <td><strong>" & IIf(totals.value = 0, "", FormatMoneyString(totals.value)) & "</strong></td>
                                                         <td></td>
                                                     </tr>"

            ' Pending orders get no totals row; nothing is appended for this type or for any
            ' unlisted type.
            Case StatementTableType.PendingOrders

        End Select
    End Sub

    ''' <summary>
    ''' Closes the tbody and table of the statement table being written; totals rows must be
    ''' appended before this call or they end up outside the table.
    ''' </summary>
    Public Sub CloseStatementHTMLTable()
        StatementHTML &= "</tbody>
                                             </table>"
    End Sub

    Public Sub AddFSStatementHTML()

        ' Appends whatever FillFSStatementHTML last prepared; if it was never called or the buffer
        ' was cleared, this adds nothing.
        StatementHTML &= StatementFSHTML


    End Sub

    Public Sub FinalizeStatementHTML()

        ' The closing tags are skipped for an empty buffer, so it stays empty and
        ' OpenStatementHTMLFile reports that there are no records instead of writing a bare
        ' closing fragment.
        If StatementHTML <> "" Then

            StatementHTML &= "</div>
                                         </body>
                                     </html>"

        End If

    End Sub

    Public Sub OpenStatementHTMLFile()

        ' With nothing built, the user only sees a message; no file is written and neither buffer
        ' is reset.
        If StatementHTML = "" Then
            ShowGeneralMessage(My.Resources.GeneralStrings.NoStatementRecords)
            Return
        End If

        Dim statementFile As New IO.FileInfo(StatementFilePath)
        ' Creates the missing folder first, because WriteAllText does not create directories and
        ' would throw. WriteAllText then overwrites any earlier statement at the same path.
        If Not statementFile.Directory.Exists Then IO.Directory.CreateDirectory(statementFile.DirectoryName)
        IO.File.WriteAllText(StatementFilePath, StatementHTML)

        If System.IO.File.Exists(StatementFilePath) Then
            StartProcess(StatementFilePath)
        End If

        ' Both buffers are reset only after a successful write, so the next statement starts
        ' empty. If writing throws, these lines are not reached and the old content is kept.
        StatementHTML = ""
        StatementFSHTML = ""

    End Sub

    ''' <summary>
    ''' Prefers the historical snapshot and uses current standings only when there is no history. If
    ''' both are Nothing, every figure stays 0 and the table is still built with zeros.
    ''' </summary>
    Public Sub FillFSStatementHTML(historyData As FinancialStandingsHistoryReportItem, fsData As GetFinancialStandingsResult)

        ' Reset first so that repeated calls replace the block instead of piling copies onto it.
        StatementFSHTML = ""

        Dim balance As Decimal
        Dim credit As Decimal
        Dim equity As Decimal
        Dim currentPl As Decimal

        Dim usedMargin As Decimal
        Dim freeMargin As Decimal
        Dim marginLevel As Decimal

        If historyData IsNot Nothing Then
            ' Money amounts are converted to the user's base currency with the same -1 argument
            ' throughout.
            balance = convertToUserBaseCurrency(historyData.Balance, -1)
            credit = convertToUserBaseCurrency(historyData.Credit, -1)
            equity = convertToUserBaseCurrency(historyData.Equity, -1)

            currentPl = convertToUserBaseCurrency(historyData.CurrentPL, -1)
            usedMargin = convertToUserBaseCurrency(historyData.UsedMargin, -1)
            freeMargin = convertToUserBaseCurrency(historyData.FreeMargin, -1)
            ' Margin level is copied without currency conversion; it is printed later as a
            ' two-digit figure followed by a percent sign.
            marginLevel = historyData.MarginLevel
        ElseIf fsData IsNot Nothing Then
            balance = convertToUserBaseCurrency(fsData.Balance, -1)
            credit = convertToUserBaseCurrency(fsData.Credit, -1)
            equity = convertToUserBaseCurrency(fsData.Equity, -1)

            currentPl = convertToUserBaseCurrency(fsData.CurrentPl, -1)
            usedMargin = convertToUserBaseCurrency(fsData.UsedMargin, -1)
            freeMargin = convertToUserBaseCurrency(fsData.FreeMargin, -1)
            marginLevel = fsData.MarginLevel
        End If

        ' CommissionAsPremium swaps every label for its premium-mode wording while the numbers
        ' stay the same. The doubled quotes are the VB escape for one quote inside the literal.
        StatementFSHTML &= "<br><h4><strong>" & My.Resources.GeneralStrings.FinancialStandings & "</strong></h4>
                            <div><table class="" table table-hover table table-striped"">
                            <tr>
                            <td><strong>" & My.Resources.GeneralStrings.Balance & "</strong></td>
                            <td><strong>" & FormatMoneyString(balance) & "</strong></td>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.Trust, My.Resources.GeneralStrings.Credit) & "</strong></td>
                            <td><strong>" & FormatMoneyString(credit) & "</strong></td>
                            <td>&nbsp;</td>
                            <td>&nbsp;</td>
                            </tr>
                            <tr>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.Value, My.Resources.GeneralStrings.Equity) & "</strong></td>
                            <td><strong>" & FormatMoneyString(equity) & "</strong></td>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.TotalMarketDifference, My.Resources.GeneralStrings.TotalPnl) & "</strong></td>
                            <td><strong>" & FormatMoneyString(currentPl) & "</strong></td>
                            <td>&nbsp;</td>
                            <td>&nbsp;</td>
                            </tr>
                            <tr>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.UsedValue, My.Resources.GeneralStrings.UsedMargin) & "</strong></td>
                            <td><strong>" & FormatMoneyString(usedMargin) & "</strong></td>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.FreeValue, My.Resources.GeneralStrings.FreeMargin) & "</strong></td>
                            <td><strong>" & FormatMoneyString(freeMargin) & "</strong></td>
                            <td>&nbsp;</td>
                            <td>&nbsp;</td>
                            </tr>
                            <tr>
                            <td><strong>" & IIf(CommissionAsPremium, My.Resources.GeneralStrings.ValueLevel, My.Resources.GeneralStrings.MarginLevel) & "</strong></td>
                            <td><strong>" & FormatCustomDigitsString(marginLevel, 2) & "%</strong></td>
                            <td>&nbsp;</td>
                            <td>&nbsp;</td>
                            </tr>
                            </table></div><br>"
    End Sub
#End Region

    ''' <summary>
    ''' Requests profile info with True only when the logged user is flagged to change password and
    ''' is not the super root user; otherwise nothing happens.
    ''' </summary>
    Public Sub CheckForceChangePW(CallerForm As Form)
        If loggedUserForceChangePassword And loggedUserID <> SuperRootUserID Then
            RequestGetProfileInfo(True, CallerForm)
        End If
    End Sub

    ''' <summary>
    ''' Builds the extra money-totals row through the ByRef string: nine leading cells with the
    ''' label in the ninth, then five fixed cells in the order credit in, credit out, deposit,
    ''' withdrawal and adjustment. Each cell is a heading, a rule and a sum. A missing key shows a
    ''' formatted 0, so the columns never shift.
    ''' </summary>
    Public Sub GetStatementMoneyTotals(totals As StatementTotal, ByRef moneyTotals As String)

        ' An empty dictionary leaves moneyTotals untouched, so the caller's "" comes back and no
        ' row is added.
        If totals.moneyTypesTotalsDic.Count <> 0 Then
            moneyTotals = "<tr>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td></td>
                                                         <td><strong>" & My.Resources.GeneralStrings.MoneyTotals & "</strong></td>"

            If totals.moneyTypesTotalsDic.ContainsKey(statementCreditInKey) Then
                ' Headings for credit and deposit are the dictionary keys themselves unless
                ' premium mode replaces them with fixed words.
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "TrustIn", statementCreditInKey), FormatMoneyString(totals.moneyTypesTotalsDic(statementCreditInKey)))
            Else
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "TrustIn", statementCreditInKey), FormatMoneyString(0))
            End If

            If totals.moneyTypesTotalsDic.ContainsKey(statementCreditOutKey) Then
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "TrustOut", statementCreditOutKey), FormatMoneyString(totals.moneyTypesTotalsDic(statementCreditOutKey)))
            Else
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "TrustOut", statementCreditOutKey), FormatMoneyString(0))
            End If


            If totals.moneyTypesTotalsDic.ContainsKey(statementDepositeKey) Then
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "Advance", statementDepositeKey), FormatMoneyString(totals.moneyTypesTotalsDic(statementDepositeKey)))
            Else
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "Advance", statementDepositeKey), FormatMoneyString(0))
            End If

            If totals.moneyTypesTotalsDic.ContainsKey(statementWithdrawaleKey) Then
                ' The withdrawal heading is the literal "Withdraw" or "Refund", not its key. The
                ' adjustment cell below uses its key in both modes.
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "Refund", "Withdraw"), FormatMoneyString(totals.moneyTypesTotalsDic(statementWithdrawaleKey)))
            Else
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", IIf(CommissionAsPremium, "Refund", "Withdraw"), FormatMoneyString(0))
            End If

            If totals.moneyTypesTotalsDic.ContainsKey(statementAdjustmenteKey) Then
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", statementAdjustmenteKey, FormatMoneyString(totals.moneyTypesTotalsDic(statementAdjustmenteKey)))
            Else
                moneyTotals &= String.Format("<td><strong>{0}<hr>{1}</strong></td>", statementAdjustmenteKey, FormatMoneyString(0))
            End If

            moneyTotals &= "</tr>"
        End If
    End Sub

    ''' <summary>
    ''' Adds one user's net figures into the running item of every ancestor, one level per recursive
    ''' call. Example: client 30 with parent 20, whose parent 10 is its own parent. The call for 30
    ''' adds the figures to 20's item, the call for 20 adds them to 10's item, and the call for 10
    ''' stops because the user is its own parent. Each ancestor's Count therefore rises by one for
    ''' each contributing item.
    ''' </summary>
    Public Sub SumNetFsItemToParents(userId As Long, netItem As FinancialStandingsReportItem)

        Dim parentId As Long = -1

        ' An unknown user stops the walk; a parent id missing from usersDictionary still receives
        ' the sum, but the recursion ends on its own call.
        If usersDictionary.ContainsKey(userId) Then
            parentId = usersDictionary(userId).ParentId

            ' A user who is its own parent is treated as the root. A user listed in
            ' lastReportedIds stops the walk before its parent is credited, so nothing above it
            ' receives this item.
            If userId = parentId Or lastReportedIds.Contains(userId) Then
                Return
            End If

            Dim parentNetFsItem As NetFinancialStandingsReportItem

            ' A parent's accumulator is created on first use and then reused, so sums build up
            ' across all descendants and across calls until the dictionary is cleared elsewhere.
            If Not netFinancialStandingsReportDic.ContainsKey(parentId) Then
                parentNetFsItem = New NetFinancialStandingsReportItem()
                parentNetFsItem.UserId = parentId


                netFinancialStandingsReportDic.Add(parentId, parentNetFsItem)
            Else
                parentNetFsItem = netFinancialStandingsReportDic(parentId)
            End If

            With parentNetFsItem

                .Balance += netItem.Balance
                ' Margin level and percentage value are summed like the money fields, not
                ' averaged; Count records how many items contributed.
                .MarginLevel += netItem.MarginLevel

                .OriginalCredit += netItem.OriginalCredit
                .OriginalEquity += netItem.OriginalEquity
                .UsedMargin += netItem.UsedMargin
                .CurrentPL += netItem.CurrentPL
                .TotalOpenCommission += netItem.TotalOpenCommission
                .TotalCloseCommission += netItem.TotalCloseCommission
                .TotalCloseProfit += netItem.TotalCloseProfit

                .FreeMargin += netItem.FreeMargin
                .Credit += netItem.Credit
                .CreditBR += netItem.CreditBR
                .CreditSB += netItem.CreditSB
                .Equity += netItem.Equity
                .EquityBR += netItem.EquityBR
                .EquitySB += netItem.EquitySB
                .AssetsValue += netItem.AssetsValueString
                .AssetsValueBR += netItem.AssetsValueBRString
                .AssetsValueSB += netItem.AssetsValueSBString

                .PercentageValue += netItem.PercentageValue
                .Count += 1

                ' The same netItem is passed upward, so every ancestor receives the child's own
                ' figures, not the parent's accumulated ones.
                SumNetFsItemToParents(parentId, netItem)
            End With
        End If
    End Sub

    ''' <summary>
    ''' True only for Client and Office, the same pair that CheckWhatsNew and ForceShowWhatsNew
    ''' treat as client users.
    ''' </summary>
    Public Function IsClientOffice(type As UsersTypes_Enum) As Boolean
        Return type = UsersTypes_Enum.Client OrElse type = UsersTypes_Enum.Office
    End Function

    ''' <summary>
    ''' True only for Dealer and Department, the pair that gets the back-office changelog.
    ''' </summary>
    Public Function IsDealerDepartment(type As UsersTypes_Enum) As Boolean
        Return type = UsersTypes_Enum.Dealer OrElse type = UsersTypes_Enum.Department
    End Function

    ''' <summary>
    ''' Focuses the box and selects its whole text; an empty or Nothing text leaves focus and
    ''' selection as they were.
    ''' </summary>
    Public Sub SelectTextInside(ByRef txtBox As RadTextBox)
        If Not String.IsNullOrEmpty(txtBox.Text) Then
            txtBox.Focus()
            txtBox.SelectionStart = 0
            txtBox.SelectionLength = txtBox.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Milliseconds since the Unix epoch, taken from UTC time. The Double from TotalMilliseconds is
    ''' converted to Long when it is assigned. Any exception is logged and gives 0.
    ''' </summary>
    Function GetNowInMilliSeconds() As Long
        Try
            Dim epochStart As New DateTime(1970, 1, 1, 0, 0, 0)
            GetNowInMilliSeconds = (DateTime.UtcNow - epochStart).TotalMilliseconds
        Catch ex As Exception
            AddLog("Error in " & MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Subtracts the epoch from reqDate as given, without checking its Kind, so a local time gives
    ''' a result shifted by the UTC offset. Example: 1970-01-01 00:00:01 gives 1000, and earlier
    ''' dates give negative values.
    ''' </summary>
    Function GetDateInMilliSeconds(reqDate As Date) As Long
        Try
            Dim epochStart As New DateTime(1970, 1, 1, 0, 0, 0)
            GetDateInMilliSeconds = (reqDate - epochStart).TotalMilliseconds
        Catch ex As Exception
            AddLog("Error in " & MethodBase.GetCurrentMethod().Name & ": " & ex.Message, LogType_Enum._Error, ex)
            Return 0
        End Try
    End Function

    Public Function isDarkMode() As Boolean
        ' Dark styling applies either for the Dark theme or for the ArkSilverView type, whichever
        ' theme is set.
        Return systemSettings?.vCurrentTheme = General.Current_Theme_Enum.Dark OrElse systemSettings?.PriroVelType = PriroVelEnum.ArkSilverView
    End Function

    ''' <summary>
    ''' Chart objects are set up on a background thread only when no chart download is running and
    ''' the chart DLL file exists; otherwise the call does nothing and reports nothing. As a
    ''' background thread it does not keep the process alive on exit.
    ''' </summary>
    Public Sub LoadChartObjects(scriptName As String, isFSCharting As Boolean, callerForm As Form)
        If Not IsDownloadingChart Then
            If System.IO.File.Exists(ChartDllPath) Then
                Dim chartingThread As New Threading.Thread(Sub() InitChartingObjects(scriptName, isFSCharting, callerForm))
                chartingThread.IsBackground = True
                chartingThread.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the changelog at most once per session for each group, and only when the version
    ''' stored in the registry differs from the running assembly version. A first run with no stored
    ''' value, or a downgrade, also triggers it because plain string inequality is used.
    ''' </summary>
    Public Sub CheckWhatsNew()
        Dim changelogUrl As String = ""
        Dim lastVersion As String = ""
        Dim currentVersion As String = AssemblyVersion
        Dim versionKey As String = ""

        If (loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office) And Not checkedClientWhatsNew Then
            ' The session flag is set before the version comparison, so later calls in the same
            ' session return early even when nothing was shown.
            checkedClientWhatsNew = True
            lastVersion = LoadSettingFromRegistry(GeneralSection, ClientLastVersionKey, String.Empty)
            changelogUrl = "https://vendor.example/changelog/changelogclient.html"
            versionKey = ClientLastVersionKey
        ElseIf (loggedUserTypeID = UsersTypes_Enum.Dealer Or loggedUserTypeID = UsersTypes_Enum.Department) And Not checkedBOWhatsNew Then
            checkedBOWhatsNew = True
            lastVersion = LoadSettingFromRegistry(GeneralSection, BOLastVersionKey, String.Empty)
            changelogUrl = "https://vendor.example/changelog/changelogbo.html"
            versionKey = BOLastVersionKey
        Else
            ' Users of any other type get no changelog and leave no flag or registry trace.
            Return
        End If

        If lastVersion <> currentVersion Then
            My.Forms.frmBrowser.ShowForm(My.Forms.frmMDI, changelogUrl, String.Format("{0} {1}", My.Resources.GeneralStrings.WhatsNewInVersion, currentVersion))
            ' The current version is stored after the form is shown, so the page appears once per
            ' version for this group and stays hidden on later logins with that version.
            SaveSettingToRegistry(GeneralSection, versionKey, currentVersion)
        End If
    End Sub

    ''' <summary>
    ''' Shows the same changelog for the user's group but ignores the session flags and the stored
    ''' version, and records nothing, so automatic display is unaffected.
    ''' </summary>
    Public Sub ForceShowWhatsNew()
        Dim changelogUrl As String = ""
        Dim currentVersion As String = AssemblyVersion

        If loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office Then
            changelogUrl = "https://vendor.example/changelog/changelogclient.html"
        ElseIf loggedUserTypeID = UsersTypes_Enum.Dealer Or loggedUserTypeID = UsersTypes_Enum.Department Then
            changelogUrl = "https://vendor.example/changelog/changelogbo.html"
        Else
            Return
        End If

        My.Forms.frmBrowser.ShowForm(My.Forms.frmMDI, changelogUrl, String.Format("{0} {1}", My.Resources.GeneralStrings.WhatsNewInVersion, currentVersion))
    End Sub

    ''' <summary>
    ''' Runs GC.Collect on a background thread so the caller returns at once instead of waiting for
    ''' the collection.
    ''' </summary>
    Public Sub CollectGarbage()
        Dim gcThread As New Threading.Thread(Sub() GC.Collect())
        gcThread.IsBackground = True
        gcThread.Start()
    End Sub
End Module
