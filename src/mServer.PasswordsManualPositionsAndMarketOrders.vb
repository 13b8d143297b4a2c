' Sends password-recovery, manual position, financial-standing reset and market-order requests to
' remote services, then reports each outcome on the calling form. Every method follows the same
' shape. It awaits a service call, returns to the form's thread through InvokeIfRequired, and
' branches three ways: a Nothing result means no response, an unsuccessful result shows its
' Message, and a successful result is processed. It then disposes the result. Several handlers
' re-enable the form's controls at the end, so callers freeze them before calling. The manual
' position path also sets the shared ReOpenSettlementInProcess flag before its request.
Imports System.Collections.Concurrent
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Runtime.CompilerServices
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Friend Module mServer

    ''' <summary>
    ''' Async Sub, so the caller does not wait and cannot catch failures. On success this form
    ''' closes and the reset-password form opens, with frmLogin passed to it.
    ''' </summary>
    Public Async Sub CallForgotPassword(ByVal email As String, ByVal CallerForm As frmForgotPassword)
        Dim result = Await _LannoVia.AdminService.ForgotPasswordAsync(email)
        CallerForm.InvokeIfRequired(
            Sub()
                ' Nothing means the service gave no usable response, so a generic note replaces
                ' the server message.
                If result IsNot Nothing Then
                    If result.Success Then
                        CallerForm.Close()
                        frmResetPassword.ShowForm(frmLogin)
                    Else
                        SetNote(CallerForm.lblNote, result.Message, False)
                    End If
                    ' Disposed only after its Message has been read for the note.
                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Get Reset Password Token, Please Try Again Later.", False)
                End If
                ' Runs in every branch, so the form is never left frozen once a result arrives.
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

#Region "New Market Settled Position"
    ''' <summary>
    ''' CallerForm takes precedence over generalCallerForm. If both are Nothing, the request still
    ''' runs but nothing is shown and the flag set below is not cleared.
    ''' </summary>
    Public Async Sub CallManualNewPosition(ByVal model As ManualNewMarketModel, ByVal isReportOpen As Boolean,
                                           ByVal CallerForm As frmManualNewPosition, ByVal generalCallerForm As Form)
        ' Set before the await, so other code sees the settlement re-open as in progress while the
        ' request is pending.
        If isReportOpen Then ReOpenSettlementInProcess = True
        Dim result = Await _LannoVia.TradingService.ManualNewPositionAsync(model)
        If CallerForm IsNot Nothing Then
            CallerForm.InvokeIfRequired(
                Sub()
                    If result IsNot Nothing Then
                        If result.Success Then
                            Dim errorMessage As String = ""
                            If result.Data IsNot Nothing Then
                                For Each ItResult As ManualNewMarketResult In result.Data
                                    ' Any per-item message counts as an error, even when Success
                                    ' is True. Example: items with messages "A" and "B" give "A.
                                    ' B.", joined by a single space.
                                    errorMessage &= If(errorMessage = "", "", " ") & ItResult.Message & "."
                                Next
                            End If
                            If errorMessage <> "" Then
                                SetNote(CallerForm.lblNote, errorMessage, False)
                                PlaySound(General.Sounds_Enum.Failed)
                            Else
                                SetNote(CallerForm.lblNote, "Position Successfully Taken.", True)
                                PlaySound(General.Sounds_Enum.AddDeal)
                            End If
                        Else
                            SetNote(CallerForm.lblNote, result.Message, False)
                            PlaySound(General.Sounds_Enum.Failed)
                        End If
                        result.Dispose()
                        result = Nothing
                    Else
                        SetNote(CallerForm.lblNote, "Unable To Make Manual New Position, Please Try Again Later.", False)
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                    CallerForm.FreezeUnFreezeControls(False)
                End Sub)
        ElseIf generalCallerForm IsNot Nothing Then
            generalCallerForm.InvokeIfRequired(
                Sub()
                    If result IsNot Nothing Then
                        If result.Success Then
                            Dim errorMessage As String = ""
                            If result.Data IsNot Nothing Then
                                For Each ItResult As ManualNewMarketResult In result.Data
                                    Dim PositionSymbol As String = ""
                                    ' Both lookups fall back to an empty string, which drops that
                                    ' part of the prefix. A known user X trading EURUSD gives
                                    ' "User (X) - EURUSD Position was not opened successfully due
                                    ' to <message>."
                                    If symbolsDic.ContainsKey(ItResult.PosCurrencyId) Then
                                        PositionSymbol = symbolsDic(ItResult.PosCurrencyId).CurrencyName
                                    End If
                                    Dim posUserName As String = If(usersDictionary.ContainsKey(ItResult.UserId), usersDictionary(ItResult.UserId).FirstName, "")
                                    Dim errorStr As String = ItResult.Message
                                    If errorMessage = "" Then
                                        errorMessage = IIf(posUserName = "", "", "User (" & posUserName & ") - ") & IIf(PositionSymbol = "", "", PositionSymbol & " ") & "Position was not opened successfully due to " & errorStr & "."
                                    Else
                                        ' Each later entry is separated from the previous one by a
                                        ' blank line, so the popup shows one block per failed
                                        ' item.
                                        errorMessage &= vbCrLf & vbCrLf & IIf(posUserName = "", "", "User (" & posUserName & ") - ") & IIf(PositionSymbol = "", "", PositionSymbol & " ") & "Position was not opened successfully due to " & errorStr & "."
                                    End If
                                Next
                            End If
                            If errorMessage <> "" Then
                                ShowPopupMessage(errorMessage, "", False)
                                PlaySound(General.Sounds_Enum.Failed)
                            Else
                                PlaySound(General.Sounds_Enum.AddDeal)
                            End If
                            ' The settled-positions file is renamed whenever the call succeeds,
                            ' including when some items reported errors.
                            If isReportOpen Then
                                ' Inserts "Processed-" in front of the SettledPositions segment of
                                ' the path. Both report menu items are then shown or collapsed
                                ' depending on whether settlement files still exist.
                                RenameFile(requestedSettledPositionsPath, requestedSettledPositionsPath.Replace(cGeneralStrings.SettledPositions, "Processed-" & cGeneralStrings.SettledPositions))
                                If SettlementsHasFiles() Then
                                    FrmReports.RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Visible
                                    FrmReports.RadMenuItemSettledReport.Visibility = ElementVisibility.Visible
                                Else
                                    FrmReports.RadMenuItemOpenSettledPositions.Visibility = ElementVisibility.Collapsed
                                    FrmReports.RadMenuItemSettledReport.Visibility = ElementVisibility.Collapsed
                                End If
                            End If
                        Else
                            ShowGeneralMessage(result.Message)
                            PlaySound(General.Sounds_Enum.Failed)
                        End If
                        result.Dispose()
                        result = Nothing
                    Else
                        ShowGeneralMessage("Unable To Make Manual New Position, Please Try Again Later.")
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                    ' Cleared after every outcome in this branch, including a Nothing result.
                    ReOpenSettlementInProcess = False
                End Sub)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' CallerForm is used without a Nothing check, and no controls are unfrozen afterwards, unlike
    ''' the other handlers.
    ''' </summary>
    Public Async Sub CallResetFinancialStandings(ByVal userIds As List(Of Long), ByVal isMoneySettlement As Boolean,
                                                 ByVal CallerForm As Form)
        Dim result = Await _LannoVia.TradingService.ResetFinancialStandingsAsync(userIds, isMoneySettlement)
        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        ShowGeneralMessage(My.Resources.GeneralStrings.ResettingFinancialStandingValues)
                        ' Success here only confirms that the reset started, so the waiting bar is
                        ' shown instead of a completion note.
                        StartWaitingBar()
                        ' Reselects the current user only when that user was among those reset, so
                        ' the displayed standing is reloaded.
                        If userIds.Contains(lastSelectedUserId) Then SelectUser(lastSelectedUserId, False, False, CallerForm)
                    Else
                        ShowGeneralMessage(result.Message)
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    ShowGeneralMessage("Unable To Reset Financial Standings, Please Try Again Later.")
                    PlaySound(General.Sounds_Enum.Failed)
                End If
            End Sub)
    End Sub

