' A Telerik grid form that shows a user's closed summaries, with the grid's right-click menu as
' its control surface. Each period item in the menu checks that the last requested user still
' exists, sends mServer a request for that period, and then becomes the only checked period item.
' The grid layout is read from a file when the form is built and written back on demand. Key
' presses drive a type-to-search that shares the typedChars buffer with searchTimer, and the menu
' also offers column chooser, font settings, auto-arrange and export actions.
Imports Telerik.WinControls.UI

Public Class frmClosedSummary

    ''' <summary>
    ''' Search buffer passed to the keyboard search helper along with searchTimer; the timer's Tick
    ''' handler empties it.
    ''' </summary>
    Private typedChars As String = ""
    ''' <summary>
    ''' WithEvents is needed so that searchTimer_Tick can bind to the timer through its Handles
    ''' clause.
    ''' </summary>
    Private WithEvents searchTimer As New Timer()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The saved layout is loaded before the summary-row pinning is set, so the pinning
        ' settings below are applied last. SummaryRows(0) must exist at this point, or indexing it
        ' throws.
        LoadLayout()

        mGeneral.DisableSelectLastAddedRow(dgrdClosedSummary)

        dgrdClosedSummary.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom

        dgrdClosedSummary.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed

    End Sub

    ''' <summary>
    ''' Replaces the grid's built-in context menu with this form's own menu.
    ''' </summary>
    Private Sub dgrdClosedSummary_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdClosedSummary.ContextMenuOpening

        e.ContextMenu = RadContextMenuClosedSummary.DropDown

    End Sub

    Private Sub ShowColumnChooser()

        ' Centres the chooser on screen and titles it with both resource strings, joined by " - ".
        dgrdClosedSummary.ColumnChooser.StartPosition = FormStartPosition.CenterScreen

        dgrdClosedSummary.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.ClosedSummary

        ' The Visible check stops Show being called again while the chooser is already open.
        If Not dgrdClosedSummary.ColumnChooser.Visible Then

            '  Show Column Chooser of Gridview
            dgrdClosedSummary.ColumnChooser.Show(Me)

        End If

    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click

        ShowColumnChooser()

    End Sub

    ''' <summary>
    ''' Every fixed-period handler follows the same steps. The start comes from
    ''' SpecificPeriodInLocalTime for the period, and the end is Date.MaxValue, which gives the
    ''' range no upper limit. If the user is missing from usersDictionary, no request is sent and
    ''' the checkmarks stay as they were.
    ''' </summary>
    Private Sub RadMenuItemLastDay_Click(sender As Object, e As EventArgs) Handles RadMenuItemLastDay.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.LastDay), Date.MaxValue, General.Periods_Enum.LastDay, Me)

            ' Unchecking has to come before the item's own check. In the reverse order the item
            ' would be cleared as well.
            UncheckAllItems()

            RadMenuItemLastDay.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow as Last Day, with Last2Days as both the start period and the period argument.
    ''' </summary>
    Private Sub RadMenuItemLast2Days_Click(sender As Object, e As EventArgs) Handles RadMenuItemLast2Days.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.Last2Days), Date.MaxValue, General.Periods_Enum.Last2Days, Me)

            UncheckAllItems()

            RadMenuItemLast2Days.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with Last4Days.
    ''' </summary>
    Private Sub RadMenuItemLast4Days_Click(sender As Object, e As EventArgs) Handles RadMenuItemLast4Days.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.Last4Days), Date.MaxValue, General.Periods_Enum.Last4Days, Me)

            UncheckAllItems()

            RadMenuItemLast4Days.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with LastWeek.
    ''' </summary>
    Private Sub RadMenuItemLastWeek_Click(sender As Object, e As EventArgs) Handles RadMenuItemLastWeek.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.LastWeek), Date.MaxValue, General.Periods_Enum.LastWeek, Me)

            UncheckAllItems()

            RadMenuItemLastWeek.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with Last2Weeks.
    ''' </summary>
    Private Sub RadMenuItemLast2Weeks_Click(sender As Object, e As EventArgs) Handles RadMenuItemLast2Weeks.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.Last2Weeks), Date.MaxValue, General.Periods_Enum.Last2Weeks, Me)

            UncheckAllItems()

            RadMenuItemLast2Weeks.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with LastMonth.
    ''' </summary>
    Private Sub RadMenuItemLastMonth_Click(sender As Object, e As EventArgs) Handles RadMenuItemLastMonth.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.LastMonth), Date.MaxValue, General.Periods_Enum.LastMonth, Me)

            UncheckAllItems()

            RadMenuItemLastMonth.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with Last2Months.
    ''' </summary>
    Private Sub RadMenuItemLast2Months_Click(sender As Object, e As EventArgs) Handles RadMenuItemLast2Months.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.Last2Months), Date.MaxValue, General.Periods_Enum.Last2Months, Me)

            UncheckAllItems()

            RadMenuItemLast2Months.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Same flow, with AllHistory passed to SpecificPeriodInLocalTime to get the start.
    ''' </summary>
    Private Sub RadMenuItemAllClosedSummary_Click(sender As Object, e As EventArgs) Handles RadMenuItemAllClosedSummary.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            mServer.RequestGetClosedSummary(mGeneral.LastRequestedClosedSummaryUserId, mGeneral.SpecificPeriodInLocalTime(General.Periods_Enum.AllHistory), Date.MaxValue, General.Periods_Enum.AllHistory, Me)

            UncheckAllItems()

            RadMenuItemAllClosedSummary.IsChecked = True

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Unlike the fixed periods, this handler sends no request itself and changes no checkmarks. It
    ''' only opens frmSpecificPeriod with the user id and the ClosedSummary period type.
    ''' </summary>
    Private Sub RadMenuItemSpecificPeriod_Click(sender As Object, e As EventArgs) Handles RadMenuItemSpecificPeriod.Click

        If mGeneral.usersDictionary.ContainsKey(mGeneral.LastRequestedClosedSummaryUserId) Then

            frmSpecificPeriod.ShowForm(frmMDI, mGeneral.LastRequestedClosedSummaryUserId, General.SpecificPeriodType_Enum.ClosedSummary)

        Else

            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.UserNotFound)

        End If

    End Sub

    ''' <summary>
    ''' Clears all nine period items so the caller can mark a single one. The method is Public, so
    ''' it can also be called from outside the form.
    ''' </summary>
    Public Sub UncheckAllItems()

        RadMenuItemLastDay.IsChecked = False

        RadMenuItemLast2Days.IsChecked = False

        RadMenuItemLast4Days.IsChecked = False

        RadMenuItemLastWeek.IsChecked = False

        RadMenuItemLast2Weeks.IsChecked = False

        RadMenuItemLastMonth.IsChecked = False

        RadMenuItemLast2Months.IsChecked = False

        RadMenuItemAllClosedSummary.IsChecked = False

        RadMenuItemSpecificPeriod.IsChecked = False

    End Sub

    ''' <summary>
    ''' Writes the grid layout to the path in cLayoutsURLS.CSLayout. Any exception is caught and
    ''' dropped, so a failed save shows nothing to the user.
    ''' </summary>
    Public Sub SaveLayout()

        Try

            Dim layoutFilePath As String = cLayoutsURLS.CSLayout

            dgrdClosedSummary.SaveLayout(layoutFilePath)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Called from the constructor before the pinning settings are applied.
    ''' </summary>
    Public Sub LoadLayout()

        Try

            Dim layoutFilePath As String = cLayoutsURLS.CSLayout

            ' When no layout file exists yet, the grid keeps the layout from the designer.
            If System.IO.File.Exists(layoutFilePath) Then

                dgrdClosedSummary.LoadLayout(layoutFilePath)

            End If


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Opens the font settings form for this grid, titled with the ClosedSummary string.
    ''' </summary>
    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click

        frmFontSettings.ShowForm(frmMDI, dgrdClosedSummary, My.Resources.GeneralStrings.ClosedSummary)

    End Sub

    Private Sub dgrdClosedSummary_MouseClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles dgrdClosedSummary.MouseClick

        ' Only the right button opens the menu, and it appears at the click point in the grid's
        ' own coordinates.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            RadContextMenuClosedSummary.Show(dgrdClosedSummary, e.X, e.Y)

        End If

    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click

        ' All four export handlers pass the grid, one SpreadExportFormat value and the same empty
        ' third argument.
        mGeneral.ExportGridView(dgrdClosedSummary, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")

    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click

        mGeneral.ExportGridView(dgrdClosedSummary, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")

    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click

        mGeneral.ExportGridView(dgrdClosedSummary, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")

    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click

        mGeneral.ExportGridView(dgrdClosedSummary, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")

    End Sub

    ''' <summary>
    ''' Order matters here. The keyboard search runs first, then AutoSizeColumns receives the key
    ''' event, and last the AutoArrange checkmark is synced to whether the grid's columns now use
    ''' Fill mode.
    ''' </summary>
    Private Sub dgrdClosedSummary_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles dgrdClosedSummary.KeyDown

        ' The search is given typedChars, searchTimer and the Symbol column of
        ' frmClosedSummaryColumns.
        mGeneral.SearchIntoGridViewWhenKeyDown(dgrdClosedSummary, searchTimer, typedChars, sender, e, frmClosedSummaryColumns.Symbol)

        mGeneral.AutoSizeColumns(dgrdClosedSummary, e)

        RadMenuItemAutoArrange.IsChecked = (dgrdClosedSummary.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)

    End Sub

    Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick

        ' Once the timer fires, the buffer is emptied and the timer stopped, so the next key press
        ' begins a fresh search string.
        typedChars = String.Empty

        searchTimer.[Stop]()

    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemAutoArrange.Click

        ' Nothing is passed in place of key event args because this call comes from a menu click.
        mGeneral.AutoSizeColumns(dgrdClosedSummary, Nothing)

        ' The checkmark follows the mode the grid actually ends up in, not the click itself.
        RadMenuItemAutoArrange.IsChecked = (dgrdClosedSummary.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)

    End Sub

End Class
