' Sends position transfers and dealer or client policy saves to the remote trading and admin
' services, then reports each outcome on the form that asked for it. Every routine follows one
' path: await the service call, then switch to the form's UI thread with InvokeIfRequired and
' handle one of three results. A Nothing result means no reply, a result with Success False
' carries the server's message, and a successful result gives a confirmation note and sound. Each
' callback disposes the result and ends by unfreezing the form's controls, so callers freeze those
' controls before calling. For new policies, a missing reply also asks for the just-created policy
' to be deleted.
Imports System.Security.Cryptography
Imports CyteTro.General
Imports Newtonsoft.Json
Imports StackExchange.Redis
Imports log4net.Repository.Hierarchy
Partial Module mServer

    ''' <summary>
    ''' Async Sub, so the caller cannot await it, and completion shows only through the form's note,
    ''' sound and unfrozen controls.
    ''' </summary>
    Public Async Sub CallTransferPosition(ByVal model As TransferPositionModel, ByVal CallerForm As frmTransferMoney)

        Dim multi As MultiRows(Of TransferPositionResult) = Nothing
        ' Read before the awaited transfer, so the currency lookup sees the open position as it
        ' was before the transfer. The null-conditional chain passes Nothing when the model or its
        ' transfer list is Nothing.
        Dim currencyId As Long = GetOpenPositionCurrencyId(model?.MultiTransferPosition?.First?.TicketId)
        ' The sender of the first transfer is kept to decide later whether the physical
        ' after-trade step runs.
        Dim userFrom As Long = model?.MultiTransferPosition?.First?.SenderUserId

        multi = Await _LannoVia.TradingService.TransferPositionAsync(model)

        ' The await may resume off the UI thread, so all form and sound work is marshalled back
        ' through InvokeIfRequired.
        CallerForm.InvokeIfRequired(Sub()

                                        If multi IsNot Nothing Then

                                            ' Success only means the call was handled. Any entry
                                            ' in Data is a per-ticket failure and is gathered
                                            ' below.
                                            If multi.Success = True Then

                                                Dim strError As String = ""

                                                If multi.Data IsNot Nothing Then
                                                    For Each p In multi.Data
                                                        ' Each failing ticket becomes one line, and entries
                                                        ' are joined by a blank line. For example, tickets 5
                                                        ' "A" and 7 "B" give "#5: A", a blank line, then
                                                        ' "#7: B".
                                                        Dim newError As String = $"#{p.TicketId}: {p.Message}"
                                                        If strError = "" Then
                                                            strError = newError
                                                        Else
                                                            strError &= vbNewLine & vbNewLine & newError
                                                        End If
                                                    Next
                                                End If

                                                If strError <> "" Then
                                                    ' Several failures from a multi-ticket request go to
                                                    ' a popup, because the form's note label holds one
                                                    ' message. A single transfer writes its message to
                                                    ' the note.
                                                    If model.MultiTransferPosition.Count > 1 Then
                                                        ShowPopupMessage(strError, "", False)
                                                    Else
                                                        SetNote(CallerForm.lblPositionsNote, strError, False)
                                                    End If
                                                    PlaySound(Sounds_Enum.Failed)
                                                Else
                                                    ' Reached only when Success is True and no ticket
                                                    ' reported a message.
                                                    SetNote(CallerForm.lblPositionsNote, "Position Transferred Successfully.", True)
                                                    PlaySound(Sounds_Enum.AddDeal)
                                                    ' The sender's position list is reloaded only after
                                                    ' a full success, so the form shows the positions
                                                    ' that left.
                                                    CallerForm.FillSenderPositions()
                                                    ' If vSelectedUser is Nothing the comparison yields
                                                    ' Nothing, which If treats as False, so the
                                                    ' after-trade step is skipped.
                                                    If userFrom = vSelectedUser?.UserId Then
                                                        ' Uses the currency captured before the transfer,
                                                        ' and only when the sender is the currently selected
                                                        ' user.
                                                        ProccessPhysicalAfterTradeMessage(currencyId, PhysicalAfterTradeAction_Enum.TransferPosition, CallerForm)
                                                    End If
                                                End If
                                            Else

                                                ' The server reported failure for the whole request,
                                                ' so its message is shown directly.
                                                SetNote(CallerForm.lblPositionsNote, multi.Message, False)
                                                PlaySound(Sounds_Enum.Failed)

                                            End If

                                            ' The result is disposed only after its Data and
                                            ' Message have been read for display.
                                            multi.Dispose()
                                            multi = Nothing

                                        Else

                                            ' Nothing back from the service is treated as no reply
                                            ' at all, with a generic retry message.
                                            SetNote(CallerForm.lblPositionsNote, "Unable To Transfer Position, Please Try Again Later.", False)
                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Runs after every branch, so the transfer controls are
                                        ' re-enabled whether the call succeeded, failed or got no
                                        ' reply.
                                        CallerForm.FreezeUnFreezeTransferPositionsControls(False)

                                    End Sub)

    End Sub

    ''' <summary>
    ''' Saves the dealer generic policy. Unlike the routines below, there is no create-or-update
    ''' choice and no rollback on a missing reply.
    ''' </summary>
    Public Async Sub CallUpdateDealerGenericPolicy(ByVal model As DealerGenericPolicyModel, ByVal CallerForm As frmDealersPolicies)

        ' Row(Of Dummy) carries only Success and Message here, and no payload is read.
        Dim dr As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateDealerGenericPolicyAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If dr IsNot Nothing Then

                                            If dr.Success = True Then

                                                CallerForm.SetGenericNote("Policy Updated Successfully.", True)
                                                PlaySound(Sounds_Enum.UpdatePolicy)

                                            Else

                                                ' The server's own failure text is shown in the
                                                ' generic note.
                                                CallerForm.SetGenericNote(dr.Message, False)
                                                PlaySound(Sounds_Enum.Failed)

                                            End If

                                            ' Disposed inside the UI callback, after its Message
                                            ' has been used.
                                            dr.Dispose()
                                            dr = Nothing

                                        Else

                                            CallerForm.SetGenericNote("Unable To Update Dealer Generic Policy, Please Try Again Later.", False)
                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Re-enables the generic policy controls on every outcome.
                                        CallerForm.FreezeUnFreezeGenericControls(False)

                                    End Sub)

    End Sub

    ''' <summary>
    ''' AddOrUpdate picks the wording and sound of the success note, and whether a missing reply
    ''' triggers a delete of the new policy.
    ''' </summary>
    Public Async Sub CallUpdateDealerCurrencyPolicy(ByVal model As UpdateDealerCurrencyPolicyModel, ByVal CallerForm As frmDealersPolicies, ByVal AddOrUpdate As New_Update_Enum)

        Dim dr As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateDealerCurrenciesPolicyAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If dr IsNot Nothing Then

                                            If dr.Success = True Then

                                                ' _New gets the creation sound and text. Any other
                                                ' value is reported as an update.
                                                If AddOrUpdate = New_Update_Enum._New Then

                                                    CallerForm.SetCurrenciesNote("Policy Created Successfully.", True)
                                                    PlaySound(Sounds_Enum.NewPolicyAmountUnit)

                                                Else
                                                    CallerForm.SetCurrenciesNote("Policy Updated Successfully.", True)
                                                    PlaySound(Sounds_Enum.UpdatePolicy)

                                                End If

                                            Else

                                                ' A Success False reply only shows the message and
                                                ' never deletes anything, even for a new policy.
                                                CallerForm.SetCurrenciesNote(dr.Message, False)
                                                PlaySound(Sounds_Enum.Failed)

                                            End If

                                            dr.Dispose()
                                            dr = Nothing

                                        Else

                                            If AddOrUpdate = New_Update_Enum._New Then

                                                CallerForm.SetCurrenciesNote("Unable To Create Dealer Scripts Policy, Please Try Again Later.", False)
                                                ' For a new policy with no reply, asks for deletion
                                                ' of the policy named by the first entry of
                                                ' model.PolicyIds. This needs PolicyIds to be
                                                ' non-empty, and the True flag is passed on
                                                ' unchanged.
                                                RequestDeleteDealerCurrenciesPolicy(model.PolicyIds.First, CallerForm, True)
                                            Else
                                                CallerForm.SetCurrenciesNote("Unable To Update Dealer Scripts Policy, Please Try Again Later.", False)

                                            End If
                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Re-enables the dealer currency policy controls after any
                                        ' of the branches above.
                                        CallerForm.FreezeUnFreezeCurrenciesControls(False)

                                    End Sub)

    End Sub

    ''' <summary>
    ''' Same flow as the dealer currency routine, but it calls the client currencies endpoint and
    ''' rolls back through the client delete request.
    ''' </summary>
    Public Async Sub CallUpdateClientCurrencyPolicy(ByVal model As UpdateClientCurrenciesPolicyModel, ByVal CallerForm As frmClientsPolicies, ByVal AddOrUpdate As New_Update_Enum)

        Dim dr As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateClientCurrenciesPolicyAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If dr IsNot Nothing Then

                                            If dr.Success = True Then

                                                ' The success sound and text depend only on
                                                ' AddOrUpdate, not on anything returned by the
                                                ' server.
                                                If AddOrUpdate = New_Update_Enum._New Then

                                                    CallerForm.SetCurrenciesNote("Policy Created Successfully.", True)
                                                    PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                                Else
                                                    CallerForm.SetCurrenciesNote("Policy Updated Successfully.", True)
                                                    PlaySound(Sounds_Enum.UpdatePolicy)
                                                End If

                                            Else

                                                CallerForm.SetCurrenciesNote(dr.Message, False)
                                                PlaySound(Sounds_Enum.Failed)

                                            End If

                                            dr.Dispose()
                                            dr = Nothing

                                        Else

                                            If AddOrUpdate = New_Update_Enum._New Then

                                                CallerForm.SetCurrenciesNote("Unable To Create Client Scripts Policy, Please Try Again Later.", False)
                                                ' Rollback happens only when no reply arrived and
                                                ' the policy was new. It deletes by the first id in
                                                ' model.PolicyIds.
                                                RequestDeleteClientCurrenciesPolicy(model.PolicyIds.First, CallerForm, True)
                                            Else
                                                CallerForm.SetCurrenciesNote("Unable To Update Client Scripts Policy, Please Try Again Later.", False)

                                            End If
                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Re-enables the client currency controls on every
                                        ' outcome.
                                        CallerForm.FreezeUnFreezeCurrenciesControls(False)

                                    End Sub)

    End Sub

    ''' <summary>
    ''' Robo dealer policy save. It reports through the robo note and unfreezes the robo controls
    ''' rather than the currency ones.
    ''' </summary>
    Public Async Sub CallUpdateRoboDealerPolicy(ByVal model As UpdateRoboDealerPolicyModel, ByVal CallerForm As frmClientsPolicies, ByVal AddOrUpdate As New_Update_Enum)

        Dim dr As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateRoboDealerPolicyAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If dr IsNot Nothing Then

                                            If dr.Success = True Then
                                                ' _New chooses the creation wording and sound, and
                                                ' any other value is treated as an update.
                                                If AddOrUpdate = New_Update_Enum._New Then

                                                    CallerForm.SetRoboNote("Policy Created Successfully.", True)
                                                    PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                                Else
                                                    CallerForm.SetRoboNote("Policy Updated Successfully.", True)
                                                    PlaySound(Sounds_Enum.UpdatePolicy)
                                                End If

                                            Else

                                                ' A server-side refusal is shown as is, and no
                                                ' rollback is requested.
                                                CallerForm.SetRoboNote(dr.Message, False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            dr.Dispose()
                                            dr = Nothing

                                        Else

                                            If AddOrUpdate = New_Update_Enum._New Then

                                                CallerForm.SetRoboNote("Unable To Create Dealer Robo Policy, Please Try Again Later.", False)

                                                ' With no reply for a new robo policy, deletion of
                                                ' the policy with the first id in model.PolicyIds is
                                                ' requested, with the flag set to True.
                                                RequestDeleteRoboDealerPolicy(model.PolicyIds.First, CallerForm, True)
                                            Else
                                                CallerForm.SetRoboNote("Unable To Update Robo Dealer Policy, Please Try Again Later.", False)

                                            End If

                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Re-enables the robo policy controls whichever branch
                                        ' ran.
                                        CallerForm.FreezeUnFreezeRoboControls(False)

                                    End Sub)

    End Sub

    ''' <summary>
    ''' Mirroring policy save. It calls the account copier endpoint and reports through the account
    ''' copier note and controls.
    ''' </summary>
    Public Async Sub CallUpdateAccountMirroringPolicy(ByVal model As UpdateAccountMirroringPolicyModel, ByVal CallerForm As frmClientsPolicies, ByVal AddOrUpdate As New_Update_Enum)

        ' The model is passed unchanged to UpdateAccountCopierPolicyAsync, and only Success and
        ' Message are read from the reply.
        Dim dr As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateAccountCopierPolicyAsync(model)

        CallerForm.InvokeIfRequired(Sub()

                                        If dr IsNot Nothing Then

                                            If dr.Success = True Then
                                                ' _New gives creation feedback. Any other
                                                ' AddOrUpdate value gives update feedback.
                                                If AddOrUpdate = New_Update_Enum._New Then

                                                    CallerForm.SetAccountCopierNote("Policy Created Successfully.", True)
                                                    PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                                                Else
                                                    CallerForm.SetAccountCopierNote("Policy Updated Successfully.", True)
                                                    PlaySound(Sounds_Enum.UpdatePolicy)
                                                End If

                                            Else

                                                ' Failure text from the service goes to the account
                                                ' copier note.
                                                CallerForm.SetAccountCopierNote(dr.Message, False)
                                                PlaySound(Sounds_Enum.Failed)
                                            End If

                                            dr.Dispose()
                                            dr = Nothing

                                        Else

                                            If AddOrUpdate = New_Update_Enum._New Then

                                                CallerForm.SetAccountCopierNote("Unable To Create Account Copier Policy, Please Try Again Later.", False)

                                                ' For a new policy with no reply, asks for deletion
                                                ' of the policy with the first id in
                                                ' model.PolicyIds, passing True through.
                                                RequestDeleteAccountCopierPolicy(model.PolicyIds.First, CallerForm, True)
                                            Else
                                                CallerForm.SetAccountCopierNote("Unable To Update Account Copier Policy, Please Try Again Later.", False)

                                            End If

                                            PlaySound(Sounds_Enum.Failed)

                                        End If

                                        ' Re-enables the account copier controls on every outcome.
                                        CallerForm.FreezeUnFreezeAccountCopierControls(False)

                                    End Sub)

    End Sub

End Module
