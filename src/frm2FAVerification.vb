' Collects a one-time verification code as a follow-up step of a login. ShowForm stores the login
' model and calling form, sets the verify button's state from the current text, and shows the
' form. Each text change re-checks that the code is numeric and submits on its own once the code
' reaches the box's maximum length. Submitting passes the stored caller, login model and code to
' RequestVerifyOTP, then locks input; FreezeUnFreezeControls is public, so other code can
' re-enable it.
Imports Telerik.WinControls.UI

Public Class frm2FAVerification
    ''' <summary>
    ''' Login details kept from ShowForm and passed unchanged to every verification request.
    ''' </summary>
    Private vLoginMode As LoginModel
    Private vCallerForm As System.Windows.Forms.Form

    Public Sub ShowForm(owner As System.Windows.Forms.IWin32Window, loginModel As LoginModel, callerForm As System.Windows.Forms.Form)
        vLoginMode = loginModel
        vCallerForm = callerForm
        ' Runs before showing so the button state matches any existing text; empty text is not
        ' numeric, so the button starts disabled.
        ValidateData()

        'Show the form
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub BtnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click
        RequestVerifyOTP(vCallerForm, vLoginMode, txtOTPCode.Text)
        FreezeUnFreezeControls(True)
    End Sub

    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        If Freeze Then
            btnVerify.Enabled = False
            txtOTPCode.Enabled = False
        Else
            btnVerify.Enabled = True
            txtOTPCode.Enabled = True
        End If

    End Sub

    Private Sub txtOTPCode_TextChanged(sender As Object, e As EventArgs) Handles txtOTPCode.TextChanged
        ValidateData()
        ' Validation runs first, so the button state is already current when reaching the maximum
        ' length triggers a click.
        If txtOTPCode.TextLength = txtOTPCode.MaxLength Then
            btnVerify.PerformClick()
        End If
    End Sub

    Private Sub txtOTPCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOTPCode.KeyPress
        DontAllowLettersOnTextKeyPress(txtOTPCode, sender, e)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Public Sub ValidateData()
        Try
            ' IsNumeric is False for empty text, so clearing the box disables verification.
            If Not IsNumeric(txtOTPCode.Text) Then
                btnVerify.Enabled = False
            Else
                btnVerify.Enabled = True
            End If
        Catch ex As Exception
            ' The catch only logs under this method's name, so the button keeps its previous
            ' state.
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub frm2FAVerification_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Turns off the application-wide theme name for the form and each listed control.
        Me.ElementTree.EnableApplicationThemeName = False
        Pic2FA.ElementTree.EnableApplicationThemeName = False
        lblHeader.ElementTree.EnableApplicationThemeName = False
        txtOTPCode.ElementTree.EnableApplicationThemeName = False
        btnVerify.ElementTree.EnableApplicationThemeName = False
        lbl2FAFooter.ElementTree.EnableApplicationThemeName = False
        lblNote.ElementTree.EnableApplicationThemeName = False
    End Sub
End Class
