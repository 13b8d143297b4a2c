''' <summary>
''' Lets the user pick a date range and request one of three reports for a user from the server:
''' history, closed summary or account statement. ShowForm must run first, because it stores
''' requiredType and requiredUserId, and BtnRequestReport_Click later reads them to choose which
''' server request to send. The pickers start from the shared last-reported dates in mGeneral, and
''' each request writes its range back there. After a request the request button is disabled through
''' FreezeUnFreezeControls, and nothing in this class passes False to enable it again. The popup
''' handlers keep a picker's time of day when a new calendar day is chosen.
''' </summary>
Public Class frmSpecificPeriod
    Public requiredType As General.SpecificPeriodType_Enum
    Public requiredUserId As Long
    ''' <summary>
    ''' Shared by both pickers: each Closed handler applies whatever time the most recent Opened
    ''' handler stored.
    ''' </summary>
    Dim LastSelectedTimeSpan As TimeSpan
    ''' <summary>
    ''' Calling this on a form that is already open just refreshes the range, the stored type and
    ''' user, and the title, because Show is skipped when visible.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window, userId As Long, reqtype As General.SpecificPeriodType_Enum)
        Dim nodeName As String = mGeneral.GetUserNodeName(userId, False, True)
        Me.TPTrxFromTime.Value = mGeneral.lastReportedFromDate
        Me.TPTrxToTime.Value = mGeneral.lastReportedToDate
        requiredType = reqtype
        requiredUserId = userId
        ' If reqtype matches none of the three cases, the title keeps its previous text.
        If reqtype = General.SpecificPeriodType_Enum.History Then
            Me.Text = My.Resources.GeneralStrings.History + " (" & nodeName & ")"
        ElseIf reqtype = General.SpecificPeriodType_Enum.ClosedSummary Then
            Me.Text = My.Resources.GeneralStrings.ClosedSummary + " (" & nodeName & ")"
        ElseIf reqtype = General.SpecificPeriodType_Enum.Statement Then
            ' A statement covering checked client nodes is titled as multi-node instead of naming
            ' the single user's node.
            If mGeneral.GetCheckedClientsNodes().Count > 0 Then
                Me.Text = My.Resources.GeneralStrings.AccountStatement + " (" + My.Resources.GeneralStrings.MultiNodes & ")"
            Else
                Me.Text = My.Resources.GeneralStrings.AccountStatement + " (" & nodeName & ")"
            End If

        End If
        If Not Me.Visible Then
            Me.Show(owner)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        Me.btnRequestReport.Enabled = Not Freeze
    End Sub
    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click
        ' Rebuilding from components drops fractions of a second, so 10:15:30.750 becomes
        ' 10:15:30, and the result has Unspecified kind.
        Dim FromDateTime As New DateTime(Me.TPTrxFromTime.Value.Year, Me.TPTrxFromTime.Value.Month, Me.TPTrxFromTime.Value.Day, Me.TPTrxFromTime.Value.Hour, Me.TPTrxFromTime.Value.Minute, Me.TPTrxFromTime.Value.Second)
        Dim ToDateTime As New DateTime(Me.TPTrxToTime.Value.Year, Me.TPTrxToTime.Value.Month, Me.TPTrxToTime.Value.Day, Me.TPTrxToTime.Value.Hour, Me.TPTrxToTime.Value.Minute, Me.TPTrxToTime.Value.Second)
        If requiredType = General.SpecificPeriodType_Enum.History Then
            ' A checked box replaces its bound with DateTime.MinValue or MaxValue, making that end
            ' open. IIf returns Object and evaluates both branches, hence CDate.
            mServer.RequestGetHistory(requiredUserId, CDate(IIf(Me.chkFromBeginning.Checked, DateTime.MinValue, FromDateTime)), CDate(IIf(Me.chkTilNow.Checked, DateTime.MaxValue, ToDateTime)), Me)
            ' The history form's menu is switched to the specific-period item only after the
            ' request has been sent.
            My.Forms.FrmHistory.UncheckAllItems()
            My.Forms.FrmHistory.RadMenuItemSpecificPeriod.IsChecked = True
            FreezeUnFreezeControls(True)
        ElseIf requiredType = General.SpecificPeriodType_Enum.ClosedSummary Then
            mServer.RequestGetClosedSummary(requiredUserId, CDate(IIf(Me.chkFromBeginning.Checked, DateTime.MinValue, FromDateTime)), CDate(IIf(Me.chkTilNow.Checked, DateTime.MaxValue, ToDateTime)), General.Periods_Enum.SpeceifecPeriod, Me)
            My.Forms.frmClosedSummary.UncheckAllItems()
            My.Forms.frmClosedSummary.RadMenuItemSpecificPeriod.IsChecked = True
            FreezeUnFreezeControls(True)
        ElseIf requiredType = General.SpecificPeriodType_Enum.Statement Then
            ' The statement path updates no other form's menu; it only freezes the button.
            mServer.RequestGetStatementForAllUsersInside(requiredUserId, CDate(IIf(Me.chkFromBeginning.Checked, DateTime.MinValue, FromDateTime)), CDate(IIf(Me.chkTilNow.Checked, DateTime.MaxValue, ToDateTime)), Me)
            FreezeUnFreezeControls(True)
        End If
        ' The picked values are saved even when a check box overrode them, so the next ShowForm
        ' restores the pickers rather than MinValue or MaxValue.
        mGeneral.lastReportedFromDate = FromDateTime
        mGeneral.lastReportedToDate = ToDateTime
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub
    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub
    ''' <summary>
    ''' A picker is disabled while its check box is on, since the request then ignores its value.
    ''' </summary>
    Private Sub DisableEnablePickers()
        Me.TPTrxFromTime.Enabled = Not Me.chkFromBeginning.Checked
        Me.TPTrxToTime.Enabled = Not Me.chkTilNow.Checked
    End Sub
    Private Sub TPTrxToTime_Opened(sender As System.Object, e As System.EventArgs) Handles TPTrxToTime.Opened
        ' Save the highlighted timeSpan.
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub
    ''' <summary>
    ''' For example, if the popup opened at 14:30:00 and a different day is clicked, the result is
    ''' that day at 14:30:00. Milliseconds from the saved span are not carried over.
    ''' </summary>
    Private Sub TPTrxToTime_Closed(sender As System.Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' At this point, the datetime picker still holds the highlighted day,
        ' consequently, we need to apply the time we previously saved to the newly selected date
        TPTrxToTime.Value = New DateTime(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub
    Private Sub TPTrxFromTime_Opened(sender As System.Object, e As System.EventArgs) Handles TPTrxFromTime.Opened
        ' Save the highlighted timeSpan.
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub
    ''' <summary>
    ''' Same restoration as for the To picker, using the time saved when this popup opened.
    ''' </summary>
    Private Sub TPTrxFromTime_Closed(sender As System.Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        ' At this point, the datetime picker still holds the highlighted day,
        ' consequently, we need to apply the time we previously saved to the newly selected date
        TPTrxFromTime.Value = New DateTime(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

End Class
