' Runs the login window: it pre-fills the username and password from stored settings, offers a
' dropdown of saved credentials, and enables sign-in only when a username, a password and a known
' broker name are all present. Sign-in writes the encrypted username, password and save flag back
' into systemSettings, then adds, updates or removes the matching entry in credentialsDic. If
' tokenID is set it disconnects and reconnects on a background thread; otherwise it requests a new
' connection. Closing or cancelling with no token saves and exits the application, and otherwise
' only hides the form. The bottom buttons are re-laid out whenever the register or live-account
' button changes visibility.
Imports System.Threading
Imports Newtonsoft.Json

Public Class frmLogin
    Public Sub ShowForm(result As String)

        ' The dropdown is filled first, so the saved usernames are listed before the Text
        ' assignments below fire their change handlers.
        Call FillCredentials()

        ' Setting Text raises txtServer_TextChanged, which switches broker only if the dictionary
        ' entry for this name is a different object from SelectedBroker.
        txtServer.Text = SelectedBroker.CompanyName
        txtUsername.Text = Encryption.decryptString(systemSettings.un)
        ' This must come after the username line, because that assignment fires
        ' txtUsername_TextChanged, which replaces or clears the password; this line then restores
        ' the last-used password.
        txtPassword.Text = Encryption.decryptString(systemSettings.pw)

        txtUsername.Select()
        lblNote.Text = result

        SetCompanyLogo()

        ' Changing the buttons' visibility here triggers ManageFormControlsLocation through their
        ' VisibleChanged handlers.
        Call ShowHideOpenAccountFields()


        ' The form is shown only when hidden; if it is already visible it is just brought to the
        ' front.
        If Me.Visible = False Then
            Me.Show()
            Me.Activate()
        Else
            Me.Activate()
        End If
    End Sub

    Private Sub FillCredentials()
        Me.txtUsername.Items.Clear()
        For Each cred As Credential In credentialsDic.Values
            ' credentialsDic holds encrypted usernames, so each one is decrypted for display.
            txtUsername.Items.Add(Encryption.decryptString(cred.un))
        Next
    End Sub
    

    ''' <summary>
    ''' These fields keep the currently displayed logo and icon so that each can be disposed once it
    ''' is replaced.
    ''' </summary>
    Private loadedLogo As Drawing.Image
    Private loadedIcon As Icon

    Public Sub SetCompanyLogo()
        If (System.IO.File.Exists(loginLogoPath)) Then
            Dim oldLogo As Drawing.Image = loadedLogo
            ' The new image is assigned before the old one is disposed, so the control never
            ' refers to a disposed image.
            loadedLogo = LoadLogoCopy(loginLogoPath)
            PictureBoxCompany.BackgroundImage = loadedLogo
            If oldLogo IsNot Nothing Then oldLogo.Dispose()
        End If
        If (System.IO.File.Exists(desktopIcon)) Then
            Dim newIcon As Icon = New Icon(desktopIcon)
            ' The icon uses the same swap order: assign the new one first, then dispose the
            ' previous one.
            Dim oldIcon As Icon = loadedIcon
            Me.Icon = newIcon
            loadedIcon = newIcon
            If oldIcon IsNot Nothing Then oldIcon.Dispose()
        End If
    End Sub

    'Textboxes colors
    Private Sub txtUsername_GotFocus(sender As Object, e As EventArgs) Handles txtUsername.GotFocus
        PanelUN.BackColor = Color.FromArgb(78, 184, 206)
        txtUsername.ForeColor = Color.FromArgb(78, 184, 206)
    End Sub
    Private Sub txtUsername_LostFocus(sender As Object, e As EventArgs) Handles txtUsername.LostFocus
        PanelUN.BackColor = Color.WhiteSmoke
        txtUsername.ForeColor = Color.WhiteSmoke
    End Sub

    Private Sub txtServer_GotFocus(sender As Object, e As EventArgs) Handles txtServer.GotFocus
        PanelServer.BackColor = Color.FromArgb(78, 184, 206)
        txtServer.ForeColor = Color.FromArgb(78, 184, 206)
    End Sub
    Private Sub txtServer_LostFocus(sender As Object, e As EventArgs) Handles txtServer.LostFocus
        PanelServer.BackColor = Color.WhiteSmoke
        txtServer.ForeColor = Color.WhiteSmoke
    End Sub

    Private Sub txtPassword_GotFocus(sender As Object, e As EventArgs) Handles txtPassword.GotFocus
        PanelPW.BackColor = Color.FromArgb(78, 184, 206)
        txtPassword.ForeColor = Color.FromArgb(78, 184, 206)
    End Sub
    Private Sub txtPassword_LostFocus(sender As Object, e As EventArgs) Handles txtPassword.LostFocus
        PanelPW.BackColor = Color.WhiteSmoke
        txtPassword.ForeColor = Color.WhiteSmoke
    End Sub

    'Subs and functions
    Private Sub CmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles CmdCancel.Click
        ' An empty tokenID counts as not signed in. Cancel then saves and quits; with a token the
        ' form is only hidden.
        If tokenID = String.Empty Then
            SaveBeforeExit()
            ExitApplication()
        Else
            Me.Hide()
        End If
    End Sub

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        txtUsername.ElementTree.EnableApplicationThemeName = False

        txtUsername.Text = Encryption.decryptString(systemSettings.un)
        txtPassword.Text = Encryption.decryptString(systemSettings.pw)

        ' al holds the encrypted save-credentials flag, and it is shown as the checked or
        ' unchecked image.
        If Encryption.decryptBool(systemSettings.al) Then
            PictureBoxSaveCredentials.BackgroundImage = My.Resources.Checked
        Else
            PictureBoxSaveCredentials.BackgroundImage = My.Resources.UnChecked
        End If

        'Hide server options
        If Encryption.decryptBool(systemSettings.dp) Then
            ' When the dp flag decrypts to True, the server row is hidden and the logo grows from
            ' 119 to 150 pixels high to use the freed space.
            PanelServer.Visible = False
            txtServer.Visible = False
            PanelServer.Visible = False
            btnRefreshServers.Visible = False
            PictureBoxServer.Visible = False

            PictureBoxCompany.Height = 150

        Else
            PanelServer.Visible = True
            txtServer.Visible = True
            PanelServer.Visible = True
            btnRefreshServers.Visible = True
            PictureBoxServer.Visible = True

            PictureBoxCompany.Height = 119

        End If

        ' This sends the Win32 EM_SETCUEBANNER message (&H1501), so the empty password box shows
        ' the "Password" hint text.
        SendMessage(txtPassword.Handle, &H1501, 0, My.Resources.GeneralStrings.Password)
        ' Sets the initial enabled state of the sign-in button from the values loaded above.
        Call ValidateData()
    End Sub

    Private Sub CmdSignIn_Click(sender As System.Object, e As System.EventArgs) Handles CmdTakeOff.Click
        Try
            
            ' The username and password are copied into locals here because the reconnect thread
            ' below must not read WinForms controls from another thread.
            Dim saveCred As Boolean = Encryption.decryptBool(systemSettings.al)
            Dim username As String = txtUsername.Text
            Dim password As String = txtPassword.Text
            
            FreezeUnFreezeControls(True)
            Dim un As String
            Dim pw As String

            ' When saving is off, empty strings are encrypted and stored, so the next ShowForm or
            ' Load starts with blank fields.
            If saveCred Then
                un = txtUsername.Text
                pw = txtPassword.Text
            Else
                un = ""
                pw = ""
            End If

            systemSettings.CompanyName = txtServer.Text
            systemSettings.un = Encryption.encryptString(un)
            systemSettings.pw = Encryption.encryptString(pw)
            ' CStr(True) yields "True", the same text that CheckUnCheckSaveCredentials writes.
            systemSettings.al = Encryption.encryptString(CStr(saveCred))
            

            If saveCred Then
                ' Lookups here and in txtUsername_TextChanged use the encrypted username as the
                ' key. They match only when encryptString returns the same text for the same
                ' input.
                If Not credentialsDic.ContainsKey(systemSettings.un) Then
                    credentialsDic.Add(systemSettings.un, New Credential() With {.un = systemSettings.un, .pw = systemSettings.pw})
                    SaveCredentials("")

                Else
                    Dim cred As Credential = credentialsDic(systemSettings.un)
                    ' The saved entry is rewritten and persisted only when the typed password
                    ' differs from the stored one.
                    If txtPassword.Text <> Encryption.decryptString(cred.pw) Then
                        cred.pw = systemSettings.pw
                        SaveCredentials("")
                    End If
                End If
            Else
                ' Signing in with saving turned off removes any saved entry for this username.
                If credentialsDic.ContainsKey(Encryption.encryptString(txtUsername.Text)) Then
                    credentialsDic.Remove(Encryption.encryptString(txtUsername.Text))
                    SaveCredentials("")
                End If
            End If

            If frm2FAVerification.Visible Then
                frm2FAVerification.Close()
            End If
            
            If tokenID <> String.Empty Then
                ' The Async Sub returns to the thread at its first incomplete Await, so the
                ' connect call runs wherever the disconnect task resumes. IsBackground keeps the
                ' thread from holding the process open.
                Dim reconnectThread As New Thread(Async Sub()
                                                      Await CallDisconnectSystem(Me, True)
                                                      CallConnectSystem(Me, username, password)
                                                  End Sub) With {.IsBackground = True}
                reconnectThread.Start()
            Else
                RequestConnectSystem(Me, username, password)
            End If

        Catch ex As Exception
            ' Any exception from the steps above is shown to the user in lblNote.
            lblNote.Text = ex.Message
        End Try
    End Sub

    Private Sub CmdRegister_Click(sender As System.Object, e As System.EventArgs) Handles CmdRegister.Click
        Me.Hide()
        If Not frmDemoAccount.Visible Then
            frmDemoAccount.Show()
        Else
            frmDemoAccount.Activate()
        End If
    End Sub

    Private Sub CmdOpenLiveAccount_Click(sender As Object, e As EventArgs) Handles CmdOpenLiveAccount.Click
        ' The null-conditional operator passes Nothing when no broker is selected.
        StartProcess(SelectedBroker?.LiveAccountURL)
    End Sub

    Private Sub ValidateData()

        ' Or evaluates all three tests. Sign-in is enabled only when the username and password are
        ' non-empty and the server text is a key of brokersDictionary.
        If txtUsername.Text.Equals("") Or
           txtPassword.Text.Equals("") Or (Not brokersDictionary.ContainsKey(txtServer.Text)) Then
            CmdTakeOff.Enabled = False
        Else
            CmdTakeOff.Enabled = True
        End If
    End Sub

    Private Sub txtUsername_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtUsername.TextChanged

        Call ValidateData()

        ' A username with a saved entry fills in its password; any other text, including partial
        ' typing, clears the password field.
        If credentialsDic.ContainsKey(Encryption.encryptString(txtUsername.Text)) Then
            Dim cred As Credential = credentialsDic(Encryption.encryptString(txtUsername.Text))
            txtPassword.Text = Encryption.decryptString(cred.pw)
        Else
            txtPassword.Text = ""
        End If
    End Sub

    Private Sub txtServer_TextChanged(sender As Object, e As EventArgs) Handles txtServer.TextChanged
        If brokersDictionary.ContainsKey(txtServer.Text) Then
            ' This is a reference comparison, so DestroyRedisConnection runs only when the
            ' selected broker object actually changes.
            If SelectedBroker IsNot brokersDictionary(txtServer.Text) Then
                SelectedBroker = brokersDictionary(txtServer.Text)
                DestroyRedisConnection()
            End If
        End If

        Call ValidateData()

    End Sub

    Private Sub txtPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPassword.TextChanged
        Call ValidateData()
    End Sub

    Private Sub txtIPPort_TextChanged(sender As System.Object, e As System.EventArgs)
        Call ValidateData()
    End Sub

    Private Sub CustomTextBox1_TextChanged(sender As System.Object, e As System.EventArgs)
        Call ValidateData()
    End Sub

    Private Sub PictureBoxSaveCredentials_Click(sender As Object, e As EventArgs) Handles PictureBoxSaveCredentials.Click
        ' The current flag is passed in and CheckUnCheckSaveCredentials inverts it; the label
        ' click below does the same.
        CheckUnCheckSaveCredentials(Encryption.decryptBool(systemSettings.al))
    End Sub

    Private Sub lblSaveCredentials_Click(sender As Object, e As EventArgs) Handles lblSaveCredentials.Click
        CheckUnCheckSaveCredentials(Encryption.decryptBool(systemSettings.al))
    End Sub

    Public Sub CheckUnCheckSaveCredentials(SaveCredentials As Boolean)
        ' The argument is the current state: True stores "False" and shows the unchecked image,
        ' and False does the reverse.
        If SaveCredentials Then
            systemSettings.al = Encryption.encryptString("False")
            PictureBoxSaveCredentials.BackgroundImage = My.Resources.UnChecked

        Else
            systemSettings.al = Encryption.encryptString("True")
            PictureBoxSaveCredentials.BackgroundImage = My.Resources.Checked
        End If
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        ' Freeze True disables the sign-in button and False enables it.
        CmdTakeOff.Enabled = Not Freeze
    End Sub

    'Show password
    Private Sub btnShowHidePW_MouseDown(sender As Object, e As MouseEventArgs) Handles btnShowHidePW.MouseDown
        ' The password stays readable only while the mouse button is held down; MouseUp masks it
        ' again.
        txtPassword.UseSystemPasswordChar = False
    End Sub

    Private Sub btnShowHidePW_MouseUp(sender As Object, e As MouseEventArgs) Handles btnShowHidePW.MouseUp
        txtPassword.UseSystemPasswordChar = True
    End Sub

    Private Sub PictureBoxPoweredBy_Click(sender As Object, e As EventArgs) Handles PictureBoxPoweredBy.Click
        StartProcess("www.vendor-site.example")
    End Sub

    Private Sub frmLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' With no token, the application saves and exits before the lines below run.
        If tokenID = String.Empty Then
            SaveBeforeExit()
            ExitApplication()
        End If
        ' The close is cancelled and the form hidden instead, so ShowForm can display it again
        ' later.
        Me.Hide()
        e.Cancel = True
    End Sub

    'Info and social media 
    Private Sub PictureBoxInfo_Click(sender As Object, e As EventArgs) Handles PictureBoxInfo.Click
        Call frmAbout.ShowForm(Me)
    End Sub

    Private Sub PictureBoxWebsite_Click(sender As Object, e As EventArgs) Handles PictureBoxWebsite.Click
        If SelectedBroker IsNot Nothing Then
            If SelectedBroker.CompanyWebsite <> "" Then
                StartProcess(SelectedBroker.CompanyWebsite)
            End If
        End If
    End Sub

    Private Sub PictureBoxTwitter_Click(sender As Object, e As EventArgs) Handles PictureBoxTwitter.Click
        Dim url As String = ""
        If SelectedBroker IsNot Nothing Then
            url = SelectedBroker.CompanyTwitter
        End If

        ' The generic site is used when no broker is selected or the broker's URL is empty.
        StartProcess(CStr(IIf(url = "", "www.twitter.com", url)))
    End Sub
    Private Sub PictureBoxFacebook_Click(sender As Object, e As EventArgs) Handles PictureBoxFacebook.Click
        Dim url As String = ""
        If SelectedBroker IsNot Nothing Then
            url = SelectedBroker.CompanyFacebook
        End If

        StartProcess(CStr(IIf(url = "", "www.Facebook.com", url)))
    End Sub

    'Change broker
    Private Sub txtServer_Click(sender As Object, e As EventArgs) Handles txtServer.Click
        Call frmServerSelect.ShowForm(Me)
    End Sub

    Private Sub btnRefreshServers_Click(sender As Object, e As EventArgs) Handles btnRefreshServers.Click
        Call frmServerSelect.ShowForm(Me)
    End Sub


    'Forgot PW
    Private Sub lblForgotPassword_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblForgotPassword.LinkClicked
        Call frmForgotPassword.ShowForm(Me, "")
    End Sub


    Public Sub ShowHideOpenAccountFields()
        ' Register is hidden only when a broker is selected and DemoParentUserID is numeric and at
        ' most 0. For example, "0" hides it, while "12", "abc" or no broker keeps it visible.
        If SelectedBroker IsNot Nothing AndAlso IsNumeric(SelectedBroker.DemoParentUserID) AndAlso CDbl(SelectedBroker.DemoParentUserID) <= 0 Then
            CmdRegister.Visible = False
        Else
            CmdRegister.Visible = True
        End If

        ' The live-account button appears only when the selected broker has a non-empty
        ' LiveAccountURL.
        If SelectedBroker IsNot Nothing AndAlso SelectedBroker.LiveAccountURL <> "" Then
            CmdOpenLiveAccount.Visible = True
        Else
            CmdOpenLiveAccount.Visible = False
        End If
    End Sub

    Private Sub CmdRegister_VisibleChanged(sender As Object, e As EventArgs) Handles CmdRegister.VisibleChanged
        ManageFormControlsLocation()
    End Sub

    Private Sub CmdOpenLiveAccount_VisibleChanged(sender As Object, e As EventArgs) Handles CmdOpenLiveAccount.VisibleChanged
        ManageFormControlsLocation()
    End Sub
    Private Sub ManageFormControlsLocation()
        ' Positions are reset to the defaults on every call, so each branch below starts from the
        ' same layout.
        CmdRegister.Location = New Point(36, 415)
        CmdOpenLiveAccount.Location = New Point(170, 414)
        CmdCancel.Location = New Point(36, 460)

        ' Both hidden: Cancel moves up to (36,415). Only Register: it widens to 259. Only Live: it
        ' moves to (36,415) and widens to 259. Both shown: each is 125 wide, side by side.
        If CmdRegister.Visible = False And CmdOpenLiveAccount.Visible = False Then
            CmdCancel.Location = CmdRegister.Location
        ElseIf CmdRegister.Visible = True And CmdOpenLiveAccount.Visible = False Then
            CmdRegister.Width = 259
        ElseIf CmdRegister.Visible = False And CmdOpenLiveAccount.Visible = True Then
            CmdOpenLiveAccount.Width = 259
            CmdOpenLiveAccount.Location = CmdRegister.Location
        Else
            CmdRegister.Width = 125
            CmdOpenLiveAccount.Width = 125
        End If
    End Sub
End Class
