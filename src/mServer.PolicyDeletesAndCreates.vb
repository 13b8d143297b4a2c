' Each method awaits one call on `_LannoVia.AdminService`, then reports the outcome on the calling
' form through `InvokeIfRequired`. The form gets a success or failure note plus a sound, or a
' generic retry message when the service returns Nothing. The reply object is disposed once it has
' been read. The two policy deletes return a Task so the caller can await them; the other methods
' are `Async Sub`, so a caller cannot await them and they re-enable the form's controls themselves
' when done. Creating a dealer currency policy is a two-step flow: the create reply's new id is
' passed on to `RequestUpdateDealerCurrenciesPolicy`.
Imports System.Data.SqlClient
Imports CyteTro.General
Imports CyteTro.General.Constants
Imports Newtonsoft.Json

Partial Module mServer

#Region "Delete"

    ''' <summary>
    ''' Returns a Task so a caller can wait for the delete before going on. With IsUpdate True a
    ''' success is silent and only failures show a note and sound, which suits a delete that is one
    ''' step inside an update.
    ''' </summary>
    Public Async Function CallDeleteAccountCopierPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean) As Task
        Dim result = Await _LannoVia.AdminService.DeleteAccountCopierPolicyAsync(PolicyID)
        ' The note and sound are applied through the form's `InvokeIfRequired`, whatever thread
        ' the await resumed on.
        CallerForm.InvokeIfRequired(
            Sub()
                ' A Nothing reply means the service produced no answer at all, so the fixed "try
                ' again later" text is shown instead of a server message.
                If result IsNot Nothing Then
                    If result.Success Then
                        If Not IsUpdate Then
                            CallerForm.SetAccountCopierNote("Policy Deleted Successfully.", True)
                            PlaySound(Sounds_Enum.DeletePolicy)
                        End If
                    Else
                        CallerForm.SetAccountCopierNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    ' Disposed only after Success and Message have been read; clearing it also
                    ' clears the outer local, because the lambda captures that variable.
                    result.Dispose()
                    result = Nothing
                Else
                    CallerForm.SetAccountCopierNote("Unable To Delete Account Copier Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If
            End Sub)
    End Function

    ''' <summary>
    ''' Same flow as the account copier delete, but it writes to the agent commission note; IsUpdate
    ''' again suppresses only the success feedback.
    ''' </summary>
    Public Async Function CallDeleteAgentCommissionPolicy(PolicyID As Long, CallerForm As frmClientsPolicies, IsUpdate As Boolean) As Task
        Dim result = Await _LannoVia.AdminService.DeleteAgentCommissionPolicyAsync(PolicyID)
        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        If Not IsUpdate Then
                            CallerForm.SetAgentCommissionNote("Policy Deleted Successfully.", True)
                            PlaySound(Sounds_Enum.DeletePolicy)
                        End If
                    Else
                        CallerForm.SetAgentCommissionNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    CallerForm.SetAgentCommissionNote("Unable To Delete Agent Commission Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If
            End Sub)
    End Function

    ''' <summary>
    ''' Being `Async Sub`, the caller learns the call has finished only when
    ''' `FreezeUnFreezeControls(False)` re-enables the form.
    ''' </summary>
    Public Async Sub CallDeleteCurrencies(ByVal model As DeleteCurrenciesModel, ByVal currenciesNames As String, ByVal CallerForm As frmSymbolsManager)
        Dim result = Await _LannoVia.AdminService.DeleteCurrenciesAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        ' Only a single id uses currenciesNames in the text; for example, three
                        ' ids give the plural message and ignore the names passed in.
                        If model.CurrencyId.Count = 1 Then
                            SetNote(CallerForm.lblNote, "Currency " & currenciesNames & " Deleted Successfully.", True)
                        Else
                            SetNote(CallerForm.lblNote, "Currencies Deleted Successfully.", True)
                        End If

                        PlaySound(Sounds_Enum.DeleteScript)
                    Else
                        SetNote(CallerForm.lblNote, Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Delete Currency, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                ' This runs on every branch (success, server failure or no reply), so the form
                ' never stays frozen after the call returns.
                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

#End Region

#Region "Add"

    ''' <summary>
    ''' Success and failure each get their own sound, and the form's controls are re-enabled on
    ''' every branch at the end.
    ''' </summary>
    Public Async Sub CallCreateAmountUnit(model As AmountUnitModel, CallerForm As frmAmountUnits)
        Dim result = Await _LannoVia.AdminService.CreateAmountUnitAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        SetNote(CallerForm.lblNote, "Amount Unit Created Successfully.", True)
                        PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                    Else
                        SetNote(CallerForm.lblNote, result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Create Amount Unit, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

    ''' <summary>
    ''' A successful reply can still list recipients who did not get the note; those are reported in
    ''' a popup rather than the label.
    ''' </summary>
    Public Async Sub CallSendAnnounceNote(model As SendAnnounceNoteModel, CallerForm As frmAnnounceNote)
        Dim result = Await _LannoVia.AdminService.SendAnnounceNoteAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        ' msg collects one line per failed recipient from result.Data; it stays
                        ' empty when Data is Nothing or holds no items.
                        Dim msg = ""

                        If result.Data IsNot Nothing Then
                            For Each dataItem In result.Data
                                If msg = "" Then
                                    ' The first entry starts msg; later entries are appended after
                                    ' a blank line, so two failures give two paragraphs separated
                                    ' by an empty line.
                                    msg = $"{GetUserNodeName(dataItem.UserId, False, False)} didn't receive announce note successfully due to {dataItem.Message}"
                                Else
                                    msg &= $"{vbCrLf}{vbCrLf}{GetUserNodeName(dataItem.UserId, False, False)} didn't receive announce note successfully due to {dataItem.Message}"
                                End If
                            Next
                        End If

                        ' Any collected failure replaces the success label with a popup and the
                        ' failure sound, even though the service reported Success.
                        If msg <> "" Then
                            ShowPopupMessage(msg, "", False)
                            PlaySound(Sounds_Enum.Failed)
                        Else
                            SetNote(CallerForm.lblNote, "Announce Note Sent Successfully.", True)
                            PlaySound(Sounds_Enum.NewsReceived)
                        End If
                    Else
                        SetNote(CallerForm.lblNote, Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblNote, "Unable To Send Announce Note, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                CallerForm.FreezeUnFreezeControls(False)
            End Sub)
    End Sub

    ''' <summary>
    ''' Feedback goes to the form's generic-policy note, and only the generic controls are unfrozen.
    ''' </summary>
    Public Async Sub CallCreateDealerGenericPolicy(model As DealerGenericPolicyModel, CallerForm As frmDealersPolicies)
        Dim result = Await _LannoVia.AdminService.CreateDealerGenericPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        CallerForm.SetGenericNote("Policy Created Successfully.", True)
                        PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                    Else
                        CallerForm.SetGenericNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    CallerForm.SetGenericNote("Unable To Create Dealer Generic Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                CallerForm.FreezeUnFreezeGenericControls(False)
            End Sub)
    End Sub

    ''' <summary>
    ''' The create call supplies only the new policy id. Updatemodel is then filled with it and sent
    ''' through the update request, so one user action makes two service calls.
    ''' </summary>
    Public Async Sub CallCreateDealerCurrencyPolicy(model As CreateDealersCurrencyPolicyModel, Updatemodel As UpdateDealerCurrencyPolicyModel, CallerForm As frmDealersPolicies)
        Dim _Result = Await _LannoVia.AdminService.CreateDealerCurrenciesPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If _Result IsNot Nothing Then
                    If _Result.Success Then
                        ' For a Group policy the detail list in Updatemodel is emptied, so the
                        ' follow-up update carries no detail rows from it.
                        If model.PolicyTypeId = PolicyTypeEnum.Group Then
                            Updatemodel.UpdateDealerCurrencyPolicyDetailForm.Clear()
                        End If

                        ' Updatemodel is changed in place, so the caller's object also ends up
                        ' holding the new id.
                        Updatemodel.PolicyIds.Add(_Result.Data.DealerCurrencyPolicyId)
                        ' On this path this method neither unfreezes the currency controls nor
                        ' sets a note or plays a sound; those happen only in its failure branches.
                        RequestUpdateDealerCurrenciesPolicy(Updatemodel, CallerForm, New_Update_Enum._New)
                    Else
                        CallerForm.SetCurrenciesNote(_Result.Message, False)
                        CallerForm.FreezeUnFreezeCurrenciesControls(False)
                    End If

                    ' Disposed after the id has been copied into Updatemodel, so the update does
                    ' not depend on the reply object.
                    _Result.Dispose()
                    _Result = Nothing
                Else
                    CallerForm.SetCurrenciesNote("Unable To Create Dealer Scripts Policy, Please Try Again Later.", False)
                    CallerForm.FreezeUnFreezeCurrenciesControls(False)
                End If
            End Sub)
    End Sub

#End Region

End Module
