' Sends policy and currency create/update requests to the admin service asynchronously, then hands
' the outcome to the calling form through InvokeIfRequired. Each policy create is the first half
' of a chain: on success the new policy id is added to the matching update model's PolicyIds, and
' the model is passed to the corresponding RequestUpdate routine in _New mode. Group-type policies
' have their update detail list cleared before that hand-off. Failures show either the service
' message or a fixed retry text and unfreeze the form's controls. Currency create and update
' report through the form's note label and a sound.
Imports CyteTro.General
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Module mServer

    Public Async Sub CallCreateDealerCurrenciesPolicy(ByVal createDealersCurrencyPolicyModel As CreateDealersCurrencyPolicyModel, ByVal updateDealerCurrencyPolicyModel As UpdateDealerCurrencyPolicyModel,
                                                      ByVal CallerForm As frmDealersPolicies)

        ' Because the method is Async Sub, the caller returns at this await and cannot wait for or
        ' observe completion; everything after it runs when the service call finishes.
        Dim result As Row(Of CreateDealersCurrencyPolicyResult) = Await _LannoVia.AdminService.CreateDealerCurrenciesPolicyAsync(createDealersCurrencyPolicyModel)

        CallerForm.InvokeIfRequired(
       Sub()

       End Sub)

    End Sub

    Public Async Sub CallCreateClientCurrenciesPolicy(ByVal createClientCurrencyPolicyModel As CreateClientCurrencyPolicyModel, ByVal updateClientCurrenciesPolicyModel As UpdateClientCurrenciesPolicyModel,
                                                      ByVal CallerForm As frmClientsPolicies)

        Dim result As Row(Of CreateClientCurrenciesPolicyResult) = Await _LannoVia.AdminService.CreateClientCurrenciesPolicyAsync(createClientCurrencyPolicyModel)

        ' Form members are only touched inside this lambda, which is passed to the form's
        ' InvokeIfRequired rather than run directly after the await.
        CallerForm.InvokeIfRequired(
        Sub()

            ' A Nothing result gets the fixed retry message below, while a returned row with
            ' Success False shows the service's own message.
            If Not result Is Nothing Then

                If result.Success Then

                    ' For a group policy the detail form entries are emptied, so the follow-up
                    ' update is built without per-item detail from the form.
                    If createClientCurrencyPolicyModel.PolicyTypeId = General.PolicyTypeEnum.Group Then
                        updateClientCurrenciesPolicyModel.UpdateClientCurrencyPolicyDetailForm.Clear()
                    End If

                    ' The id in the create response ties the follow-up update to the record just
                    ' created, and each successful create adds one id to PolicyIds.
                    updateClientCurrenciesPolicyModel.PolicyIds.Add(result.Data.ClientCurrencyPolicyId)

                    ' On success this method leaves the controls frozen; the next state of the
                    ' form comes from the update request.
                    RequestUpdateClientCurrenciesPolicy(updateClientCurrenciesPolicyModel, CallerForm, General.New_Update_Enum._New)

                Else
                    ' On a failed create the controls are unfrozen here so the user can correct
                    ' the input and try again.
                    CallerForm.SetCurrenciesNote(result.Message, False)
                    CallerForm.FreezeUnFreezeCurrenciesControls(False)
                End If

                ' The row is disposed only after its Data or Message has been read, and clearing
                ' the variable drops the lambda's reference to it.
                result.Dispose()
                result = Nothing

            Else

                CallerForm.SetCurrenciesNote("Unable To Create Client Scripts Policy, Please Try Again Later.", False)
                CallerForm.FreezeUnFreezeCurrenciesControls(False)

            End If

        End Sub)

    End Sub

    Public Async Sub CallCreateRoboDealerPolicy(ByVal createRoboDealerPolicyModel As CreateRoboDealerPolicyModel, ByVal updateRoboDealerPolicyModel As UpdateRoboDealerPolicyModel,
                                                ByVal CallerForm As frmClientsPolicies)

        Dim result As Row(Of CreateRoboDealerPolicyResult) = Await _LannoVia.AdminService.CreateRoboDealerPolicyAsync(createRoboDealerPolicyModel)

        CallerForm.InvokeIfRequired(
        Sub()

            If Not result Is Nothing Then

                If result.Success Then

                    ' Uses the same group rule as the client currency policy: the robo detail list
                    ' is cleared before the update request is built.
                    If createRoboDealerPolicyModel.PolicyTypeId = General.PolicyTypeEnum.Group Then
                        updateRoboDealerPolicyModel.UpdateRoboDealerPolicyDetailFormList.Clear()
                    End If

                    ' The returned RoboDealerPolicyId becomes the key that
                    ' RequestUpdateRoboDealerPolicy works from.
                    updateRoboDealerPolicyModel.PolicyIds.Add(result.Data.RoboDealerPolicyId)

                    RequestUpdateRoboDealerPolicy(updateRoboDealerPolicyModel, CallerForm, General.New_Update_Enum._New)

                Else
                    ' The robo note and robo controls are used here, so a failure only affects
                    ' that section of the form.
                    CallerForm.SetRoboNote(result.Message, False)
                    CallerForm.FreezeUnFreezeRoboControls(False)
                End If

                result.Dispose()
                result = Nothing

            Else

                CallerForm.SetRoboNote("Unable To Create Robo Dealer Policy, Please Try Again Later.", False)
                CallerForm.FreezeUnFreezeRoboControls(False)

            End If

        End Sub)

    End Sub

    Public Async Sub CallCreateAccountCopierPolicy(ByVal createAccountMirroringPolicyModel As CreateAccountMirroringPolicyModel, ByVal updateAccountMirroringPolicyModel As UpdateAccountMirroringPolicyModel,
                                                   ByVal CallerForm As frmClientsPolicies)

        Dim result As Row(Of CreateAccountMirroringPolicyResult) = Await _LannoVia.AdminService.CreateAccountCopierPolicyAsync(createAccountMirroringPolicyModel)

        CallerForm.InvokeIfRequired(
        Sub()

            If Not result Is Nothing Then

                If result.Success Then

                    ' Group account copier policies drop their detail entries before the update,
                    ' as the other policy types do.
                    If createAccountMirroringPolicyModel.PolicyTypeId = General.PolicyTypeEnum.Group Then
                        updateAccountMirroringPolicyModel.UpdateAccountMirroringPolicyDetailFormList.Clear()
                    End If

                    updateAccountMirroringPolicyModel.PolicyIds.Add(result.Data.AccountMirroringPolicyId)

                    ' Creation is finished by the update step in _New mode, which works from the
                    ' id just appended.
                    RequestUpdateAccountCopierPolicy(updateAccountMirroringPolicyModel, CallerForm, General.New_Update_Enum._New)

                Else
                    CallerForm.SetAccountCopierNote(result.Message, False)
                    CallerForm.FreezeUnFreezeAccountCopierControls(False)
                End If

                result.Dispose()
                result = Nothing

            Else

                CallerForm.SetAccountCopierNote("Unable To Create Account Copier Policy, Please Try Again Later.", False)
                CallerForm.FreezeUnFreezeAccountCopierControls(False)

            End If

        End Sub)

    End Sub

    Public Async Sub CallCreateAgentCommissionPolicy(ByVal createAgentCommissionPolicyModel As CreateAgentCommissionPolicyModel, ByVal updateAgentCommissionPolicyModel As UpdateAgentCommissionPolicyModel,
                                                     ByVal CallerForm As frmClientsPolicies)

        Dim result As Row(Of CreateAgentCommissionPolicyResult) = Await _LannoVia.AdminService.CreateAgentCommissionPolicyAsync(createAgentCommissionPolicyModel)

        CallerForm.InvokeIfRequired(
        Sub()

            If Not result Is Nothing Then

                If result.Success Then

                    ' Agent commission group policies follow the same clear-then-update order as
                    ' the other policy types.
                    If createAgentCommissionPolicyModel.PolicyTypeId = General.PolicyTypeEnum.Group Then
                        updateAgentCommissionPolicyModel.UpdateAgentCommissionPolicyDetailFormList.Clear()
                    End If

                    updateAgentCommissionPolicyModel.PolicyIds.Add(result.Data.AgentCommissionPolicyId)

                    ' The update request receives the same model instance that now holds the new
                    ' AgentCommissionPolicyId.
                    RequestUpdateAgentCommissionPolicy(updateAgentCommissionPolicyModel, CallerForm, General.New_Update_Enum._New)
                Else
                    ' Failure handling stays within the agent commission note and controls.
                    CallerForm.SetAgentCommissionNote(result.Message, False)
                    CallerForm.FreezeUnFreezeAgentCommissionControls(False)
                End If

                result.Dispose()
                result = Nothing

            Else

                CallerForm.SetAgentCommissionNote("Unable To Create Agent Commission Policy, Please Try Again Later.", False)
                CallerForm.FreezeUnFreezeAgentCommissionControls(False)

            End If

        End Sub)

    End Sub

    Public Async Sub CallCreateCurrency(model As CreateCurrencyModel, CallerForm As frmSymbolsManager)

        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.CreateCurrencyAsync(model)

        CallerForm.InvokeIfRequired(
        Sub()

            If Not result Is Nothing Then

                If result.Success Then
                    ' The message uses the name from the request model because a Row(Of Dummy)
                    ' carries no created data to read back.
                    SetNote(CallerForm.lblNote, $"Currency [{model.CurrencyName}] Created Successfully.", True)
                    PlaySound(Sounds_Enum.NewScript)
                Else
                    ' The service message is shown as a failure note together with the failure
                    ' sound.
                    SetNote(CallerForm.lblNote, result.Message, False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                result.Dispose()
                result = Nothing

            Else

                SetNote(CallerForm.lblNote, "Unable To Create Currency, Please Try Again Later.", False)
                PlaySound(Sounds_Enum.Failed)

            End If
            ' Unlike the policy methods, the currency methods unfreeze the controls after every
            ' branch, including success.
            CallerForm.FreezeUnFreezeControls(False)

        End Sub)

    End Sub

    Public Async Sub CallUpdateCurrency(model As UpdateCurrencyModel, CallerForm As frmSymbolsManager)

        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.UpdateCurrencyAsync(model)

        CallerForm.InvokeIfRequired(
        Sub()

            If Not result Is Nothing Then

                If result.Success Then
                    ' The note depends on the id count. One id found in symbolsDic gives "Currency
                    ' [name] Updated Successfully." One id missing from symbolsDic gives the
                    ' generic singular text. Any other count, including zero or three ids, gives
                    ' the plural text.
                    If model.CurrencyId.Count = 1 Then
                        ' The ContainsKey check keeps an id that is absent from the local
                        ' dictionary from throwing when its name is looked up.
                        If symbolsDic.ContainsKey(model.CurrencyId(0)) Then
                            SetNote(CallerForm.lblNote, "Currency [" & symbolsDic(model.CurrencyId(0)).CurrencyName & "] Updated Successfully.", True)
                        Else
                            SetNote(CallerForm.lblNote, "Currency Updated Successfully.", True)
                        End If
                    Else
                        SetNote(CallerForm.lblNote, "Currencies Updated Successfully.", True)
                    End If
                    ' The update sound is played once per successful call, however many currencies
                    ' were updated.
                    PlaySound(Sounds_Enum.UpdateScript)
                Else
                    SetNote(CallerForm.lblNote, result.Message, False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                result.Dispose()
                result = Nothing

            Else

                ' A Nothing result is reported as a general failure, and the failure sound is
                ' played.
                SetNote(CallerForm.lblNote, "Unable To Update Currency, Please Try Again Later.", False)
                PlaySound(Sounds_Enum.Failed)

            End If
            CallerForm.FreezeUnFreezeControls(False)

        End Sub)

    End Sub
End Module
