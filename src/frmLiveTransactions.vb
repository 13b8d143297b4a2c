' Shows a live log of transactions in a Telerik grid, restores and saves its column layout from a
' file, and offers export, font, column-chooser and auto-size commands through a right-click menu.
' When the live-coloring system setting is on, each row's type cell picks a solid background color
' and cell borders are hidden. Otherwise the grid's local style values are cleared. A type-ahead
' search keeps the typed characters in a shared buffer, and a timer empties that buffer. A second
' timer clears the styles of the rows listed in highlightedRows.
Imports Telerik.WinControls
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI

Public Class frmLiveTransactions
    ''' <summary>
    ''' Rows whose cell styles are reset and removed from this list on the next highlightTimer tick;
    ''' it is public so other code can add rows to it.
    ''' </summary>
    Public highlightedRows As List(Of GridViewRowInfo)
    ''' <summary>
    ''' Type-ahead buffer passed to the grid search on each key press and emptied by
    ''' searchTimer_Tick.
    ''' </summary>
    Private typedChars As String = ""
    Private WithEvents searchTimer As New Timer

#Region "Form events"
    Public Sub New()
        InitializeComponent()
        ' The grid must exist before a saved layout can be applied to it, so this runs after
        ' InitializeComponent.
        LoadLayout()

        ' The highlight list is created here, so highlightTimer_Tick assumes the constructor has
        ' run before the timer starts.
        DisableSelectLastAddedRow(dgrdTransactionsLog)
        highlightedRows = New List(Of GridViewRowInfo)
    End Sub
#End Region 'Form events

#Region "Form Layout Methods"
    Sub SaveLayout()
        ' Any failure while writing the layout file is swallowed, so a failed save leaves the old
        ' file and gives no message.
        Try
            Dim layoutFileName As String = cLayoutsURLS.LTLayout
            dgrdTransactionsLog.SaveLayout(layoutFileName)
        Catch ex As Exception
        End Try
    End Sub

    Sub LoadLayout()
        Try
            Dim layoutFileName As String = cLayoutsURLS.LTLayout
            ' On first use there is no layout file, so the designer layout stays as it is.
            If IO.File.Exists(layoutFileName) Then
                dgrdTransactionsLog.LoadLayout(layoutFileName)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region 'Form Layout Methods

