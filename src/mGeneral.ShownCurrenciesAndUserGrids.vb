Option Strict On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports CyteTro.General
Imports GlobalDefinitions
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI
Imports System.Linq

Partial Module mGeneral

#Region " Constants "

#End Region

#Region " Properties "

#End Region

#Region " Procedures "


    Public Sub RefreshFSBarScriptSign()

        ' Builds the caption suffix for the financial-standings bar from the selected user's
        ' ScriptSign. For example, a sign of "USD" turns the balance caption into "Balance
        ' (USD):", while a missing user, a Nothing sign or an empty sign leaves "Balance:" with no
        ' brackets. Any failure is logged and the captions keep their previous text.
        Try

            Dim ScriptSign = String.Empty
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.ScriptSign IsNot Nothing Then
                ScriptSign = CStr(IIf(vSelectedUser.ScriptSign = String.Empty, String.Empty, String.Format(" ({0})", vSelectedUser.ScriptSign)))
            End If

            ' With CommissionAsPremium only these five captions switch to the Trust/Value wording.
            ' The balance, fund balance, total values and assets captions below are the same in
            ' both modes.
            If CommissionAsPremium Then
                frmMDI.lblCreditDesc.Text = String.Format("{0}{1}:", GeneralStrings.Trust, ScriptSign)
                frmMDI.lblEquityDesc.Text = String.Format("{0}{1}:", GeneralStrings.Value, ScriptSign)
                frmMDI.lblUsedMarginDesc.Text = String.Format("{0}{1}:", GeneralStrings.UsedValue, ScriptSign)
                frmMDI.lblFreeMarginDesc.Text = String.Format("{0}{1}:", GeneralStrings.FreeValue, ScriptSign)
                frmMDI.lblPnlDesc.Text = String.Format("{0}{1}:", GeneralStrings.TotalMarketDifference, ScriptSign)
            Else
                frmMDI.lblCreditDesc.Text = String.Format("{0}{1}:", GeneralStrings.Credit, ScriptSign)
                frmMDI.lblEquityDesc.Text = String.Format("{0}{1}:", GeneralStrings.Equity, ScriptSign)
                frmMDI.lblUsedMarginDesc.Text = String.Format("{0}{1}:", GeneralStrings.UsedMargin, ScriptSign)
                frmMDI.lblFreeMarginDesc.Text = String.Format("{0}{1}:", GeneralStrings.FreeMargin, ScriptSign)
                frmMDI.lblPnlDesc.Text = String.Format("{0}{1}:", GeneralStrings.TotalPnl, ScriptSign)
            End If

            frmMDI.lblBalanceDesc.Text = String.Format("{0}{1}:", GeneralStrings.Balance, ScriptSign)

            frmMDI.lblFundBalanceDesc.Text = String.Format("{0}{1}:", GeneralStrings.FundBalance, ScriptSign)
            frmMDI.lblTotalValuesDesc.Text = String.Format("{0}{1}:", GeneralStrings.TotalValues, ScriptSign)
            frmMDI.lblAssetsValueDesc.Text = String.Format("{0}{1}:", GeneralStrings.AssetsValue, ScriptSign)

        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)

        End Try

    End Sub

    Public Sub HighlightNode(userId As Long)
        If frmNavigator.ClientsNode IsNot Nothing Then
            ' Tree nodes are named by user id, so user 42 is found under the name "42". The search
            ' box text is blanked during the lookup and then put back, so the user's typed filter
            ' is left unchanged.
            Dim txt = frmNavigator.txtSelectAccount.Text
            frmNavigator.txtSelectAccount.Text = String.Empty
            Dim node = frmNavigator.TreeViewAccounts.GetNodeByName(CStr(userId))
            If node IsNot Nothing Then
                node.Style.BorderColor = SystemColors.SelectedNodeColor
                node.Font = New Font("Tahoma", 10, FontStyle.Bold)
            End If
            frmNavigator.txtSelectAccount.Text = txt
            ' After the text is restored, the caret goes to its end so that further typing appends
            ' to the filter.
            If frmNavigator.txtSelectAccount.Text.Length > 0 Then
                frmNavigator.txtSelectAccount.SelectionStart = frmNavigator.txtSelectAccount.Text.Length
            End If
        End If
    End Sub

    Public Sub UnhighlightNode(userId As Long)
        If frmNavigator.ClientsNode IsNot Nothing Then
            Dim txt = frmNavigator.txtSelectAccount.Text
            frmNavigator.txtSelectAccount.Text = String.Empty
            Dim node = frmNavigator.TreeViewAccounts.GetNodeByName(CStr(userId))
            If node IsNot Nothing Then
                ' The node's border reverts to the clients node's current border colour, and its
                ' font to regular Tahoma 8.25.
                node.Style.BorderColor = frmNavigator.ClientsNode.Style.BorderColor
                node.Font = New Font("Tahoma", 8.25, FontStyle.Regular)
            End If
            frmNavigator.txtSelectAccount.Text = txt
            If frmNavigator.txtSelectAccount.Text.Length > 0 Then
                frmNavigator.txtSelectAccount.SelectionStart = frmNavigator.txtSelectAccount.Text.Length
            End If
        End If
    End Sub

