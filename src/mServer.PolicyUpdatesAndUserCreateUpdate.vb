' Sends policy and user create/update requests to the admin service and reports each outcome on
' the form that asked for it. Each method awaits the service call, then switches to the form's UI
' thread through InvokeIfRequired to show a note, play a success or failure sound and re-enable
' controls or close the form. User creation can chain: when a client or office is created with a
' dealer, the same model is rewritten as a dealer request and sent again through
' RequestCreateUser. Both user methods read the shared usersDictionary, keyed by user id.
Imports ARK.BL
Imports ARK.Enums
Imports ARK.SharedModels
Imports ARK.SignalRMessages
Imports Newtonsoft.Json
Imports StackExchange.Redis

Partial Module mServer

#Region "Policies"

    ''' <summary>
    ''' Async Sub, so callers cannot await it and only see the result through the form. A null reply
    ''' and a reply with Success false both count as failure. AddOrUpdate only picks the wording and
    ''' the sound. The copier note is set on the form's thread, because the await may resume on
    ''' another thread.
    ''' </summary>
    Public Async Sub CallUpdateAccountCopierPolicy(model As UpdateAccountMirroringPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        Dim qUpdateAccountCopierPolicy = Await mGeneral._LannoVia.AdminService.UpdateAccountCopierPolicyAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If qUpdateAccountCopierPolicy IsNot Nothing AndAlso qUpdateAccountCopierPolicy.Success Then
                                            If AddOrUpdate = General.New_Update_Enum._New Then
                                                CallerForm.SetAccountCopierNote("Policy Created Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                            Else
                                                CallerForm.SetAccountCopierNote("Policy Updated Successfully.", True)
                                                mGeneral.PlaySound(General.Sounds_Enum.UpdatePolicy)
                                            End If
                                        Else
                                            ' A null reply has no Message to show, so a fixed
                                            ' retry text is used. Otherwise the service's own
                                            ' Message explains the failure.
                                            CallerForm.SetAccountCopierNote(If(qUpdateAccountCopierPolicy Is Nothing, "Unable To Create Copier Policy, Please Try Again Later.", qUpdateAccountCopierPolicy.Message), False)
                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If

                                        ' This sits outside the success/failure If, so it runs on
                                        ' every path. Controls frozen before the request are
                                        ' released whatever the outcome.
                                        CallerForm.FreezeUnFreezeAccountCopierControls(False)
                                    End Sub)
    End Sub

#End Region

#Region "Agent Commission"

    ''' <summary>
    ''' Unlike the copier handler, this one treats a null reply apart from a reply with Success
    ''' false. A non-null reply is disposed once its Message has been read. A null reply on a new
    ''' policy also asks for the policy to be deleted.
    ''' </summary>
    Public Async Sub CallUpdateAgentCommissionPolicy(model As UpdateAgentCommissionPolicyModel, CallerForm As frmClientsPolicies, AddOrUpdate As General.New_Update_Enum)
        Dim qUpdateAgentCommissionPolicy = Await mGeneral._LannoVia.AdminService.UpdateAgentCommissionPolicyAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If qUpdateAgentCommissionPolicy IsNot Nothing Then
                                            If qUpdateAgentCommissionPolicy.Success Then
                                                If AddOrUpdate = General.New_Update_Enum._New Then
                                                    CallerForm.SetAgentCommissionNote("Policy Created Successfully.", True)
                                                    mGeneral.PlaySound(General.Sounds_Enum.NewPolicyAmountUnit)
                                                Else
                                                    CallerForm.SetAgentCommissionNote("Policy Updated Successfully.", True)
                                                    mGeneral.PlaySound(General.Sounds_Enum.UpdatePolicy)
                                                End If
                                            Else
                                                ' On a non-null failure the service's Message is
                                                ' shown as given.
                                                CallerForm.SetAgentCommissionNote(qUpdateAgentCommissionPolicy.Message, False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If

                                            ' Disposal comes after both branches above have read
                                            ' Success and Message. Moving it earlier would make
                                            ' those reads act on a disposed object.
                                            qUpdateAgentCommissionPolicy.Dispose()
                                            qUpdateAgentCommissionPolicy = Nothing
                                        Else
                                            ' This is the null-reply path. For a new policy the
                                            ' first id in model.PolicyIds is passed to
                                            ' RequestDeleteAgentCommissionPolicy. First() throws
                                            ' InvalidOperationException if PolicyIds is empty, so
                                            ' a new-policy model must carry at least one id.
                                            If AddOrUpdate = General.New_Update_Enum._New Then
                                                CallerForm.SetAgentCommissionNote("Unable To Create Agent Commission Policy, Please Try Again Later.", False)
                                                RequestDeleteAgentCommissionPolicy(model.PolicyIds.First(), CallerForm, True)
                                            Else
                                                CallerForm.SetAgentCommissionNote("Unable To Update Agent Commission Policy, Please Try Again Later.", False)
                                            End If

                                            mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                        End If

                                        ' Runs after every outcome, including the delete request
                                        ' above, so the agent commission controls never stay
                                        ' frozen on this form.
                                        CallerForm.FreezeUnFreezeAgentCommissionControls(False)
                                    End Sub)
    End Sub

#End Region

#Region "Portfolios"


#End Region

#Region "NewUpdateClient"

    ''' <summary>
    ''' Chooses how to report by model.UserType and by which form is non-null. Client or Office
    ''' results go to ClientForm. Other types go to DealerForm if given. If not, they go to
    ''' ClientForm when the model is still flagged WithDealer. Nothing is reported when the chosen
    ''' form is Nothing.
    ''' </summary>
    Public Async Sub CallCreateUser(model As CreateUpdateUserModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer)
        Dim qNewUser = Await mGeneral._LannoVia.AdminService.CreateUserAsync(model)
        ' Or evaluates both comparisons. That is harmless here because neither has side effects.
        If model.UserType = General.UsersTypes_Enum.Client Or model.UserType = General.UsersTypes_Enum.Office Then
            If ClientForm IsNot Nothing Then ClientForm.InvokeIfRequired(Sub()
                                                                             If qNewUser IsNot Nothing Then
                                                                                 If qNewUser.Success Then
                                                                                     ' When a dealer must follow, the client form stays
                                                                                     ' open so the dealer request can report back on it.
                                                                                     ' Without a dealer, the form closes on success.
                                                                                     If Not model.WithDealer Then ClientForm.Close()
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.CreateUser)

                                                                                     If model.WithDealer Then
                                                                                         ' The dealer's ParentId is copied from the logged-in
                                                                                         ' user's entry. If that entry is not in
                                                                                         ' usersDictionary, a message is shown and no dealer
                                                                                         ' request is sent.
                                                                                         If usersDictionary.ContainsKey(mGeneral.loggedUserID) Then
                                                                                             Dim ParentUser As User = usersDictionary(mGeneral.loggedUserID)
                                                                                             Dim DealerEmail As String = model.DealerUn & mGeneral.RandomString(8, False) & "@email.com"
                                                                                             model.AccountId = CLng("-1")
                                                                                             model.Email = DealerEmail.ToLower()
                                                                                             model.ParentId = ParentUser.ParentId
                                                                                             ' The dealer's credentials move from DealerPw and
                                                                                             ' DealerUn into the main Password and Username
                                                                                             ' fields. The Dealer fields are then blanked, so the
                                                                                             ' follow-up model does not carry a second dealer.
                                                                                             model.Password = model.DealerPw
                                                                                             model.Username = model.DealerUn
                                                                                             model.TelephonePass = Nothing
                                                                                             model.TradingType = General.TradingType_Enum.Margin_Trading
                                                                                             model.UserType = General.UsersTypes_Enum.Dealer
                                                                                             model.DealerUn = ""
                                                                                             model.DealerPw = ""
                                                                                             ' The dealer policy ids become the main policy ids
                                                                                             ' and are then zeroed. For example,
                                                                                             ' DealerGenPolicyId 5 becomes GenericPolicyId 5 and
                                                                                             ' DealerGenPolicyId 0.
                                                                                             model.GenericPolicyId = model.DealerGenPolicyId
                                                                                             model.CurrenciesPolicyId = model.DealerCurPolicyId
                                                                                             model.DealerGenPolicyId = 0
                                                                                             model.DealerCurPolicyId = 0
                                                                                             ' Client-specific settings are cleared or reset to
                                                                                             ' False, so the dealer does not inherit the office's
                                                                                             ' mirroring accounts, commission policies, trading
                                                                                             ' flags or email sending.
                                                                                             model.AccountMirroringAccountIds = Nothing
                                                                                             model.UserAgentCommissionPolicyAccountDTOS = Nothing
                                                                                             ' The dealer's client tree starts with exactly one
                                                                                             ' node: the id of the user just created, read from
                                                                                             ' qNewUser.Data.UserId. This read must stay before
                                                                                             ' the disposal of qNewUser further down.
                                                                                             model.ClientsTreeUserIdNodes = New List(Of Long)
                                                                                             model.ClientsTreeUserIdNodes.Add(qNewUser.Data.UserId)
                                                                                             model.CloseOnly = False
                                                                                             model.NoSellAtLoss = False
                                                                                             model.EnableCashDelivery = False
                                                                                             model.SendEmail = False
                                                                                             ' The same model object is changed in place and sent
                                                                                             ' again. WithDealer is left True and UserType is now
                                                                                             ' Dealer. If that request comes back through
                                                                                             ' CallCreateUser with ClientForm and no DealerForm,
                                                                                             ' it reaches the third branch below.
                                                                                             RequestCreateUser(model, ClientForm, DealerForm)
                                                                                             ParentUser.Dispose()
                                                                                         Else
                                                                                             mGeneral.ShowGeneralMessage("You don't have the permession on the parent to create such dealer.")
                                                                                         End If
                                                                                     End If
                                                                                 Else
                                                                                     ' On failure the form stays open with the service
                                                                                     ' message on lblNote. Its controls are unfrozen so
                                                                                     ' the user can correct the input.
                                                                                     mGeneral.SetNote(ClientForm.lblNote, qNewUser.Message, False)
                                                                                     ClientForm.FreezeUnFreezeControls(False)
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                                 End If

                                                                                 ' Disposal waits until the success branch has read
                                                                                 ' Data.UserId and the failure branch has read
                                                                                 ' Message.
                                                                                 qNewUser.Dispose()
                                                                                 qNewUser = Nothing
                                                                             Else
                                                                                 mGeneral.SetNote(ClientForm.lblNote, "Unable To Create User, Please Try Again Later.", False)
                                                                                 ClientForm.FreezeUnFreezeControls(False)
                                                                                 mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                             End If
                                                                         End Sub)
        ElseIf DealerForm IsNot Nothing Then
            ' Reached for non-client, non-office types when a dealer form is given. Success closes
            ' the dealer form; failure keeps it open with the message.
            DealerForm.InvokeIfRequired(Sub()
                                            If qNewUser IsNot Nothing Then
                                                If qNewUser.Success Then
                                                    DealerForm.Close()
                                                    mGeneral.PlaySound(General.Sounds_Enum.CreateUser)
                                                Else
                                                    mGeneral.SetNote(DealerForm.lblNote, qNewUser.Message, False)
                                                    DealerForm.FreezeUnFreezeControls(False)
                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                End If

                                                qNewUser.Dispose()
                                                qNewUser = Nothing
                                            Else
                                                mGeneral.SetNote(DealerForm.lblNote, "Unable To Create User, Please Try Again Later.", False)
                                                DealerForm.FreezeUnFreezeControls(False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                        End Sub)
        ElseIf (model.WithDealer) And (Not ClientForm Is Nothing) Then
            ' Reached only for a type other than Client or Office, with no DealerForm, WithDealer
            ' still set and a ClientForm given. This matches the dealer model rebuilt above.
            ' Success now closes the client form that was kept open.
            ClientForm.InvokeIfRequired(Sub()
                                            If qNewUser IsNot Nothing Then
                                                If qNewUser.Success Then
                                                    ClientForm.Close()
                                                    mGeneral.PlaySound(General.Sounds_Enum.CreateUser)
                                                Else
                                                    ' The "Dealer Creation:" prefix tells the user the
                                                    ' office itself was created and only the follow-up
                                                    ' dealer failed.
                                                    mGeneral.SetNote(ClientForm.lblNote, $"Dealer Creation: {qNewUser.Message}", False)
                                                    ClientForm.FreezeUnFreezeControls(False)
                                                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                End If

                                                qNewUser.Dispose()
                                                qNewUser = Nothing
                                            Else
                                                mGeneral.SetNote(ClientForm.lblNote, "Dealer Creation: Unable To Create Dealer With Created Office, Please Try Again Later.", False)
                                                ClientForm.FreezeUnFreezeControls(False)
                                                mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                            End If
                                        End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Returns a Task, so callers can await it. The form to report on is chosen from the stored
    ''' user's UserTypeId, not from model.UserType. If the user is not in usersDictionary, a message
    ''' is shown and the service is never called.
    ''' </summary>
    Public Async Function CallUpdateUser(UserID As String, model As CreateUpdateUserModel, ClientForm As frmNewEditClient, DealerForm As frmNewEditDealer) As Task
        Dim User As User = Nothing
        ' CLng throws if UserID is not numeric text, for example "12a". UserID is converted again
        ' for the service call below.
        If usersDictionary.ContainsKey(CLng(UserID)) Then User = usersDictionary(CLng(UserID))
        If User Is Nothing Then
            mGeneral.ShowGeneralMessage("Could Not Update User, User Does Not Exist!")
            Exit Function
        End If

        ' The same CLng conversion of UserID is repeated, so the service receives the same numeric
        ' id used for the dictionary lookup.
        Dim qUpdateUser = Await mGeneral._LannoVia.AdminService.UpdateUserAsync(CLng(UserID), model)
        ' Client and Office users report to ClientForm. Every other stored type reports to
        ' DealerForm. Either way, nothing is reported when that form is Nothing.
        If User.UserTypeId = General.UsersTypes_Enum.Client Or User.UserTypeId = General.UsersTypes_Enum.Office Then
            If ClientForm IsNot Nothing Then ClientForm.InvokeIfRequired(Sub()
                                                                             If qUpdateUser IsNot Nothing Then
                                                                                 If qUpdateUser.Success Then
                                                                                     ClientForm.Close()
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.UpdateUser)
                                                                                 Else
                                                                                     mGeneral.SetNote(ClientForm.lblNote, qUpdateUser.Message, False)
                                                                                     ClientForm.FreezeUnFreezeControls(False)
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                                 End If

                                                                                 ' As in creation, the reply is disposed only after
                                                                                 ' Success and Message have been read.
                                                                                 qUpdateUser.Dispose()
                                                                                 qUpdateUser = Nothing
                                                                             Else
                                                                                 mGeneral.SetNote(ClientForm.lblNote, "Unable To Update User, Please Try Again Later.", False)
                                                                                 ClientForm.FreezeUnFreezeControls(False)
                                                                                 mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                             End If
                                                                         End Sub)
        Else
            If DealerForm IsNot Nothing Then DealerForm.InvokeIfRequired(Sub()
                                                                             If qUpdateUser IsNot Nothing Then
                                                                                 If qUpdateUser.Success Then
                                                                                     DealerForm.Close()
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.UpdateUser)
                                                                                 Else
                                                                                     mGeneral.SetNote(DealerForm.lblNote, qUpdateUser.Message, False)
                                                                                     DealerForm.FreezeUnFreezeControls(False)
                                                                                     mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                                 End If

                                                                                 qUpdateUser.Dispose()
                                                                                 qUpdateUser = Nothing
                                                                             Else
                                                                                 mGeneral.SetNote(DealerForm.lblNote, "Unable To Update User, Please Try Again Later.", False)
                                                                                 DealerForm.FreezeUnFreezeControls(False)
                                                                                 mGeneral.PlaySound(General.Sounds_Enum.Failed)
                                                                             End If
                                                                         End Sub)
        End If

        ' User is read here only for its UserTypeId in the branch above. It is disposed once the
        ' form callback has been passed to InvokeIfRequired.
        User.Dispose()
    End Function

#End Region


#Region "ChildrenTree"

#End Region


#Region "Strategies"

#End Region

#Region "Email Notifications"

#End Region

#Region "NewUpdateOffice"

#End Region

End Module
