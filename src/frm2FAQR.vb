' Shows a two-factor setup wizard with a QR code image, collects a numeric one-time code and
' verifies it with the remote admin service. ShowForm loads the QR image, resets the form and
' opens it modally. Typing in the code box re-checks the Next button and clicks it automatically
' once the box is full. Next on the code page is cancelled and starts an async verification
' instead; the result is applied on the UI thread, either moving to the completion page or showing
' the failure text in the note label.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Public Class frm2FAQR
#Region "Variables"
    ''' <summary>
    ''' Setup result stored by ShowForm and read later to show the secret key; it stays Nothing
    ''' until ShowForm gets a non-null result.
    ''' </summary>
    Dim vResult As Update2FAResult
#End Region

#Region "Freeze/UNFreeze 2FA Controls"
    ''' <summary>
    ''' Disabling both the code box and Next stops a second verification from starting while one is
    ''' still running. ManageOTPCode freezes before the request and unfreezes on every exit path.
    ''' </summary>
    Public Sub FreezeUnFreeze2FAControls(ByVal Freeze As Boolean)
        txtOTPCode.Enabled = Not (Freeze)
        Wizard2FA.NextButton.Enabled = Not (Freeze)
    End Sub
#End Region

#Region "Link Label Hide Note"
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub
#End Region