#Region "Financial Symobols"

    Private Sub FillCurrenciesPoliciesToMW()
        If vSelectedUser IsNot Nothing Then
            Dim currencyPolicy As ClientCurrenciesPolicy
            currencyPolicy = vSelectedUser.CurrencyPolicy
            ' The policy applied is the one stored under the user's CurrenciesPolicyId in
            ' clientCurrenciesPoliciesDicc, looked up through usersDictionary. The call throws if
            ' either key is missing.
            currencyPolicy = clientCurrenciesPoliciesDicc(usersDictionary(vSelectedUser.UserId).CurrenciesPolicyId)
            ' Each symbol is processed in parallel, so FillAvailableCurrency must tolerate
            ' concurrent calls that share the same policy object.
            Parallel.ForEach(symbolsDic.Values, Sub(x) FillAvailableCurrency(x, currencyPolicy))
        End If
    End Sub

    Public Function SettlementsHasFiles() As Boolean

        Dim hasFiles As Boolean = False

        ' A missing folder gives False. Only files directly inside the folder are checked, not
        ' subfolders.
        If Directory.Exists(settledPositionsPath) Then

            Dim settlementsFiles As String() = Directory.GetFiles(settledPositionsPath)
            For Each brokerDirectory As String In settlementsFiles

                Dim fileInfo As New FileInfo(brokerDirectory)

                ' A file counts as pending unless its lower-cased name contains "processed" or
                ' "expired". For example, "Trades_Processed.csv" is skipped and "trades.csv"
                ' returns True.
                If fileInfo.Name.ToLower().Contains("processed") = False AndAlso fileInfo.Name.ToLower().Contains("expired") = False Then
                    hasFiles = True
                    Exit For
                End If

            Next
        End If
        Return hasFiles

    End Function

    Public Sub SaveShownCurrencies(Optional SavePath As String = "")

        Try

            If symbolsDic Is Nothing Then Exit Sub

            ' An empty path falls back to MWScripts.dll under ConfigPath. Any other path gets
            ' ".dll" appended unless it already ends so, so "C:\cfg\mw" becomes "C:\cfg\mw.dll".
            If SavePath = "" Then SavePath = ConfigPath & "\MWScripts.dll"
            If Right(SavePath, 4) <> ".dll" Then SavePath &= ".dll"

            Dim fileInfo As New FileInfo(SavePath)
            If Not fileInfo.Directory.Exists Then Directory.CreateDirectory(fileInfo.DirectoryName)

            Dim binarySerializer As New BinaryFormatter()
            ' FileMode.Create truncates an existing file, so each save replaces the earlier shown
            ' set completely.
            Using fileStream As New FileStream(SavePath, FileMode.Create)
                Dim shownCurrenciesDic = (From x In symbolsDic.Values
                                          Where x.IsShown
                                          Select x).ToDictionary(Function(x) x.CurrencyId)

                ' Grid positions are written into the Currency objects before serializing, so the
                ' saved entries carry the current market-watch order that LoadShownCurrencies
                ' later restores.
                OrderScriptsIndices()

                binarySerializer.Serialize(fileStream, shownCurrenciesDic)
            End Using

        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub OrderScriptsIndices()

        If symbolsDic IsNot Nothing Then
            With frmMarketWatch.dgrdSymbols
                ' Rows whose CurrencyId is not in symbolsDic are skipped. Every matched symbol
                ' takes its row's current index, so the stored order follows any sorting applied
                ' to the grid.
                For Each row In .Rows
                    If symbolsDic IsNot Nothing AndAlso symbolsDic.ContainsKey(CLng(row.Cells(frmMarketWatchColumns.CurrencyId).Value)) Then
                        symbolsDic(CLng(row.Cells(frmMarketWatchColumns.CurrencyId).Value)).IndexInMarketWatch = row.Index
                    End If
                Next
            End With
        End If
    End Sub

    Public Sub SetParents()
        ' A symbol whose ParentId has no entry in symbolsDic, such as a top-level symbol, is
        ' labelled Root. symbolsDic must be set before this is called.
        For Each Currency In symbolsDic.Values
            If symbolsDic.ContainsKey(Currency.ParentId) Then
                Currency.ParentName = symbolsDic(Currency.ParentId).CurrencyName
            Else
                Currency.ParentName = GeneralStrings.Root
            End If
        Next
    End Sub

    Public Sub LoadShownCurrencies(Optional ByVal LoadPath As String = "", Optional ByVal initialLoad As Boolean = False)

        Try
            If LoadPath = "" Then LoadPath = ConfigPath & "\MWScripts.dll"
            Dim shownCurrenciesDic As New Dictionary(Of Long, Currency)
            ' A saved file supplies the stored positions. Without one, a normal load takes at most
            ' the first 20 used symbols of the Currency type in dictionary order, and an initial
            ' load stops without binding anything.
            If File.Exists(LoadPath) Then
                Dim binarySerializer As New BinaryFormatter()
                Using fileStream As New FileStream(LoadPath, FileMode.Open)
                    shownCurrenciesDic = CType(binarySerializer.Deserialize(fileStream), Dictionary(Of Long, Currency))
                End Using
            Else 'Take the first default symbols and add them
                If Not initialLoad Then
                    For Each Currency In symbolsDic?.Values
                        If Currency.Used AndAlso Currency.CurrencyTypeId = CurrencyType_Enum.Currency Then
                            shownCurrenciesDic.Add(Currency.CurrencyId, Currency)
                            If shownCurrenciesDic.Count = 20 Then Exit For
                        End If
                    Next
                Else
                    Exit Sub
                End If
            End If

            Dim newShownCurrencies As New Dictionary(Of Long, Currency)
            ' On the initial load the deserialized objects themselves become the shown set.
            ' Otherwise the shown set is every symbol that passes the filter, and
            ' shownCurrenciesDic only contributes saved positions.
            If initialLoad Then
                newShownCurrencies = shownCurrenciesDic
            Else
                ' A symbol qualifies when it has a parent, is used, activated and visible, and
                ' also has a non-empty price formula or is a PriceCreator or Portfolio type.
                newShownCurrencies = (From x In symbolsDic.Values
                                      Where x.ParentId <> 0 AndAlso x.Used AndAlso x.Activated AndAlso x.IsVisible AndAlso
                                      (x.PriceFormula IsNot Nothing AndAlso x.PriceFormula <> String.Empty OrElse
                                               x.CurrencyTypeId = CurrencyType_Enum.PriceCreator OrElse
                                               x.CurrencyTypeId = CurrencyType_Enum.Portfolio)
                                      Select x).ToDictionary(Function(x) x.CurrencyId)
            End If


            For Each currency In newShownCurrencies.Values
                currency.IsShown = True
                ' Only symbols found in the loaded set get their saved IndexInMarketWatch. The
                ' rest keep whatever index they already hold.
                If shownCurrenciesDic.ContainsKey(currency.CurrencyId) Then
                    currency.IndexInMarketWatch = shownCurrenciesDic(currency.CurrencyId).IndexInMarketWatch
                End If
            Next

            ' The grid is bound unsorted by name, leaving the order to the restored indices.
            BindMarketWatchGridView(True, newShownCurrencies, SortOrder.None, MWSortProperty.CurrencyName)
        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

    Public Sub BindTradeGridView()
        ' The binding is skipped while the system is finalizing. vSelectedUser must not be
        ' Nothing, and because this method has no handler, any exception reaches the caller.
        If finalizingSystem Then Exit Sub
        ' An empty dictionary detaches the data source instead of binding an empty collection.
        If vSelectedUser.OpenPositionsDic.Count = 0 Then
            vSelectedUser.OpenPositionBindingSource.DataSource = Nothing
        Else
            vSelectedUser.OpenPositionBindingSource.AllowNew = True
            vSelectedUser.OpenPositionBindingSource.DataSource = vSelectedUser.OpenPositionsDic.Values

        End If

        ' BeginUpdate and EndUpdate batch the rebind into one grid refresh.
        FrmTrade.dgrdOpenPositions.BeginUpdate()
        FrmTrade.dgrdOpenPositions.DataSource = vSelectedUser.OpenPositionBindingSource
        FrmTrade.dgrdOpenPositions.EndUpdate()
        ' Position 0 makes the first row current, but only when rows exist.
        If vSelectedUser.OpenPositionBindingSource.Count > 0 Then
            vSelectedUser.OpenPositionBindingSource.Position = 0
        End If
        SetTradeText()
        ' The visible-position flag is raised and the net grid is rebound only after the
        ' open-positions grid is bound.
        FrmTrade.DoRefreshVisiblePositions = True
        BindNetTradeGridView()
    End Sub

    Public Sub BindPriceAlertsGridView()
        Try
            If finalizingSystem Then Exit Sub
            ' The same pattern as the trade grid: skipped while finalizing, detached when empty,
            ' and the first row made current. Errors here are logged instead of thrown.
            If vSelectedUser.PriceAlertsDic.Count = 0 Then
                vSelectedUser.PriceAlertsBindingSource.DataSource = Nothing
            Else
                vSelectedUser.PriceAlertsBindingSource.AllowNew = True
                vSelectedUser.PriceAlertsBindingSource.DataSource = vSelectedUser.PriceAlertsDic.Values

            End If

            FrmAlerts.dgrdAlerts.BeginUpdate()
            FrmAlerts.dgrdAlerts.DataSource = vSelectedUser.PriceAlertsBindingSource
            FrmAlerts.dgrdAlerts.EndUpdate()
            If vSelectedUser.PriceAlertsBindingSource.Count > 0 Then
                vSelectedUser.PriceAlertsBindingSource.Position = 0
            End If
            SetAlertsText()
        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub BindCashRequestsGridView()
        Try
            If finalizingSystem Then Exit Sub
            ' Cash requests follow the same bind sequence, and SetCashRequestsText runs after the
            ' rebind.
            If vSelectedUser.CashRequestsDic.Count = 0 Then
                vSelectedUser.CashRequestsBindingSource.DataSource = Nothing
            Else
                vSelectedUser.CashRequestsBindingSource.AllowNew = True
                vSelectedUser.CashRequestsBindingSource.DataSource = vSelectedUser.CashRequestsDic.Values

            End If

            frmCashRequests.dgrdItems.BeginUpdate()
            frmCashRequests.dgrdItems.DataSource = vSelectedUser.CashRequestsBindingSource
            frmCashRequests.dgrdItems.EndUpdate()
            If vSelectedUser.CashRequestsBindingSource.Count > 0 Then
                vSelectedUser.CashRequestsBindingSource.Position = 0
            End If
            SetCashRequestsText()
        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub BindCreditLoansGridView()
        Try
            If finalizingSystem Then Exit Sub
            ' Credit loans follow the same bind sequence, and SetCreditLoansText runs after the
            ' rebind.
            If vSelectedUser.CreditLoansDic.Count = 0 Then
                vSelectedUser.CreditLoansBindingSource.DataSource = Nothing
            Else
                vSelectedUser.CreditLoansBindingSource.AllowNew = True
                vSelectedUser.CreditLoansBindingSource.DataSource = vSelectedUser.CreditLoansDic.Values

            End If

            frmCreditLoans.dgrdItems.BeginUpdate()
            frmCreditLoans.dgrdItems.DataSource = vSelectedUser.CreditLoansBindingSource
            frmCreditLoans.dgrdItems.EndUpdate()
            If vSelectedUser.CreditLoansBindingSource.Count > 0 Then
                vSelectedUser.CreditLoansBindingSource.Position = 0
            End If
            SetCreditLoansText()
        Catch ex As Exception
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

End Module
