''' <summary>
''' Lets the user edit a profile and change one of three passwords, and turns two-factor sign-in on
''' or off. ShowForm fills the fields and saves the values it was given, then enables controls based
''' on the user type, broker flags, the transfer permission and whether a password change is forced.
''' Every text change runs ValidateData, which enables or disables submit. Submit compares each
''' field with its saved value and sends only the edited ones to mServer.RequestUpdateProfile, then
''' disables submit until other code unfreezes it. The 2FA button calls AdminService on a worker
''' task and updates the form through InvokeIfRequired.
''' </summary>
Public Class frmProfile

    ''' <summary>
    ''' These fields hold the values ShowForm was given, not what the user types. BtnSubmit_Click
    ''' compares each field against them, so an unchanged field is sent as Nothing.
    ''' </summary>
    Private vFName As String
    Private vLName As String
    Private vEmail As String
    Private vMobile As String
    Private vCountry As String
    Private vUsername As String
    Private vAddress As String
    Private vTelePass As String

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' If userId is not in usersDictionary, nothing after ClearControls runs: the form is not
    ''' filled, set up or shown. The Text parameter hides the form's own Text property, which is why
    ''' the next line uses Me.Text.
    ''' </summary>
    Public Sub ShowForm(Text As String, userId As Long, firstName As String, lastName As String, email As String, mobile As String, country As String, username As String, telephonePass As String, address As String, isForcePwProcess As Boolean)

        Me.Text = Text

        ClearControls()

        If mGeneral.usersDictionary.ContainsKey(userId) Then

            Dim user As User = mGeneral.usersDictionary(userId)

            Dim isDealerOrDepartment As Boolean = user.UserTypeId = [General].UsersTypes_Enum.Dealer Or user.UserTypeId = [General].UsersTypes_Enum.Department

            'to save original values
            vFName = firstName
            vLName = lastName
            vEmail = email
            vMobile = mobile
            vCountry = country
            vUsername = username
            vAddress = address
            vTelePass = telephonePass

            txtFirstName.Text = firstName
            txtLastName.Text = lastName
            txtEmail.Text = email
            txtMobile.Text = mobile
            DropDownCountry.Text = country
            txtUsername.Text = username
            txtAddress.Text = address

            ' Dealer and Department users get an empty, disabled box even when a telephonePass is
            ' passed in. vTelePass still keeps the real value, so submit has to check Enabled as
            ' well as comparing text.
            If isDealerOrDepartment Then
                txtTelePass.Text = ""
                txtTelePass.Enabled = False
            Else
                txtTelePass.Text = telephonePass
                txtTelePass.Enabled = True
            End If

            lblProfileCountry.Text = country
            lblProfileName.Text = firstName
            ' A Client gets a second line with the account, for example "Client", a newline, then
            ' "Acc#: 42". Every other type shows only its enum name.
            lblProfileType.Text = user.UserTypeId.ToString & IIf(user.UserTypeId = General.UsersTypes_Enum.Client, vbNewLine & "Acc#: " & user.AccountId, "")

            ' Submit reflects the loaded data at this point, before the broker and forced-password
            ' rules lock any fields.
            ValidateData()

            ' When a password change is forced, or the broker turns off profile editing, the
            ' identity fields are locked. The password boxes stay editable so the change can still
            ' be made.
            If isForcePwProcess OrElse (mGeneral.SelectedBroker IsNot Nothing AndAlso Not mGeneral.SelectedBroker.EnableEditProfile) Then

                txtAddress.Enabled = False
                txtFirstName.Enabled = False
                txtLastName.Enabled = False
                txtMobile.Enabled = False
                txtUsername.Enabled = False
                DropDownCountry.Enabled = False

            Else

                txtAddress.Enabled = True
                txtFirstName.Enabled = True
                txtLastName.Enabled = True
                txtMobile.Enabled = True
                txtUsername.Enabled = True
                DropDownCountry.Enabled = True

            End If

            ' This runs after the user-type check and keeps txtTelePass disabled for Dealer and
            ' Department users.
            If mGeneral.SelectedBroker IsNot Nothing AndAlso Not mGeneral.SelectedBroker.EnableEditEmailTelePass Then
                txtTelePass.Enabled = False
                txtEmail.Enabled = False
            Else
                ' This branch repeats the user-type rule, because the earlier If/Else already set
                ' Enabled and this block overwrites it.
                txtTelePass.Enabled = Not isDealerOrDepartment
                txtEmail.Enabled = True
            End If

            Dim loggedUserHasTransferPasswordPermission = mGeneral.LoggedUserHasTransferPermission()

            ' Only the second-password option depends on this permission. The main and investor
            ' options are left as they were.
            optSecondPassword.Enabled = loggedUserHasTransferPasswordPermission

            If isForcePwProcess Then mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.YouHaveToChangeYourPassword, False)

            ' With no Cancel button and no control box, the user has no way to close this form
            ' from the form itself while the password change is forced.
            btnCancel.Enabled = Not isForcePwProcess
            ControlBox = Not isForcePwProcess

            ManageEnableDisable2FATexts()

            ' If the form is already open, calling ShowForm again refreshes it in place and does
            ' not open a second window.
            If Not Visible Then Me.Show(frmMDI)

        End If

    End Sub

    ''' <summary>
    ''' The new and confirm passwords are compared only when a new password is entered. Otherwise
    ''' confirmPassword is set to empty, so any leftover confirm text is never sent.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        Dim confirmPassword = txtConfirmPassword.Text

        If txtNewPassword.Text <> "" Then
            If txtNewPassword.Text <> txtConfirmPassword.Text Then
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.NewPasswordAndConfirmPasswordNotMatch, False)
                Exit Sub
            End If
        Else
            confirmPassword = ""
        End If

        ' The three password boxes are shared. Each old/new/confirm set in the model is filled
        ' only when its option is checked, and every unchecked set stays Nothing.
        Dim changeMainPassword = optMainPassword.IsChecked
        Dim changeSecondPassword = optSecondPassword.IsChecked
        Dim changeInvestorPassword = optInvestorPassword.IsChecked

        Dim updateProfileModel As New UpdateUserProfileModel
        With updateProfileModel
            ' A field equal to its saved value becomes Nothing. For example, with vLName "Smith",
            ' "Smith" is sent as Nothing and "Smyth" is sent as "Smyth". IIf returns Object, so
            ' each result is converted late when it is assigned.
            .Address = IIf(txtAddress.Text = vAddress, Nothing, txtAddress.Text)
            .Country = IIf(DropDownCountry.Text = vCountry, Nothing, DropDownCountry.Text)
            .Email = IIf(txtEmail.Text = vEmail, Nothing, txtEmail.Text)
            .FirstName = IIf(txtFirstName.Text = vFName, Nothing, txtFirstName.Text)
            .LastName = IIf(txtLastName.Text = vLName, Nothing, txtLastName.Text)
            .Mobile = IIf(txtMobile.Text = vMobile, Nothing, txtMobile.Text)
            .Username = IIf(txtUsername.Text = vUsername, Nothing, txtUsername.Text)
            ' Example: a Dealer whose vTelePass is "1234" sees an empty box. "" differs from
            ' "1234", but the box is disabled, so Nothing is sent and the stored value is not
            ' wiped.
            .TelephonePass = IIf(txtTelePass.Text = vTelePass, Nothing, IIf(txtTelePass.Enabled, txtTelePass.Text, Nothing))
            .OldPassword = IIf(Not changeMainPassword OrElse txtPassword.Text = "", Nothing, txtPassword.Text)
            .NewPassword = IIf(Not changeMainPassword OrElse txtNewPassword.Text = "", Nothing, txtNewPassword.Text)
            .ConfirmPassword = IIf(Not changeMainPassword OrElse confirmPassword = "", Nothing, confirmPassword)
            .OldSecondPassword = IIf(Not changeSecondPassword OrElse txtPassword.Text = "", Nothing, txtPassword.Text)
            .NewSecondPassword = IIf(Not changeSecondPassword OrElse txtNewPassword.Text = "", Nothing, txtNewPassword.Text)
            .ConfirmSecondPassword = IIf(Not changeSecondPassword OrElse confirmPassword = "", Nothing, confirmPassword)
            .OldInvestorPassword = IIf(Not changeInvestorPassword OrElse txtPassword.Text = "", Nothing, txtPassword.Text)
            .NewInvestorPassword = IIf(Not changeInvestorPassword OrElse txtNewPassword.Text = "", Nothing, txtNewPassword.Text)
            .ConfirmInvestorPassword = IIf(Not changeInvestorPassword OrElse confirmPassword = "", Nothing, confirmPassword)
        End With

        mServer.RequestUpdateProfile(updateProfileModel, Me)

        ' The model is disposed as soon as RequestUpdateProfile returns.
        updateProfileModel.Dispose()

        ' Submit stays disabled after sending. It comes back when something calls
        ' FreezeUnFreezeControls(False), or when any watched field changes and ValidateData runs.
        FreezeUnFreezeControls(True)

    End Sub

    ''' <summary>
    ''' Each Clear raises TextChanged and so runs ValidateData. The new-password and confirm boxes
    ''' are not cleared here.
    ''' </summary>
    Private Sub ClearControls()
        txtFirstName.Clear()
        txtLastName.Clear()
        txtEmail.Clear()
        txtMobile.Clear()
        DropDownCountry.Text = ""
        txtUsername.Clear()
        txtPassword.Clear()
        txtTelePass.Clear()
        txtAddress.Clear()
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnSubmit.Enabled = Not Freeze
    End Sub
    Public Sub FreezeUnFreeze2FAControls(Freeze As Boolean)
        btnEnableDisable2FA.Enabled = Not Freeze
    End Sub
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    Public Sub ValidateData()
        ' First name, username and country are required. The current and new password must be both
        ' empty or both filled; for example, current "abc" with an empty new password disables
        ' submit. Last name, email and mobile do not affect the result, even though their handlers
        ' call this method.
        If txtFirstName.Text = "" Or txtUsername.Text = "" Or DropDownCountry.Text = "" Or (txtPassword.Text = "" And txtNewPassword.Text <> "") Or (txtPassword.Text <> "" And txtNewPassword.Text = "") Then
            btnSubmit.Enabled = False
        Else
            btnSubmit.Enabled = True
        End If
    End Sub

    Private Sub txtFirstName_TextChanged_1(sender As Object, e As EventArgs) Handles txtFirstName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtLastName_TextChanged(sender As Object, e As EventArgs) Handles txtLastName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtUsername_TextChanged(sender As Object, e As EventArgs) Handles txtUsername.TextChanged
        ValidateData()
    End Sub

    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        ValidateData()
    End Sub

    Private Sub txtMobile_TextChanged(sender As Object, e As EventArgs) Handles txtMobile.TextChanged
        ValidateData()
    End Sub

    Private Sub txtTelePass_TextChanged(sender As Object, e As EventArgs) Handles txtTelePass.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCountry_TextChanged(sender As Object, e As EventArgs) Handles DropDownCountry.TextChanged
        ValidateData()
    End Sub

    Private Sub txtNewPassword_TextChanged(sender As Object, e As EventArgs) Handles txtNewPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub txtConfirmPassword_TextChanged(sender As Object, e As EventArgs) Handles txtConfirmPassword.TextChanged
        ValidateData()
    End Sub

#Region "2FA"

    ''' <summary>
    ''' Any error here is logged and swallowed, so a failure leaves the previous texts and colour in
    ''' place.
    ''' </summary>
    Public Sub ManageEnableDisable2FATexts()
        Try
            If mGeneral.loggedUser2FAEnabled Then
                lbl2FAHeader.Text = My.Resources.GeneralStrings._2FAIsEnabled
                btnEnableDisable2FA.Text = My.Resources.GeneralStrings.Disable2FA
                btnEnableDisable2FA.BackColor = SystemColors._2FARed
            Else
                lbl2FAHeader.Text = My.Resources.GeneralStrings._2FAIsNotEnabledYet
                btnEnableDisable2FA.Text = My.Resources.GeneralStrings.Enable2FA
                btnEnableDisable2FA.BackColor = SystemColors._2FAGreen
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub btnEnableDisable2FA_Click(sender As Object, e As EventArgs) Handles btnEnableDisable2FA.Click
        ' The variable holds the requested new state. Turning 2FA on goes ahead at once, while
        ' turning it off needs the user to answer Yes.
        Dim enabled As Boolean = Not mGeneral.loggedUser2FAEnabled
        If enabled OrElse mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDisable2FA, My.Resources.GeneralStrings._2FAIsEnabled, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ManageNew2FAValue(enabled)
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens if the form is hidden. The button is disabled first and re-enabled in every
    ''' path through the callback and in the Catch, so the user cannot send overlapping requests.
    ''' </summary>
    Private Async Sub ManageNew2FAValue(ByVal newValue As Boolean)
        Try
            If Visible Then
                FreezeUnFreeze2FAControls(True)
                Await Task.Run(
                    Async Function() As Task(Of Object)
                        ' The service call runs on the thread pool. All control updates are passed
                        ' back through InvokeIfRequired.
                        Dim r = Await mGeneral._LannoVia.AdminService.Update2FAAsync(newValue)
                        Me.InvokeIfRequired(
                            Sub()
                                If r IsNot Nothing Then
                                    If r.Success Then
                                        ' Turning 2FA on does not set loggedUser2FAEnabled or
                                        ' refresh the texts here. It only opens frm2FAQR with
                                        ' r.Data. Turning 2FA off updates the flag and the texts
                                        ' right away.
                                        If newValue Then
                                            If Visible Then
                                                frm2FAQR.ShowForm(Me, r.Data)
                                            End If
                                        Else
                                            mGeneral.SetNote(lblNote, "2FA Updated Successfully.", True)
                                            mGeneral.loggedUser2FAEnabled = newValue
                                            ManageEnableDisable2FATexts()
                                        End If
                                    Else
                                        mGeneral.SetNote(lblNote, r.Message, False)
                                    End If
                                Else
                                    mGeneral.SetNote(lblNote, "Unable To Update 2FA Value, Please Try Again Later.", False)
                                End If
                                FreezeUnFreeze2FAControls(False)
                            End Sub)
                        Return Nothing
                    End Function)
            End If
        Catch ex As Exception
            ' Errors thrown inside the awaited task end up here. They are logged, the user sees
            ' the same generic note as for a null result, and the button is enabled again.
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            Me.InvokeIfRequired(
                Sub()
                    mGeneral.SetNote(lblNote, "Unable To Update 2FA Value, Please Try Again Later.", False)
                    FreezeUnFreeze2FAControls(False)
                End Sub)
        End Try
    End Sub

#End Region

End Class
