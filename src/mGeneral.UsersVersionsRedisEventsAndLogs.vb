' Shared helpers of the mGeneral module: display names for users, parent-chain checks for users,
' policies and currencies, desktop update checks, liquidation rule toggling, the main form's
' waiting bar, Redis connection logging, registry settings and folder cleanup. Lookups read
' module-level dictionaries such as usersDictionary and symbolsDic, and return a neutral value
' while finalizingSystem is set. AddLog is the single logging path used by the Redis handlers,
' StartProcess, RaisePropertyChangedToEach and the cleanup routines.
' ReloadOldEnabledLiquidationCockpitValues restores Enabled from the BackupEnabled values that
' DisableAllLiquidationRules records.
Imports System.IO
Imports System.Reflection
Imports Logging

Partial Module mGeneral

#Region "Variables"

#End Region

#Region "Users"

	''' <summary>
	''' Builds a user's display label, falling back to the NoPrivNode resource when the system is
	''' finalizing, the id is unknown or the type is not Client, Office, Dealer or Department.
	''' Example: a client with prefix "A", AccountId 12, names "Ann" and "Lee", withType True, gives
	''' the Client resource followed by " (A12: Ann Lee)". Super root sessions get " ~ UID: (id)"
	''' appended.
	''' </summary>
	Public Function GetUserNodeName(ByVal userId As Long, Optional ByVal withType As Boolean = False, Optional ByVal withDemoLocked As Boolean = False) As String
		Dim vReturn As String
		Dim vNoPrivToSeeClientNames As Boolean = False

		' With no dealer policy loaded, names stay visible.
		If loggedDealerGenericPolicy IsNot Nothing Then
			If loggedDealerGenericPolicy.CanSeeClientNames = False Then
				vNoPrivToSeeClientNames = True
			End If
		End If

		vReturn = My.Resources.GeneralStrings.NoPrivNode
		If finalizingSystem = True Then
			Return vReturn
		End If

		' An unknown id keeps the NoPrivNode text.
		If usersDictionary.ContainsKey(userId) Then
			Dim vUser As User = usersDictionary(userId)
			Dim showLastName As Boolean = True

			If systemSettings IsNot Nothing Then
				showLastName = systemSettings.ShowUserLastNames
			End If

			If vUser.UserTypeId = General.UsersTypes_Enum.Client Then
				' Only Client and Office labels mask names with stars; dealer and department names
				' are always shown. IIf evaluates every argument, so DemoLockedString and
				' IsSuperRootUser run even when their flags are False.
				vReturn = IIf(withType, My.Resources.GeneralStrings.Client & " (", "") &
												vUser.AccountPrefix & vUser.AccountId & ": " & _
												IIf(vNoPrivToSeeClientNames = True, cGeneralStrings.Stars, vUser.FirstName) &
												IIf(showLastName, IIf(vUser.LastName <> "", " " & IIf(vNoPrivToSeeClientNames, cGeneralStrings.Stars, vUser.LastName), ""), "") &
												IIf(withType, ")", "") & IIf(withDemoLocked, DemoLockedString(vUser), "") & IIf(IsSuperRootUser(), String.Format(" ~ UID: ({0})", vUser.Id), "")
			ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Office Then
				vReturn = IIf(withType, My.Resources.GeneralStrings.Office & " (", "") & _
												IIf(vNoPrivToSeeClientNames = True, cGeneralStrings.Stars, vUser.FirstName) & _
												IIf(showLastName, IIf(vUser.LastName <> "", " " & IIf(vNoPrivToSeeClientNames, cGeneralStrings.Stars, vUser.LastName), ""), "") & _
												IIf(withType, ")", "") & IIf(withDemoLocked, DemoLockedString(vUser), "") & IIf(IsSuperRootUser(), String.Format(" ~ UID: ({0})", vUser.Id), "")
			ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Dealer Then
				vReturn = IIf(withType, My.Resources.GeneralStrings.Dealer & " (", "") & vUser.FirstName & _
												IIf(showLastName, IIf(vUser.LastName <> "", " " & vUser.LastName, ""), "") & _
												IIf(withType, ")", "") & IIf(withDemoLocked, DemoLockedString(vUser), "") & IIf(IsSuperRootUser(), String.Format(" ~ UID: ({0})", vUser.Id), "")
			ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Department Then
				vReturn = IIf(withType, My.Resources.GeneralStrings.Department & " (", "") & vUser.FirstName & _
												IIf(showLastName, IIf(vUser.LastName <> "", " " & vUser.LastName, ""), "") & _
												IIf(withType, ")", "") & IIf(withDemoLocked, DemoLockedString(vUser), "") & IIf(IsSuperRootUser(), String.Format(" ~ UID: ({0})", vUser.Id), "")
			Else
				' Other user types leave the NoPrivNode text in place.
				vUser = Nothing
			End If
		End If

		Return vReturn
	End Function

	''' <summary>
	''' Builds a flag suffix from Demo, Locked and WhiteLabel, in that order, for every type except
	''' Dealer and Department. Example: Demo and Locked set gives " (D/L/)", trimmed to " (D/L)"; no
	''' flags gives "".
	''' </summary>
	Public Function DemoLockedString(ByVal user As User) As String
		Dim returnText As String

		If user.UserTypeId = General.UsersTypes_Enum.Dealer Or user.UserTypeId = General.UsersTypes_Enum.Department Then
			Return ""
		End If

		returnText = " ("
		returnText += IIf(user.Demo, "D/", "")
		returnText += IIf(user.Locked, "L/", "")
		returnText += IIf(user.WhiteLabel, "W", "")
		returnText += ")"

		If returnText = " ()" Then
			returnText = ""
		ElseIf returnText.EndsWith("/)") Then
			' Removing one character at the last "/)" drops only the trailing slash and keeps the
			' closing parenthesis.
			returnText = returnText.Remove(returnText.LastIndexOf("/)"), 1)
		End If

		Return returnText
	End Function

	''' <summary>
	''' True when childId equals parentId or parentId appears in the child's ParentId chain. Both
	''' ids must be in usersDictionary, and the walk ends at a root whose ParentId is its own Id.
	''' Example: 5→3, 3→1, 1→1; UserIsChild(5, 1) recurses to 3, whose ParentId is 1, so True.
	''' </summary>
	Public Function UserIsChild(ByVal childId As Long, ByVal parentId As Long) As Boolean
		Dim aux As Boolean = False

		If finalizingSystem = True Then
			Return False
		End If

		If usersDictionary.ContainsKey(childId) AndAlso usersDictionary.ContainsKey(parentId) Then
			If childId = parentId Then
				aux = True
			Else
				Dim childUser As User = usersDictionary(childId)
				If childUser.ParentId = parentId Then
					aux = True
				Else
					If childUser.Id = childUser.ParentId Then
						aux = False
					Else
						' The recursion re-checks that the intermediate ancestor is in the
						' dictionary; a missing ancestor yields False.
						aux = UserIsChild(childUser.ParentId, parentId)
					End If
				End If
			End If
		End If

		Return aux
	End Function

#End Region

#Region "Policies"

	''' <summary>
	''' Same chain walk as UserIsChild over any dictionary passed in. Because dic and its items are
	''' Object, ContainsKey, ParentId and PolicyId are resolved at run time and must exist on
	''' whatever is passed.
	''' </summary>
	Public Function PolicyIsChild(childId As Long, parentId As Long, dic As Object) As Boolean
		Dim aux  As Boolean = False

		If finalizingSystem = True Then
			Return False
		End If

		If dic.ContainsKey(childId) AndAlso dic.ContainsKey(parentId) Then
			If childId = parentId Then
				aux = True
			Else
				Dim childPolicy As Object = dic(childId)
				If childPolicy.ParentId = parentId Then
					aux = True
				Else
					If childPolicy.PolicyId = childPolicy.ParentId Then
						aux = False
					Else
						aux = PolicyIsChild(childPolicy.ParentId, parentId, dic)
					End If
				End If
			End If
		End If

		Return aux
	End Function

