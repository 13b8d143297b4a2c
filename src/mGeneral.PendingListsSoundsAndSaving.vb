' Keeps in-memory dictionaries of pending credit loans, chat items, robo orders, cash requests,
' closed summaries, margin calls and live transactions in step with the binding sources that feed
' their grids, and refreshes each grid's count caption. Add methods store an item by key, bind the
' grid when the dictionary goes from empty to one entry, and append to the binding source after
' that. Delete methods take the item out of the binding source and the dictionary, then detach the
' data source once the dictionary is empty so the next add rebinds. Every add and delete returns
' at once while finalizingSystem is set. The rest covers number formatting, sound playback, theme
' colours, tick checks, saving state on exit and keyboard shortcuts.
Imports System.IO

Partial Module mGeneral

    ''' <summary>
    ''' Keyed by RequestId, so a loan whose RequestId is already stored is ignored without error.
    ''' The first loan binds the grid and returns without calling SetPendingCreditLoansText here.
    ''' Each later loan is appended to the existing binding source and the caption is refreshed.
    ''' </summary>
    Public Sub AddPendingCreditLoan(loan As CreditLoan)
        If finalizingSystem Then Return

        If Not pendingCreditLoansDic.ContainsKey(loan.RequestId) Then
            pendingCreditLoansDic.Add(loan.RequestId, loan)
            If pendingCreditLoansDic.Count = 1 Then
                BindPendingCreditLoansGridView()
                Return
            End If
            pendingCreditLoansBindingSource.Add(loan)
            SetPendingCreditLoansText()
        End If
    End Sub

    Public Sub AddChattingItem(item As PendingPositionItem)
        If finalizingSystem Then Return

        ' The key is built by GeneratePendingPositionKey from NewOrClose and Id.
        ' DeleteChattingItem looks items up by a key in this same form.
        Dim key As String = GeneratePendingPositionKey(item.NewOrClose, item.Id)
        If Not chattingDic.ContainsKey(key) Then
            chattingDic.Add(key, item)
            If chattingDic.Count = 1 Then
                BindChattingGridView()
                Return
            End If
            ChattingBindingSource.Add(item)
            SetChattingText()
        End If
    End Sub

    Public Sub AddPendingRoboOrderItem(item As PendingPositionItem)
        If finalizingSystem Then Return

        ' Uses the same key scheme as chat items, so DeletePendingRoboOrderItem must be given a
        ' key built by GeneratePendingPositionKey.
        Dim key As String = GeneratePendingPositionKey(item.NewOrClose, item.Id)
        If Not pendingRoboOrdersDic.ContainsKey(key) Then
            pendingRoboOrdersDic.Add(key, item)
            If pendingRoboOrdersDic.Count = 1 Then
                BindPendingRoboOrdersGridView()
                Return
            End If
            PendingRoboOrdersBindingSource.Add(item)
            SetPendingRoboOrdersText()
        End If
    End Sub

    Public Sub DeleteClosedSummary(currencyID As String)
        If finalizingSystem Then Return

        If closedSummaryDic.ContainsKey(currencyID) Then
            ' While SettlementLockerEnabled is on, the row stays in the binding source. The
            ' summary is still disposed and dropped from the dictionary below.
            If closedSummaryBindingSource.Contains(closedSummaryDic(currencyID)) AndAlso Not SettlementLockerEnabled Then
                closedSummaryBindingSource.Remove(closedSummaryDic(currencyID))
            End If
            ' Dispose runs before Remove because the lookup needs the dictionary entry to still be
            ' present.
            closedSummaryDic(currencyID).Dispose()
            closedSummaryDic.Remove(currencyID)
            ' Clearing DataSource on empty means the binding source's Count is zero again,
            ' matching the empty dictionary the next add will find.
            If closedSummaryDic.Count = 0 Then
                closedSummaryBindingSource.DataSource = Nothing
            End If
            SetClosedSummaryText()
        End If
    End Sub

    Public Sub DeletePendingCashRequest(Id As Long)
        If finalizingSystem Then Return

        If pendingCashRequestsDic.ContainsKey(Id) Then
            ' The Contains check keeps Remove from being called for an item that never reached the
            ' binding source.
            If pendingCashRequestsBindingSource.Contains(pendingCashRequestsDic(Id)) Then
                pendingCashRequestsBindingSource.Remove(pendingCashRequestsDic(Id))
            End If
            pendingCashRequestsDic(Id).Dispose()
            pendingCashRequestsDic.Remove(Id)
            If pendingCashRequestsDic.Count = 0 Then
                pendingCashRequestsBindingSource.DataSource = Nothing
            End If
            SetPendingCashRequestsText()
        End If
    End Sub

    Public Sub DeletePendingCreditLoans(Id As Long)
        If finalizingSystem Then Return

        If pendingCreditLoansDic.ContainsKey(Id) Then
            If pendingCreditLoansBindingSource.Contains(pendingCreditLoansDic(Id)) Then
                pendingCreditLoansBindingSource.Remove(pendingCreditLoansDic(Id))
            End If
            ' As with the other pending lists, the loan object is disposed once it has left both
            ' the grid and the dictionary.
            pendingCreditLoansDic(Id).Dispose()
            pendingCreditLoansDic.Remove(Id)
            If pendingCreditLoansDic.Count = 0 Then
                pendingCreditLoansBindingSource.DataSource = Nothing
            End If
            SetPendingCreditLoansText()
        End If
    End Sub

    Public Sub DeleteChattingItem(key As String)
        If finalizingSystem Then Return

        If chattingDic.ContainsKey(key) Then
            If ChattingBindingSource.Contains(chattingDic(key)) Then
                ChattingBindingSource.Remove(chattingDic(key))
            End If
            chattingDic(key).Dispose()
            chattingDic.Remove(key)
            If chattingDic.Count = 0 Then
                ChattingBindingSource.DataSource = Nothing
            End If
            SetChattingText()
        End If
    End Sub

    Public Sub DeletePendingRoboOrderItem(key As String)
        If finalizingSystem Then Return

        If pendingRoboOrdersDic.ContainsKey(key) Then
            If PendingRoboOrdersBindingSource.Contains(pendingRoboOrdersDic(key)) Then
                PendingRoboOrdersBindingSource.Remove(pendingRoboOrdersDic(key))
            End If
            pendingRoboOrdersDic(key).Dispose()
            pendingRoboOrdersDic.Remove(key)
            If pendingRoboOrdersDic.Count = 0 Then
                PendingRoboOrdersBindingSource.DataSource = Nothing
            End If
            SetPendingRoboOrdersText()
        End If
    End Sub

    Public Sub AddMarginCallToDictionary(marginCall As MarginCall)
        If finalizingSystem Then Return

        ' Only one margin call is kept per userId; a second call for the same user is ignored
        ' until the first is deleted.
        If Not marginCallDic.ContainsKey(marginCall.userId) Then
            marginCallDic.Add(marginCall.userId, marginCall)
            If marginCallDic.Count = 1 Then
                BindMarginCallGridView()
                Return
            End If
            MarginCallBindingSource.Add(marginCall)
            SetMarginCallText()
        End If
    End Sub

    Public Sub DeleteMarginCallFromDictionary(userId As Long)
        If finalizingSystem Then Return

        If marginCallDic.ContainsKey(userId) Then
            ' Unlike the other delete methods, this one calls Remove without a Contains check and
            ' does not dispose the entry. The caption is refreshed before the data source is
            ' cleared.
            MarginCallBindingSource.Remove(marginCallDic(userId))
            marginCallDic.Remove(userId)
            SetMarginCallText()
            If marginCallDic.Count = 0 Then
                MarginCallBindingSource.DataSource = Nothing
            End If
        End If
    End Sub

    Public Sub AddLiveTransaction(trx As LiveTransaction, message As String)
        If finalizingSystem Then Return

        ' Transactions with currencyId 0 or less are never filtered here. For a positive
        ' currencyId, a symbol missing from symbolsDic rejects the transaction. If symbolsDic is
        ' Nothing, the ?. gives Nothing, the condition is not True, and the transaction is
        ' accepted.
        If trx.currencyId > 0 AndAlso Not symbolsDic?.ContainsKey(trx.currencyId) Then Return

        ' Transactions are keyed by the string form of their id; DeleteLiveTransaction receives
        ' the key in that form.
        If Not liveTransactionsDic.ContainsKey(CStr(trx.id)) Then
            ' The broadcast happens only for an id not seen before and only when a message is
            ' supplied, before the transaction is stored.
            If message <> String.Empty Then
                BroadcastSignalMessage("LiveTransaction", message)
            End If
            liveTransactionsDic.Add(CStr(trx.id), trx)

            ' A rowIndex of -1 means nothing is highlighted and no sound plays. Each branch below
            ' sets it to 0 because new rows are shown at the top.
            Dim rowIndex As Integer = -1
            ' While the settlement locker is on, the transaction is stored in the dictionary but
            ' the grid, highlight and sound are all skipped.
            If Not SettlementLockerEnabled Then
                If liveTransactionsDic.Count = 1 Then
                    BindLiveTransactionsGridView()
                    If frmLiveTransactions.dgrdTransactionsLog.Rows.Count > 0 Then
                        rowIndex = 0
                    End If
                ElseIf monitoredLiveTransactionsId = 0 OrElse UserIsChild(trx.userId, monitoredLiveTransactionsId) Then
                    ' If filtering or deletions left the binding source empty, the grid is rebound
                    ' instead of inserting. Otherwise the new row is inserted at index 0 so the
                    ' newest is on top.
                    If LiveTransactionsBindingSource.Count = 0 Then
                        BindLiveTransactionsGridView()
                    Else
                        LiveTransactionsBindingSource.Insert(0, trx)
                    End If
                    rowIndex = 0
                    SetLiveTransactionsText()
                End If
            End If

            If rowIndex > -1 Then
                ' Row 0 is the transaction just added, so its cells are painted red and the row is
                ' handed to the form's highlightedRows list.
                Dim row As Telerik.WinControls.UI.GridViewRowInfo = frmLiveTransactions.dgrdTransactionsLog.Rows(rowIndex)
                For i As Integer = 0 To row.Cells.Count - 1
                    row.Cells(i).Style.ForeColor = Color.Red
                Next
                frmLiveTransactions.highlightedRows.Add(row)
                ' Turning the timer off and on again starts its countdown over, so each new row
                ' extends the highlight period.
                frmLiveTransactions.highlightTimer.Enabled = False
                frmLiveTransactions.highlightTimer.Enabled = True

                ' A sound plays only if the transactions log host exists and is not hidden, and
                ' the transaction was created by another user. Action types other than new, update
                ' and delete play nothing.
                If frmMDI.transactionsLogHost IsNot Nothing AndAlso frmMDI.transactionsLogHost.DockState <> Telerik.WinControls.UI.Docking.DockState.Hidden AndAlso trx.createdById <> loggedUserID Then
                    Select Case trx.trxLogActionTypeId
                        Case General.TrxLogAction_Enum._New
                            PlaySound(General.Sounds_Enum.LiveNew)
                        Case General.TrxLogAction_Enum._Update
                            PlaySound(General.Sounds_Enum.LiveUpdate)
                        Case General.TrxLogAction_Enum._Delete
                            PlaySound(General.Sounds_Enum.LiveDelete)
                    End Select
                End If
            End If
        End If
    End Sub

    Public Sub DeleteLiveTransaction(trxId As String)
        If finalizingSystem Then Return

        ' The binding source may not hold a transaction that was filtered out or arrived under the
        ' settlement locker. In that case only the dictionary entry is removed.
        If liveTransactionsDic.ContainsKey(trxId) Then
            If LiveTransactionsBindingSource.Contains(liveTransactionsDic(trxId)) Then
                LiveTransactionsBindingSource.Remove(liveTransactionsDic(trxId))
                If LiveTransactionsBindingSource.Count = 0 Then
                    LiveTransactionsBindingSource.DataSource = Nothing
                End If
                SetLiveTransactionsText()
            End If
            liveTransactionsDic.Remove(trxId)
            ' The data source is cleared again when the dictionary empties, covering the case
            ' where the grid row was never present.
            If liveTransactionsDic.Count = 0 Then
                LiveTransactionsBindingSource.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the Clients node has no children, so callers must check before use.
    ''' </summary>
    Public Function GetFirstClientsNode() As Telerik.WinControls.UI.RadTreeNode
        Dim node As Telerik.WinControls.UI.RadTreeNode
        If frmNavigator.ClientsNode.Nodes.Count = 0 Then
            node = Nothing
        Else
            node = frmNavigator.ClientsNode.Nodes(0)
        End If
        Return node
    End Function

    Public Function GetFirstDealersNode() As Telerik.WinControls.UI.RadTreeNode
        Dim node As Telerik.WinControls.UI.RadTreeNode
        If frmNavigator.DealersNode.Nodes.Count = 0 Then
            node = Nothing
        Else
            node = frmNavigator.DealersNode.Nodes(0)
        End If
        Return node
    End Function

    ''' <summary>
    ''' Rounds by formatting with the "N" pattern at AmountScale places and parsing the text back
    ''' with CDec. For example, 1234.5678 with AmountScale 2 gives "1,234.57" and then 1234.57. Both
    ''' the format and the parse use the current culture's separators.
    ''' </summary>
    Public Function FormatAmount(Amount As Decimal) As Decimal
        Return CDec(Amount.ToString("N" & CStr(AmountScale)))
    End Function

    Public Function FormatMoney(Amount As Decimal) As Decimal
        ' Same round trip fixed at two places, e.g. 10.005 becomes 10.01 through the text "10.01".
        Return CDec(Amount.ToString("N2"))
    End Function

    ''' <summary>
    ''' Returns the text itself, with group separators, e.g. 1234.5 gives "1,234.50".
    ''' </summary>
    Public Function FormatMoneyString(Amount As Decimal) As String
        Return Amount.ToString("N2")
    End Function

    ''' <summary>
    ''' Works like FormatAmount but with a caller-chosen number of places; 3.14159 with 3 gives
    ''' 3.142.
    ''' </summary>
    Public Function FormatCustomDigits(Amount As Decimal, numberOfDecimals As Integer) As Decimal
        Return CDec(Amount.ToString("N" & CStr(numberOfDecimals)))
    End Function

    Public Function FormatCustomDigitsString(Amount As Decimal, numberOfDecimals As Integer) As String
        Return Amount.ToString("N" & CStr(numberOfDecimals))
    End Function

    ''' <summary>
    ''' Exceptions are swallowed silently, unlike PlaySound, which logs them.
    ''' </summary>
    Public Sub PlayHeavenSound()
        Try
            If heavenPlayer Is Nothing Then Return

            ' Turning the mode off in settings makes this call stop any looping sound instead of
            ' starting one.
            If Not systemSettings.HeavenModeEnabled Then
                StopHeavenSound()
                Return
            End If

            ' From 15:00 on, as reported by AppNow, the night file is chosen, e.g. 15:00 plays
            ' night and 14:59 plays morning. The file is read again on every call.
            If AppNow().Hour >= 15 Then
                heavenPlayer.SoundLocation = nightHeavenPath
            Else
                heavenPlayer.SoundLocation = morningHeavenPath
            End If

            ' A missing file leaves any sound already playing untouched.
            If Not File.Exists(heavenPlayer.SoundLocation) Then Return

            heavenPlayer.PlayLooping()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub StopHeavenSound()
        Try
            If heavenPlayer Is Nothing Then Return
            heavenPlayer.Stop()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PlaySound(soundType As General.Sounds_Enum)
        Try
            If generalSoundsPlayer Is Nothing Then Return

            ' When muted, the call also stops whatever the general player is playing rather than
            ' just skipping.
            If systemSettings.IsMute Then
                StopSound()
                Return
            End If

            ' Enum values without a case below leave the path empty, so nothing plays for them.
            Dim soundPath As String = String.Empty
            Select Case soundType
                Case General.Sounds_Enum.AddDeal
                    soundPath = systemSettings.AddDealSoundPath
                Case General.Sounds_Enum.AddEntrySLTP
                    soundPath = systemSettings.AddEntrySLTPSoundPath
                Case General.Sounds_Enum.CloseDeal
                    soundPath = systemSettings.CloseDealSoundPath
                Case General.Sounds_Enum.CreateUser
                    soundPath = systemSettings.CreateUserSoundPath
                Case General.Sounds_Enum.SelectUser
                    soundPath = systemSettings.SelectUserSoundPath
                Case General.Sounds_Enum.DeleteEntry
                    soundPath = systemSettings.DeleteEntrySoundPath
                Case General.Sounds_Enum.DeleteMoney
                    soundPath = systemSettings.DeleteMoneySoundPath
                Case General.Sounds_Enum.DeletePolicy
                    soundPath = systemSettings.DeletePolicySoundPath
                Case General.Sounds_Enum.DeleteScript
                    soundPath = systemSettings.DeleteScriptSoundPath
                Case General.Sounds_Enum.Failed
                    soundPath = systemSettings.FailedSoundPath
                Case General.Sounds_Enum.Land
                    soundPath = systemSettings.LandSoundPath
                Case General.Sounds_Enum.NewMoney
                    soundPath = systemSettings.NewMoneySoundPath
                Case General.Sounds_Enum.NewScript
                    soundPath = systemSettings.NewScriptSoundPath
                Case General.Sounds_Enum.NewsReceived
                    soundPath = systemSettings.NewsReceivedSoundPath
                Case General.Sounds_Enum.MarginCall
                    soundPath = systemSettings.MarginCallSoundPath
                Case General.Sounds_Enum.TakeOff
                    soundPath = systemSettings.TakeOffSoundPath
                Case General.Sounds_Enum.Popup
                    soundPath = systemSettings.PopupSoundPath
                Case General.Sounds_Enum.UpdateDealEntrySLTP
                    soundPath = systemSettings.UpdateDealEntrySLTPSoundPath
                Case General.Sounds_Enum.UpdateEntry
                    soundPath = systemSettings.UpdateEntrySoundPath
                Case General.Sounds_Enum.UpdateMoney
                    soundPath = systemSettings.UpdateMoneySoundPath
                Case General.Sounds_Enum.UpdateScript
                    soundPath = systemSettings.UpdateScriptSoundPath
                Case General.Sounds_Enum.UpdateUser
                    soundPath = systemSettings.UpdateUserSoundPath
                Case General.Sounds_Enum.UpdatePolicy
                    soundPath = systemSettings.UpdatePolicySoundPath
                Case General.Sounds_Enum.LiveNew
                    soundPath = systemSettings.LiveNewSoundPath
                Case General.Sounds_Enum.LiveUpdate
                    soundPath = systemSettings.LiveUpdateSoundPath
                Case General.Sounds_Enum.LiveDelete
                    soundPath = systemSettings.LiveDeleteSoundPath
                Case General.Sounds_Enum.NewPolicyAmountUnit
                    soundPath = systemSettings.NewPolicyAmountUnitSoundPath
            End Select

            ' Plays only when the path is not empty, the file exists and its extension is .wav,
            ' checked case-insensitively through ToLower. Otherwise the call does nothing.
            If soundPath <> String.Empty AndAlso File.Exists(soundPath) AndAlso Path.GetExtension(soundPath).ToLower() = ".wav" Then
                generalSoundsPlayer.SoundLocation = soundPath
                generalSoundsPlayer.Play()
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub StopSound()
        Try
            If generalSoundsPlayer Is Nothing Then Return
            generalSoundsPlayer.Stop()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ChangeSoundStatus()
        If systemSettings IsNot Nothing Then
            ' Unmuting plays nothing by itself; sound resumes on the next PlaySound call.
            systemSettings.IsMute = Not systemSettings.IsMute
            If systemSettings.IsMute Then
                StopSound()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike ChangeSoundStatus, this method needs systemSettings to be set. Enabling goes through
    ''' PlayHeavenSound, which picks the morning or night file and loops it.
    ''' </summary>
    Public Sub ChangeHeavenStatus()
        systemSettings.HeavenModeEnabled = Not systemSettings.HeavenModeEnabled
        If systemSettings.HeavenModeEnabled Then
            PlayHeavenSound()
            Return
        End If
        StopHeavenSound()
    End Sub

    Public Sub SaveLayouts()
        Try
            ' No layouts are saved after a language change.
            If languageChanged Then Return

            ' The trailing backslash makes FileInfo treat LayoutsPath itself as the directory, so
            ' the folder is created before any form writes its layout.
            Dim layoutsInfo As New FileInfo(LayoutsPath & "\")
            If Not layoutsInfo.Directory.Exists Then
                Directory.CreateDirectory(layoutsInfo.DirectoryName)
            End If

            ' Forms save one after another; an exception in one skips all later forms and is
            ' logged once below.
            FrmMarketWatch.SaveLayout()
            frmClosedSummary.SaveLayout()
            FrmHistory.SaveLayout()
            frmLiveTransactions.SaveLayout()
            frmMarginCall.SaveLayout()
            frmPendingCashRequests.SaveLayout()
            frmPendingCreditLoans.SaveLayout()
            frmChattingScreen.SaveLayout()
            frmPendingRoboOrders.SaveLayout()
            FrmLiveUsers.SaveLayout()
            FrmMailBox.SaveLayout()
            frmNetTrade.SaveLayout()
            FrmNews.SaveLayout()
            frmOpenedSummary.SaveLayout()
            frmOrders.SaveLayout()
            FrmTrade.SaveLayout()
            FrmAlerts.SaveLayout()
            FrmReports.SaveLayout()
            frmCashRequests.SaveLayout()
            frmCreditLoans.SaveLayout()
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub GlobalColoring()
        If systemSettings IsNot Nothing Then
            ' The dark palette applies only when the theme is Dark and PriroVelType is not
            ' ArkSilverView; every other case falls through to the light palette. When
            ' systemSettings is Nothing, no colours change.
            If CDbl(systemSettings.vCurrentTheme) = General.Current_Theme_Enum.Dark And Not (systemSettings.PriroVelType = General.PriroVelEnum.ArkSilverView) Then
                SystemColors.Blue = Color.FromArgb(255, 0, 52, 102)
                SystemColors.Red = Color.FromArgb(255, 64, 0, 0)
                SystemColors.LabelsBlue = Color.FromArgb(27, 107, 216)
                SystemColors.OppositeBlue = Color.FromArgb(255, 186, 245, 209)
                SystemColors.OppositeRed = Color.FromArgb(255, 247, 116, 116)
                SystemColors.SelectedNodeColor = Color.Aqua
                frmMDI.ChangeStatusBarForeColor(General.Current_Theme_Enum.Dark)
                Return
            End If

            ' The light palette uses the dark palette's opposite colours as its base colours: Blue
            ' becomes (186,245,209), which is the dark OppositeBlue, and Red becomes
            ' (247,116,116), the dark OppositeRed.
            SystemColors.Blue = Color.FromArgb(255, 186, 245, 209)
            SystemColors.Red = Color.FromArgb(255, 247, 116, 116)
            SystemColors.LabelsBlue = Color.FromArgb(27, 200, 216)
            SystemColors.OppositeBlue = Color.Blue
            SystemColors.OppositeRed = Color.Red
            SystemColors.SelectedNodeColor = Color.Orange
            frmMDI.ChangeStatusBarForeColor(General.Current_Theme_Enum.Light)
        End If
    End Sub

    Public Function isValidTickDigits(vPrice As Decimal, selectedCurrency As Currency) As Boolean
        Dim isValid As Boolean
        ' The price is shifted by DecimalDigits and rounded to two places through MathRound. For
        ' example, 1.2345 with DecimalDigits 4 becomes 12345.
        Dim scaledPrice As Decimal = MathRound(CDec(Convert.ToDouble(vPrice) * Math.Pow(10, selectedCurrency.DecimalDigits)), 2, False)
        ' A TickDigits of 0 always rejects the price, which also avoids a modulo by zero.
        If selectedCurrency.TickDigits = 0 Then
            isValid = False
        Else
            ' Valid only when the scaled price is a whole multiple of TickDigits. With TickDigits
            ' 5, 12345 passes (remainder 0) and 12343 fails (remainder 3).
            isValid = (scaledPrice Mod CDec(selectedCurrency.TickDigits)) = 0
        End If
        Return isValid
    End Function

    Public Sub SaveBeforeExit()
        Try
            ' The windows are hidden first so the user sees the application close while the files
            ' are written.
            frmMDI.Hide()
            frmLogin.Hide()
            frmDemoAccount.Hide()
            frmAbout.Hide()

            ' The MDI UI state is saved only when PriroVelType is None and the language has not
            ' been changed.
            If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = General.PriroVelEnum.None AndAlso Not languageChanged Then
                frmMDI.SaveUIState("")
            End If

            ' Steps run in this order inside one Try, so a failure in any save skips the ones
            ' after it, including clearing the exports folder.
            SaveSystemSettings("")
            SaveAutoArrangeGridViews("")
            SaveLiquidationRules("")
            SaveLiquidationLogs("")
            SaveSessionMonitorCockpit("")
            SaveLayouts()
            DeleteExportsFolderContents()
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub SetNetTradeText()
        If frmMDI.netTradeHost IsNot Nothing Then
            ' The caption shows the selected user's net-trade count, e.g. "(3)" for three entries.
            ' It is skipped when the host window does not exist.
            frmMDI.netTradeHost.Text = My.Resources.GeneralStrings.NetDeals & " (" & CStr(vSelectedUser.netTradeDic.Count) & ")"
        End If
    End Sub

    Public Sub BindNetTradeGridView()
        If finalizingSystem Then Return

        ' An empty dictionary detaches the data source. Otherwise the binding source is pointed at
        ' the dictionary's Values with AllowNew turned on.
        If vSelectedUser.netTradeDic.Count = 0 Then
            vSelectedUser.netTradeBindingSource.DataSource = Nothing
        Else
            vSelectedUser.netTradeBindingSource.AllowNew = True
            vSelectedUser.netTradeBindingSource.DataSource = vSelectedUser.netTradeDic.Values
        End If

        ' BeginUpdate and EndUpdate wrap the rebinding so the grid is redrawn once after the data
        ' source changes.
        With frmNetTrade.dgrdNetDeals
            .BeginUpdate()
            .DataSource = vSelectedUser.netTradeBindingSource
            .EndUpdate()
        End With

        ' Position 0 selects the first row whenever there is data, then the caption count is
        ' refreshed.
        If vSelectedUser.netTradeBindingSource.Count > 0 Then
            vSelectedUser.netTradeBindingSource.Position = 0
        End If
        SetNetTradeText()
    End Sub

    Public Sub CreateGlobalShortcuts()
        ' Each call replaces sysShortcuts with a new instance holding these 21 key combinations;
        ' Keys.None marks a shortcut that uses the key alone.
        sysShortcuts = New SystemShortcuts()
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Control, Keys.L))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Control, Keys.O))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Control, Keys.R))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Alt, Keys.L))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F1))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.Add))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F4))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F8))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Alt, Keys.F6))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Shift, Keys.F2))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Shift, Keys.F3))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F2))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.Subtract))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Control, Keys.F6))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F3))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F7))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Shift, Keys.F1))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F5))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.F9))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.Control, Keys.M))
        sysShortcuts.Shortcuts.Add(New Telerik.WinControls.RadShortcut(Keys.None, Keys.Insert))
    End Sub

End Module
