' Collects the details for a demo account sign-up and sends them to the server as one model when
' the user submits. On load the form sets the logo and icon, puts hint text into each box and runs
' the check that enables the submit button. Every text change reruns that same check, so the
' button is enabled only while all eight boxes are filled, the email matches the pattern and the
' deposit is numeric. Focus events recolor each box and its panel. Closing the form, by the back
' button or otherwise, reopens the login form.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Public Class frmDemoAccount

    'For hint text shown in the background of empty text boxes
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr,
      ByVal msg As Integer,
      ByVal wParam As Integer,
      <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Int32

    Private Sub frmDemoAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetCompanyLogo()

        ' Each box gets the same message code with its own resource string, so each box keeps its
        ' hint text while it is empty.
        Call SendMessage(txtFirstName.Handle, &H1501, 0, My.Resources.GeneralStrings.FirstName)
        Call SendMessage(txtLastName.Handle, &H1501, 0, My.Resources.GeneralStrings.LastName)
        Call SendMessage(txtEmail.Handle, &H1501, 0, My.Resources.GeneralStrings.Email)
        Call SendMessage(txtUN.Handle, &H1501, 0, My.Resources.GeneralStrings.Username)
        Call SendMessage(txtPhone.Handle, &H1501, 0, My.Resources.GeneralStrings.Phone)
        Call SendMessage(txtCountry.Handle, &H1501, 0, My.Resources.GeneralStrings.Country)
        ' The deposit box's hint depends on CommissionAsPremium: the Advance string when it is
        ' True, otherwise the Deposit string. IIf evaluates both resource strings and returns
        ' Object, hence the CStr.
        Call SendMessage(txtDeposit.Handle, &H1501, 0, CStr(IIf(CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit)))
        Call SendMessage(txtPassword.Handle, &H1501, 0, My.Resources.GeneralStrings.Password)

        ' Runs after the hints are set so the submit button starts out disabled whenever any box
        ' begins empty.
        ValidateData()
    End Sub

    Private Sub PictureBoxClose_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Public Sub SetCompanyLogo()
        ' When loginLogoPath does not exist, the logo is left unchanged.
        If System.IO.File.Exists(loginLogoPath) Then
            ' The file is read into an in-memory copy, so it is not kept open. If loginLogoPath is
            ' missing, the designer image stays.
            PictureBoxCompany.BackgroundImage = LoadLogoCopy(loginLogoPath)
        End If

        ' The form keeps its current icon unless the desktopIcon file exists.
        If IO.File.Exists(desktopIcon) Then
            Dim newIcon As System.Drawing.Icon
            newIcon = New System.Drawing.Icon(desktopIcon)
            Me.Icon = newIcon
        End If
    End Sub

    Private Sub PictureBoxMinimize_Click(sender As Object, e As EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Every GotFocus handler below paints both the panel and the text with the RGB colour (78,
    ''' 184, 206), and the matching LostFocus handler sets both back to WhiteSmoke. A new field
    ''' needs the same pair to look alike.
    ''' </summary>
    Private Sub txtFirstName_GotFocus(sender As Object, e As EventArgs) Handles txtFirstName.GotFocus
        PanelFirstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtFirstName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtFirstName_LostFocus(sender As Object, e As EventArgs) Handles txtFirstName.LostFocus
        PanelFirstName.BackColor = System.Drawing.Color.WhiteSmoke
        txtFirstName.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtEmail_GotFocus(sender As Object, e As EventArgs) Handles txtEmail.GotFocus
        PaneIEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtEmail_LostFocus(sender As Object, e As EventArgs) Handles txtEmail.LostFocus
        PaneIEmail.BackColor = System.Drawing.Color.WhiteSmoke
        txtEmail.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtUN_GotFocus(sender As Object, e As EventArgs) Handles txtUN.GotFocus
        PanelUN.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtUN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtUN_LostFocus(sender As Object, e As EventArgs) Handles txtUN.LostFocus
        PanelUN.BackColor = System.Drawing.Color.WhiteSmoke
        txtUN.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtLastName_GotFocus(sender As Object, e As EventArgs) Handles txtLastName.GotFocus
        PanelLastName.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtLastName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtLastName_LostFocus(sender As Object, e As EventArgs) Handles txtLastName.LostFocus
        PanelLastName.BackColor = System.Drawing.Color.WhiteSmoke
        txtLastName.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtPhone_GotFocus(sender As Object, e As EventArgs) Handles txtPhone.GotFocus
        PanelPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtPhone.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtPhone_LostFocus(sender As Object, e As EventArgs) Handles txtPhone.LostFocus
        PanelPhone.BackColor = System.Drawing.Color.WhiteSmoke
        txtPhone.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtCountry_GotFocus(sender As Object, e As EventArgs) Handles txtCountry.GotFocus
        PanelCountry.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtCountry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtCountry_LostFocus(sender As Object, e As EventArgs) Handles txtCountry.LostFocus
        PanelCountry.BackColor = System.Drawing.Color.WhiteSmoke
        txtCountry.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub txtDeposit_GotFocus(sender As Object, e As EventArgs) Handles txtDeposit.GotFocus
        PanelDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtDeposit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtDeposit_LostFocus(sender As Object, e As EventArgs) Handles txtDeposit.LostFocus
        PanelDeposit.BackColor = System.Drawing.Color.WhiteSmoke
        txtDeposit.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Sets the submit button's state from the current box contents and is the only place that
    ''' enables it. Text that is only spaces counts as filled, because each test compares with ""
    ''' exactly.
    ''' </summary>
    Private Sub ValidateData()
        ' Or, not OrElse, evaluates every condition, so ValidateEmail and IsNumeric run on each
        ' call even when a box is already empty. Example: deposit "12.5" passes IsNumeric and
        ' "abc" fails it, which keeps the button disabled.
        If txtFirstName.Text.Equals("") _
            Or txtLastName.Text.Equals("") _
            Or txtEmail.Text.Equals("") _
            Or txtUN.Text.Equals("") _
            Or txtPassword.Text.Equals("") _
            Or txtPhone.Text.Equals("") _
            Or txtCountry.Text.Equals("") _
            Or txtDeposit.Text.Equals("") _
            Or Not ValidateEmail(txtEmail.Text) _
            Or Not IsNumeric(txtDeposit.Text) Then
            CmdSubmit.Enabled = False
        Else
            CmdSubmit.Enabled = True
        End If
    End Sub

    Private Sub txtFirstName_TextChanged(sender As Object, e As EventArgs) Handles txtFirstName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtLastName_TextChanged(sender As Object, e As EventArgs) Handles txtLastName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        ValidateData()
    End Sub

    Private Sub txtUN_TextChanged(sender As Object, e As EventArgs) Handles txtUN.TextChanged
        ValidateData()
    End Sub

    Private Sub txtPhone_TextChanged(sender As Object, e As EventArgs) Handles txtPhone.TextChanged
        ValidateData()
    End Sub

    Private Sub txtCountry_TextChanged(sender As Object, e As EventArgs) Handles txtCountry.TextChanged
        ValidateData()
    End Sub

    Private Sub txtDeposit_TextChanged(sender As Object, e As EventArgs) Handles txtDeposit.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' An empty argument returns False at once. Otherwise the result comes from matching the
    ''' trimmed text of the email box against the pattern.
    ''' </summary>
    Private Function ValidateEmail(ByVal Email As String) As Boolean
        If Email = "" Then
            ValidateEmail = False
        Else
            Dim emailRegex As New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
            ' Trimming lets leading or trailing spaces pass the match.
            Dim email_text = txtEmail.Text.Trim()
            Dim emailMatch = emailRegex.IsMatch(email_text)

            If emailMatch Then
                ValidateEmail = True
            Else
                ValidateEmail = False
            End If
        End If
    End Function

    ''' <summary>
    ''' The button is disabled and relabelled before the request, so it cannot be clicked again
    ''' while this handler runs.
    ''' </summary>
    Private Sub CmdSubmit_Click(sender As Object, e As EventArgs) Handles CmdSubmit.Click
        CmdSubmit.Enabled = False
        CmdSubmit.Text = My.Resources.GeneralStrings.Submitting
        Dim SignUpModelToServer As New SignUpModel

        With SignUpModelToServer
            .FirstName = txtFirstName.Text
            .LastName = txtLastName.Text
            .Password = txtPassword.Text
            .Country = txtCountry.Text
            ' CDec can rely on the deposit text here only because the button is enabled solely
            ' after IsNumeric accepted that text.
            .Deposit = CDec(txtDeposit.Text)
            .Email = txtEmail.Text
            .Mobile = txtPhone.Text
            ' ParentId comes from the selected broker's DemoParentUserID, not from anything typed
            ' on this form.
            .ParentId = CLng(SelectedBroker.DemoParentUserID)
            .UserName = txtUN.Text
        End With

        ' The form itself is passed along with the model. The model is disposed only after
        ' RequestSignUp returns.
        RequestSignUp(SignUpModelToServer, Me)

        SignUpModelToServer.Dispose()
    End Sub

    Private Sub CmdBack_Click(sender As Object, e As EventArgs) Handles CmdBack.Click
        Me.Close()
    End Sub

    Private Sub BtnVerifyEmail_Click(sender As Object, e As EventArgs) Handles btnVerifyAccount.Click
        ' Passes whatever is in the email box, because this button is not gated by ValidateData.
        frmVerify.ShowForm(Me, txtEmail.Text)
    End Sub

    Private Sub TxtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ValidateData()
    End Sub

    Private Sub txtPassword_GotFocus(sender As Object, e As EventArgs) Handles txtPassword.GotFocus
        PanelPW.BackColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
        txtPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(206, Byte), Integer))
    End Sub

    Private Sub txtPassword_LostFocus(sender As Object, e As EventArgs) Handles txtPassword.LostFocus
        PanelPW.BackColor = System.Drawing.Color.WhiteSmoke
        txtPassword.ForeColor = System.Drawing.Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Handles every close, including CmdBack_Click's Me.Close(), so the login form is shown again
    ''' with an empty string argument each time this form closes.
    ''' </summary>
    Private Sub frmDemoAccount_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        frmLogin.ShowForm("")
    End Sub
End Class