#Region "Reset Password"
    ''' <summary>
    ''' On success, closes this form and opens the login form with a confirmation text. Failures
    ''' stay on this form as a note.
    ''' </summary>
    Public Async Sub CallResetPassword(ByVal model As ResetPasswordModel, ByVal CallerForm As frmResetPassword)
        Dim result = Await _LannoVia.AdminService.ResetPasswordAsync(model)
        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        CallerForm.Close()
                        frmLogin.ShowForm("Password reset successfully, you can login now using your new password.")
                    Else
                        SetNote(CallerForm.lblNote, result.Message, False)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Resetting Password, Please Try Again Later.", False)
                End If
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub
#End Region

#Region "Enter MARKET"
    ''' <summary>
    ''' Make a new market trading order
    ''' </summary>
    <Extension()>
    Public Async Sub NewFXMarketOrder(ByVal model As NewMarketModel, ByVal CallerForm As frmMarketTrading, ByVal generalCallerForm As Form,
                                      ByVal PriroVelCallerForm As frmPriroVelBuySellOrders, ByVal LegacyViewCallerForm As frmLegacyViewMarketTrading)

        ' Declared as an extension on the model, so it can be called as
        ' model.NewFXMarketOrder(...). All feedback goes to CallerForm.
        Dim result = Await _LannoVia.TradingService.NewMarketPositionAsync(model)
        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        Dim resultErrorMessage = ""
                        If result.Data IsNot Nothing Then
                            For Each ItResult As NewMarketResult In result.Data
                                Dim errorMessageData = ItResult.Message
                                If resultErrorMessage = "" Then
                                    ' The user node name is appended only when the model holds
                                    ' more than one order entry. With two entries, each line reads
                                    ' "<message> - <name>." With one entry, it reads "<message>."
                                    resultErrorMessage = errorMessageData & IIf(model.MultiNewMarketForm.Count > 1, String.Format(" - {0}.", GetUserNodeName(ItResult.UserId, False)), ".")
                                Else
                                    resultErrorMessage &= vbCrLf & vbCrLf & errorMessageData & IIf(model.MultiNewMarketForm.Count > 1, String.Format(" - {0}.", GetUserNodeName(ItResult.UserId, False)), ".")
                                End If
                            Next
                        End If
                        Dim errorMessage = resultErrorMessage
                        ' Success is judged by message content, not by result.Success alone. The
                        ' text either passes IsErrorContainsSuccessMessage, or comes from a
                        ' single-entry order and starts with roboSuccessMessage.
                        If IsErrorContainsSuccessMessage(errorMessage) OrElse ((model.MultiNewMarketForm.Count = 1 AndAlso model.MultiNewMarketForm.Count > 0) AndAlso errorMessage.StartsWith(cGeneralStrings.roboSuccessMessage)) Then
                            Dim errorMessageResult = ""
                            ' A recognised success text is shown as is. Otherwise a note is built
                            ' from the first entry's currency name and amount, for example
                            ' "<currency> Position Successfully Taken With 1000 Amount."
                            If IsErrorContainsSuccessMessage(errorMessage) Then
                                errorMessageResult = errorMessage
                            Else
                                errorMessageResult = GetCurrencyName(CStr(model.MultiNewMarketForm.First.PosCurrencyId)) & String.Format(" Position Successfully Taken With {0} Amount.", model.MultiNewMarketForm.First.PosAmount)
                            End If
                            PlaySound(General.Sounds_Enum.AddDeal)
                            SetNote(CallerForm.lblNote, errorMessageResult, True)
                            ' Controlled by the CloseMarketTradingOnSuccess setting. When it is
                            ' off, the trading form stays open showing the note.
                            If CloseMarketTradingOnSuccess Then
                                CallerForm.HandleSuccessOpenButton(errorMessageResult)
                            End If
                            ' The lower-cased message decides whether the physical follow-up is
                            ' treated as a closing trade or a new trade. Both use the first
                            ' entry's currency.
                            If errorMessage.ToLower.Contains(cGeneralStrings.PhysicalCloseMarketSuccessMessage) Then
                                ProccessPhysicalAfterTradeMessage(model.MultiNewMarketForm.First.PosCurrencyId, General.PhysicalAfterTradeAction_Enum.CloseTrade, CallerForm)
                            Else
                                ProccessPhysicalAfterTradeMessage(model.MultiNewMarketForm.First.PosCurrencyId, General.PhysicalAfterTradeAction_Enum.NewTrade, CallerForm)
                            End If
                        Else
                            ' A successful call without recognised success text only plays the
                            ' failure sound; the note is left unchanged.
                            PlaySound(General.Sounds_Enum.Failed)
                        End If
                    Else
                        SetNote(CallerForm.lblNote, result.Message)
                        PlaySound(General.Sounds_Enum.Failed)
                    End If
                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Make New Market Position, Please Try Again Later.")
                    PlaySound(General.Sounds_Enum.Failed)
                End If
                ' Re-enables the order-entry controls after every outcome, including a Nothing
                ' result.
                CallerForm.FreezeUnFreezeEnterMarketControls(False)
            End Sub)
    End Sub

#End Region

End Module