#Region "2FA Wizard"
    Private Sub Wizard2FA_Cancel(sender As Object, e As EventArgs) Handles Wizard2FA.Cancel
        Try
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub Wizard2FA_Next(sender As Object, e As WizardCancelEventArgs) Handles Wizard2FA.Next
        Try
            If Wizard2FA.SelectedPage Is WizardPage1 Then
                ' Keeps the wizard on the code page; the only move to the completion page happens
                ' in ManageOTPCode after a successful check.
                e.Cancel = True
                ' ManageOTPCode is an Async Sub, so this handler returns at its first Await
                ' without waiting for the result.
                ManageOTPCode(txtOTPCode.Text)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub Wizard2FA_Finish(sender As Object, e As EventArgs) Handles Wizard2FA.Finish
        Try
            DialogResult = DialogResult.OK
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Shadows Function ShowForm(ByVal owner As IWin32Window, result As Update2FAResult) As DialogResult
        Try
            ' A missing setup result returns None and never shows the form.
            If result Is Nothing Then
                Return DialogResult.None
            End If
            vResult = result
            Wizard2FA.SelectedPage = Me.WizardWelcomePage1
            Wizard2FA.HelpButton.Visibility = ElementVisibility.Collapsed
            Wizard2FA.BackButton.Visibility = ElementVisibility.Collapsed
            ' Removes the data URI prefix so only the base64 payload is decoded into the image.
            PbQR.Image = mGeneral.Base64ToImage(result.QrCodeImage.Replace("data:image/png;base64,", ""))
            txtOTPCode.Text = String.Empty
            mGeneral.HideNoteLabel(lblNote)

            ' If the form is already visible, no second modal show happens and the method falls
            ' through to return None.
            If Not Me.Visible Then
                Return Me.ShowDialog(owner)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
        Return DialogResult.None
    End Function

    Private Sub LinkLabelGetCode_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelGetCode.LinkClicked
        mGeneral.ShowPopupMessage(vResult.SecretCode, My.Resources.GeneralStrings.Your2FASecretKey, True)
    End Sub

    Private Sub txtOTPCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOTPCode.KeyPress
        mGeneral.DontAllowLettersOnTextKeyPress(txtOTPCode, sender, e)
    End Sub

    Public Sub ValidateData()
        Try
            ' Only the code page needs a numeric entry. IsNumeric of an empty box is False, so
            ' Next starts disabled there; on other pages it is always enabled.
            If Not IsNumeric(txtOTPCode.Text) AndAlso Wizard2FA.SelectedPage Is WizardPage1 Then
                Wizard2FA.NextButton.Enabled = False
            Else
                Wizard2FA.NextButton.Enabled = True
            End If

            ' Enter follows the current page: Next on the welcome page, Finish on completion, and
            ' on the code page Next only while the code is valid.
            If Wizard2FA.SelectedPage Is WizardPage1 Then
                If Wizard2FA.NextButton.Enabled Then
                    AcceptButton = Wizard2FA.NextButton
                Else
                    AcceptButton = Nothing
                End If
            ElseIf Wizard2FA.SelectedPage Is WizardWelcomePage1 Then
                AcceptButton = Wizard2FA.NextButton
            ElseIf Wizard2FA.SelectedPage Is WizardCompletionPage1 Then
                AcceptButton = Wizard2FA.FinishButton
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub txtOTPCode_TextChanged(sender As Object, e As EventArgs) Handles txtOTPCode.TextChanged
        ValidateData()

        ' Auto-submits when the code fills the box. For example, with MaxLength 6, typing the
        ' sixth digit clicks Next without the user pressing it.
        If txtOTPCode.TextLength = txtOTPCode.MaxLength Then
            Wizard2FA.NextButton.PerformClick()
        End If
    End Sub

    Private Sub Wizard2FA_SelectedPageChanged(sender As Object, e As SelectedPageChangedEventArgs) Handles Wizard2FA.SelectedPageChanged
        If Wizard2FA.SelectedPage Is WizardPage1 Then 'General
            txtOTPCode.[Select]()
            ' Cancel is hidden only on the completion page, so the user can't back out after 2FA
            ' is already updated.
            Wizard2FA.CancelButton.Visibility = ElementVisibility.Visible
        ElseIf Wizard2FA.SelectedPage Is WizardCompletionPage1 Then 'Completion
            Wizard2FA.CancelButton.Visibility = ElementVisibility.Collapsed
        ElseIf Wizard2FA.SelectedPage Is WizardWelcomePage1 Then 'Welcome
            Wizard2FA.CancelButton.Visibility = ElementVisibility.Visible
        End If

        ' Runs after every page switch because the Next and Enter rules depend on which page is
        ' shown.
        ValidateData()
    End Sub

    Private Sub frm2FAQR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Escape is mapped to the wizard's Cancel button, which closes the dialog with Cancel.
            CancelButton = Wizard2FA.CancelButton
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Async Sub ManageOTPCode(code As String)
        Try
            FreezeUnFreeze2FAControls(True)
            ' The service call runs off the UI thread, and InvokeIfRequired marshals every control
            ' update back to it.
            Await Task.Run(Async Function() As Task(Of Object)
                               Dim result As Row(Of Dummy)
                               result = Await _LannoVia.AdminService.VerifyUpdate2FAAsync(code)
                               Me.InvokeIfRequired(
                          Sub()
                              ' A null response counts as a generic failure, separate from a
                              ' response that reports Success as false.
                              If Not result Is Nothing Then
                                  If result.Success Then
                                      Me.Wizard2FA.SelectedPage = Me.WizardCompletionPage1
                                      mGeneral.HideNoteLabel(Me.lblNote)
                                      mGeneral.loggedUser2FAEnabled = True
                                      ' An open profile form gets a success note and refreshed 2FA
                                      ' texts.
                                      If frmProfile.Visible Then
                                          mGeneral.SetNote(frmProfile.lblNote, "2FA Updated Successfully.", True)
                                          frmProfile.ManageEnableDisable2FATexts()
                                      End If
                                  Else
                                      mGeneral.SetNote(Me.lblNote, result.Message, False)
                                  End If
                              Else
                                  mGeneral.SetNote(Me.lblNote, "Unable To Verify 2FA, Please Try Again Later.", False)
                              End If
                              Me.FreezeUnFreeze2FAControls(False)
                          End Sub)
                               Return Nothing
                           End Function)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
            ' The exception path also unfreezes the controls; otherwise the code box and Next
            ' would stay disabled and no retry would be possible.
            Me.InvokeIfRequired(
                Sub()
                    mGeneral.SetNote(Me.lblNote, "Unable To Verify 2FA, Please Try Again Later.", False)
                    Me.FreezeUnFreeze2FAControls(False)
                End Sub)
        End Try
    End Sub

#End Region

End Class
