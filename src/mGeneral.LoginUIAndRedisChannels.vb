' Switches the client between its logged-in and logged-out states and manages the Redis pub/sub
' connection that carries live channel data. SetConnectionInterface is the central path. On
' connect it hides the login form, shapes the MDI window for the logged user's type through
' SetUIAccordingToLoggedUser, then starts timers, broker settings and tab selection. On disconnect
' it cancels pending requests, saves the layout, tears the system down and shows the login form
' again. The methods share module-level state: the connection multiplexer, and the loggedUser*
' fields that FillLoggedUserInfo fills, ClearLoggedUserInfo resets, and later steps read (user
' type, transfer permissions, super-root checks). CallConnectRedis must leave a connected
' multiplexer before any Subscribe* call, because each Subscribe* method refuses a missing or
' disconnected connection and triggers GoOffLine instead.
Imports System.Net.Http
Imports System.Text
Imports StackExchange.Redis
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Module mGeneral

    'initializing the interface specially when connecting and disconnecting
    Public Sub SetConnectionInterface(IsConnected As Boolean, Result As String)

        'If the connection is okay
        If IsConnected Then

            'Hide login form and make the main form visible
            frmLogin.Hide()

            'Set MDI UI according to logged user
            SetUIAccordingToLoggedUser()

            'Initialize lots of stuff -- General
            InitializeSystem()

            'On first connection
            If currenciesFirstTimeLoaded = False Then
                ' The flag is set before the load, so later passes through this branch skip
                ' LoadShownCurrencies unless something else sets the flag back to False.
                currenciesFirstTimeLoaded = True
                LoadShownCurrencies("", True)
            End If

            'Show empty message in MDI label
            ShowGeneralMessage(String.Empty)

            'Show mdi application
            frmMDI.Visible = True
            ' Visible is set before WindowState so the maximize is applied to a shown form.
            frmMDI.WindowState = FormWindowState.Maximized

            ' Show is a fallback for the case where the form is still not visible after Visible
            ' was set to True.
            If frmMDI.Visible = False Then
                frmMDI.Show()
            End If

            'Set the connection indicator icon to green
            frmMDI.lblStatus.Image = My.Resources.Green

            'Play login sound
            PlaySound(Sounds_Enum.TakeOff)

            'Initialize LOCK fields timer
            frmMDI.InitializeLockTimer()

            'Waiting Bar Initialization
            StartWaitingBar()

            'Configure Broker Settings
            ConfigureBrokerSettings()

            GlobalApplyCommissionAsPremium()

            ApplyReverseCloseCommission()

            'Select trade tab -- Moved to be the last step as it shows close summary at start
            If loggedUserTypeID = UsersTypes_Enum.Dealer Or loggedUserTypeID = UsersTypes_Enum.Department Then
                ' Dealer and Department users get the closed summary pane focused instead of the
                ' trade tab, but only when its host exists and is docked visibly; a Hidden or
                ' AutoHide host is not selected.
                If frmMDI.closedSummaryHost IsNot Nothing AndAlso
                    frmMDI.closedSummaryHost.DockState <> Docking.DockState.Hidden AndAlso
                    frmMDI.closedSummaryHost.DockState <> Docking.DockState.AutoHide Then

                    frmMDI.closedSummaryHost.Select()
                End If
            Else
                ' Every other user type goes to the trade tab, which is guarded by the same
                ' existence and dock-state checks.
                SelectTradeTab()
            End If

            'Show what's new window if there's any
            CheckWhatsNew()

            ' This depends on IsSuperRootUser, so it must run after the logged user's data is in
            ' place.
            SetPricesAlertSeconds()

            ShowAfterLoginMessage()

            RefreshFSBarScriptSign()

            'DDE
            ConfigureDDEAvailability()
            'Signal
            ConfigureSignalAvailability()

            ' The server is recorded as recent only after all connected-state setup above has run
            ' without leaving this method.
            AddToRecentServers()
        Else
            'Here not connected: either haven't tried to login, logged out, disconnected (but not logged out), or login failed.

            _LannoVia.CancelPendingRequests()


            'Close Ark Interface
            frmMDI.Visible = False
            frmMDI.WindowState = FormWindowState.Minimized

            'Save current UI (if login screen disconnected, do not save the UI xml, just the state (width/...) )
            If UiStateLoaded AndAlso systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.None Then
                ' The layout is saved before CloseOwnedForms and FinalizeSystem, while the docked
                ' windows still exist. It is skipped when the UI state was never loaded, when
                ' systemSettings is Nothing, or when PriroVelType is anything other than None.
                frmMDI.SaveUIState("")
            End If

            'Close opened forms 
            CloseOwnedForms()

            'Set the connection indicator icon to red
            frmMDI.lblStatus.Image = My.Resources.Red

            'Finalize whole system
            FinalizeSystem()

            'Show the login form
            frmLogin.ShowForm(Result)

            'Show empty message in MDI label
            ShowGeneralMessage(String.Empty)

            'Play logout sound
            PlaySound(Sounds_Enum.Land)

            'Finalize LOCK fields timer
            frmMDI.FinalizeLockTimer()

            ' Liquidation rules are switched off on every pass through the disconnected branch,
            ' whether the user logged out, lost the connection or failed to log in.
            DisableAllLiquidationRules()

            'Hide the news tickers
            HideNewsTickers()

        End If

    End Sub

    ''' <summary>
    ''' Does nothing when tradeHost is Nothing or docked Hidden or AutoHide; otherwise it gives that
    ''' pane the focus.
    ''' </summary>
    Public Sub SelectTradeTab()

        If frmMDI.tradeHost IsNot Nothing AndAlso
            frmMDI.tradeHost.DockState <> Docking.DockState.Hidden AndAlso
            frmMDI.tradeHost.DockState <> Docking.DockState.AutoHide Then

            frmMDI.tradeHost.Select()
        End If

    End Sub


    Public Sub ApplyTheme(ThemeName As String)

        ' If the theme assignment throws, SetDefaultCoordinates is skipped and the error is only
        ' logged, not rethrown.
        Try

            'Set Application theme name
            ThemeResolutionService.ApplicationThemeName = ThemeName

            'Set default coordinates according to the theme
            frmMDI.SetDefaultCoordinates()

        Catch ex As Exception

            ' The log entry is prefixed with this method's name, obtained by reflection at run
            ' time.
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The alert interval depends on the current login: super-root users get 5 seconds and everyone
    ''' else 30. It is recomputed on each successful connection.
    ''' </summary>
    Public Sub SetPricesAlertSeconds()

        If IsSuperRootUser() Then

            PricesAlertSeconds = 5

        Else
            PricesAlertSeconds = 30

        End If

    End Sub

    ''' <summary>
    ''' Builds the result by picking NumberOfChars characters with replacement from the chosen
    ''' alphabet. For example, 4 with IsNumberOnly True yields four digits such as "0831". A zero or
    ''' negative count skips the loop and returns an empty string.
    ''' </summary>
    Public Function RandomString(NumberOfChars As Integer,
                                 Optional IsNumberOnly As Boolean = False) As String

        Try

            Dim Chars As String

            If IsNumberOnly Then
                Chars = "0123456789"
            Else
                Chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
            End If

            Dim random As New Random()
            Dim sb As New StringBuilder()

            For i As Integer = 1 To NumberOfChars
                ' The upper bound of Random.Next is exclusive, so idx runs from 0 to 35 for the
                ' letters-and-digits alphabet, or from 0 to 9 for digits only.
                Dim idx As Integer = random.Next(0, Chars.Length)
                sb.Append(Chars.Substring(idx, 1))
            Next

            Return sb.ToString()

        Catch ex As Exception

            ' Any exception yields an empty string rather than propagating to the caller.
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Reuses the shared multiplexer when it is already connected. Otherwise it disposes the stale
    ''' one and connects afresh to SelectedBroker's Redis endpoint. On failure it logs the error and
    ''' sends the caller form offline.
    ''' </summary>
    Public Sub CallConnectRedis(CallerForm As Form)
        ' Marks the case where Connect returned without throwing but the multiplexer is not
        ' connected, so the catch block can log a fixed message for it instead of the exception
        ' details.
        Dim bIsManualEx As Boolean = False

        Try
            AddLog("Started CallConnectRedis", LogType_Enum._Info, Nothing)

            If connection IsNot Nothing Then
                ' An already connected multiplexer is left untouched, together with its
                ' subscriptions, and the method returns without logging "Finished".
                If connection.IsConnected Then Return
                ' A non-connected multiplexer is disposed and cleared before a replacement is
                ' built, so the old instance is not left holding resources.
                connection.Dispose()
                connection = Nothing
            End If

            ' With AbortOnConnectFail set to False, Connect returns a multiplexer even when the
            ' server can't be reached yet, which is why IsConnected is checked afterwards. The
            ' timeouts are in milliseconds, so 100000 gives 100 seconds.
            Dim configOpt As New ConfigurationOptions With {
                .AbortOnConnectFail = False,
                .ConnectRetry = 10,
                .ConnectTimeout = 100000,
                .SyncTimeout = 100000
            }
            ' RedisURL is expected as "host:port"; for example, "redis-host:6380" gives host
            ' "redis-host" and port 6380. A value without a colon or with a non-numeric port
            ' throws here, and that failure lands in the catch block and goes offline.
            Dim splits As String() = Split(SelectedBroker.RedisURL, ":")
            configOpt.EndPoints.Add(splits(0), CInt(splits(1)))
            configOpt.Password = SelectedBroker.GetRedisPW()
            ' This is a blocking call: the calling thread waits until the connect attempt with its
            ' retries finishes or times out.
            connection = ConnectionMultiplexer.Connect(configOpt)

            If Not connection.IsConnected Then
                bIsManualEx = True
                Throw New Exception("Exception while connecting to redis, Connection Multiplexer object IsConnected = False, So thrown an exception.")
            End If

            AddLog("Finished CallConnectRedis", LogType_Enum._Info, Nothing)

        Catch ex As Exception
            ' All three branches log at Info level, even though each describes a failed
            ' connection.
            If bIsManualEx Then
                AddLog("Exception while connecting to redis, Connection Multiplexer object IsConnected = False, So thrown an exception.", LogType_Enum._Info, Nothing)

            ElseIf ex.InnerException IsNot Nothing Then
                AddLog("Exception while connecting to channels server: " & ControlChars.NewLine &
                       "Inner: " & ex.InnerException.ToString() & ControlChars.NewLine &
                       "Exception message: " & ex.Message, LogType_Enum._Info, Nothing)

            Else
                AddLog("Exception while connecting to channels server: " & ControlChars.NewLine &
                       "Exception message: " & ex.Message, LogType_Enum._Info, Nothing)

            End If

            'Exception while connecting => Callerform.GoOffline()
            If CallerForm IsNot Nothing Then
                ' InvokeIfRequired runs GoOffLine on the form's own thread. CallerForm must
                ' implement IConnectionManager; otherwise the DirectCast throws inside this catch
                ' block and the exception escapes the method.
                CallerForm.InvokeIfRequired(AddressOf DirectCast(CallerForm, IConnectionManager).GoOffLine)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers Manager.OnPrices as the handler for pricesChannel on the shared multiplexer, so
    ''' CallConnectRedis must have succeeded first.
    ''' </summary>
    Public Sub SubscribePrices(CallerForm As Form)

        'Subscribe to a specific session prices
        Try
            ' A missing connection and a disconnected one both become an exception here, so they
            ' take the same logging and offline path as a failed Subscribe.
            If connection Is Nothing OrElse Not connection.IsConnected Then
                Throw New Exception("Could not subscribe to prices channel, connection multiplexer is nothing")
            End If

            AddLog("Started SubscribePrices", LogType_Enum._Info, Nothing)

            connection.GetSubscriber.Subscribe(pricesChannel, AddressOf Manager.OnPrices)

            AddLog("Finished SbscribePrices", LogType_Enum._Info, Nothing)

        Catch ex As Exception
            AddLog("Exception while connecting to prices channel: " & ControlChars.NewLine &
                    ex.Message, LogType_Enum._Info, Nothing)

            'Exception while connecting => CallerForm.GoOffline()
            If CallerForm IsNot Nothing Then
                ' Here GoOffLine is taken from CallerForm itself. The dealers, transactions-log
                ' and clients variants below take it from frmMDI instead.
                CallerForm.InvokeIfRequired(AddressOf DirectCast(CallerForm, IConnectionManager).GoOffLine)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers Manager.OnDealersReflection for dealersChannel. It follows the same
    ''' guard-and-offline pattern as SubscribePrices.
    ''' </summary>
    Public Sub SubscribeDealersReflection(CallerForm As Form)

        Try
            If connection Is Nothing OrElse Not connection.IsConnected Then
                Throw New Exception("Could not subscribe to dealers channel, connection multiplexer is nothing")
            End If

            AddLog("Started SubscribeDealersReflection", LogType_Enum._Info, Nothing)

            connection.GetSubscriber.Subscribe(dealersChannel, AddressOf Manager.OnDealersReflection)

            AddLog("Finished SubscribeDealersReflection", LogType_Enum._Info, Nothing)

        Catch ex As Exception
            AddLog("Exception while connecting to dealers reflection channel: " & ControlChars.NewLine &
                    ex.Message, LogType_Enum._Info, Nothing)

            'Exception while connecting => frmMDI.GoOffline()
            If CallerForm IsNot Nothing Then
                ' GoOffLine is bound to frmMDI, and CallerForm only supplies the thread for
                ' InvokeIfRequired. Nothing goes offline when CallerForm is Nothing.
                CallerForm.InvokeIfRequired(AddressOf DirectCast(frmMDI, IConnectionManager).GoOffLine)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers Manager.OnTrxLogReflection for trxLogChannel, and on failure sends frmMDI offline
    ''' through CallerForm's thread.
    ''' </summary>
    Public Sub SubscribeTrxLogReflection(CallerForm As Form)

        Try
            If connection Is Nothing OrElse Not connection.IsConnected Then
                Throw New Exception("Could not subscribe to transactions log channel, connection multiplexer is nothing")
            End If

            AddLog("Started SubscribeTrxLogReflection", LogType_Enum._Info, Nothing)

            connection.GetSubscriber.Subscribe(trxLogChannel, AddressOf Manager.OnTrxLogReflection)

            AddLog("Finished SubscribeTrxLogReflection", LogType_Enum._Info, Nothing)

        Catch ex As Exception
            AddLog("Exception while connecting to transactions log channel: " & ControlChars.NewLine &
                    ex.Message, LogType_Enum._Info, Nothing)

            'Exception while connecting => frmMDI.GoOffline()
            If CallerForm IsNot Nothing Then
                CallerForm.InvokeIfRequired(AddressOf DirectCast(frmMDI, IConnectionManager).GoOffLine)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers Manager.OnClientsReflection for clientsChannel, and on failure sends frmMDI
    ''' offline through CallerForm's thread.
    ''' </summary>
    Public Sub SubscribeClientsReflection(CallerForm As Form)

        Try
            If connection Is Nothing OrElse Not connection.IsConnected Then
                Throw New Exception("Could not subscribe to clients channel, connection multiplexer is nothing")
            End If

            AddLog("Started SubscribeClientsReflection", LogType_Enum._Info, Nothing)

            connection.GetSubscriber.Subscribe(clientsChannel, AddressOf Manager.OnClientsReflection)

            AddLog("Finished SubscribeClientsReflection", LogType_Enum._Info, Nothing)

        Catch ex As Exception
            AddLog("Exception while connecting to clients reflection channel: " & ControlChars.NewLine &
                    ex.Message, LogType_Enum._Info, Nothing)

            'Exception while connecting => frmMDI.GoOffline()
            If CallerForm IsNot Nothing Then
                CallerForm.InvokeIfRequired(AddressOf DirectCast(frmMDI, IConnectionManager).GoOffLine)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Removes every channel handler from the multiplexer but leaves the connection itself open.
    ''' When connection is Nothing it returns without touching lastPriceDate.
    ''' </summary>
    Public Sub UnsubscribeAllChannels()

        Try
            If connection Is Nothing Then
                Exit Sub
            End If

            connection.GetSubscriber.UnsubscribeAll()
            ' lastPriceDate is set only after UnsubscribeAll succeeds; if that call throws, the
            ' value is left as it was.
            lastPriceDate = DateTime.MaxValue
        Catch ex As Exception
            ' A failure while unsubscribing is treated as unrecoverable. State is saved through
            ' SaveBeforeExit and then the application restarts.
            AddLog($"Exception while disconnecting from all channels: {ex.Message}, restarting application...", LogType_Enum._Error, ex)
            SaveBeforeExit()
            RestartApplication()
        End Try

    End Sub

    ''' <summary>
    ''' Any exception is logged and not rethrown, and the logged user fields are then reset
    ''' through ClearLoggedUserInfo.
    ''' </summary>
    Public Sub FillLoggedUserInfo(response As Row(Of LoginResult))

        Try
            ' The token is stored with the "Bearer " scheme prefix, in the form used by HTTP
            ' Authorization headers; for example, a token "abc" becomes "Bearer abc".
            tokenID = "Bearer " & response.Data.Token
            loggedUserFirstName = response.Data.FirstName
            loggedUserID = response.Data.Id
            loggedUserLastName = response.Data.LastName
            loggedUserTypeID = response.Data.UserTypeId
            loggedUserForceChangePassword = response.Data.ForceChangePw
            loggedUserCanTransferMoney = response.Data.CanTransferMoney
            loggedUserCanTransferPosition = response.Data.CanTransferPosition
            loggedUserEnableCashDelivery = response.Data.EnableCashDelivery
            loggedUserCreditLoanPercentage = response.Data.CreditLoanPercentage
            loggedUserIsDemo = response.Data.Demo
            loggedUserTermsAccepted = response.Data.TermsAccepted
            loggedUserRedisKey = response.Data.RedisKey
            loggedUserIsMultiSession = response.Data.IsMultiSession
            loggedUser2FAEnabled = response.Data.TwoFactorAuthenticationEnabled
            loggedUserCurrencyId = response.Data.UserCurrencyId
            loggedUserUsername = response.Data.UserName
            ' Both offsets are kept as strings, converted with CStr, while the remaining fields
            ' keep the response's own types.
            globalGMTOffset = CStr(response.Data.GmtOffset)
            serverGMTOffset = CStr(response.Data.ServerGmtOffset)
            AmountScale = response.Data.AmountScaleValue

            'dealer policies
            If response.Data.DealerGenericPolicyIdNodes IsNot Nothing Then
                loggedUserDealerGenericPoliciesIds = response.Data.DealerGenericPolicyIdNodes
            Else
                loggedUserDealerGenericPoliciesIds = New List(Of Long)
            End If

            If response.Data.DealerCurrencyPolicyIdNodes IsNot Nothing Then
                loggedUserDealerCurrenciesPoliciesIds = response.Data.DealerCurrencyPolicyIdNodes
            Else
                loggedUserDealerCurrenciesPoliciesIds = New List(Of Long)
            End If

            'client policies
            If response.Data.ClientGenericPolicyIdNodes IsNot Nothing Then
                loggedUserClientGenericPoliciesIds = response.Data.ClientGenericPolicyIdNodes
            Else
                loggedUserClientGenericPoliciesIds = New List(Of Long)
            End If

            If response.Data.ClientCurrencyPolicyIdNodes IsNot Nothing Then
                loggedUserClientCurrenciesPoliciesIds = response.Data.ClientCurrencyPolicyIdNodes
            Else
                loggedUserClientCurrenciesPoliciesIds = New List(Of Long)
            End If

            If response.Data.RoboDealerPolicyIdNodes IsNot Nothing Then
                loggedUserRoboDealerPoliciesIds = response.Data.RoboDealerPolicyIdNodes
            Else
                loggedUserRoboDealerPoliciesIds = New List(Of Long)
            End If

            If response.Data.AccountMirroringPolicyIdNodes IsNot Nothing Then
                loggedUserAccountCopierPoliciesIds = response.Data.AccountMirroringPolicyIdNodes
            Else
                loggedUserAccountCopierPoliciesIds = New List(Of Long)
            End If

            If response.Data.AgentCommissionPolicyIdNodes IsNot Nothing Then
                loggedUserAgentCommissionPoliciesIds = response.Data.AgentCommissionPolicyIdNodes
            Else
                loggedUserAgentCommissionPoliciesIds = New List(Of Long)
            End If

        Catch ex As Exception

            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) + ex.Message, LogType_Enum._Error, ex)
            ClearLoggedUserInfo()

        End Try

    End Sub

    ''' <summary>
    ''' Resets only the scalar user fields. The seven policy id lists set by FillLoggedUserInfo are
    ''' not touched here and keep their previous contents. loggedUserGeneicPolicyId is reset here
    ''' even though FillLoggedUserInfo never sets it.
    ''' </summary>
    Public Sub ClearLoggedUserInfo()

        tokenID = ""
        loggedUserFirstName = ""
        loggedUserID = 0
        loggedUserLastName = ""
        loggedUserTypeID = 0
        loggedUserForceChangePassword = False
        loggedUserCanTransferMoney = False
        loggedUserCanTransferPosition = False
        loggedUserEnableCashDelivery = False
        loggedUserCreditLoanPercentage = Nothing
        loggedUserIsDemo = False
        loggedUserTermsAccepted = False
        loggedUserIsMultiSession = False
        loggedUser2FAEnabled = False
        loggedUserCurrencyId = 0
        loggedUserUsername = ""
        loggedUserGeneicPolicyId = 0
        globalGMTOffset = ""
        serverGMTOffset = ""
        loggedUserRedisKey = ""
        ' The amount scale falls back to 2 rather than 0 when no user is logged in.
        AmountScale = 2

    End Sub

    ''' <summary>
    ''' Builds the window title as "&lt;company&gt; - &lt;role&gt; (&lt;first&gt; &lt;last&gt;)",
    ''' with an optional selected-user suffix. For example, a dealer under broker "BrokerName" gets
    ''' "BrokerName - Dealer (Ann Lee)". Any type other than Client, Office or Dealer, including 0
    ''' after ClearLoggedUserInfo, gets the Department label.
    ''' </summary>
    Public Sub SetMDIText()

        Dim MDITitle As String = ""

        If loggedUserTypeID = UsersTypes_Enum.Client Then

            MDITitle = My.Resources.GeneralStrings.Client & " (" & loggedUserFirstName & " " & loggedUserLastName & ")"

        ElseIf loggedUserTypeID = UsersTypes_Enum.Office Then

            MDITitle = My.Resources.GeneralStrings.Office & " (" & loggedUserFirstName & " " & loggedUserLastName & ")"

        ElseIf loggedUserTypeID = UsersTypes_Enum.Dealer Then

            MDITitle = My.Resources.GeneralStrings.Dealer & " (" & loggedUserFirstName & " " & loggedUserLastName & ")"

        Else
            MDITitle = My.Resources.GeneralStrings.Department & " (" & loggedUserFirstName & " " & loggedUserLastName & ")"

        End If

        If SelectedBroker IsNot Nothing Then
            MDITitle = SelectedBroker.CompanyName & " - " & MDITitle
        End If

        ' The suffix appears only when the currently selected user's id equals lastSelectedUserId.
        If vSelectedUser IsNot Nothing AndAlso
           vSelectedUser.UserId = lastSelectedUserId Then
            MDITitle &= " / " & My.Resources.GeneralStrings.SelectedUser & ": " & lastSelectedUserName
        End If

        frmMDI.Text = MDITitle

    End Sub

    ''' <summary>
    ''' Reloads the saved layout only when the user type differs from the one whose layout was last
    ''' loaded. After that it applies the visibility rules for the current user's type and
    ''' permissions to the navigator, the grids and the ribbon.
    ''' </summary>
    Public Sub SetUIAccordingToLoggedUser()

        If lastUserTypeStateLoaded <> loggedUserTypeID Then
            frmMDI.LoadUIStatus("")
            DoPriroVelProcess(systemSettings.PriroVelType, True)
        End If

        SetMDIText()

        'Keep my trades enabling/disabling here
        ManageLoggedUserCashDeliveryUI()

        ManageLoggedUserCreditLoanUI()

        'Then show only allowed zones
        If loggedUserTypeID = UsersTypes_Enum.Client Or
            loggedUserTypeID = UsersTypes_Enum.Office Then

            'Make sure clients and offices don't have DDE and System Info elements
            'Clients don't have access to these buttons but after office logs-in, our Arkshared.ini 'Startup' key is the office we logged in with(cookie).
            'So that leads to the office always opening with last used dealers item which would affect user error scenario

            'Navigator
            frmNavigator.DealersNode.Visible = False
            ' Client and Office users can neither drag from nor drop onto the accounts tree.
            frmNavigator.TreeViewAccounts.AllowDragDrop = False
            frmNavigator.TreeViewAccounts.AllowDrop = False

            'History
            FrmHistory.RadMenuItemOpenType.IsChecked = False

            HideDealerHosts()

            'Hide Session monitor cockpit page button
            frmMDI.btnElementSessionMonitorCockpit.Visibility = ElementVisibility.Collapsed

            'Hide the Currency feeder casue od merge of dealable currecnies by B'Dev team
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.CurrencyFeederName).IsVisible = False
            ' The else branch below restores only the column-chooser entry; IsVisible is not set
            ' back to True there.
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.CurrencyFeederName).VisibleInColumnChooser = False
        Else
            'Navigator
            frmNavigator.DealersNode.Visible = True
            frmNavigator.TreeViewAccounts.AllowDragDrop = True
            frmNavigator.TreeViewAccounts.AllowDrop = True

            'History
            FrmHistory.RadMenuItemOpenType.IsChecked = True


            frmMDI.btnElementSessionMonitorCockpit.Visibility = ElementVisibility.Visible

            'Show the Currency feeder casue of merge of dealable currecnies by B'Dev team
            FrmMarketWatch.dgrdSymbols.Columns(frmMarketWatchColumns.CurrencyFeederName).VisibleInColumnChooser = True
        End If

        'Trade
        If loggedUserCanTransferPosition Then
            ' The three transfer menu items are shown or collapsed together on both trade grids,
            ' driven only by loggedUserCanTransferPosition.
            FrmTrade.RadMenuItemTransferPosition.Visibility = ElementVisibility.Visible
            frmNetTrade.RadMenuItemTransferPosition.Visibility = ElementVisibility.Visible
            frmNetTrade.RadMenuTransferSeparatorItem.Visibility = ElementVisibility.Visible
        Else
            FrmTrade.RadMenuItemTransferPosition.Visibility = ElementVisibility.Collapsed
            frmNetTrade.RadMenuItemTransferPosition.Visibility = ElementVisibility.Collapsed
            frmNetTrade.RadMenuTransferSeparatorItem.Visibility = ElementVisibility.Collapsed
        End If

        ' This runs after the role-dependent settings above and before the unconditional collapses
        ' below.
        CheckDefaultInterfaceExistence()

        'hide admin fns.
        frmMDI.GroupPolicies.Visibility = ElementVisibility.Collapsed

        'hide History Manager fns.
        FrmHistory.RadMenuItemUpdateTransaction.Visibility = ElementVisibility.Collapsed
        ' From here down to the Home tab, every item is collapsed for every user type, regardless
        ' of role or permission.
        FrmHistory.RadMenuItemDeleteChecked.Visibility = ElementVisibility.Collapsed
        FrmHistory.RadMenuItemSelect.Visibility = ElementVisibility.Collapsed

        'Orders Menu
        frmOrders.RadMenuItemUpdateOrder.Visibility = ElementVisibility.Collapsed
        frmOrders.RadMenuItemCancelChecked.Visibility = ElementVisibility.Collapsed

        'hide manual command for now
        frmMDI.btnElementManualNewPos.Visibility = ElementVisibility.Collapsed
        FrmMarketWatch.RadMenuItemManualNewPosition.Visibility = ElementVisibility.Collapsed

        'hide Symbols Manager general and its features for now
        frmMDI.btnElementSymbolsManager.Visibility = ElementVisibility.Collapsed

        'hide Settlement for now
        frmMDI.btnElementSettlement.Visibility = ElementVisibility.Collapsed

        'hide galdaRix Manager for now
        frmMDI.btnElementeSouqManager.Visibility = ElementVisibility.Collapsed

        frmMDI.btnElementeSouq.Visibility = ElementVisibility.Collapsed

        'hide AmountUnits for now
        frmMDI.btnElementAmountUnits.Visibility = ElementVisibility.Collapsed

        frmMDI.GroupReports.Visibility = ElementVisibility.Collapsed
        frmMDI.RadMenuSeparatorItem4.Visibility = ElementVisibility.Collapsed
        frmMDI.StartMenuReports.Visibility = ElementVisibility.Collapsed

        frmMDI.btnElementReportsShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementTransactionsLogShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementMarginCallShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementPendingCashRequestsShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementPendingCreditLoansShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementChattingScreenShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementPendingRoboOrdersShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementLiveUsersShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementOpenedSummaryShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.btnElementClosedSummaryShowHide.Visibility = ElementVisibility.Collapsed
        frmMDI.TabAdministrationAndManagement.Visibility = ElementVisibility.Collapsed

        frmMDI.btnElementSpacestationSettings.Visibility = ElementVisibility.Collapsed

        FrmTrade.RadMenuItemDeleteChecked.Visibility = ElementVisibility.Collapsed
        FrmTrade.RadMenuItemUpdatePosition.Visibility = ElementVisibility.Collapsed
        FrmTrade.RadMenuItemManualClose.Visibility = ElementVisibility.Collapsed

        ' The Home tab is selected after all visibility changes, so the ribbon opens there on each
        ' login.
        frmMDI.TabHome.IsSelected = True

        'hide new and delete client (expect for DEALER)
        For Each RadItem As Telerik.WinControls.RadItem In frmNavigator.RadContextMenuClients.Items

            ' The condition does not depend on the item. Dealer and Department users see every
            ' entry of the clients context menu, and all other types see none.
            If loggedUserTypeID = UsersTypes_Enum.Dealer _
                Or loggedUserTypeID = UsersTypes_Enum.Department Then

                'allow user .. to Create a new client
                RadItem.Visibility = ElementVisibility.Visible
            Else
                'hide user .. to Create a new client
                RadItem.Visibility = ElementVisibility.Collapsed
            End If

        Next

    End Sub

    ''' <summary>
    ''' Creates the default layout file only when it doesn't exist yet and never overwrites it.
    ''' SaveCurrentAsDefaultUI is the method that overwrites it.
    ''' </summary>
    Public Sub CheckDefaultInterfaceExistence()

        Try

            'Checks if the default interface exists -- if not it creates it
            Dim DefaultFile As String = GetDefaultUIPath()

            ' When GetDefaultUIPath returns an empty string, File.Exists returns False, so
            ' SaveUIState is called with that empty string.
            If Not IO.File.Exists(DefaultFile) Then
                frmMDI.SaveUIState(DefaultFile)
            End If

        Catch ex As Exception

            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), LogType_Enum._Error, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the default layout for the current user type with the current window state.
    ''' Errors are logged rather than thrown.
    ''' </summary>
    Public Sub SaveCurrentAsDefaultUI()

        Try

            'Save current interface with the default name
            Dim DefaultFile As String = GetDefaultUIPath()

            frmMDI.SaveUIState(DefaultFile)

        Catch ex As Exception

            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), LogType_Enum._Error, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Client and Office share one default layout path, and Dealer and Department share another.
    ''' Any other user type value returns an empty string.
    ''' </summary>
    Public Function GetDefaultUIPath() As String

        Dim DefaultUIPath As String = ""

        If loggedUserTypeID = UsersTypes_Enum.Client Or
            loggedUserTypeID = UsersTypes_Enum.Office Then

            DefaultUIPath = cLayoutsURLS.clientsDefaultInterfacePath

        ElseIf loggedUserTypeID = UsersTypes_Enum.Dealer Or
               loggedUserTypeID = UsersTypes_Enum.Department Then

            DefaultUIPath = cLayoutsURLS.dealersDefaultInterfacePath

        End If

        Return DefaultUIPath

    End Function

    ''' <summary>
    ''' Every call replaces the MDI status note; passing String.Empty clears it.
    ''' </summary>
    Public Sub ShowGeneralMessage(Message As String)

        frmMDI.lblNote.Text = Message

    End Sub

    Public Sub FillGMTOffset(DropDownGMTOffset As Telerik.WinControls.UI.RadDropDownList)

        ' The data source is cleared first so the display and value members can be set before the
        ' dictionary is bound again. The keys become the values, and the member named by cValue is
        ' displayed.
        DropDownGMTOffset.DataSource = Nothing
        DropDownGMTOffset.DisplayMember = cValue
        DropDownGMTOffset.ValueMember = "Key"
        DropDownGMTOffset.DataSource = (New BindingSource(GMTOffsetDict, Nothing))

    End Sub


End Module
