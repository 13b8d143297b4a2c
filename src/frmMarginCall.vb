' Shows margin-call rows in a grid whose column layout is saved to and restored from the file path
' in cLayoutsURLS.MCLayout. A right-click context menu on the grid offers font settings, a column
' chooser, export to XLSX, TXT, PDF or CSV, and column auto-arrange. Typing while the grid has
' focus goes to a shared search helper on the StringAccount column, with typedChars and
' searchTimer as its shared state. Double-clicking a data row opens that row's user.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Export
Imports System.IO
Imports Telerik.WinControls

Public Class frmMarginCall

    ''' <summary>
    ''' Holds the characters typed for grid search; searchTimer_Tick resets it to empty.
    ''' </summary>
    Private typedChars As String = ""
    Private WithEvents searchTimer As New Timer

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, because the grid must already exist to receive a saved
        ' layout.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdMarginCall)
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so a failed save leaves no trace and the previous layout file,
    ''' if any, stays in place.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            Dim pURL As String = cLayoutsURLS.MCLayout
            Me.dgrdMarginCall.SaveLayout(pURL)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub LoadLayout()
        Try
            Dim pURL As String = cLayoutsURLS.MCLayout
            ' With no saved file, the grid keeps its designer layout.
            If File.Exists(pURL) Then
                Me.dgrdMarginCall.LoadLayout(pURL)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgrdMarginCall_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdMarginCall.ContextMenuOpening
        ' Replaces the grid's built-in context menu with this form's menu.
        e.ContextMenu = RadContextMenuMarginCall.DropDown
    End Sub

    Private Sub RadMenuItemFontSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdMarginCall, My.Resources.GeneralStrings.MarginCall)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub
    Private Sub ShowColumnChooser()
        dgrdMarginCall.ColumnChooser.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        dgrdMarginCall.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser + " - " + My.Resources.GeneralStrings.MarginCall
        If dgrdMarginCall.ColumnChooser.Visible = False Then
            dgrdMarginCall.ColumnChooser.Show(Me)
        End If

    End Sub

    Private Sub dgrdMarginCall_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrdMarginCall.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Opens the same menu at the click point, relative to the grid.
            RadContextMenuMarginCall.Show(dgrdMarginCall, e.X, e.Y)
        End If
    End Sub

    Private Sub dgrdMarginCall_CellDoubleClick(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdMarginCall.CellDoubleClick
        ' Negative row indexes are skipped, so only rows with a non-negative index open a user.
        If (e.RowIndex > -1) Then
            SelectUser(e.Row.Cells(frmMarginCallColumns.userId).Value, False, False, Me)
        End If

    End Sub

    Private Sub RadMenuItemExportXLSX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdMarginCall, SpreadExportFormat.Xlsx, "")
    End Sub
    Private Sub RadMenuItemExportTXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdMarginCall, SpreadExportFormat.Txt, "")
    End Sub
    Private Sub RadMenuItemExportPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdMarginCall, SpreadExportFormat.Pdf, "")
    End Sub
    Private Sub RadMenuItemExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdMarginCall, SpreadExportFormat.Csv, "")
    End Sub
   
    Private Sub dgrdMarginCall_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgrdMarginCall.KeyDown

        ' Both the timer and the typed buffer are handed to the helper.
        SearchIntoGridViewWhenKeyDown(dgrdMarginCall, searchTimer, typedChars, sender, e, frmMarginCallColumns.StringAccount)
        AutoSizeColumns(dgrdMarginCall, e)

        ' Keeps the menu check mark in step with whether the key press left the columns in Fill
        ' mode.
        RadMenuItemAutoArrange.IsChecked = (dgrdMarginCall.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)

    End Sub
    Private Sub searchTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles searchTimer.Tick
        ' The buffer is cleared before the timer stops, so the next keystroke starts a new search
        ' string.
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub
    Private Sub RadMenuItemAutoArrange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Nothing stands in for key arguments because this call comes from the menu, not a key
        ' press.
        AutoSizeColumns(dgrdMarginCall, Nothing)
        RadMenuItemAutoArrange.IsChecked = (dgrdMarginCall.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub
   
End Class
