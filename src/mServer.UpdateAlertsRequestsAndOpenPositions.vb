' Sends update requests for price alerts, cash requests, credit loans and frequent price alerts,
' and reloads a user's open positions. Each method awaits one service call and then passes its
' handling of the result to the caller form's InvokeIfRequired. The cash request, loan and
' frequent alert methods share one flow. A successful result with no item messages closes the
' form; any other outcome writes a note to lblNote, and most of them play the failure sound; every
' handled outcome then calls FreezeUnFreezeControls(False). The open-positions reload uses the
' module flag CallingOpenPosition to skip overlapping calls, rebuilds the selected user's
' positions while keeping Balance and Credit, and chains a reload if the selected user changed
' while it waited.
Imports Newtonsoft.Json

Partial Module mServer

#Region "Price Alert"

    ''' <summary>
    ''' Async Sub, so callers cannot await it or see when it ends. BindData receives the service
    ''' result, or Nothing when anything in the Try throws, so BindData has to accept Nothing.
    ''' </summary>
    Public Async Sub CallUpdatePriceAlert(model As UpdatePriceAlertModel, CallerForm As FrmPriceAlert)
        Try
            Dim oReturn As MultiRows(Of PriceAlertResult) = Await _LannoVia.TradingService.UpdatePriceAlertAsync(model)
            CallerForm.InvokeIfRequired(Sub() CallerForm.BindData(oReturn))
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            ' The failure path hands BindData the same Nothing value that a null service result
            ' would give, so the form cannot tell a thrown error from an empty reply.
            CallerForm.InvokeIfRequired(Sub() CallerForm.BindData(Nothing))
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub with no return value. The form learns the outcome only through lblNote, a sound,
    ''' FreezeUnFreezeControls(False) or its own closing.
    ''' </summary>
    Public Async Sub CallUpdateCashRequest(model As UpdateCashRequestModel, CallerForm As frmCreateUpdateCashRequest)
        Try
            Dim oReturn As MultiRows(Of CashRequestResult) = Await _LannoVia.TradingService.UpdateCashRequestAsync(model)
            ' The inner Try covers the result handling that runs through InvokeIfRequired. The
            ' outer Catch below covers a failure of the awaited service call.
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If Not oReturn Is Nothing Then
                                                    ' A successful reply can still carry item messages.
                                                    ' Those are treated as a failure, shown in the note
                                                    ' and paired with the failure sound; only a success
                                                    ' whose Data is Nothing or empty leaves strMessage
                                                    ' empty.
                                                    If oReturn.Success = True Then
                                                        Dim strMessage As String = ""
                                                        If Not oReturn.Data Is Nothing Then
                                                            ' Each item's message is added, separated by a space.
                                                            ' Items "A" and "B" give "A. B.". Because
                                                            ' "." is appended, any item at all makes the text
                                                            ' non-empty, even one with an empty Message.
                                                            For Each item As CashRequestResult In oReturn.Data
                                                                strMessage &= If(strMessage = "", "", " ") & item.Message & "."
                                                            Next
                                                        End If
                                                        ' With Data empty or Nothing, strMessage stays ""
                                                        ' and the form closes. With one item whose Message
                                                        ' is "Limit exceeded", the note reads "Limit
                                                        ' exceeded." and the form stays open.
                                                        If strMessage <> "" Then
                                                            mGeneral.SetNote(CallerForm.lblNote, strMessage, False)
                                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        Else
                                                            ' FreezeUnFreezeControls(False) below still runs
                                                            ' after Close on this path.
                                                            CallerForm.Close()
                                                        End If

                                                    Else
                                                        ' When the service reports a failure, its own
                                                        ' Message text is shown instead of the fixed
                                                        ' wording.
                                                        mGeneral.SetNote(CallerForm.lblNote, oReturn.Message, False)
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                    End If
                                                    ' The result is released only on the non-null
                                                    ' branch, after its messages have been copied into
                                                    ' the note.
                                                    oReturn.Dispose()
                                                    oReturn = Nothing
                                                Else
                                                    ' A Nothing reply gets the fixed wording and the
                                                    ' failure sound, the same as a reported failure.
                                                    mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Withdraw Request, Please Try Again Later.", False)
                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                End If
                                                ' Controls are re-enabled after every handled
                                                ' outcome, and in the catch below.
                                                CallerForm.FreezeUnFreezeControls(False)
                                            Catch ex As Exception
                                                ' This path shows the note and logs the exception
                                                ' but plays no sound, unlike the other failure paths
                                                ' in this lambda.
                                                mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Withdraw Request, Please Try Again Later.", False)
                                                mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
                                                CallerForm.FreezeUnFreezeControls(False)
                                            End Try
                                        End Sub)
        Catch ex As Exception
            ' Reached when the service call itself throws, or when the invoked handling throws
            ' back to this method. It logs, shows the fixed note and unfreezes the controls, again
            ' with no sound.
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub()
                                            mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Withdraw Request, Please Try Again Later.", False)
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as CallUpdateCashRequest, with loan wording and the frmCreateUpdateCreditLoan
    ''' form.
    ''' </summary>
    Public Async Sub CallUpdateCreditLoan(model As UpdateCreditLoanModel, CallerForm As frmCreateUpdateCreditLoan)
        Try
            ' This call goes through AdminService, while the other updates in this file use
            ' TradingService.
            Dim oReturn As MultiRows(Of CreditLoanResult) = Await _LannoVia.AdminService.UpdateCreditLoanAsync(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If Not oReturn Is Nothing Then
                                                    If oReturn.Success = True Then
                                                        Dim strMessage As String = ""
                                                        If Not oReturn.Data Is Nothing Then
                                                            ' Each item's message is added, separated by a space. Any item
                                                            ' produces a non-empty text because "." is appended.
                                                            For Each item As CreditLoanResult In oReturn.Data
                                                                ' Example: items "A" and "B" give "A. B.". Any item
                                                                ' at all, even one with an empty Message, yields at
                                                                ' least ".", so the form stays open.
                                                                strMessage &= If(strMessage = "", "", " ") & item.Message & "."
                                                            Next
                                                        End If
                                                        If strMessage <> "" Then
                                                            mGeneral.SetNote(CallerForm.lblNote, strMessage, False)
                                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        Else
                                                            CallerForm.Close()
                                                        End If

                                                    Else
                                                        mGeneral.SetNote(CallerForm.lblNote, oReturn.Message, False)
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                    End If
                                                    oReturn.Dispose()
                                                    oReturn = Nothing
                                                Else
                                                    ' The fixed text for a Nothing reply matches the
                                                    ' wording used by both catch paths below.
                                                    mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Loan Request, Please Try Again Later.", False)
                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                End If
                                                ' Controls are re-enabled here and in the catch
                                                ' below.
                                                CallerForm.FreezeUnFreezeControls(False)
                                            Catch ex As Exception
                                                mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Loan Request, Please Try Again Later.", False)
                                                mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
                                                CallerForm.FreezeUnFreezeControls(False)
                                            End Try
                                        End Sub)
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub()
                                            mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Loan Request, Please Try Again Later.", False)
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as CallUpdateCashRequest, but it reports to FrmPriceAlert, the form that
    ''' CallUpdatePriceAlert binds through BindData. Here it uses lblNote, FreezeUnFreezeControls
    ''' and Close instead.
    ''' </summary>
    Public Async Sub CallUpdateFrequentPriceAlert(model As UpdateFrequentPriceAlertModel, CallerForm As FrmPriceAlert)
        Try
            Dim oReturn As MultiRows(Of FrequentPriceAlertResult) = Await _LannoVia.TradingService.UpdateFrequentPriceAlertAsync(model)
            CallerForm.InvokeIfRequired(Sub()
                                            Try
                                                If Not oReturn Is Nothing Then
                                                    If oReturn.Success = True Then
                                                        Dim strMessage As String = ""
                                                        If Not oReturn.Data Is Nothing Then
                                                            ' Each item's message is added, separated by a space, and any item
                                                            ' makes the text non-empty.
                                                            For Each item As FrequentPriceAlertResult In oReturn.Data
                                                                ' The same joining as the other updates: each item
                                                                ' adds its Message and a ".", with a space between
                                                                ' items.
                                                                strMessage &= If(strMessage = "", "", " ") & item.Message & "."
                                                            Next
                                                        End If
                                                        If strMessage <> "" Then
                                                            mGeneral.SetNote(CallerForm.lblNote, strMessage, False)
                                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                        Else
                                                            CallerForm.Close()
                                                        End If

                                                    Else
                                                        mGeneral.SetNote(CallerForm.lblNote, oReturn.Message, False)
                                                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                    End If
                                                    oReturn.Dispose()
                                                    oReturn = Nothing
                                                Else
                                                    mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Frequent Alert, Please Try Again Later.", False)
                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                End If
                                                ' Reached after every handled outcome, including the
                                                ' path that has just closed the form.
                                                CallerForm.FreezeUnFreezeControls(False)
                                            Catch ex As Exception
                                                mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Frequent Alert, Please Try Again Later.", False)
                                                mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
                                                CallerForm.FreezeUnFreezeControls(False)
                                            End Try
                                        End Sub)
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
            CallerForm.InvokeIfRequired(Sub()
                                            mGeneral.SetNote(CallerForm.lblNote, "Unable To Update Frequent Alert, Please Try Again Later.", False)
                                            CallerForm.FreezeUnFreezeControls(False)
                                        End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other methods here, this returns a Task, so callers can await it. It awaits
    ''' itself for a chained reload.
    ''' </summary>
    Public Async Function CallGetOpenPositions(UserId As Long, CallerForm As System.Windows.Forms.Form) As Task
        Try
            ' A reload requested while another is in progress is skipped without any reload or
            ' message; one for a user selected meanwhile is made once the pending one ends. The
            ' flag is cleared on success and in the catch so later calls are not blocked.
            If CallingOpenPosition = False Then
                ' The flag is set before the await. Any call that starts while the service request
                ' is pending sees True and does nothing.
                CallingOpenPosition = True
                Dim oReturn As MultiRows(Of GetOpenPositionsResult) = Await _LannoVia.TradingService.GetOpenPositionsAsync(UserId)
                CallerForm.InvokeIfRequired(Sub()
                                                ' An answer for a user no longer selected leaves
                                                ' the selected user's positions and standings alone.
                                                If Not mGeneral.vSelectedUser Is Nothing AndAlso mGeneral.vSelectedUser.UserId <> UserId Then Exit Sub
                                                ' Only Balance and Credit are copied into the
                                                ' replacement FinancialStandings; anything else the
                                                ' old object held starts fresh.
                                                Dim CurrentBalance As Decimal = vSelectedUser.FinancialStandings.Balance
                                                Dim CurrentCredit As Decimal = vSelectedUser.FinancialStandings.Credit
                                                vSelectedUser.DisposeOpenPositions()
                                                vSelectedUser.FinancialStandings = Nothing
                                                vSelectedUser.FinancialStandings = New FinancialStandings
                                                vSelectedUser.FinancialStandings.Balance = CurrentBalance
                                                vSelectedUser.FinancialStandings.Credit = CurrentCredit
                                                ' Notifications are off while positions are rebuilt
                                                ' and bound, and are switched back on after
                                                ' BindProperties.
                                                mGeneral.PositionNotifyEnabled = False
                                                If Not oReturn Is Nothing Then
                                                    If oReturn.Success = True Then
                                                        ' Positions are applied only if the same UserId is
                                                        ' still selected.
                                                        If Not mGeneral.vSelectedUser Is Nothing AndAlso mGeneral.vSelectedUser.UserId = UserId AndAlso Not oReturn.Data Is Nothing Then
                                                            ' Builds a dictionary keyed by TicketId. A duplicate
                                                            ' TicketId in Data makes ToDictionary throw, which
                                                            ' leaves through the outer Catch. A refCurrencyPrice
                                                            ' of 0 is stored as 1, and any other value is kept:
                                                            ' 0 becomes 1, and 1.25 stays 1.25.
                                                            vSelectedUser.OpenPositionsDic = oReturn.Data.Select(Function(x) New OpenPosition With {.PosId = x.TicketId, .PosCurrencyId = x.PosCurrencyId, .PosDate = x.PosDate, .PosAmount = x.PosAmount, .PosClosedAmount = x.PosClosedAmount, .PosPrice = x.PosPrice, .PosType = x.PosType, .PosComment = x.PosComment, .PosOpenCommission = x.OpenCommission, .PosRefCurrencyPrice = CDec(IIf(x.refCurrencyPrice = 0, 1, x.refCurrencyPrice)), .UserCurrencyBidPrice = x.UserCurrencyBidPrice}).ToDictionary(Function(p) p.PosId, Function(p) p)
                                                        End If
                                                    Else
                                                        ' The positions disposed above are not restored on a
                                                        ' reported failure, so the user is shown with no
                                                        ' open positions.
                                                        mGeneral.ShowGeneralMessage(oReturn.Message)
                                                    End If
                                                    oReturn.Dispose()
                                                    oReturn = Nothing
                                                Else
                                                    ' A Nothing reply is handled the same way: a message
                                                    ' is shown, and the emptied positions are bound.
                                                    mGeneral.ShowGeneralMessage("Unable To Get Open Positions, Please Try Again Later.")
                                                End If
                                                ' The trade grid and standings are rebound on all
                                                ' three outcomes, so the screen reflects the cleared
                                                ' or rebuilt positions.
                                                mGeneral.BindTradeGridView()
                                                mGeneral.vSelectedUser.FinancialStandings.BindProperties()
                                                mGeneral.PositionNotifyEnabled = True
                                            End Sub)
                ' The flag is cleared before the chained call, so that call is not skipped by the
                ' guard above.
                CallingOpenPosition = False
                ' The reload of a user selected while this one was pending was skipped above.
                If Not mGeneral.vSelectedUser Is Nothing AndAlso mGeneral.vSelectedUser.UserId > 0 AndAlso mGeneral.vSelectedUser.UserId <> UserId Then Await CallGetOpenPositions(mGeneral.vSelectedUser.UserId, CallerForm)
            End If
        Catch ex As Exception
            ' Clearing the flag here keeps one failed reload from blocking every later one. The
            ' exception is only logged; no message is shown to the user.
            CallingOpenPosition = False
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Function

#End Region


End Module
