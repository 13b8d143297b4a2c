''' <summary>
''' Shows a disconnection notice that counts down from 20 and then exits the application as if OK
''' were pressed. A one-second timer decrements Counter and refreshes the message; OK, by hand or at
''' zero, hides, saves and exits.
''' </summary>
Public Class frmSessionDisconnected
    Private WithEvents Timer As System.Windows.Forms.Timer
    Public Counter As Integer
    Public Overloads Sub ShowForm(owner As IWin32Window)
        Counter = 20
        Text = "Session Disconnected"
        SetMessage()
        ' A timer from an earlier showing is disposed so only one countdown runs.
        If Timer IsNot Nothing Then Timer.Dispose()
        Timer = New System.Windows.Forms.Timer()
        Timer.Interval = 1000
        Timer.Start()
        btnOk.Text = My.Resources.GeneralStrings.OK
        If Not Visible Then Show(owner)
    End Sub
    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer.Tick
        ' Starting at 20, it takes 20 ticks to reach zero and a 21st to click OK, about 21
        ' seconds.
        If Counter = 0 Then
            Timer.Dispose()
            Timer = Nothing
            btnOk.PerformClick()
        Else
            Counter -= 1
            SetMessage()
        End If

    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Hide()
        SaveBeforeExit()
        ExitApplication()
    End Sub

    Private Sub frmSessionDisconnected_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Timer IsNot Nothing Then Timer.Dispose()
        Timer = Nothing
    End Sub

    Private Sub SetMessage()
        txtMessage.Text = String.Format("Your session has been disconnected, press ok to exit application.{0}Or it will be closed automatically after ({1}) seconds", vbCrLf, Counter)
    End Sub
End Class
