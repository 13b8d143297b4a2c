' Lets the user pick users, a date range and options, then asks the server for an open or closed
' market order history report. ShowForm restores the last-used range and demo flag from the shared
' lastReported values, records which report kind to request and shows the form. The request click
' checks that users are selected, cuts the dates to whole seconds, sends the request with this
' form as its last argument, freezes the request button and saves its inputs for the next
' ShowForm. The picker popup handlers keep the time of day when a date is picked.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Public Class frmMarketOrderHistoryReport
    Public globalIsOpenHistory As Boolean

    ''' <summary>
    ''' Time of day saved when either picker's popup opens and put back when it closes; both pickers
    ''' share it, so each open overwrites it.
    ''' </summary>
    Dim LastSelectedTimeSpan As TimeSpan
    Public ReportDropDownObj As ReportCheckedDropDownList

    ''' <summary>
    ''' Sets the report kind before the form is shown, so the request handler later picks the
    ''' matching server call.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window, isOpenHistory As Boolean)

        TPTrxFromTime.Value = lastReportedFromDate
        TPTrxToTime.Value = lastReportedToDate
        chkWithDemo.Checked = lastReportedWithDemo

        globalIsOpenHistory = isOpenHistory

        DisableEnablePickers()

        If Not Me.Visible Then Me.Show(owner)

    End Sub

    ''' <summary>
    ''' A checked "from beginning" or "til now" box disables its picker, because the request then
    ''' sends Date.MinValue or Date.MaxValue in place of that picker's value.
    ''' </summary>
    Private Sub DisableEnablePickers()
        TPTrxFromTime.Enabled = Not chkFromBeginning.Checked
        TPTrxToTime.Enabled = Not chkTilNow.Checked
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Only the request button is toggled; freezing it after a request blocks repeat requests until
    ''' this is called with False.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click

        ' With no users selected, a note is shown and nothing is sent.
        If ReportDropDownObj?.usersList.Count = 0 Then
            mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
            Exit Sub
        End If


        ' Rebuilding the Date drops fractions of a second, e.g. 10:15:30.750 becomes 10:15:30.
        Dim lastFromDate As Date = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, TPTrxFromTime.Value.Hour, TPTrxFromTime.Value.Minute, TPTrxFromTime.Value.Second)
        Dim lasttoDate As Date = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, TPTrxToTime.Value.Hour, TPTrxToTime.Value.Minute, TPTrxToTime.Value.Second)

        FrmReports.SaveLayout()

        If globalIsOpenHistory Then
            ' IIf yields Object, so the chosen bound reaches the call as an Object holding a Date.
            mServer.RequestGetOpenMarketHistoryReport(ReportDropDownObj?.usersList, IIf(chkFromBeginning.Checked, Date.MinValue, lastFromDate), IIf(chkTilNow.Checked, Date.MaxValue, lasttoDate), chkWithDemo.Checked, chkIgnoreSamePrice.Checked, Me)
        Else
            mServer.RequestGetCloseMarketHistoryReport(ReportDropDownObj?.usersList, IIf(chkFromBeginning.Checked, Date.MinValue, lastFromDate), IIf(chkTilNow.Checked, Date.MaxValue, lasttoDate), chkWithDemo.Checked, chkIgnoreSamePrice.Checked, Me)
        End If


        mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.GeneratingReport, True)
        FreezeUnFreezeControls(True)

        ' The saved range is the picker values even when open-ended bounds were sent, so ShowForm
        ' restores the pickers, not MinValue or MaxValue.
        lastReportedIds = New List(Of Long)(ReportDropDownObj?.usersList)
        lastReportedWithDemo = chkWithDemo.Checked
        lastReportedFromDate = lastFromDate
        lastReportedToDate = lasttoDate
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        DisableEnablePickers()
    End Sub

    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        LastSelectedTimeSpan = TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Example: the time is 14:30:00 when the popup opens and the user picks 5 March; on close
        ' the value becomes 5 March 14:30:00.
        TPTrxToTime.Value = New Date(TPTrxToTime.Value.Year, TPTrxToTime.Value.Month, TPTrxToTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        LastSelectedTimeSpan = TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        TPTrxFromTime.Value = New Date(TPTrxFromTime.Value.Year, TPTrxFromTime.Value.Month, TPTrxFromTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ReportDropDownObj stays Nothing until Load runs, which is why the request handler reads
        ' it with ?.
        ReportDropDownObj = New ReportCheckedDropDownList(DropDownRequiredUsers, True)
        ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' If systemSettings is Nothing, the toggle starts off.
        ToggleMultiUser.Value = If(systemSettings?.isMultiReport, False)
    End Sub

    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            ' The setting is written back only while the form is visible.
            If Visible Then
                systemSettings.isMultiReport = ToggleMultiUser.Value
            End If
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
