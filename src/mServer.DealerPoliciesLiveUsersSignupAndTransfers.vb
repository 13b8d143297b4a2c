' Wraps asynchronous admin and login service calls for a Windows Forms client. Each method awaits
' one service call, then uses the caller form's InvokeIfRequired to run the handling step, which
' updates shared module state or shows a message. On success the module-level dictionaries (dealer
' generic policies, permitted policies, live users) are replaced wholesale and the matching grid
' is rebound. Each non-null result is disposed after handling, and a null result produces a
' generic "try again later" message. Because the methods are Async Sub, callers cannot await
' completion, and only CallGetLiveUsers catches exceptions from its awaited call.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports StackExchange.Redis

Partial Module mServer

#Region "Admins Functions"

#Region "Get Dealer Generic Policies"

#Region "Request"
    ''' <summary>
    ''' Loads every dealer generic policy, with or without details depending on withDetails, then
    ''' rebuilds the full and permitted policy dictionaries and refreshes dependent views.
    ''' </summary>
    Public Async Sub CallGetDealerGenericPolicies(withDetails As Boolean, CallerForm As Form)
        Dim Result As MultiRows(Of DealerGenericPolicy) = Await _LannoVia.AdminService.GetDealerGenericPoliciesAsync(withDetails)
        CallerForm.InvokeIfRequired(Sub()
                                        If Result IsNot Nothing Then
                                            If Result.Success Then
                                                If Result.Data IsNot Nothing Then
                                                    ' Sorts by PolicyName before keying by PolicyId.
                                                    ' ToDictionary throws if two policies share a
                                                    ' PolicyId. When Data is Nothing, the previous
                                                    ' dictionary is kept.
                                                    dealerGenericPoliciesDicc = Result.Data.OrderBy(Function(x) x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                                                End If
                                                ' An id of -1 acts as a wildcard. For example, ids
                                                ' {-1} keep all policies, while ids {3, 7} keep only
                                                ' policies 3 and 7. The filter reads
                                                ' dealerGenericPoliciesDicc, so it uses stale data
                                                ' if this call returned no rows. When the id list is
                                                ' Nothing, the permitted dictionary is left
                                                ' unchanged.
                                                If loggedUserDealerGenericPoliciesIds IsNot Nothing Then
                                                    permessionedDealerGenericPoliciesDicc =
                                                        dealerGenericPoliciesDicc.Values.Where(Function(policy) loggedUserDealerGenericPoliciesIds.Contains(-1) OrElse loggedUserDealerGenericPoliciesIds.Contains(policy.PolicyId)) _
                                                                                 .ToDictionary(Function(x) x.PolicyId)
                                                End If
                                                ' Rebinds the grid only while the policies form is
                                                ' shown, passing 0.
                                                If frmDealersPolicies.Visible Then BindDealerGenericPoliciesGridView(0)
                                                ' For dealer and department users, this also fetches
                                                ' the details of their own generic policy. The
                                                ' Dealer user type is passed in both cases.
                                                If loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department Then
                                                    If usersDictionary.ContainsKey(loggedUserID) Then
                                                        ' The ContainsKey check avoids a
                                                        ' KeyNotFoundException when the logged-in user is
                                                        ' not yet in usersDictionary.
                                                        RequestGetGenericPolicyDetails(usersDictionary(loggedUserID).GenericPolicyId, General.UsersTypes_Enum.Dealer, 0, True, CallerForm)
                                                    End If
                                                End If
                                            Else
                                                ShowGeneralMessage(Result.Message)
                                            End If
                                            ' Releases the result once the UI work is done, so
                                            ' nothing after this point may touch it.
                                            Result.Dispose()
                                            Result = Nothing
                                        Else
                                            ShowGeneralMessage("Unable To Get Dealer Generic Policies, Please Try Again Later.")
                                        End If
                                    End Sub)
    End Sub
#End Region

#End Region

#Region "Live Users"
    ''' <summary>
    ''' Replaces the live-session dictionary with the server's current list and rebinds its grid.
    ''' </summary>
    Public Async Sub CallGetLiveUsers(CallerForm As Form)
        ' If the awaited call fails, the Catch reports a general failure message.
        Try
            Dim Result As MultiRows(Of GetLiveUsersResult) = Await _LannoVia.AdminService.GetLiveUsersAsync()
            CallerForm.InvokeIfRequired(Sub()
                                            If Result IsNot Nothing Then
                                                If Result.Success Then
                                                    If Result.Data IsNot Nothing Then
                                                        ' Projects each row into a LiveUser keyed by
                                                        ' RedisKey. CDate parses LoginTime with the current
                                                        ' culture, and a duplicate RedisKey makes
                                                        ' ToDictionary throw.
                                                        liveUsersDictionary = Result.Data.Select(Function(x) New LiveUser With {.IpAddress = x.IpAddress, .LoginTime = CDate(x.LoginTime), .DeviceType = x.DeviceType, .RedisKey = x.RedisKey, .UserId = x.UserId}).ToDictionary(Function(x) x.RedisKey)
                                                    End If
                                                    ' Runs even when Data is Nothing, in which case the
                                                    ' grid shows the previously held sessions.
                                                    BindLiveUsersGridView()
                                                Else
                                                    ShowGeneralMessage(Result.Message)
                                                End If
                                                Result.Dispose()
                                                Result = Nothing
                                            Else
                                                ShowGeneralMessage("Unable To Get Live Users, Please Try Again Later.")
                                            End If
                                        End Sub)
        Catch ex As Exception
            ' The message is marshalled onto the form's thread because the Catch may run after the
            ' await has resumed elsewhere.
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get Live Users, Please Try Again Later."))
        End Try
    End Sub
#End Region

#End Region

#Region "Login Requests"
#Region "Resend Verification Token"
    ''' <summary>
    ''' Asks the login service to send a new verification token to the given email and reports the
    ''' outcome on the verify form's note label.
    ''' </summary>
    Public Async Sub CallResendVerificationToken(email As String, CallerForm As frmVerify)
        Dim Result As Row(Of Dummy) = Await _LannoVia.LoginService.ResendVerificationTokenAsync(email)
        CallerForm.InvokeIfRequired(Sub()
                                        If Result IsNot Nothing Then
                                            If Result.Success Then
                                                ' The third SetNote argument is True on success and
                                                ' False on failure.
                                                SetNote(CallerForm.lblNote, "Token Successfully Sent.", True)
                                            Else
                                                SetNote(CallerForm.lblNote, Result.Message, False)
                                            End If
                                            Result.Dispose()
                                            Result = Nothing
                                        Else
                                            SetNote(CallerForm.lblNote, "Unable To Resend Verification Token, Please Try Again Later.", False)
                                        End If
                                    End Sub)
    End Sub
#End Region

#Region "Sign up"
    ''' <summary>
    ''' Submits a demo-account sign-up. On success it moves the user to the verify form; on failure
    ''' it leaves them on the sign-up form to retry.
    ''' </summary>
    Public Async Sub CallSignup(model As SignUpModel, CallerForm As frmDemoAccount)
        Dim Result As Row(Of Dummy) = Await _LannoVia.LoginService.SignUpAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If Result IsNot Nothing Then
                                            If Result.Success Then
                                                ' The note is written to frmVerify before ShowForm,
                                                ' so the message is already in place when the form
                                                ' opens with the email passed in.
                                                SetNote(frmVerify.lblNote, "Demo Account Has Been Created Successfully, Please Check Your Email To Verify Your Account.", False)
                                                frmVerify.ShowForm(CallerForm, model.Email)
                                            Else
                                                ' Shows the server's reason and restores the submit
                                                ' button's state and caption so the user can submit
                                                ' again.
                                                CallerForm.lblNote.Text = Result.Message
                                                CallerForm.CmdSubmit.Enabled = True
                                                CallerForm.CmdSubmit.Text = "Submit"
                                            End If
                                            Result.Dispose()
                                            Result = Nothing
                                        Else
                                            ' This null-result branch does the same button reset
                                            ' as a server failure, so the form stays usable.
                                            CallerForm.lblNote.Text = "Unable To Create Demo Account, Please Try Again Later."
                                            CallerForm.CmdSubmit.Enabled = True
                                            CallerForm.CmdSubmit.Text = "Submit"
                                        End If
                                    End Sub)
    End Sub
#End Region

#End Region

#Region "Transfer Doers"

#Region "Transfer User"
    ''' <summary>
    ''' Requests a user transfer. The outcome is reported only through the general message box and
    ''' no local state is changed.
    ''' </summary>
    Public Async Sub CallTransferUser(model As TransferUserModel, CallerForm As Form)
        Dim Result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferUserAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If Result IsNot Nothing Then
                                            If Result.Success Then
                                                ShowGeneralMessage("User Transferred Successfully")
                                            Else
                                                ShowGeneralMessage(Result.Message)
                                            End If
                                            Result.Dispose()
                                            Result = Nothing
                                        Else
                                            ShowGeneralMessage("Unable To Transfer User, Please Try Again Later.")
                                        End If
                                    End Sub)
    End Sub
#End Region

#Region "Transfer Currency"
    ''' <summary>
    ''' Requests a currency transfer and reports the result on the symbols manager's note label
    ''' rather than in a message box.
    ''' </summary>
    Public Async Sub CallTransferCurrency(model As TransferCurrencyModel, CallerForm As frmSymbolsManager)
        Dim Result As Row(Of Dummy) = Await _LannoVia.AdminService.TransferCurrencyAsync(model)
        CallerForm.InvokeIfRequired(Sub()
                                        If Result IsNot Nothing Then
                                            If Result.Success Then
                                                ' True marks the note as a success, matching the
                                                ' flag convention used by
                                                ' CallResendVerificationToken.
                                                SetNote(CallerForm.lblNote, "Currency Transferred Successfully.", True)
                                            Else
                                                SetNote(CallerForm.lblNote, Result.Message, False)
                                            End If
                                            Result.Dispose()
                                            Result = Nothing
                                        Else
                                            ' A null result gets the same label treatment as a
                                            ' failed result, but with a generic retry message.
                                            SetNote(CallerForm.lblNote, "Unable To Transfer Currency, Please Try Again Later.", False)
                                        End If
                                    End Sub)
    End Sub
#End Region

#Region "Transfer Client Scripts Policy"
#End Region

#End Region

End Module
