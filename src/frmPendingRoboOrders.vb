' Window listing pending robo orders in a single Telerik grid, dgrdItems, with a context menu for
' exporting, font settings, column choosing and automatic column sizing. The grid's saved layout
' is restored on construction, and SaveLayout writes it back to the same path from cLayoutsURLS.
' Each handler wraps its work in Try/Catch and passes any exception to AddLog with the current
' method's name, so a failing action is logged instead of escaping the handler. Double-clicking a
' data row hands that row's user id to SelectUser.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Export


Public Class frmPendingRoboOrders

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it needs dgrdItems to exist.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdItems)
    End Sub

#Region "Layout"

    Public Sub LoadLayout()
        Try
            Dim mURL As String = cLayoutsURLS.PendingRoboOrdersLayout

            ' When no saved layout file exists, for example on first use, the grid keeps its
            ' designer layout and nothing is logged.
            If IO.File.Exists(mURL) Then
                dgrdItems.LoadLayout(mURL)
            End If

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub SaveLayout()
        Try
            Dim mURL As String = cLayoutsURLS.PendingRoboOrdersLayout

            ' Writes to the same path that LoadLayout reads, so the next construction of this form
            ' restores the current columns and widths.
            dgrdItems.SaveLayout(mURL)

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

#End Region

#Region "dgrdItems"
    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Replaces the grid's own context menu with the dropdown of RadContextMenuItems, so
            ' the export, font, chooser and auto-arrange items appear where the grid would open
            ' its menu.
            e.ContextMenu = RadContextMenuItems.DropDown


        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            ' The grid and the title string are passed in so the font dialog works on this grid
            ' under this form's name.
            frmFontSettings.ShowForm(frmMDI, dgrdItems, My.Resources.GeneralStrings.PendingRoboOrders)

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub ShowColumnChooser()
        Try
            ' Position and title are set on every call, but Show runs only while the chooser is
            ' hidden, so a second click leaves the open chooser as it is.
            dgrdItems.ColumnChooser.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.PendingRoboOrders
            If Not dgrdItems.ColumnChooser.Visible Then dgrdItems.ColumnChooser.Show(Me)

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            If e.Button = MouseButtons.Right Then
                ' e.X and e.Y come from the grid's MouseClick, so the menu opens at the click
                ' point relative to dgrdItems.
                RadContextMenuItems.Show(dgrdItems, e.X, e.Y)
            End If

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ' The four export handlers differ only in the SpreadExportFormat they pass; the grid
            ' and the final argument are the same in each.
            ExportGridView(dgrdItems, Export.SpreadExportFormat.Xlsx, "")

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            ExportGridView(dgrdItems, Export.SpreadExportFormat.Txt, "")

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            ExportGridView(dgrdItems, Export.SpreadExportFormat.Pdf, "")

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            ExportGridView(dgrdItems, Export.SpreadExportFormat.Csv, "")

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdItems.KeyDown
        Try
            AutoSizeColumns(dgrdItems, e)
            ' The check mark is read back from the grid's actual AutoSizeColumnsMode after
            ' AutoSizeColumns runs, so it stays true to the grid whether or not the pressed key
            ' changed anything.
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill


        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' Called with Nothing in place of key arguments, unlike the KeyDown path; the menu
            ' mark is then synced the same way.
            AutoSizeColumns(dgrdItems, Nothing)
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' Cells with RowIndex -1, such as header cells, are skipped, so only data rows trigger
            ' the lookup.
            If e.RowIndex > -1 Then
                ' The cell value is converted with CLng before the call, so a value that cannot
                ' convert raises an exception that goes to AddLog.
                SelectUser(CLng(e.Row.Cells(frmPendingPositionsColumns.UserId).Value), False, False, Me)
            End If

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region


End Class
