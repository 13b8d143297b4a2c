''' <summary>
''' Lets the user start and stop the signal server on a chosen port, and keeps the buttons and port
''' box in step with the connection state. ShowForm loads the saved port and auto-start flag, then
''' either disables both buttons because the signal DLL file is missing or sets the controls from
''' the live connection. The start and stop handlers call mGeneral, then write the port and
''' auto-start choice back to systemSettings. Errors are logged, not raised.
''' </summary>
Public Class frmSignalBroadcaster


    Public Sub ShowForm(ByVal owner As IWin32Window)

        ' When the signal server is disabled, nothing is loaded and the form is not shown.
        If mGeneral.EnableSignalServer = True Then
            Me.txtPort.Text = mGeneral.systemSettings.SignalPort
            Me.chkAutoStart.Checked = mGeneral.systemSettings.SignalAutoStart

            If Not IO.File.Exists(mGeneral.SignalDllPath) Then
                Me.btnStart.Enabled = False
                Me.btnStop.Enabled = False
                mGeneral.SetNote(Me.lblNote, "Signal DLL was not found, please contact support@vendor.example in order to get it.", False)
            Else
                ManageConnectionUI(mGeneral.IsSignalConnected())
                mGeneral.HideNoteLabel(Me.lblNote)
            End If

            ' Launch the form
            If Me.Visible = False Then
                ' An already visible form only has its controls refreshed.
                Me.Show(owner)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exactly one of Start and Stop is enabled, and the port can be edited only while
    ''' disconnected.
    ''' </summary>
    Public Sub ManageConnectionUI(ByVal isConnected As Boolean)

        If isConnected Then
            Me.btnStart.Enabled = False
            Me.txtPort.ReadOnly = True
            Me.btnStop.Enabled = True
            Me.txtPort.BackColor = SystemColors.SuccessBackcolor
        Else
            Me.btnStart.Enabled = True
            Me.txtPort.ReadOnly = False
            Me.btnStop.Enabled = False
            Me.txtPort.BackColor = SystemColors.FailureBackcolor
        End If

    End Sub

    Private Sub txtPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPort.KeyPress
        mGeneral.DontAllowLettersOnTextKeyPress(Me.txtPort, sender, e)
    End Sub

    Private Sub btnClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Me.Close()
    End Sub

    Private Sub btnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(Me.lblNote)
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click

        Try
            ' Non-numeric text, such as an empty box, returns without starting or saving settings.
            If Not IsNumeric(Me.txtPort.Text) Then Exit Sub

            ' Val followed by CStr passes the numeric form, so " 8080" becomes "8080".
            mGeneral.StartSignalServer(CStr(Val(Me.txtPort.Text)))
            ' Settings are saved only if the start call did not throw.
            SetCurrentSettings()

        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click

        Try
            mGeneral.StopSignalServer()
            ManageConnectionUI(mGeneral.IsSignalConnected())
            SetCurrentSettings()

        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub SetCurrentSettings()

        ' The raw box text is stored, not the value produced by Val.
        mGeneral.systemSettings.SignalPort = Me.txtPort.Text
        mGeneral.systemSettings.SignalAutoStart = Me.chkAutoStart.Checked

    End Sub

End Class
