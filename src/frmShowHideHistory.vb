''' <summary>
''' Lets a permitted user pick a date/time range for one user and ask the server to show or hide
''' that user's history transactions within it. ShowForm checks permission, resets both pickers to
''' today's full day, stores the user id and shows the form. Submit sends the range, passing
''' Date.MinValue or Date.MaxValue for open-ended ends, then disables itself until
''' FreezeUnFreezeControls(False) is called. Each picker's Opened and Closed handlers share
''' LastSelectedTimeSpan, so choosing a date in the popup keeps the earlier time of day.
''' </summary>
Public Class frmShowHideHistory

    Public requiredType As General.SpecificPeriodType_Enum

    Public requiredUserId As Long


    Dim LastSelectedTimeSpan As TimeSpan
    Public Sub ShowForm(userId As Long)

        ' A missing policy counts as denied, and the form is then neither filled nor shown.
        If loggedDealerGenericPolicy Is Nothing OrElse Not loggedDealerGenericPolicy.CanShowHideHistoryTransactions Then
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePermession)
            Exit Sub
        End If

        mGeneral.GetUserNodeName(userId, False, True)

        ' The default range is the whole of AppNow's day, 00:00:00 to 23:59:59.
        TPTrxFromTime.Value = New Date(AppNow.Year, AppNow.Month, AppNow.Day, 0, 0, 0)
        TPTrxToTime.Value = New Date(AppNow.Year, AppNow.Month, AppNow.Day, 23, 59, 59)


        requiredUserId = userId

        ' The caption is only changed for users found in usersDictionary.
        If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(userId) Then
            Me.Text = My.Resources.GeneralStrings.ShowHideHistoryTransactions & " " & mGeneral.GetUserNodeName(userId, True, True)
        End If

        ' The checkboxes keep their state between calls, so the pickers are re-synced here.
        DisableEnablePickers()


        ' On a form that is already visible, this call only refreshes its values.
        If Not Me.Visible Then
            Me.Show(My.Forms.frmMDI)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(Me.lblNote)
    End Sub


    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnSubmit.Enabled = Not Freeze
    End Sub


    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        'Fix date only does not contain time nor unspecified kind so force it
        Dim trxFromDT As New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim trxToDT As New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        ' A ticked checkbox overrides its picker with an open-ended bound. optShow.IsChecked
        ' chooses between show (True) and hide.
        mServer.RequestUpdateHistoryVisibility(requiredUserId, IIf(chkFromBeginning.Checked, Date.MinValue, trxFromDT), IIf(chkTilNow.Checked, Date.MaxValue, trxToDT), optShow.IsChecked, Me)

        FreezeUnFreezeControls(True)

    End Sub


    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Restores the time captured on open. For example, if the popup opened at 23:59:59 and the
        ' 5th is chosen, the value becomes the 5th at 23:59:59.
        TPTrxToTime.Value = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub
End Class
