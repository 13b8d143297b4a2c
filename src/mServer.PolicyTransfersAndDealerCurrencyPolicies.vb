' Sends policy transfer requests and fetches dealer currency policies through
' _LannoVia.AdminService, then reports the outcome on the calling form. Each method awaits the
' service call and then uses InvokeIfRequired before it touches any control or module-level
' dictionary. A transfer result goes to a note label on the form. The label shows success text
' when Success is True, the server Message when it is not, and a fixed retry text when no result
' came back. The fetch method rebuilds dealerCurrenciesPoliciesDicc, derives the permitted subset
' from loggedUserDealerCurrenciesPoliciesIds, and refreshes the dealers policies tree if that form
' is showing.
Imports System.Net.Http
Imports System.Web
Imports CyteTro.mGeneral
Imports CyteTro.mServer.ResponseDesc
Imports log4net
Imports Newtonsoft.Json
Imports CyteTro.ENUMS

Partial Module mServer


#Region " Transfer Policies "

#Region " Clients "

    ''' <summary>
    ''' Async Sub returns nothing the caller can await, so callers fire and forget; the outcome is
    ''' visible only through lblRoboNote on CallerForm.
    ''' </summary>
    Public Async Sub CallTransferClientCurrencyPolicy(ByVal model As TransferPolicyModel, ByVal CallerForm As frmClientsPolicies)

        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferClientCurrencyPolicyAsync(model)

        ' Controls are touched only inside this callback, which InvokeIfRequired runs on the
        ' form's own thread.
        CallerForm.InvokeIfRequired(
            Sub()
                ' A Nothing result means the service returned no response object, so the generic
                ' retry text is shown instead of a server message.
                If Not result Is Nothing Then
                    If result.Success = True Then
                        SetNote(CallerForm.lblRoboNote, "Policy Transferred Successfully.", True)
                    Else
                        SetNote(CallerForm.lblRoboNote, result.Message, False)
                    End If

                    ' The row is disposed only after its Success and Message were read for the
                    ' note.
                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblRoboNote, "Unable To Transfer Robo Policy, Please Try Again Later.", False)
                End If
            End Sub)
    End Sub

    Public Async Sub CallTransferRoboPolicy(ByVal model As TransferPolicyModel, ByVal CallerForm As frmClientsPolicies)

        ' Same flow as the currency transfer, but it calls the robo-policy endpoint and writes to
        ' lblRoboNote.
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferRoboPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Not result Is Nothing Then
                    If result.Success = True Then
                        SetNote(CallerForm.lblRoboNote, "Policy Transferred Successfully.", True)
                    Else
                        SetNote(CallerForm.lblRoboNote, result.Message, False)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblRoboNote, "Unable To Transfer Robo Policy, Please Try Again Later.", False)
                End If
            End Sub)
    End Sub

    Public Async Sub CallTransferCopierPolicy(ByVal model As TransferPolicyModel, ByVal CallerForm As frmClientsPolicies)

        ' Results are reported on lblAccountCopierNote rather than on the robo label.
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferCopierPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Not result Is Nothing Then
                    If result.Success = True Then
                        SetNote(CallerForm.lblAccountCopierNote, "Policy Transferred Successfully.", True)
                    Else
                        SetNote(CallerForm.lblAccountCopierNote, result.Message, False)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblAccountCopierNote, "Unable To Transfer Account Copier Policy, Please Try Again Later.", False)
                End If
            End Sub)
    End Sub

    Public Async Sub CallTransferAgentPolicy(ByVal model As TransferPolicyModel, ByVal CallerForm As frmClientsPolicies)

        ' Results are reported on lblAgentCommissionNote.
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferAgentPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Not result Is Nothing Then
                    If result.Success = True Then
                        SetNote(CallerForm.lblAgentCommissionNote, "Policy Transferred Successfully.", True)
                    Else
                        SetNote(CallerForm.lblAgentCommissionNote, result.Message, False)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblAgentCommissionNote, "Unable To Transfer Agent Commission Policy, Please Try Again Later.", False)
                End If
            End Sub)
    End Sub

#End Region

#Region " Dealers "

    Public Async Sub CallTransferDealerCurrencyPolicy(ByVal model As TransferPolicyModel, ByVal CallerForm As frmDealersPolicies)

        ' This is the dealer-side counterpart: it takes a frmDealersPolicies caller and reports on
        ' that form's lblCurrenciesNote.
        Dim result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferDealerCurrencyPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Not result Is Nothing Then
                    If result.Success = True Then
                        SetNote(CallerForm.lblCurrenciesNote, "Policy Transferred Successfully.", True)
                    Else
                        SetNote(CallerForm.lblCurrenciesNote, result.Message, False)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    SetNote(CallerForm.lblCurrenciesNote, "Unable To Transfer Dealer Scripts Policy, Please Try Again Later.", False)
                End If
            End Sub)
    End Sub

#End Region

#End Region

#Region " Get Policies "

#Region " Dealers "

    ''' <summary>
    ''' CallerForm is used only for thread marshaling; the tree refresh below targets the
    ''' frmDealersPolicies default instance, which may not be this form.
    ''' </summary>
    Public Async Sub CallGetDealerCurrenciesPolicies(ByVal CallerForm As Form)

        Dim result As MultiRows(Of DealerCurrenciesPolicy) = Await _LannoVia.AdminService.GetDealerCurrenciesPoliciesAsync()

        CallerForm.InvokeIfRequired(
            Sub()
                If Not result Is Nothing Then
                    If result.Success = True Then

                        ' If Data is Nothing, the previous dictionary is kept unchanged.
                        ' ToDictionary throws if two policies share a PolicyId, and sorting by
                        ' PolicyName first sets the insertion order.
                        If Not result.Data Is Nothing Then
                            dealerCurrenciesPoliciesDicc = result.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                        End If

                        If Not loggedUserDealerCurrenciesPoliciesIds Is Nothing Then
                            ' An entry of -1 grants every policy; otherwise only the listed ids
                            ' pass. For example, ids {-1} keep all policies, while ids {3, 7} keep
                            ' only PolicyId 3 and 7. The permitted dictionary is left unchanged
                            ' when the id list is Nothing.
                            permessionedDealerCurrenciesPoliciesDicc = dealerCurrenciesPoliciesDicc.Values.Where(Function(policy) loggedUserDealerCurrenciesPoliciesIds.Contains(-1) OrElse loggedUserDealerCurrenciesPoliciesIds.Contains(policy.PolicyId)).ToDictionary(Function(x) x.PolicyId)
                        End If

                        ' The tree is redrawn only while the dealers policies form is visible, so
                        ' a hidden form is not rebuilt.
                        If frmDealersPolicies.Visible Then
                            frmDealersPolicies.FillDealerCurrenciesTree(0)
                        End If

                    Else
                        ' Unlike the transfer methods, a failure here goes to ShowGeneralMessage
                        ' instead of a note label.
                        ShowGeneralMessage(result.Message)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Dealer Scripts Policies, Please Try Again Later.")
                End If
            End Sub)
    End Sub

#End Region

#End Region

End Module
