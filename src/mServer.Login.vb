' Logs a user in asynchronously for the selected broker's company, then, on the caller form's
' thread, sends the result to success handling, email verification, OTP verification or a
' connection-failure message.
Partial Module mServer

#Region "Users&Authentication"

	Public Async Sub CallConnectSystem(CallerForm As Form, Username As String, Password As String)
		Dim localCallerForm As Form = CallerForm

		' Passes Nothing to UpdateToken before the new login request is built and sent.
		mGeneral._LannoVia.UpdateToken(Nothing)
		Dim model As New LoginModel With {.CompanyName = mGeneral.SelectedBroker.CompanyName,
								.UserName = Username,
								.Password = Password}
		Dim response = Await mGeneral._LannoVia.LoginService.LoginAsync(model)

		' The response handling touches forms and controls, so it runs on the caller form's
		' thread, marshalled there when required.
		Extensions.InvokeIfRequired(localCallerForm, Sub()
														 If response IsNot Nothing Then

															 If response.Success Then
																 mGeneral.ManageSuccessLogin(model, response, localCallerForm)
															 Else
																 mGeneral.SetConnectionInterface(False, response.Message)

																 ' Matched case-insensitively against these exact
																 ' texts; any other failure message only updates the
																 ' connection interface.
																 If response.Message.ToLower() = "email not verified" Then
																	 frmVerify.ShowForm(frmLogin, "")
																 ElseIf response.Message.ToLower = "required otp verification." Then
																	 frm2FAVerification.ShowForm(frmLogin, model, localCallerForm)
																 End If
															 End If

															 response.Dispose()
															 response = Nothing
														 Else
															 mGeneral.SetConnectionInterface(False, "Unable to connect to the server now")
														 End If

														 ' Controls are unfrozen in every outcome: success,
														 ' failure or no response.
														 frmLogin.FreezeUnFreezeControls(False)
													 End Sub)

	End Sub

#End Region

End Module