#Region "Grid Methods"
    Private Sub dgrdTransactionsLog_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdTransactionsLog.ContextMenuOpening
        ' Replaces the grid's built-in menu with this form's menu, so the same commands appear
        ' wherever the grid raises the event.
        e.ContextMenu = RadContextMenuLiveTransactions.DropDown
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdTransactionsLog, My.Resources.GeneralStrings.LiveTransactions)
    End Sub

    Private Sub highlightTimer_Tick(sender As Object, e As EventArgs) Handles highlightTimer.Tick
        ' The timer is disabled first, so each enable produces exactly one clear of the
        ' highlighted rows.
        highlightTimer.Enabled = False

        If highlightedRows.Count > 0 Then
            For Each row As GridViewRowInfo In highlightedRows
                For i As Integer = 0 To row.Cells.Count - 1
                    ' Resetting every cell's style removes the highlight from each listed row; the
                    ' list is then cleared so those rows are not reset again.
                    row.Cells(i).Style.Reset()
                Next
            Next
            highlightedRows.Clear()
        End If
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    Private Sub ShowColumnChooser()
        dgrdTransactionsLog.ColumnChooser.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        dgrdTransactionsLog.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.LiveTransactions
        ' Show is skipped when the chooser is already open, but the position and caption above are
        ' still set each time.
        If dgrdTransactionsLog.ColumnChooser.Visible = False Then
            dgrdTransactionsLog.ColumnChooser.Show(Me)
        End If
    End Sub

    Private Sub dgrdTransactionsLog_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdTransactionsLog.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RadContextMenuLiveTransactions.Show(dgrdTransactionsLog, e.X, e.Y)
        End If
    End Sub

    Private Sub dgrdTransactionsLog_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdTransactionsLog.CellDoubleClick
        ' Header and other non-data rows give a negative index, so only real data rows open the
        ' user selected by the row's userId cell.
        If e.RowIndex > -1 Then
            SelectUser(CLng(e.Row.Cells(frmLiveTransactionsColumns.userId).Value), False, False, Me)
        End If
    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdTransactionsLog, SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdTransactionsLog, SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdTransactionsLog, SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdTransactionsLog, SpreadExportFormat.Csv, "")
    End Sub

    Private Sub dgrdTransactionsLog_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdTransactionsLog.KeyDown
        ' Key presses feed the type-ahead search on the currency-name column; searchTimer later
        ' resets the buffer of typed characters.
        SearchIntoGridViewWhenKeyDown(dgrdTransactionsLog, searchTimer, typedChars, sender, e, frmLiveTransactionsColumns.currencyName)
        AutoSizeColumns(dgrdTransactionsLog, e)
        ' The menu check mark mirrors whether the grid ended up in Fill mode after the auto-size
        ' call.
        RadMenuItemAutoArrange.IsChecked = dgrdTransactionsLog.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick
        ' Emptying the buffer after the pause means the next key press starts a new search rather
        ' than extending the old text.
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        AutoSizeColumns(dgrdTransactionsLog, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdTransactionsLog.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    ''' <summary>
    ''' Public so it can serve as a shared row-formatting handler. Telerik reuses row elements while
    ''' scrolling, so every branch either sets or resets the local fill values; otherwise a recycled
    ''' element would keep the colors of another row.
    ''' </summary>
    Public Sub RowFormatting(sender As Object, e As RowFormattingEventArgs)
        Try
            ' While the system is finalizing, formatting is skipped altogether.
            If finalizingSystem Then Exit Sub

            If e.RowElement IsNot Nothing AndAlso e.RowElement.RowInfo IsNot Nothing AndAlso e.RowElement.RowInfo.Index > -1 AndAlso systemSettings.EnableLiveTrxColoring Then
                ' The type cell holds the enum's description text, which is mapped back to the
                ' enum. For example, a row whose type text is the description of _Money gets the
                ' LiveTrxMoney background with black text.
                Dim enumValue As General.TrxLogTransTypes_Enum = GetEnumValueFromDescription(Of General.TrxLogTransTypes_Enum)(CStr(e.RowElement.RowInfo.Cells(frmLiveTransactionsColumns.trxLogTransTypeId).Value))
                If enumValue = General.TrxLogTransTypes_Enum._New Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxNew
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._Liquidate Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxClose
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._Money Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxMoney
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._Entry Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxEntry
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._SLTP Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxSLTP
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._Cash Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxCash
                    e.RowElement.ForeColor = Color.Black
                ElseIf enumValue = General.TrxLogTransTypes_Enum._Loan Then
                    e.RowElement.DrawFill = True
                    e.RowElement.GradientStyle = GradientStyles.Solid
                    e.RowElement.BackColor = SystemColors.LiveTrxLoan
                    e.RowElement.ForeColor = Color.Black
                Else
                    ' Types without a color of their own fall back to the theme's values by
                    ' clearing any local values left from earlier reuse.
                    e.RowElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                    e.RowElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                    e.RowElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                    e.RowElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                End If
            Else
                ' Reached for header or non-data rows, or when coloring is disabled, so turning
                ' the setting off at runtime restores theme colors on the next format pass.
                e.RowElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                e.RowElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                e.RowElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                e.RowElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdTransactionsLog_RowFormatting(sender As Object, e As RowFormattingEventArgs) Handles dgrdTransactionsLog.RowFormatting
        RowFormatting(sender, e)
    End Sub

    Private Sub dgrdTransactionsLog_CellFormatting(sender As Object, e As CellFormattingEventArgs) Handles dgrdTransactionsLog.CellFormatting
        Try
            If e.CellElement IsNot Nothing AndAlso systemSettings.EnableLiveTrxColoring Then
                ' Cell borders are hidden only while coloring is on, so each row reads as one
                ' solid band of color.
                e.CellElement.DrawBorder = False
            Else
                ' Cell elements are recycled too, so the local border value is cleared to bring
                ' back the theme border.
                e.CellElement.ResetValue(LightVisualElement.DrawBorderProperty, ValueResetFlags.Local)
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}: {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region 'Grid Methods
End Class
