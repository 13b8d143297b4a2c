' Shows a Telerik grid of opened summaries and keeps a list of the currency ids whose rows are
' currently on screen. Resizing, scroll-bar value changes and a short timer after a scroll ends
' only set a flag. The next paint of the grid reads that flag and rebuilds the list, so a burst of
' events leads to one rebuild. The grid layout is loaded from a file in the constructor and saved
' back on request. A context menu offers font settings, a column chooser, export and auto-arrange,
' and typed keys search the grid.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Localization
Imports Telerik.WinControls

Public Class frmOpenedSummary
   ''' <summary>
   ''' Its 200 ms interval is set in the constructor, and each restart delays the repaint until
   ''' scrolling has paused.
   ''' </summary>
   Private WithEvents scrollTimer As New Timer
   ''' <summary>
   ''' Read and cleared by the paint handler, so any number of requests between two paints produce a
   ''' single rebuild.
   ''' </summary>
   Public DoRefreshVisibleRecords As Boolean = False
   Private WithEvents dgrdVScroll As RadScrollBarElement
   ''' <summary>
   ''' Holds the keys typed so far for grid search and is emptied when searchTimer ticks.
   ''' </summary>
   Private typedChars As String = ""
   Private WithEvents searchTimer As New Timer
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' This runs after InitializeComponent because the grid must exist before its layout can be
        ' applied.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdOpenedSummary)
        scrollTimer.Interval = 200
        ' The handlers for ValueChanged and Scroll only fire once this WithEvents field points at
        ' the grid's scroll bar.
        dgrdVScroll = dgrdOpenedSummary.TableElement.VScrollBar
    End Sub

    ''' <summary>
    ''' Builds the list from the rows the grid has rendered, not from all of its data rows. For
    ''' example, rendered rows with ids "A", "A", " " and "B" give the list A, B. PushVisualRecords
    ''' is called once for A and once for B, and only if the id is a key of openedSummaryDic.
    ''' </summary>
    Public Sub RefreshVisibleRecords()
        Dim currencyId As String
        If vSelectedUser Is Nothing Or visibleOpenSummaries Is Nothing Then
            Exit Sub
        End If
        ' The list is cleared first so that ids scrolled out of view are dropped.
        visibleOpenSummaries.Clear()
        For Each row As GridRowElement In dgrdOpenedSummary.TableElement.VisualRows
            currencyId = CStr(row.RowInfo.Cells(frmOpenedSummaryColumns.currencyId).Value)
            ' Rows whose id is Nothing or only whitespace are skipped.
            If currencyId IsNot Nothing AndAlso currencyId.Trim <> "" Then
                If Not visibleOpenSummaries.Contains(currencyId) Then
                    visibleOpenSummaries.Add(currencyId)
                    If openedSummaryDic.ContainsKey(currencyId) Then openedSummaryDic(currencyId).PushVisualRecords()
                End If
            End If
        Next
    End Sub

    Private Sub dgrdOpenedSummary_Paint(sender As Object, e As PaintEventArgs) Handles dgrdOpenedSummary.Paint
        If DoRefreshVisibleRecords Then
            ' The flag is cleared before the rebuild, so a new request made during it is kept for
            ' the next paint.
            DoRefreshVisibleRecords = False
            RefreshVisibleRecords()
        End If
    End Sub


    Private Sub frmOpenedSummary_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        DoRefreshVisibleRecords = True
    End Sub

    Private Sub dgrdVScroll_ValueChanged(sender As Object, e As System.EventArgs) Handles dgrdVScroll.ValueChanged
        DoRefreshVisibleRecords = True
    End Sub

    Public Sub SaveLayout()
        ' Any failure to save is swallowed and leaves the existing file untouched.
        Try
            Dim strDefaultLayoutURL As String = cLayoutsURLS.OSLayout
            dgrdOpenedSummary.SaveLayout(strDefaultLayoutURL)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub LoadLayout()
        Try
            Dim strDefaultLayoutURL As String = cLayoutsURLS.OSLayout
            ' When no saved layout exists, the designer layout stays in place.
            If IO.File.Exists(strDefaultLayoutURL) Then
                dgrdOpenedSummary.LoadLayout(strDefaultLayoutURL)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgrdOpenedSummary_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdOpenedSummary.ContextMenuOpening
        e.ContextMenu = RadContextMenuOpenedSummary.DropDown
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdOpenedSummary, My.Resources.GeneralStrings.OpenedSummary)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    Private Sub ShowColumnChooser()
        dgrdOpenedSummary.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdOpenedSummary.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.OpenedSummary
        If Not dgrdOpenedSummary.ColumnChooser.Visible Then dgrdOpenedSummary.ColumnChooser.Show(Me)
    End Sub

    Private Sub dgrdOpenedSummary_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdOpenedSummary.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then RadContextMenuOpenedSummary.Show(dgrdOpenedSummary, e.X, e.Y)
    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdOpenedSummary, Export.SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdOpenedSummary, Export.SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdOpenedSummary, Export.SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdOpenedSummary, Export.SpreadExportFormat.Csv, "")
    End Sub

    Private Sub dgrdVScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles dgrdVScroll.Scroll
        ' Handle vertical scroll.
        If e.Type = ScrollEventType.EndScroll Then
            scrollTimer.Enabled = False
            scrollTimer.Enabled = True
        End If
    End Sub

    Private Sub scrollTimer_Tick(sender As Object, e As EventArgs) Handles scrollTimer.Tick
        ' The timer is stopped first so that each restart yields only one tick.
        scrollTimer.Enabled = False
        DoRefreshVisibleRecords = True
        ' Refresh forces a paint, and the paint handler then does the rebuild.
        dgrdOpenedSummary.Refresh()
    End Sub

    Private Sub dgrdOpenedSummary_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdOpenedSummary.KeyDown
        mGeneral.SearchIntoGridViewWhenKeyDown(dgrdOpenedSummary, searchTimer, typedChars, sender, e, frmOpenedSummaryColumns.Script)
        mGeneral.AutoSizeColumns(dgrdOpenedSummary, e)
        ' The menu check mark follows whether the grid ended up in Fill auto-size mode.
        RadMenuItemAutoArrange.IsChecked = dgrdOpenedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    End Sub

   Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick
      ' Clearing the typed keys makes the next key press start a new search.
      typedChars = String.Empty
      searchTimer.Stop()
   End Sub

   Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
      mGeneral.AutoSizeColumns(dgrdOpenedSummary, Nothing)
      RadMenuItemAutoArrange.IsChecked = dgrdOpenedSummary.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
   End Sub
End Class
