' Reads and writes the desktop client's settings, credentials, session-monitor cockpit and
' liquidation data as JSON files with Newtonsoft.Json, and opens or updates the trading windows.
' The trading entry points check the same gates in the same order: the system is not finalizing, a
' user is selected, the system is ready, the logged dealer policy allows the action, and the user
' is in usersDictionary. Only then do they pick a currency and a form style from systemSettings.
' The broadcast routines find open trading windows among frmMDI.OwnedForms by form name and call
' one method on each. The policy fillers copy policy values into module globals before they
' reconfigure the UI.
Imports System.IO
Imports Newtonsoft.Json

Partial Module mGeneral

#Region "System"

    ''' <summary>
    ''' Opens the trading window that fits the configured view type. The gates run in order, and the
    ''' first failing one shows its message and returns. newOrClose defaults to Nothing, which is
    ''' the enum's zero value. When the caller passes currencyId, it is used as is; otherwise the
    ''' currency is looked up further down.
    ''' </summary>
    Public Sub CreateMarketTradingInstance(AddOrUpdate As General.New_Update_Enum, Optional orderId As String = "", Optional newOrClose As General.NewOrClose_Enum = Nothing, Optional currencyId As Long = 0)
        If Not finalizingSystem Then
            If vSelectedUser.UserId = Nothing Then
                ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If

            If Not systemIsReady Then
                ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Exit Sub
            End If

            ' When no dealer policy is loaded, such as for a client login, every permission check
            ' is skipped.
            If Not loggedDealerGenericPolicy Is Nothing Then
                ' All three permissions missing means the user may do nothing with trading, so the
                ' form is refused before the action is looked at.
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And
                Not loggedDealerGenericPolicy.CanOpenEntryOrder And
                Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToDealWithMarketTrading)
                    Exit Sub
                End If

                ' Each false flag is tested on its own, so the entry and update checks below are
                ' still reached when CanOpenCloseMarketPosition is false.
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then
                    If AddOrUpdate = General.New_Update_Enum._New And (newOrClose = General.NewOrClose_Enum._New Or newOrClose = General.NewOrClose_Enum._Close) Then
                        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToOpenAndCloseMarketPositions)
                        Exit Sub
                    End If
                End If
                If Not loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    If AddOrUpdate = General.New_Update_Enum._New And newOrClose = General.NewOrClose_Enum._Entry Then
                        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToOpenEntry)
                        Exit Sub
                    End If
                End If
                If Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
                    If AddOrUpdate = General.New_Update_Enum._Update Then
                        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToUpdateEntry)
                        Exit Sub
                    End If
                End If
            End If

            ' The selected user must be one the logged account can see, or the form is not opened.
            If usersDictionary.ContainsKey(vSelectedUser.UserId) Then
                Dim vCurrencyId As Long = currencyId
                ' The currency is resolved in this order: the explicit argument, then the currency
                ' of the open position being closed, then the row selected in the market watch
                ' grid. If none of these applies, it stays 0.
                If vCurrencyId = 0 Then
                    If newOrClose = General.NewOrClose_Enum._Close Then
                        If vSelectedUser.OpenPositionsDic.ContainsKey(orderId) Then
                            vCurrencyId = vSelectedUser.OpenPositionsDic(orderId).PosCurrencyId
                        End If
                    Else
                        If Not frmMarketWatch.dgrdSymbols.CurrentRow Is Nothing Then
                            vCurrencyId = frmMarketWatch.dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value
                        End If
                    End If
                End If

                ' If systemSettings is Nothing, the ?. comparison yields Nothing, which If treats
                ' as False, so control falls through to the default frmMarketTrading branch.
                If systemSettings?.PriroVelType = General.PriroVelEnum.ArkSilverView Then
                    ' The legacy form is a single default instance, so a call while it is already
                    ' visible is ignored rather than reopening it.
                    If Not frmLegacyViewMarketTrading.Visible Then
                        frmLegacyViewMarketTrading.ShowForm(lastSelectedUserName, vCurrencyId, AddOrUpdate, orderId, newOrClose)
                    End If
                ElseIf systemSettings?.PriroVelType = General.PriroVelEnum.PriroVel Then
                    ' A close maps to Sell and anything else to Buy. An empty orderId becomes 0;
                    ' otherwise the string is converted to the Long orderId parameter.
                    ShowPriroVelTradingForm(IIf(newOrClose = General.NewOrClose_Enum._Close, General.NewPosition_Enum.Sell, General.NewPosition_Enum.Buy), vCurrencyId, IIf(orderId = "", 0, orderId))
                Else
                    ' Each call creates a separate window, so several frmMarketTrading instances
                    ' can be open at once. The broadcast routines below reach them by name.
                    Dim frmMarketTrading As New frmMarketTrading
                    frmMarketTrading.ShowForm(lastSelectedUserName, vCurrencyId, AddOrUpdate, orderId, newOrClose)
                End If
            Else
                ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the buy/sell order form for the given side. It uses the same gates as
    ''' CreateMarketTradingInstance, but the policy check only needs market or entry permission.
    ''' Omitted Long optionals default to 0.
    ''' </summary>
    Public Sub ShowPriroVelTradingForm(posType As General.NewPosition_Enum, Optional currencyId As Long = Nothing, Optional orderId As Long = Nothing)
        If Not finalizingSystem Then
            If vSelectedUser.UserId = Nothing Then
                ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If

            If Not systemIsReady Then
                ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Exit Sub
            End If

            If Not loggedDealerGenericPolicy Is Nothing Then
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And Not loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToDealWithMarketTrading)
                    Exit Sub
                End If
            End If

            If usersDictionary.ContainsKey(vSelectedUser.UserId) Then
                Dim frmMarketTrading As New frmMarketTrading
                Dim vCurrencyId As Long
                ' A currencyId of 0 means "not given", so the currency comes from the market watch
                ' grid's current row, or stays 0 when no row is selected.
                If currencyId <> 0 Then
                    vCurrencyId = currencyId
                Else
                    If Not frmMarketWatch.dgrdSymbols.CurrentRow Is Nothing Then
                        vCurrencyId = frmMarketWatch.dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value
                    End If
                End If

                ' The visible default instance is closed first so that ShowForm starts it again
                ' with the new currency, side and order.
                If frmPriroVelBuySellOrders.Visible Then frmPriroVelBuySellOrders.Close()

                frmPriroVelBuySellOrders.ShowForm(vCurrencyId, posType, orderId)
            Else
                ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a limit offset counted in the symbol's smallest price steps into a price distance. For
    ''' example, offset 25 with 4 decimal digits gives 25 * 10^-4 = 0.0025. The ^ operator works in
    ''' Double, and the result is converted to Decimal on return.
    ''' </summary>
    Public Function CalculateLimitOffset(currencyId As Long, limitOffset As Integer, decimalDigits As Integer) As Decimal
        Return limitOffset * (10 ^ (decimalDigits * -1))
    End Function

    ''' <summary>
    ''' Same scaling as CalculateLimitOffset, applied to stop offsets. For example, 150 with 2
    ''' digits gives 1.5.
    ''' </summary>
    Public Function CalculateStopOffset(currencyId As Long, stopOffset As Integer, decimalDigits As Integer) As Decimal
        Return stopOffset * (10 ^ (decimalDigits * -1))
    End Function

    ''' <summary>
    ''' Tells each open trading window to refresh its allowed actions, which is needed after
    ''' permissions change. Forms are matched by their Name string and cast to that type, and each
    ''' type has its own refresh method.
    ''' </summary>
    Public Sub ConfigureMarketTradingInstances()
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.ConfigureCanBuyCanSell()
            ElseIf frm.Name = "frmLegacyViewMarketTrading" Then
                Dim frmLegacyViewMarketTrading As frmLegacyViewMarketTrading = frm
                frmLegacyViewMarketTrading.ConfiigureCloseMarketTab()
            ElseIf frm.Name = "frmPriroVelBuySellOrders" Then
                Dim frmPriroVelBuySellOrders As frmPriroVelBuySellOrders = frm
                frmPriroVelBuySellOrders.ConfiigureTradingChanges()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores a dealer policy and spreads its values into module globals. firstTime must be
    ''' computed before the assignment, because afterwards loggedDealerGenericPolicy is never
    ''' Nothing here.
    ''' </summary>
    Public Sub FillloggedDealerGenericPolicy(policy As DealerGenericPolicy)
        Dim firstTime As Boolean = (loggedDealerGenericPolicy Is Nothing)
        loggedDealerGenericPolicy = policy
        globalGMTOffset = loggedDealerGenericPolicy.GmtOffset
        loggedUserNews = loggedDealerGenericPolicy.SlideNews
        loggedUserGeneicPolicyId = loggedDealerGenericPolicy.PolicyId
        ' This runs after the globals are set, so the reconfiguration sees the new GMT offset,
        ' news and policy id.
        ConfigureSystemAccordingToLoggedGenericUserPolicy()
        ' The GMT label changes only for offsets that GMTOffsetDict knows; an unknown offset
        ' leaves the old text.
        If GMTOffsetDict.ContainsKey(globalGMTOffset) Then
            frmMDI.lblGMTOffset.Text = GMTOffsetDict(globalGMTOffset)
        End If

        ' The accounts tree is rebuilt when the first policy hides client names, or when a later
        ' policy flips the flag. For example, last True and new False rebuilds it, while a first
        ' policy with the flag True does not.
        If (firstTime AndAlso Not loggedDealerGenericPolicy.CanSeeClientNames) OrElse (Not firstTime AndAlso loggedDealerGenericPolicy.CanSeeClientNames <> lastCanSeeClientsNames) Then
            frmNavigator.FillAccountsTree()
        End If
        ' This remembers the flag so the next policy can be compared against it.
        lastCanSeeClientsNames = policy.CanSeeClientNames
        FillPrivateNewsTicker()
        policy = Nothing
    End Sub

    ''' <summary>
    ''' Client counterpart of FillloggedDealerGenericPolicy. It makes the same global updates in the
    ''' same order, but has no client-name tracking and no tree rebuild.
    ''' </summary>
    Public Sub FillloggedClientGenericPolicy(policy As ClientGenericPolicy)
        loggedClientGenericPolicy = policy
        globalGMTOffset = loggedClientGenericPolicy.GmtOffset
        loggedUserNews = loggedClientGenericPolicy.SlideNews
        loggedUserGeneicPolicyId = loggedClientGenericPolicy.PolicyId
        ConfigureSystemAccordingToLoggedGenericUserPolicy()
        If GMTOffsetDict.ContainsKey(globalGMTOffset) Then
            frmMDI.lblGMTOffset.Text = GMTOffsetDict(globalGMTOffset)
        End If
        FillPrivateNewsTicker()
    End Sub

    ''' <summary>
    ''' Passes a one-click price for a currency to every open frmMarketTrading, and each window
    ''' decides what to create, update or delete.
    ''' </summary>
    Public Sub UpdateOneClickMarketTradingInstances(ByVal price As Decimal, ByVal currencyId As Long)
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.CUDOneClickRecord(price, currencyId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same broadcast as the one-click price update, but keyed by position id for stop-loss and
    ''' take-profit prices.
    ''' </summary>
    Public Sub UpdateSLTPOneClickMarketTradingInstances(ByVal price As Decimal, ByVal positionId As String)
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.CUDSLTPOneClickRecord(price, positionId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes only the frmMarketTrading windows; the legacy and order forms stay open.
    ''' </summary>
    Public Sub CloseMarketTradingInstances()
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls ShowForm again on each open trading window with the name, currency, mode, order id and
    ''' side it stored, so it redraws with its original arguments.
    ''' </summary>
    Public Sub ReshowMarketTradingInstances()
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.ShowForm(frmMarketTrading.GlobalName, frmMarketTrading.GlobalMarketWatchCurrencyId, frmMarketTrading.GlobalAddOrUpdate, frmMarketTrading.GlobalLocalUpdatedorderId, frmMarketTrading.GlobalNewOrClose)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reapplies the current theme colors to each open frmMarketTrading.
    ''' </summary>
    Public Sub ColorMarketTradingInstances()
        For Each frm As Form In frmMDI.OwnedForms
            If frm.Name = "frmMarketTrading" Then
                Dim frmMarketTrading As frmMarketTrading = frm
                frmMarketTrading.ChangeColorsAccordingToTheme()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads systemSettings from JSON, defaulting to LocalDataPath. The path is opened exactly as
    ''' given, with no ".dll" suffix added as the save routines do.
    ''' </summary>
    Public Sub LoadSystemSettings(Optional LoadPath As String = "")
        Dim vStreamReader As StreamReader = Nothing
        Try
            If LoadPath = "" Then LoadPath = LocalDataPath

            ' A fresh default object is assigned before the file check. A missing file or a failed
            ' deserialization therefore leaves defaults, not the previous settings.
            systemSettings = New SystemSettings
            If Not File.Exists(LoadPath) Then Exit Sub
            vStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            Dim JsonString As String = vStreamReader.ReadToEnd()
            vStreamReader.Close()
            vStreamReader.Dispose()
            systemSettings = JsonConvert.DeserializeObject(Of SystemSettings)(JsonString)
            ' vEnablePricesAlert is only updated when a file was read; a missing file leaves it as
            ' it was.
            vEnablePricesAlert = systemSettings.EnablePricesAlert

        Catch ex As Exception
            ' The reader is only closed here when the exception happened while it was open.
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes systemSettings as indented JSON, overwriting any existing file. Errors are logged,
    ''' not thrown.
    ''' </summary>
    Public Sub SaveSystemSettings(Optional SavePath As String = "")
        Try
            If SavePath = "" Then SavePath = LocalDataPath
            ' The path is forced to end in ".dll". For example, "settings" becomes "settings.dll",
            ' while "a.dll" stays unchanged.
            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then SavePath = SavePath & ".dll"
            Dim vFileInfo As FileInfo = New FileInfo(SavePath)
            ' Missing parent folders are created, so the first save works on a new machine.
            If Not vFileInfo.Directory.Exists Then
                Directory.CreateDirectory(vFileInfo.DirectoryName)
            End If

            Dim vSettingsJson As String = JsonConvert.SerializeObject(systemSettings, Formatting.Indented)

            Dim vStreamWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            vStreamWriter.WriteLine(vSettingsJson)
            vStreamWriter.Close()
            vStreamWriter.Dispose()

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the credentials dictionary from JSON, defaulting to CredentialsPath. The dictionary is
    ''' reset to empty first, so a missing file yields no saved credentials.
    ''' </summary>
    Public Sub LoadCredentials(Optional LoadPath As String = "")
        Dim vStreamReader As StreamReader = Nothing
        Try
            If LoadPath = "" Then LoadPath = CredentialsPath

            credentialsDic = New Dictionary(Of String, Credential)
            If Not File.Exists(LoadPath) Then Exit Sub
            vStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            Dim JsonString As String = vStreamReader.ReadToEnd()
            vStreamReader.Close()
            vStreamReader.Dispose()
            credentialsDic = JsonConvert.DeserializeObject(Of Dictionary(Of String, Credential))(JsonString)

        Catch ex As Exception
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes credentialsDic with the same ".dll" suffix, folder creation and overwrite steps as
    ''' SaveSystemSettings.
    ''' </summary>
    Public Sub SaveCredentials(Optional SavePath As String = "")
        Try
            If SavePath = "" Then SavePath = CredentialsPath
            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then SavePath = SavePath & ".dll"
            Dim vFileInfo As FileInfo = New FileInfo(SavePath)
            If Not vFileInfo.Directory.Exists Then
                Directory.CreateDirectory(vFileInfo.DirectoryName)
            End If

            Dim vCredentialsJson As String = JsonConvert.SerializeObject(credentialsDic, Formatting.Indented)

            Dim vStreamWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            vStreamWriter.WriteLine(vCredentialsJson)
            vStreamWriter.Close()
            vStreamWriter.Dispose()

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the session-monitor cockpit from JSON. Unlike the settings loaders, a missing file
    ''' exits without touching SessionMonitorCockpitManager, so it keeps its current value.
    ''' </summary>
    Public Sub LoadSessionMonitorCockpit(Optional LoadPath As String = "")
        Dim vStreamReader As StreamReader = Nothing
        Try
            If LoadPath = "" Then LoadPath = SessionMonitorCockpitAddressesPath
            If Not File.Exists(LoadPath) Then Exit Sub
            vStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            Dim JsonString As String = vStreamReader.ReadToEnd()
            vStreamReader.Close()
            vStreamReader.Dispose()
            SessionMonitorCockpitManager = JsonConvert.DeserializeObject(Of SessionMonitorCockpit)(JsonString)
            ' A file containing JSON null deserializes to Nothing, so an empty manager is
            ' substituted to keep later users from working with Nothing.
            If SessionMonitorCockpitManager Is Nothing Then SessionMonitorCockpitManager = New SessionMonitorCockpit
        Catch ex As Exception
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

#Region "LiquidationCockpit"
    ''' <summary>
    ''' this procedure reads LiquidationRules objects from LiquidationRulesPath file and deserialize them to dictionary of LiquidationRules
    ''' </summary>
    Public Sub LoadLiquidationRules(Optional LoadPath As String = "")
        Dim vStreamReader As StreamReader = Nothing
        Try
            If LoadPath = "" Then LoadPath = LiquidationRulesPath
            ' An empty default is needed so the partitioning below has a dictionary even when the
            ' JSON is null.
            Dim p_liquidationRules As Dictionary(Of String, LiquidationRule) = New Dictionary(Of String, LiquidationRule)
            ' A missing file exits before the rule dictionaries are assigned, so they keep
            ' whatever they held before.
            If Not File.Exists(LoadPath) Then Exit Sub
            vStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            Dim JsonString As String = vStreamReader.ReadToEnd()
            vStreamReader.Close()
            vStreamReader.Dispose()
            p_liquidationRules = JsonConvert.DeserializeObject(Of Dictionary(Of String, LiquidationRule))(JsonString)
            If p_liquidationRules Is Nothing Then p_liquidationRules = New Dictionary(Of String, LiquidationRule)
            ' The loaded rules are split by Parameter into equity, margin-level and total-PnL
            ' dictionaries, and the original keys are kept. A rule with any other Parameter value
            ' ends up in none of them.
            EquityRules = p_liquidationRules.Where(Function(rule) rule.Value.Parameter = General.LiquidationRuleParam_Enum.Equity).ToDictionary(Function(p) p.Key, Function(p) p.Value)
            MarginLevelRules = p_liquidationRules.Where(Function(rule) rule.Value.Parameter = General.LiquidationRuleParam_Enum.MarginLevel).ToDictionary(Function(p) p.Key, Function(p) p.Value)
            PnlRules = p_liquidationRules.Where(Function(rule) rule.Value.Parameter = General.LiquidationRuleParam_Enum.Total_Pnl).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        Catch ex As Exception
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' this procedure reads LiquidationLogs objects from LiquidationLogsPath file and deserialize them to dictionary  of LiquidationLogs
    ''' </summary>
    Public Sub LoadLiquidationLogs(Optional LoadPath As String = "")
        Dim vStreamReader As StreamReader = Nothing
        Try
            If LoadPath = "" Then LoadPath = LiquidationLogsPath
            ' A missing file leaves LiquidationCockpitLogsDic unchanged, while a null JSON result
            ' becomes an empty dictionary.
            If Not File.Exists(LoadPath) Then Exit Sub
            vStreamReader = My.Computer.FileSystem.OpenTextFileReader(LoadPath)
            Dim JsonString As String = vStreamReader.ReadToEnd()
            vStreamReader.Close()
            vStreamReader.Dispose()
            LiquidationCockpitLogsDic = JsonConvert.DeserializeObject(Of Dictionary(Of String, LiquidationCockpitLog))(JsonString)
            If LiquidationCockpitLogsDic Is Nothing Then LiquidationCockpitLogsDic = New Dictionary(Of String, LiquidationCockpitLog)
        Catch ex As Exception
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every file in FSRecordsPath as a JSON list of FSChartRecord, appends them to whatever
    ''' FSChartRecordsList already holds, and sorts the whole list by DateTime ascending. A missing
    ''' folder leaves the list untouched.
    ''' </summary>
    Public Sub LoadFSChartRecords()
        Dim vStreamReader As StreamReader = Nothing
        Try
            If Directory.Exists(FSRecordsPath) Then
                For Each path As String In Directory.GetFiles(FSRecordsPath)
                    vStreamReader = My.Computer.FileSystem.OpenTextFileReader(path)
                    Dim JsonString As String = vStreamReader.ReadToEnd()
                    vStreamReader.Close()
                    vStreamReader.Dispose()
                    ' An exception on any file ends the loop in the Catch. Records from earlier
                    ' files stay in the list, and the sort is skipped.
                    FSChartRecordsList.AddRange(JsonConvert.DeserializeObject(Of List(Of FSChartRecord))(JsonString))
                Next

                FSChartRecordsList = FSChartRecordsList.OrderBy(Function(x) x.DateTime).ToList
            End If

        Catch ex As Exception
            If vStreamReader IsNot Nothing Then vStreamReader.Close() : vStreamReader.Dispose()
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes SessionMonitorCockpitManager as indented JSON, with the same ".dll" suffix, folder
    ''' creation and overwrite steps as the other save routines.
    ''' </summary>
    Public Sub SaveSessionMonitorCockpit(Optional SavePath As String = "")
        Try
            If SavePath = "" Then SavePath = SessionMonitorCockpitAddressesPath
            If SavePath.Substring(SavePath.Length - 4) <> ".dll" Then SavePath = SavePath & ".dll"
            Dim vFileInfo As FileInfo = New FileInfo(SavePath)
            If Not vFileInfo.Directory.Exists Then
                Directory.CreateDirectory(vFileInfo.DirectoryName)
            End If

            Dim vJson As String = JsonConvert.SerializeObject(SessionMonitorCockpitManager, Formatting.Indented)

            Dim vStreamWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SavePath, False)
            vStreamWriter.WriteLine(vJson)
            vStreamWriter.Close()
            vStreamWriter.Dispose()

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

End Module