#End Region

#Region "Currencies"

	''' <summary>
	''' Same chain walk over symbolsDic, with a root identified by CurrencyId equal to ParentId.
	''' </summary>
	Public Function CurrencyIsChild(ByVal childId As Long, ByVal parentId As Long) As Boolean
		Dim aux As Boolean = False

		If finalizingSystem = True Then
			Return False
		End If

		If symbolsDic.ContainsKey(childId) AndAlso symbolsDic.ContainsKey(parentId) Then
			If childId = parentId Then
				aux = True
			Else
				Dim child As Currency = symbolsDic(childId)
				If child.ParentId = parentId Then
					aux = True
				Else
					If child.CurrencyId = child.ParentId Then
						aux = False
					Else
						aux = CurrencyIsChild(child.ParentId, parentId)
					End If
				End If
			End If
		End If

		Return aux
	End Function

#End Region

#Region "System menu"

#End Region

#Region " Brokers "

	''' <summary>
	''' Compares the running executable's file version with the selected broker's DesktopVersion. A
	''' full setup looks for the installer at SetupPath, otherwise for a replacement exe at
	''' NewExePath. Any exception, such as an unparsable version string, reports NoNewVersion.
	''' </summary>
	Public Function CheckNewVersion() As General.NewVersion_Enum
		Try
			Dim aux As General.NewVersion_Enum = General.NewVersion_Enum.NoNewVersion
			Dim currentVersion As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion
            ' Commas become dots so a version written as "1,2,3,4" parses as 1.2.3.4.
            Dim curVersion As New Version(currentVersion.Replace(",", "."))
            Dim newVersion As New Version(mGeneral.SelectedBroker.DesktopVersion.Replace(",", "."))

			If curVersion.CompareTo(newVersion) < 0 Then
				If isFullSetup = True Then
					If File.Exists(SetupPath) = True Then
						aux = General.NewVersion_Enum.NewVersionReadyToInstall
					Else
						aux = General.NewVersion_Enum.NewVersionNeedDownload
					End If
				Else
					If File.Exists(NewExePath) = True Then
						aux = General.NewVersion_Enum.NewVersionReadyToInstall
					Else
						aux = General.NewVersion_Enum.NewVersionNeedDownload
					End If
				End If
			Else
				' When no newer version exists, leftover downloaded files are deleted so they are
				' not installed later.
				If File.Exists(SetupPath) = True Then
					File.Delete(SetupPath)
				End If

				If File.Exists(NewExePath) = True Then
					File.Delete(NewExePath)
				End If
			End If

			Return aux
		Catch ex As Exception
			Return General.NewVersion_Enum.NoNewVersion
		End Try
	End Function

	''' <summary>
	''' Swaps in the downloaded executable: the running file is renamed to its path plus "bak" (for
	''' example "App.exebak"), the new file is copied to the original path and the application
	''' restarts.
	''' </summary>
	Public Sub ReplaceRunningExe()
		Dim appPath As String = Application.ExecutablePath
		Dim backPath As String = appPath & "bak"

		' File.Move throws if the destination exists, so an older backup is removed first.
		If File.Exists(backPath) Then
			File.Delete(backPath)
		End If

        ' If either file is missing nothing is moved and no restart happens.
        If File.Exists(appPath) And File.Exists(NewExePath) Then
			File.Move(appPath, backPath)
            File.Copy(NewExePath, appPath)
			RestartApplication()
		End If
	End Sub

	Public Sub ClearBrokersFile()
		If File.Exists(mGeneral.BrokersPath) Then
			File.Delete(mGeneral.BrokersPath)
		End If
	End Sub

#End Region

#Region "Liquidation Rules"

	''' <summary>
	''' Turns off every equity, margin level and PnL rule, then refreshes the cockpit image.
	''' </summary>
	Public Sub DisableAllLiquidationRules()
        For Each eR As LiquidationRule In EquityRules.Values
            Dim vOldValue As Boolean = eR.Enabled
            eR.Enabled = False
            ' BackupEnabled is written only for rules that were on, so a rule already off keeps
            ' whatever backup value it had.
            If vOldValue = True Then eR.BackupEnabled = vOldValue
        Next

        For Each eR As LiquidationRule In MarginLevelRules.Values
            Dim vOldValue As Boolean = eR.Enabled
            eR.Enabled = False
            If vOldValue = True Then eR.BackupEnabled = vOldValue
        Next

        For Each eR As LiquidationRule In PnlRules.Values
            Dim vOldValue As Boolean = eR.Enabled
            eR.Enabled = False
            If vOldValue = True Then eR.BackupEnabled = vOldValue
        Next

		frmMDI.SetCockpitImage()
	End Sub

	''' <summary>
	''' Copies BackupEnabled back into Enabled for all three rule sets, undoing
	''' DisableAllLiquidationRules.
	''' </summary>
	Public Sub ReloadOldEnabledLiquidationCockpitValues()
		For Each eR As LiquidationRule In EquityRules.Values
			eR.Enabled = eR.BackupEnabled
		Next

		For Each eR As LiquidationRule In MarginLevelRules.Values
			eR.Enabled = eR.BackupEnabled
		Next

		For Each eR As LiquidationRule In PnlRules.Values
			eR.Enabled = eR.BackupEnabled
		Next

		frmMDI.SetCockpitImage()
	End Sub

#End Region

#Region " Selected Broker "

#End Region

#Region " Process "

	''' <summary>
	''' Process.Start accepts a file path or URL; failures are logged instead of thrown.
	''' </summary>
	Public Sub StartProcess(ByVal Link As String)
		Try
			Process.Start(Link)
		Catch ex As Exception
			AddLog(String.Format("Error in {0}: ", MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
		End Try
	End Sub

#End Region

#Region " Waiting Bar "

	''' <summary>
	''' Acts only once systemIsReady is set. The status label is cleared only if it still shows the
	''' PleaseWait text, so other messages survive.
	''' </summary>
	Public Sub CheckWaitingBarStatus()
		If systemIsReady Then
			frmMDI.WaitingBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
			If frmMDI.lblNote.Text = My.Resources.GeneralStrings.PleaseWait Then
				ShowGeneralMessage(String.Empty)
			End If
			frmMDI.WaitingBar.StopWaiting()
		End If
	End Sub

	Public Sub StartWaitingBar()
		frmMDI.WaitingBar.WaitingStyle = Telerik.WinControls.Enumerations.WaitingBarStyles.DotsLine
		frmMDI.WaitingBar.Visibility = Telerik.WinControls.ElementVisibility.Visible
		frmMDI.WaitingBar.StartWaiting()
	End Sub

    ''' <summary>
    ''' Unlike CheckWaitingBarStatus, this hides the bar and clears the status message
    ''' unconditionally.
    ''' </summary>
    Public Sub StopWaitingBar()
        frmMDI.WaitingBar.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        ShowGeneralMessage(String.Empty)
        frmMDI.WaitingBar.StopWaiting()
    End Sub

#End Region

#Region " Redis Connection "
    
    ''' <summary>
    ''' The Handles clauses bind these handlers to the module's connection events; each handler only
    ''' logs.
    ''' </summary>
    Private Sub connection_ConfigurationChanged(sender As Object, e As StackExchange.Redis.EndPointEventArgs) Handles connection.ConfigurationChanged
        AddLog("connection_ConfigurationChanged", General.LogType_Enum._Info)
    End Sub

    Private Sub connection_ConfigurationChangedBroadcast(sender As Object, e As StackExchange.Redis.EndPointEventArgs) Handles connection.ConfigurationChangedBroadcast
        AddLog("connection_ConfigurationChangedBroadcast", General.LogType_Enum._Info)
    End Sub

    Private Sub connection_ConnectionFailed(sender As Object, e As StackExchange.Redis.ConnectionFailedEventArgs) Handles connection.ConnectionFailed
        AddLog("connection_ConnectionFailed", General.LogType_Enum._Info)
    End Sub

    ''' <summary>
    ''' Logging is wrapped so a failure while formatting the event details is logged rather than
    ''' thrown back into the Redis library's event call.
    ''' </summary>
    Private Sub connection_ConnectionRestored(sender As Object, e As StackExchange.Redis.ConnectionFailedEventArgs) Handles connection.ConnectionRestored
        Try
            ' The exception message is added only when the event carries one.
            If e.Exception Is Nothing Then
                AddLog("connection_ConnectionRestored" & vbCrLf & _
                       "ConnectionType: " & e.ConnectionType.ToString & vbCrLf & _
                       "FailureType: " & e.FailureType.ToString, General.LogType_Enum._Info)
            Else
                AddLog("connection_ConnectionRestored" & vbCrLf & _
                       "ConnectionType: " & e.ConnectionType.ToString & vbCrLf & _
                       "FailureType: " & e.FailureType.ToString & vbCrLf & _
                       "Exception: " & e.Exception.Message, General.LogType_Enum._Info)
            End If
        Catch ex As Exception
            AddLog("Error while logging connection_ConnectionRestored", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub connection_ErrorMessage(sender As Object, e As StackExchange.Redis.RedisErrorEventArgs) Handles connection.ErrorMessage
        AddLog("connection_ErrorMessage" & vbCrLf & _
               "Message: " & e.Message, General.LogType_Enum._Info)
    End Sub

    Private Sub connection_HashSlotMoved(sender As Object, e As StackExchange.Redis.HashSlotMovedEventArgs) Handles connection.HashSlotMoved
        AddLog("connection_HashSlotMoved", General.LogType_Enum._Info)
    End Sub

    ''' <summary>
    ''' Same pattern as the restored handler, logging Origin instead of FailureType.
    ''' </summary>
    Private Sub connection_InternalError(sender As Object, e As StackExchange.Redis.InternalErrorEventArgs) Handles connection.InternalError
        Try
            If e.Exception Is Nothing Then
                AddLog("connection_InternalError" & vbCrLf & _
                       "ConnectionType: " & e.ConnectionType.ToString & vbCrLf & _
                       "Origin: " & e.Origin, General.LogType_Enum._Info)
            Else
                AddLog("connection_InternalError" & vbCrLf & _
                       "ConnectionType: " & e.ConnectionType.ToString & vbCrLf & _
                       "Origin: " & e.Origin & vbCrLf & _
                       "Exception: " & e.Exception.Message, General.LogType_Enum._Info)
            End If
        Catch ex As Exception
            AddLog("Error while logging connection_InternalError", General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

#Region " Logs "

    ''' <summary>
    ''' Maps the log type to a Logger call. The exception is forwarded only for errors; other enum
    ''' values are not logged.
    ''' </summary>
    Public Sub AddLog(ByVal text As String, ByVal type As General.LogType_Enum, Optional ByVal exc As Exception = Nothing)
        Select Case type
            Case General.LogType_Enum._Fatal
                Logger.LogFatal(text)
            Case General.LogType_Enum._Error
                If Not exc Is Nothing Then
                    Logger.LogError(text, exc)
                Else
                    Logger.LogError(text)
                End If
            Case General.LogType_Enum._Info
                Logger.LogInfo(text)
        End Select
    End Sub

    ''' <summary>
    ''' Calls each PropertyChanged handler on its own, so a handler that throws is logged and the
    ''' handlers after it are still called.
    ''' </summary>
    Public Sub RaisePropertyChangedToEach(handlers As ComponentModel.PropertyChangedEventHandler, sender As Object, info As String)
        If handlers Is Nothing Then Exit Sub
        ' GetInvocationList splits the multicast delegate so each handler gets its own Try block.
        For Each handler As ComponentModel.PropertyChangedEventHandler In handlers.GetInvocationList()
            Try
                handler(sender, New ComponentModel.PropertyChangedEventArgs(info))
            Catch ex As Exception
                ' GetCurrentMethod names RaisePropertyChangedToEach in the log, not the failing
                ' handler.
                AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
            End Try
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Applies an SLTP order's stop loss and take profit to the matching open position of the
    ''' selected user. Only SLTP orders tied to an open ticket are handled, and only when a level
    ''' string is present or a delete flag is set.
    ''' </summary>
    Public Sub SetOpenPositionSLTP(ByVal order As Order, Optional isSLDelete As Boolean = False, Optional isTPDelete As Boolean = False)
		If finalizingSystem = True Then
			Return
		End If

		If order.OpenTicketId Is Nothing OrElse order.OrderType <> General.OrderType_Enum.SLTP Then Return
		If order.OrderSlString = "" And order.OrderTpString = "" And Not isSLDelete And Not isTPDelete Then Return

        ' A delete flag zeroes the level before it is passed on. Example: isSLDelete True with an
        ' empty SL string sets OrderSl to 0 and still calls SetSl.
        If isSLDelete = True Then order.OrderSl = 0
        If isTPDelete = True Then order.OrderTp = 0

		' Orders for tickets the selected user does not hold, or with no user selected, are ignored.
		If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(order.OpenTicketId) Then
			Dim openPosition As OpenPosition
			openPosition = vSelectedUser.OpenPositionsDic(order.OpenTicketId)
            If order.OrderSlString <> "" Or isSLDelete = True Then openPosition.SetSl(order)
            If order.OrderTpString <> "" Or isTPDelete = True Then openPosition.SetTp(order)
            openPosition = Nothing
		End If

	End Sub

#Region " Save SettingToRegistry "

	''' <summary>
	''' VB SaveSetting stores the value under registryAppName in the current user's VB program
	''' settings key.
	''' </summary>
	Public Sub SaveSettingToRegistry(ByVal vSection As String, ByVal vKey As String, ByVal vSetting As String)
		SaveSetting(registryAppName, vSection, vKey, vSetting)
	End Sub

#End Region

#Region " Load SettingFromRegistry "

	''' <summary>
	''' Reads a registry setting, using "DTNULL" to detect a missing key. A missing key gets the
	''' default written back, so the first read persists it. A stored value of exactly "DTNULL" is
	''' treated as missing.
	''' </summary>
	Public Function LoadSettingFromRegistry(ByVal vSection As String, ByVal vKey As String, ByVal vDefaultVal As String) As String
		Dim strRet As String

		strRet = GetSetting(registryAppName, vSection, vKey, "DTNULL")

		If strRet = "DTNULL" Then
			SaveSettingToRegistry(vSection, vKey, vDefaultVal)
			Return vDefaultVal
		Else
			Return strRet
		End If
	End Function

#End Region

#Region "Delete Contents"
	''' <summary>
	''' Deletes only top-level files in the layouts and states folders; subfolders remain. Any
	''' failure stops the remaining deletions and is logged.
	''' </summary>
	Public Sub DeleteLayoutsStatesFoldersContents()
		Try
			Dim sPath As String = LayoutsPath & "\"
			If System.IO.Directory.Exists(sPath) = True Then
				Dim filePath As String
				For Each filePath In Directory.GetFiles(sPath)
					File.Delete(filePath)
				Next
			End If

			sPath = StatesDirectoryPath & "\"
			If System.IO.Directory.Exists(sPath) = True Then
				Dim filePath As String
				For Each filePath In Directory.GetFiles(sPath)
					File.Delete(filePath)
				Next
			End If
		Catch ex as Exception
            AddLog("Error in DeleteLayoutsFolderContents: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
	End Sub

	''' <summary>
	''' Deletes export files whose creation date lies more than one day away from now.
	''' </summary>
	Public Sub DeleteExportsFolderContents()
		Try
			Dim sPath As String = commonAppDataFolder & "\exports\"

			If System.IO.Directory.Exists(sPath) = True Then
				Dim file As String
				For Each file In Directory.GetFiles(sPath)

					Dim fileCreationDate As Date = System.IO.File.GetCreationTime(file)
					' DateDiff counts calendar day boundaries, and Abs also counts future dates.
					' Example: a file from two days ago gives 2 and is deleted; one from yesterday
					' gives 1 and is kept.
					Dim dateDifference As Long = Math.Abs(DateDiff(DateInterval.Day, Now, fileCreationDate))

					If dateDifference > 1 Then
						' Per-file errors are ignored so one locked file does not stop the rest.
						Try
							System.IO.File.Delete(file)
						Catch ex As Exception
						End Try
					End If
				Next
			End If
		Catch ex as Exception
            AddLog("Error in DeleteExportsFolderContents: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
	End Sub
#End Region

End Module
