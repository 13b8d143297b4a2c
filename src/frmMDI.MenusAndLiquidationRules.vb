' Connects the main MDI window's ribbon buttons, reports panel and start menu to the forms they
' open, and holds the checks that fire liquidation rules for the selected account. Many reports
' can be reached from both the reports panel and the start menu through separate handlers that do
' the same thing, and detailed or net variants of a report share one form, told apart by a shared
' flag set just before the form is shown. CheckLiquidity compares a reached value against a rule,
' disables the rule that fired, and either disables all rules or enables the next one through
' ActivateNextRule. It then hands the positions to a background thread to prepare close or new
' market forms. SetCockpitImage and SetSignalStatus keep two toggle buttons in step with that
' state, and those buttons accept a change only when code has set a one-shot permission flag
' first. The file also handles locking, finishing a downloaded update and switching the interface
' language.
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Threading
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class frmMDI
    Inherits RadRibbonForm
    Implements IMessageFilter


#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Region "frmMDI Declaration"

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemJournalReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemJournalReport.Click
        ' The start menu has its own handler that opens this same journal report.
        frmJournalReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemCreditLoansReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemCreditLoansReport.Click
        frmCreditLoansReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemTradeBookReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemTradeBookReport.Click
        frmTradeBookReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemTransactionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemTransactionsReport.Click
        frmTransactionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemDetailedOpenPositions_Click(sender As Object, e As EventArgs) Handles RadMenuItemDetailedOpenPositions.Click
        ' Detailed and net open positions share one report form; only this shared flag tells them
        ' apart. It is written before ShowForm so it is already in place when the form opens, and
        ' every entry path, including the start menu ones, sets it.
        IsNetOpenPositions = False
        frmOpenPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemNetOpenPositions_Click(sender As Object, e As EventArgs) Handles RadMenuItemNetOpenPositions.Click
        ' True selects the net view of the same open positions form that the detailed handler
        ' opens with False.
        IsNetOpenPositions = True
        frmOpenPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemDetailedOpenHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemDetailedOpenHistoryReport.Click
        ' Same pattern as open positions: one history form, with the detailed or net view chosen
        ' by this flag, set before the form is shown.
        IsNetOpenHistory = False
        frmOpenHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemNetOpenHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemNetOpenHistoryReport.Click
        ' Net view of the open history form; the matching start menu item sets the same flag the
        ' same way.
        IsNetOpenHistory = True
        frmOpenHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemDetailedClosedPositionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemDetailedClosedPositionsReport.Click
        ' Closed positions follow the same pattern, with IsNetClosedPositions False giving the
        ' detailed view.
        IsNetClosedPositions = False
        frmClosedPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemNetClosedPositionsReports_Click(sender As Object, e As EventArgs) Handles RadMenuItemNetClosedPositionsReports.Click
        ' Net closed positions; the start menu's copy of this handler sets the same flag to True
        ' as well.
        IsNetClosedPositions = True
        frmClosedPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemOrdersReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemOrdersReport.Click
        frmOrdersReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemLoginHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemLoginHistoryReport.Click
        frmLoginHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' The market order history report, as the reports panel opens it; the start menu item does
    ''' the same.
    ''' </summary>
    Private Sub RadMenuItemOpenMarketHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemOpenMarketHistory.Click, RadMenuItemStartMenuOpenMarketHistory.Click
        ' The boolean argument is the only difference from the handler below, which opens the same
        ' history form with False.
        frmMarketOrderHistoryReport.ShowForm(Me, True)
    End Sub

    ''' <summary>
    ''' Opens the market order history form with False instead of True; the reports panel item and
    ''' the start menu item share this handler, as they do for the True case above.
    ''' </summary>
    Private Sub RadMenuItemCloseMarketHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseMarketHistory.Click, RadMenuItemStartMenuCloseMarketHistory.Click
        frmMarketOrderHistoryReport.ShowForm(Me, False)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnElementOptions_Click(sender As Object, e As EventArgs) Handles btnElementOptions.Click
        ' The ribbon Options button, the title bar Options button and the start menu Options item
        ' all open this same form.
        frmOptions.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnElementSpacestationSettings_Click(sender As Object, e As EventArgs) Handles btnElementSpacestationSettings.Click
        frmSpacestationSettings.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Reset the default coordinates when the form gets maximized
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMDI_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize fires for every size change, so the coordinates are reset each time it fires
        ' while the window is maximized, and never in the normal or minimized state.
        If Me.WindowState = FormWindowState.Maximized Then
            SetDefaultCoordinates()
        End If
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnElementAbout_Click(sender As Object, e As EventArgs) Handles btnElementAbout.Click
        frmAbout.ShowForm(Me)
    End Sub

    'Landing: Start Event Forms Methods
    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTitleTakeOff_Click(sender As Object, e As EventArgs) Handles btnTitleTakeOff.Click
        ' Take off from the title bar and from the start menu both open the login form with an
        ' empty string.
        frmLogin.ShowForm("")
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTitleLand_Click(sender As Object, e As EventArgs) Handles btnTitleLand.Click
        ' The disconnect request is made before the interface is switched to its disconnected
        ' state, and the empty string means no message is passed along with that switch.
        mServer.RequestDisconnectSystem(Me)
        SetConnectionInterface(False, "")
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTitleOptions_Click(sender As Object, e As EventArgs) Handles btnTitleOptions.Click
        ' Same options form as the ribbon and start menu entries.
        frmOptions.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTitleAbout_Click(sender As Object, e As EventArgs) Handles btnTitleAbout.Click
        ' Same about form as the ribbon About button.
        frmAbout.ShowForm(Me)
    End Sub


    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StartMenuTakeOff_Click(sender As Object, e As EventArgs) Handles StartMenuTakeOff.Click
        ' Same as the title bar take off button.
        frmLogin.ShowForm("")
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StartMenuLand_Click(sender As Object, e As EventArgs) Handles StartMenuLand.Click
        ' Same sequence as the title bar land button: request the disconnect, then switch the
        ' interface with no message.
        mServer.RequestDisconnectSystem(Me)
        SetConnectionInterface(False, "")
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StartMenuOptions_Click(sender As Object, e As EventArgs) Handles StartMenuOptions.Click
        frmOptions.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StartMenuExit_Click(sender As Object, e As EventArgs) Handles StartMenuExit.Click
        ' Closing this form goes through its normal closing events, so whatever runs on close runs
        ' here too.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuDetailedFinancialStanding_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuDetailedFinancialStanding.Click
        ' Financial standings follow the same shared-flag pattern: False gives the detailed view
        ' of the one standings form.
        IsNetFinancialStanding = False
        frmFinancialStandingsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuFinancialStandingHistory_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuFinancialStandingHistory.Click
        ' The history report has no detailed or net variant, so no flag is set before it opens.
        frmFinancialStandingsHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuNetFinancialStanding_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuNetFinancialStanding.Click
        ' Net view of the same standings form opened by the detailed handler.
        IsNetFinancialStanding = True
        frmFinancialStandingsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuUsersDetailsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuUsersDetailsReport.Click
        ' Users details report is reached only from the start menu in this file.
        frmUsersDetailsReport.ShowForm(Me)
    End Sub
    'Settings: End Event Forms Methods

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuMoneyTransactionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuMoneyTransactionsReport.Click
        ' Money transactions report, reached from the start menu.
        frmMoneyTransactionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuCashRequestsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuCashRequestsReport.Click
        ' Cash requests report, reached from the start menu.
        frmCashRequestsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuJournalReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuJournalReport.Click
        ' Start menu twin of the reports panel journal handler.
        frmJournalReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuCreditLoansReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuCreditLoansReport.Click
        frmCreditLoansReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuTradeBookReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuTradeBookReport.Click
        frmTradeBookReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuTransactionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuTransactionsReport.Click
        frmTransactionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuDetailedOpenPositions_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuDetailedOpenPositions.Click
        ' Start menu twin of the detailed open positions handler; it must set the flag too,
        ' because the form is shared.
        IsNetOpenPositions = False
        frmOpenPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuNetOpenPositions_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuNetOpenPositions.Click
        ' Start menu twin of the net open positions handler.
        IsNetOpenPositions = True
        frmOpenPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuDetailedOpenHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuDetailedOpenHistoryReport.Click
        ' Start menu twin of the detailed open history handler.
        IsNetOpenHistory = False
        frmOpenHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuNetOpenHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuNetOpenHistoryReport.Click
        IsNetOpenHistory = True
        frmOpenHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuDetailedClosedPositionsReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuDetailedClosedPositionsReport.Click
        ' Start menu twin of the detailed closed positions handler.
        IsNetClosedPositions = False
        frmClosedPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuNetClosedPositionsReports_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuNetClosedPositionsReports.Click
        ' Start menu twin of the net closed positions handler.
        IsNetClosedPositions = True
        frmClosedPositionsReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuOrdersReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuOrdersReport.Click
        frmOrdersReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RadMenuItemStartMenuLoginHistoryReport_Click(sender As Object, e As EventArgs) Handles RadMenuItemStartMenuLoginHistoryReport.Click
        frmLoginHistoryReport.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' Event First form method
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub StartMenuReports_DropDownOpened(sender As Object, e As EventArgs) Handles StartMenuReports.DropDownOpened
        ' The sender is the start menu Reports item whose drop down just opened.
        Dim control As RadMenuItem = TryCast(sender, RadMenuItem)
        ' Clearing the minimum size lets the drop down shrink to its content before it is
        ' repositioned.
        control.DropDown.MinimumSize = New Size(0, 0)
        ' The horizontal position is kept and the top edge is moved to the mouse's current
        ' vertical screen position. For example, a drop down at (200, 90) opened with the mouse at
        ' y = 340 moves to (200, 340).
        control.DropDown.Location = New Point(control.DropDown.Location.X, MousePosition.Y)

        ' This stored point is what DropDown_LocationChanged pulls the drop down back to whenever
        ' something else moves it.
        reportsDropDownLocation = control.DropDown.Location

        ' Removing before adding keeps exactly one subscription however many times the menu opens;
        ' RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler control.DropDown.LocationChanged, AddressOf DropDown_LocationChanged
        AddHandler control.DropDown.LocationChanged, AddressOf DropDown_LocationChanged

    End Sub

    ''' <summary>
    ''' Method to replace droping form in 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DropDown_LocationChanged(sender As Object, e As EventArgs)
        ' The sender is the reports drop down whose LocationChanged subscription was added when
        ' the menu opened.
        Dim DropDown As RadDropDownMenu = TryCast(sender, RadDropDownMenu)
        ' The write only happens when the location differs, so the LocationChanged raised by this
        ' write finds the locations equal on its next call and the handler stops there instead of
        ' looping.
        If DropDown.Location <> reportsDropDownLocation Then
            DropDown.Location = reportsDropDownLocation
        End If
    End Sub

    ''' <summary>
    ''' Timer event to check the session 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerSessionChecker_Tick(sender As Object, e As EventArgs) Handles TimerSessionChecker.Tick
        ' Any exception from the session check or the collection is logged and not rethrown, so
        ' one failing tick does not escape the timer handler and later ticks still run.
        Try
            ' Each tick first asks the server to check the session, then runs CollectGarbage.
            mServer.RequestCheckSession(Me)
            CollectGarbage()
        Catch ex As Exception
            AddLog("Exception on TimerSessionChecker_Tick", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub btnElementNewChartWindow_Click(sender As Object, e As EventArgs) Handles btnElementNewChartWindow.Click
        ' False opens a regular chart window; the FS chart button below passes True after its
        ' checks.
        NewChartWindow(False, "")
    End Sub

    Private Sub btnElementNewFSChartWindow_Click(sender As Object, e As EventArgs) Handles btnElementNewFSChartWindow.Click
        ' A missing user object or a UserId of 0 both count as no account selected, and the FS
        ' chart is refused.
        If vSelectedUser Is Nothing OrElse vSelectedUser.UserId = 0 Then
            ' Not allow to open FS Chart when not selecting account
            ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
            Exit Sub
        End If
        ' With systemSettings Nothing, the null-propagated comparison yields Nothing, which If
        ' treats as false, so this check does not block in that case; it blocks only when the
        ' setting is actually False.
        If systemSettings?.EnableFSCharting = False Then
            ShowGeneralMessage(My.Resources.GeneralStrings.InOrderToOpenFSChart)
            Exit Sub
        End If
        ' Counts the FS chart records belonging to the selected user. Zero stops here, while a
        ' Nothing list makes the comparison Nothing, which If treats as false, so that case does
        ' not stop.
        If (FSChartRecordsList?.Where(Function(x) x.UserId = vSelectedUser?.UserId).Count() = 0) Then
            ShowGeneralMessage(My.Resources.GeneralStrings.NoFsRecordsForThisUser)
            Exit Sub
        End If
        ' Reached only after all three checks pass in order: account selected, FS charting
        ' enabled, records present for that user.
        NewChartWindow(True, "")
    End Sub

    Private Sub btnElementLockSystem_Click(sender As Object, e As EventArgs) Handles btnElementLockSystem.Click
        ' The ribbon lock button and any other caller share ShowLock, which decides what happens
        ' after the lock form returns.
        ShowLock(Me)
    End Sub

    ''' <summary>
    ''' Shows the lock form and then acts on the shared lockDialogResult. Cancel and Abort both end
    ''' the session after clearing the saved credentials, and differ only in the message shown. Any
    ''' other result leaves the session connected.
    ''' </summary>
    Public Sub ShowLock(ByVal owner As IWin32Window)
        frmLock.ShowForm(owner)
        ' The lock flag is reset as soon as ShowForm returns, whichever result follows.
        systemIsLocked = False
        ' lockDialogResult is read right after ShowForm returns, so its value at that point
        ' decides whether the session ends.
        If lockDialogResult = DialogResult.Cancel Then
            If systemSettings IsNot Nothing Then
                ' Saved credentials are cleared before the disconnect, so they are already gone
                ' when the interface switches to disconnected.
                systemSettings.un = ""
                systemSettings.pw = ""
            End If
            mServer.RequestDisconnectSystem(Me)
            ' The message shown for Cancel combines the land reason with a note that the saved
            ' username and password were cleared.
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpiredDueToLand + vbCrLf + My.Resources.GeneralStrings.SavedUsernamePasswordCleared)
        ElseIf lockDialogResult = DialogResult.Abort Then
            If systemSettings IsNot Nothing Then
                systemSettings.un = ""
                systemSettings.pw = ""
            End If
            mServer.RequestDisconnectSystem(Me)
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionExpiredInvalidAttempts + vbCrLf + My.Resources.GeneralStrings.SavedUsernamePasswordCleared)
        End If
    End Sub

    Private Sub newVersionDownloader_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles newVersionDownloader.DownloadFileCompleted
        ' A cancelled or failed download is logged and nothing is renamed, so the final setup or
        ' executable path is never filled from an incomplete download.
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            AddLog("Update download did not complete", General.LogType_Enum._Error, e.Error)
            Exit Sub
        End If
        ' The downloaded file is renamed from its download path to the path it will be run from,
        ' choosing the setup or the executable pair by isFullSetup.
        If isFullSetup Then
            RenameFile(FakeSetupPath, SetupPath)
        Else
            RenameFile(FakeNewExePath, NewExePath)
        End If

        ' A forced update gets an OK-only box, so the only button offered leads to installing;
        ' otherwise the user can answer Yes or No.
        Dim currentButtons As MessageBoxButtons = CType(IIf(isForceUpdate, MessageBoxButtons.OK, MessageBoxButtons.YesNo), MessageBoxButtons)
        Dim dr = mGeneral.Message(My.Resources.GeneralStrings.NewVersionAvailable + " (v" & SelectedBroker.DesktopVersion & ")." + vbCrLf + My.Resources.GeneralStrings.DoYouWantToInstallNow, My.Resources.GeneralStrings.NewVersionAvailable, currentButtons, RadMessageIcon.Info)
        ' Yes covers the optional case and OK covers the forced case; any other answer leaves the
        ' renamed file in place and does nothing more.
        If dr = DialogResult.Yes Or dr = DialogResult.OK Then
            If isFullSetup Then ''IsDesktop
                Try
                    ' The setup process is started before ExitApplication, so the setup is already
                    ' running when this application exits.
                    StartProcess(SetupPath)
                    ExitApplication()
                Catch ex As Exception
                    AddLog("Exception on starting update setup", General.LogType_Enum._Error, ex)
                    ' If starting the setup or exiting throws, the renamed setup file is deleted
                    ' after the error is logged.
                    IO.File.Delete(SetupPath)
                End Try
            Else ''IsWeb
                Try
                    ' For the executable path, the running executable is replaced instead of a
                    ' setup being run.
                    ReplaceRunningExe()
                Catch ex As Exception
                    AddLog("Exception on replacing running executable", General.LogType_Enum._Error, ex)
                    ' If the replacement throws, the new executable file is deleted after the
                    ' error is logged.
                    IO.File.Delete(NewExePath)
                End Try
            End If
        End If
    End Sub

    Private Sub newVersionDownloader_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles newVersionDownloader.DownloadProgressChanged
        ' Each progress event overwrites the general message with the current percentage, for
        ' example "… 45%".
        ShowGeneralMessage(My.Resources.GeneralStrings.DownloadProgress & " " & e.ProgressPercentage & "%")
    End Sub

    Private Sub btnElementCheckForUpdates_Click(sender As Object, e As EventArgs) Handles btnElementCheckForUpdates.Click
        ' Runs the refresh and update check on demand from the menu.
        RefreshServersAndCheckForUpdates(True)
    End Sub

    Private Sub btnElementWhatsNew_Click(sender As Object, e As EventArgs) Handles btnElementWhatsNew.Click
        ' Shows the what's new content even when it would not otherwise be shown.
        ForceShowWhatsNew()
    End Sub

    Private Sub btnElementLiquidationCockpit_Click(sender As Object, e As EventArgs) Handles btnElementLiquidationCockpit.Click
        ' Opened without an owner, unlike most forms here, which pass Me.
        frmLiquidationCockpit.ShowForm()
    End Sub

    Private Sub btnElementSignalBroadcaster_Click(sender As Object, e As EventArgs) Handles btnElementSignalBroadcaster.Click
        frmSignalBroadcaster.ShowForm(Me)
    End Sub

    Private Sub btnElementSessionMonitorCockpit_Click(sender As Object, e As EventArgs) Handles btnElementSessionMonitorCockpit.Click
        ' Also opened without an owner, like the liquidation cockpit.
        FrmSessionMonitorCockpit.ShowForm()
    End Sub

    Private Sub btnElementShortcuts_Click(sender As Object, e As EventArgs) Handles btnElementShortcuts.Click
        ' Opens the shortcuts form with this window as owner.
        frmShortcuts.ShowForm(Me)
    End Sub

    Private Sub btnElementPriroVelShortcuts_Click(sender As Object, e As EventArgs) Handles btnElementPriroVelShortcuts.Click
        ' Opens the PriroVel shortcuts form with this window as owner.
        frmPriroVelShortcuts.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' The statement of the account selected in the navigator, as its menu opens it.
    ''' </summary>
    Private Sub btnElementStatement_Click(sender As Object, e As EventArgs) Handles btnElementStatement.Click
        mGeneral.ShowStatementForm()
    End Sub

    ''' <summary>
    ''' A new mail, as the mailbox menu opens it.
    ''' </summary>
    Private Sub btnElementSendMail_Click(sender As Object, e As EventArgs) Handles btnElementSendMail.Click
        ' Starts the mail editor with empty strings, False and 0L, the same arguments for every
        ' click.
        frmMailEditor.ShowForm(Me, String.Empty, String.Empty, String.Empty, False, 0L)
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when the rule fired on this call. A fired rule is disabled, logged,
    ''' resolved as all rules off or the next rule on, and then handed to a background thread that
    ''' prepares close forms for open positions or new market forms from the net trades.
    ''' </summary>
    Public Function CheckLiquidity(ByVal rule As LiquidationRule, ByVal reachedPoint As Double) As Boolean
        Dim haveConcern As Boolean = False
        ' Nothing is checked unless the rule is enabled, the reached value is nonzero, the
        ' selected user has at least one open position and PnL is not being calculated; otherwise
        ' the result is False.
        If rule.Enabled AndAlso reachedPoint <> 0 AndAlso vSelectedUser.OpenPositionsDic.Count <> 0 AndAlso Not vSelectedUser.PnlCalculating Then
            Select Case rule.Operation
                Case General.LiquidationRuleOperation_Enum.LessThan
                    ' The comparison is strict. With Point 100, a reached value of 95 fires the
                    ' rule, while a reached value of 100 does not.
                    If reachedPoint < rule.Point Then
                        ' The rule is disabled before anything else, so a later call with a value
                        ' still under the point cannot fire it again.
                        rule.Enabled = False
                        ' The log line records the account, the rule name, the reached value, the
                        ' percentage and the direction.
                        Dim log As New LiquidationCockpitLog() With {.LogTime = AppNow, .LogText = $"Account: {vSelectedUser.AccountId} HIT: {GenerateLiquidationRuleName(rule)} / Reached Point: {reachedPoint} / Percentage: {rule.StringPercentage} / Direction: {rule.StringDirection}"}
                        AddLiquidationCockpitLog(log)
                        ' A close positions action always disables every rule, whatever
                        ' CancelAllRulesWhenApplied says.
                        If rule.Action = General.LiquidationCockpitAction_Enum.ClosePositions Then
                            DisableAllLiquidationRules()
                        Else
                            If rule.CancelAllRulesWhenApplied Then
                                DisableAllLiquidationRules()
                            Else
                                ' For other actions, the rules continue through the chain: the
                                ' rule named by NextRule is enabled.
                                ActivateNextRule(rule.NextRule)
                            End If
                        End If
                        ' This second test on the same action picks the work to hand off, after
                        ' the rule states above are settled.
                        If rule.Action = General.LiquidationCockpitAction_Enum.ClosePositions Then
                            ' The dictionary and the empty model are captured in locals before the
                            ' thread starts, and the thread then works with these references.
                            Dim openPositionsDic = vSelectedUser.OpenPositionsDic
                            Dim closedMarketForm As New CloseMarketModel With {.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)}
                            ' IsBackground lets the process exit without waiting for this thread
                            ' to finish.
                            Dim thrd = New Thread(
                            Sub()
                                mImportExportData.PrepareLiquidationCockpitCloseMarketForms(openPositionsDic, closedMarketForm)
                            End Sub) With {.IsBackground = True}
                            thrd.Start()
                        Else
                            ' Other actions build new market forms from the net trades, and the
                            ' rule itself is passed along too.
                            Dim netTradeDic = vSelectedUser.netTradeDic
                            Dim newMarketForm As New NewMarketModel With {.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)}
                            Dim thrd = New Thread(
                            Sub()
                                mImportExportData.PrepareLiquidationCockpitNewMarketForms(netTradeDic, newMarketForm, rule)
                            End Sub) With {.IsBackground = True}
                            thrd.Start()
                        End If
                        ' The result becomes True only in a branch where the rule fired, and the
                        ' sound plays on that same path.
                        haveConcern = True
                        PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                    End If
                Case General.LiquidationRuleOperation_Enum.MoreThan
                    ' Strict again. With Point 50, a reached value of 51 fires the rule, while 50
                    ' does not. The steps that follow repeat the less-than branch.
                    If reachedPoint > rule.Point Then
                        ' Disabled first, for the same reason as in the less-than branch.
                        rule.Enabled = False
                        Dim log As New LiquidationCockpitLog() With {.LogTime = AppNow, .LogText = $"Account: {vSelectedUser.AccountId} HIT: {GenerateLiquidationRuleName(rule)} / Reached Point: {reachedPoint} / Percentage: {rule.StringPercentage} / Direction: {rule.StringDirection}"}
                        AddLiquidationCockpitLog(log)
                        ' Close positions disables all rules here too.
                        If rule.Action = General.LiquidationCockpitAction_Enum.ClosePositions Then
                            DisableAllLiquidationRules()
                        Else
                            If rule.CancelAllRulesWhenApplied Then
                                DisableAllLiquidationRules()
                            Else
                                ActivateNextRule(rule.NextRule)
                            End If
                        End If
                        ' Same choice of background work as in the less-than branch.
                        If rule.Action = General.LiquidationCockpitAction_Enum.ClosePositions Then
                            Dim openPositionsDic = vSelectedUser.OpenPositionsDic
                            Dim closedMarketForm As New CloseMarketModel With {.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)}
                            Dim thrd = New Thread(
                            Sub()
                                mImportExportData.PrepareLiquidationCockpitCloseMarketForms(openPositionsDic, closedMarketForm)
                            End Sub) With {.IsBackground = True}
                            thrd.Start()
                        Else
                            Dim netTradeDic = vSelectedUser.netTradeDic
                            Dim newMarketForm As New NewMarketModel With {.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)}
                            Dim thrd = New Thread(
                            Sub()
                                mImportExportData.PrepareLiquidationCockpitNewMarketForms(netTradeDic, newMarketForm, rule)
                            End Sub) With {.IsBackground = True}
                            thrd.Start()
                        End If
                        ' Marks that a rule fired on this call.
                        haveConcern = True
                        PlaySound(General.Sounds_Enum.UpdateDealEntrySLTP)
                    End If
            End Select
        End If
        ' False when the guard failed, when the operation is neither case, or when the value did
        ' not cross the point.
        Return haveConcern
    End Function

    ''' <summary>
    ''' Enables the rule whose key matches, then refreshes the cockpit toggle. The three
    ''' dictionaries are searched in order: equity, then PnL, then margin level.
    ''' </summary>
    Public Sub ActivateNextRule(ByVal key As String)
        ' Only the first dictionary that holds the key is touched. A key found in none of them
        ' enables nothing, but the toggle is still refreshed.
        If EquityRules.ContainsKey(key) Then
            EquityRules(key).Enabled = True
        ElseIf PnlRules.ContainsKey(key) Then
            PnlRules(key).Enabled = True
        ElseIf MarginLevelRules.ContainsKey(key) Then
            MarginLevelRules(key).Enabled = True
        End If
        ' Refreshed unconditionally, so the button matches the rule states after every activation
        ' attempt.
        SetCockpitImage()
    End Sub

    ''' <summary>
    ''' Sets the liquidation cockpit toggle to checked when at least one rule across the three
    ''' dictionaries is enabled, and to unchecked when none is.
    ''' </summary>
    Public Sub SetCockpitImage()
        ' The three rule dictionaries are merged into one by key so the enabled count covers every
        ' kind of rule.
        Dim rules = EquityRules.Union(PnlRules).Union(MarginLevelRules).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        Dim enabledRules = rules.Where(Function(rule) rule.Value.Enabled).ToDictionary(Function(p) p.Key, Function(p) p.Value)
        ' For example, one enabled PnL rule and no others gives a count of 1, so the button is
        ' checked.
        If enabledRules.Count > 0 Then
            ' The button is changed only when its state differs. The permission flag is set just
            ' before the change, so the ToggleStateChanging handler lets this one change through
            ' and clears the flag, and the flag is never left set without a change to use it.
            If btnElementLiquidationCockpit.IsChecked = False Then
                canChangeLiquidatioToogle = True
                btnElementLiquidationCockpit.IsChecked = True
            End If
        Else
            ' Same guarded pattern for unchecking when no rule is enabled.
            If btnElementLiquidationCockpit.IsChecked Then
                canChangeLiquidatioToogle = True
                btnElementLiquidationCockpit.IsChecked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the signal connection state on the broadcaster toggle; on connect it also renews the
    ''' open positions subscription.
    ''' </summary>
    Public Sub SetSignalStatus(ByVal isConnected As Boolean)
        Try
            ' The body runs through InvokeIfRequired, and any exception is logged with this
            ' method's name.
            Me.InvokeIfRequired(
            Sub()
                If isConnected Then
                    ' The permission flag is set only when the state will really change, so the
                    ' ToggleStateChanging handler uses it straight away.
                    If btnElementSignalBroadcaster.IsChecked = False Then
                        canChangeSignalToogle = True
                        btnElementSignalBroadcaster.IsChecked = True
                    End If
                    ' Unsubscribing and then subscribing to the "slOpenPositions:*" pattern leaves
                    ' one subscription in place after each connect, not one per connect.
                    If redisReq IsNot Nothing Then
                        redisReq.Unsubscribe("slOpenPositions:*")
                        redisReq.Subscribe("slOpenPositions:*")
                    End If
                ElseIf btnElementSignalBroadcaster.IsChecked Then
                    canChangeSignalToogle = True
                    btnElementSignalBroadcaster.IsChecked = False
                End If
            End Sub)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A change to the cockpit toggle is allowed once per permission flag set by SetCockpitImage;
    ''' any other change, such as a user click, is cancelled.
    ''' </summary>
    Private Sub btnElementLiquidationCockpit_ToggleStateChanging(sender As Object, args As StateChangingEventArgs) Handles btnElementLiquidationCockpit.ToggleStateChanging
        If canChangeLiquidatioToogle Then
            ' The flag is cleared as the change is allowed, so a second change needs a new
            ' permission.
            canChangeLiquidatioToogle = False
        Else
            args.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same one-shot rule for the broadcaster toggle, whose permission is given by SetSignalStatus.
    ''' </summary>
    Private Sub btnElementSignalBroadcaster_ToggleStateChanging(sender As Object, args As StateChangingEventArgs) Handles btnElementSignalBroadcaster.ToggleStateChanging
        If canChangeSignalToogle Then
            canChangeSignalToogle = False
        Else
            args.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The view toggles show the applied view only: BoldSelectedView sets them while it raises
    ''' PriroVelTooglesEnabled, and a click's own change is cancelled.
    ''' </summary>
    Private Sub btnElementViews_ToggleStateChanging(sender As Object, args As StateChangingEventArgs) Handles btnElementPriroVel.ToggleStateChanging, btnElementArkSilverView.ToggleStateChanging, btnElementArkProView.ToggleStateChanging
        If Not mGeneral.PriroVelTooglesEnabled Then args.Cancel = True
    End Sub

    Private Sub btnElementChangePassword_Click(sender As Object, e As EventArgs) Handles btnElementChangePassword.Click
        ' The password change goes through a profile info request with False; no form is opened
        ' directly here.
        mServer.RequestGetProfileInfo(False, Me)
    End Sub

    ''' <summary>
    ''' Changes the interface language to Arabic after confirmation. The English handler below does
    ''' the same with a different value.
    ''' </summary>
    Private Sub RadMenuItemArabic_Click(sender As Object, e As EventArgs) Handles RadMenuItemArabic.Click
        Dim result As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.ChangingLanguageWillDeleteLayouts, My.Resources.GeneralStrings.LanguageChanging, MessageBoxButtons.YesNo, RadMessageIcon.Info)
        If result = DialogResult.Yes Then
            ' The language is stored under GeneralSection/CurrentLanguage as the enum's name.
            SaveSettingToRegistry("GeneralSection", "CurrentLanguage", General.CurrentLanguage_Enum.ar.ToString())
            languageChanged = True
            ' The layouts are deleted right after the first Yes, so they are gone even if the
            ' restart is declined.
            DeleteLayoutsStatesFoldersContents()
            ' Declining this second prompt keeps the stored language and the deleted layouts, but
            ' does not restart.
            Dim againResult As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.LanguageChangedMessage, My.Resources.GeneralStrings.LanguageChanging, MessageBoxButtons.YesNo, RadMessageIcon.Info)
            If againResult = DialogResult.Yes Then
                ' IsClosing is set before the save, the disconnect and the restart, so code
                ' running during these steps sees the application as closing.
                IsClosing = True
                SaveBeforeExit()
                mServer.RequestDisconnectSystem(Me)
                RestartApplication()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the Arabic handler, storing the English value instead.
    ''' </summary>
    Private Sub RadMenuItemEnglish_Click(sender As Object, e As EventArgs) Handles RadMenuItemEnglish.Click
        Dim result As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.ChangingLanguageWillDeleteLayouts, My.Resources.GeneralStrings.LanguageChanging, MessageBoxButtons.YesNo, RadMessageIcon.Info)
        If result = DialogResult.Yes Then
            ' Stored under the same registry section and key as Arabic, so the last choice made
            ' replaces the earlier one.
            SaveSettingToRegistry("GeneralSection", "CurrentLanguage", General.CurrentLanguage_Enum.en.ToString())
            languageChanged = True
            DeleteLayoutsStatesFoldersContents()
            Dim againResult As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.LanguageChangedMessage, My.Resources.GeneralStrings.LanguageChanging, MessageBoxButtons.YesNo, RadMessageIcon.Info)
            If againResult = DialogResult.Yes Then
                IsClosing = True
                SaveBeforeExit()
                mServer.RequestDisconnectSystem(Me)
                RestartApplication()
            End If
        End If
    End Sub

    Private Sub RadMenuItemWeeklySettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemWeeklySettlement.Click
        ' One settlement form serves four processes, picked by the enum value; this item selects
        ' full settlement.
        frmSettlement.ShowForm(Me, General.SettlementProcessTypeEnum.FullSettlement)
    End Sub

    Private Sub RadMenuItemExpirySettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemExpirySettlement.Click
        ' Expiry settlement in the same form.
        frmSettlement.ShowForm(Me, General.SettlementProcessTypeEnum.ExpirySettlement)
    End Sub

    Private Sub RadMenuItemMoneySettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemMoneySettlement.Click
        ' Money settlement in the same form.
        frmSettlement.ShowForm(Me, General.SettlementProcessTypeEnum.MoneySettlement)
    End Sub

    Private Sub RadMenuItemPositionsSettlement_Click(sender As Object, e As EventArgs) Handles RadMenuItemPositionsSettlement.Click
        ' Positions settlement in the same form.
        frmSettlement.ShowForm(Me, General.SettlementProcessTypeEnum.PositionsSettlement)
    End Sub
End Class
