' Sends admin edits for currencies, amount units, spacestation settings, history visibility, mail
' read state and money transfers to remote services, then reports each result on the form that
' asked for it. Each method awaits one service call, then hands a closure to
' CallerForm.InvokeIfRequired. That closure checks the result for Nothing and then for Success,
' reports the outcome, plays a sound where needed and disposes the result. Since each is an Async
' Sub, callers cannot await it and carry on as soon as the request starts. All but
' CallUpdateMailsRead end with a freeze call passing False on every outcome, so the form ends in
' the same state whether the call worked, failed or returned nothing.
Imports System.Data.SqlClient
Imports System.Net.Http
Imports CyteTro.ArkErrorExceptions
Imports log4net
Imports Newtonsoft.Json
Imports TelerikExport

Partial Module mServer

    ''' <summary>
    ''' Copies the currency with the given id through the admin service and reports the outcome on
    ''' frmSymbolsManager's note label.
    ''' </summary>
    Public Async Sub CallCopyCurrency(CurrenciesID As Long, CallerForm As frmSymbolsManager)

        ' A Nothing result is handled apart from an unsuccessful one, with its own fixed message
        ' instead of res.Message.
        Dim res = Await _LannoVia.AdminService.CopyCurrencyAsync(CurrenciesID)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            If res.Success Then
                                                ' Checking the key first keeps the indexer from
                                                ' throwing when the currency is not in symbolsDic.
                                                ' For example, id 7 present with name X gives
                                                ' "Currency [X] Copied Successfully.", while an
                                                ' absent id gives the generic text.
                                                If symbolsDic.ContainsKey(CurrenciesID) Then
                                                    mGeneral.SetNote(CallerForm.lblNote, $"Currency [{symbolsDic(CurrenciesID).CurrencyName}] Copied Successfully.", True)
                                                Else
                                                    mGeneral.SetNote(CallerForm.lblNote, $"Currency Copied Successfully.", True)
                                                End If
                                                mGeneral.PlaySound(General.Sounds_Enum.NewScript)
                                            Else
                                                mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            ' Disposal comes after the last read of res.Message,
                                            ' so the message is still available when the note is
                                            ' set; clearing the local afterwards stops the closure
                                            ' from holding the disposed object.
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            mGeneral.SetNote(CallerForm.lblNote, $"Unable To Copy Currency, Please Try Again Later.", False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        ' This runs after both branches, including a Nothing
                                        ' result, so the call with False is made on any outcome.
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallCopyCurrency for an amount unit: UnitId picks the unit, model carries the
    ''' new values, and success is shown on frmAmountUnits.
    ''' </summary>
    Public Async Sub CallUpdateAmountUnit(UnitId As Long, model As AmountUnitModel, CallerForm As frmAmountUnits)

        Dim res = Await _LannoVia.AdminService.UpdateAmountUnitAsync(UnitId, model)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            If res.Success Then
                                                mGeneral.SetNote(CallerForm.lblNote, $"Amount Unit Updated Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                            Else
                                                mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            mGeneral.SetNote(CallerForm.lblNote, $"Unable To Update Amount Unit, Please Try Again Later.", False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Unlike the other methods, success shows no note and closes the settings form instead; only
    ''' failures write to lblNote.
    ''' </summary>
    Public Async Sub CallUpdateSpacestationSettings(model As UpdateSpacestationSettingsModel, CallerForm As frmSpacestationSettings)

        Dim res = Await _LannoVia.AdminService.UpdateSpacestationSettingsAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If res IsNot Nothing Then
                    If res.Success Then
                        mGeneral.PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                        ' Closing happens before disposal and before the freeze call below, which
                        ' still runs on the closed form object.
                        CallerForm.Close()
                    Else
                        mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                        mGeneral.PlaySound(General.Sounds_Enum.Failed)
                    End If
                    res.Dispose()
                    res = Nothing
                Else
                    mGeneral.SetNote(CallerForm.lblNote, $"Unable To Update Spacestation Settings, Please Try Again Later.", False)
                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                End If
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

    ''' <summary>
    ''' Sends the visible flag for the user's history records between fromDate and toDate; this call
    ''' goes through TradingService rather than AdminService.
    ''' </summary>
    Public Async Sub CallUpdateHistoryVisibility(userId As Long, fromDate As Date, toDate As Date, visible As Boolean, CallerForm As frmShowHideHistory)

        Dim res = Await _LannoVia.TradingService.UpdateHistoryVisibilityAsync(userId, fromDate, toDate, visible)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            If res.Success Then
                                                mGeneral.SetNote(CallerForm.lblNote, $"History Records Visibility Updated Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.UpdateUser)
                                            Else
                                                mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            mGeneral.SetNote(CallerForm.lblNote, $"Unable To Update History Records Visibility, Please Try Again Later.", False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Takes a plain Form because it writes no note and makes no freeze call; failures show through
    ''' ShowGeneralMessage instead of a label.
    ''' </summary>
    Public Async Sub CallUpdateMailsRead(model As UpdateMailsReadModel, CallerForm As Form)

        Dim res = Await _LannoVia.AdminService.UpdateMailsReadAsync(model)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            ' A successful update is silent, with no message and
                                            ' no sound, only disposal of the result.
                                            If Not res.Success Then
                                                ShowGeneralMessage(res.Message)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            ShowGeneralMessage($"Unable To Update Mails Read, Please Try Again Later.")
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Updates money transaction trxId with the values in model and reports on
    ''' frmMoneyTransactions, playing UpdateMoney on success.
    ''' </summary>
    Public Async Sub CallUpdateMoneyTransaction(trxId As Long, model As MultiMoneyTransaction, CallerForm As frmMoneyTransactions)

        Dim res = Await _LannoVia.AdminService.UpdateMoneyTransactionAsync(trxId, model)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            If res.Success Then
                                                mGeneral.SetNote(CallerForm.lblNote, $"Money Transaction Updated Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.UpdateMoney)
                                            Else
                                                mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            mGeneral.SetNote(CallerForm.lblNote, $"Unable To Update Money Transaction, Please Try Again Later.", False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        CallerForm.FreezeUnFreezeControls(False)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' Transfers money as described by model. A successful transfer may also start follow-up
    ''' processing for the selected user, and the method ends with the transfer form's own freeze
    ''' method rather than FreezeUnFreezeControls.
    ''' </summary>
    Public Async Sub CallTransferMoney(model As TransferMoneyModel, CallerForm As frmTransferMoney)

        Dim res = Await _LannoVia.AdminService.TransferMoneyAsync(model)

        CallerForm.InvokeIfRequired(Sub()
                                        If res IsNot Nothing Then
                                            If res.Success Then
                                                mGeneral.SetNote(CallerForm.lblNote, $"Money Transferred Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.NewMoney)
                                                ' vSelectedUser?.UserId is Nothing when no user is
                                                ' selected, which makes the comparison Nothing, and
                                                ' If treats that as False. So with sender 42 the
                                                ' follow-up runs only when the selected user's id is
                                                ' also 42.
                                                If model.SenderUserId = vSelectedUser?.UserId Then
                                                    ' Runs only on success and before res is disposed,
                                                    ' passing 0 and the TransferMoney action along with
                                                    ' the caller form.
                                                    ProccessPhysicalAfterTradeMessage(0, General.PhysicalAfterTradeAction_Enum.TransferMoney, CallerForm)
                                                End If
                                            Else
                                                mGeneral.SetNote(CallerForm.lblNote, res.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                            res.Dispose()
                                            res = Nothing
                                        Else
                                            mGeneral.SetNote(CallerForm.lblNote, $"Unable To Transfer Money, Please Try Again Later.", False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If
                                        ' Called on every outcome, including a Nothing result,
                                        ' with False as in the other methods.
                                        CallerForm.FreezeUnFreezeTransferMoneyControls(False)
                                    End Sub)
    End Sub
End Module
