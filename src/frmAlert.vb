' Shows a session-expired alert whose OK button counts down and then clicks itself, which calls
' SetConnectionInterface(False) with the session-expired text. ShowForm stores the caller form,
' sets the texts and starts a fresh one-second timer; each tick decrements Counter and relabels
' the button; closing disposes the timer. Relogin makes the same call, then, when systemSettings
' exists, reconnects the caller form with the decrypted stored credentials.
Imports System.ComponentModel

Public Class frmAlert
    Private WithEvents Timer As Timer

    Public Counter As Integer
    Public CallerForm As Form

    Public Sub ShowForm(ByVal owner As IWin32Window, ByVal message As String, ByVal title As String, ByVal localCallerForm As Form)
        Me.CallerForm = localCallerForm
        Me.txtMessage.Text = message
        Me.Text = title
        Counter = 20
        ' Disposing any earlier timer means a repeated ShowForm call restarts the countdown
        ' instead of running two timers at once.
        If Timer IsNot Nothing Then Timer.Dispose()
        Timer = New Timer
        Timer.Interval = 1000
        Timer.Start()
        btnOk.Text = My.Resources.GeneralStrings.OK
        If Visible = False Then Me.Show(owner)
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Starting from 20, ticks relabel the button 19 down to 0, and the twenty-first tick
        ' clicks OK, about 21 seconds after ShowForm.
        If (Counter = 0) Then
            Timer.Dispose()
            Timer = Nothing
            btnOk.PerformClick()
        Else
            Counter -= 1
            btnOk.Text = My.Resources.GeneralStrings.OK + " (" & Counter & ")"
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpired)
    End Sub

    Private Sub btnRelogin_Click(sender As Object, e As EventArgs) Handles btnRelogin.Click
        If systemSettings IsNot Nothing Then
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpired)
            RequestConnectSystem(Me.CallerForm, Encryption.decryptString(systemSettings.un), Encryption.decryptString(systemSettings.pw))
        Else
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpired)
        End If
    End Sub

    Private Sub frmAlert_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If Me.Timer IsNot Nothing Then Me.Timer.Dispose()
        Me.Timer = Nothing
    End Sub
End Class
