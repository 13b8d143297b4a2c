''' <summary>
''' Shows live users in a Telerik grid and offers a context menu to disconnect a user's session,
''' change fonts, pick columns, auto-arrange columns and export the grid as XLSX, TXT, PDF or CSV.
''' The constructor restores the grid layout from the file path in cLayoutsURLS.LULayout, the same
''' path SaveLayout writes to. Double-clicking a data row passes that row's user id to SelectUser.
''' Disconnecting wraps the current row's user id in a DisconnectUsersModel and hands it to
''' RequestDisconnectUsers.
''' </summary>
Public Class FrmLiveUsers
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdLiveUsers)
    End Sub

    Private Sub dgrdLiveUsers_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdLiveUsers.ContextMenuOpening
        ' Replaces the grid's own context menu with this form's menu, so a right-click inside the
        ' grid shows the same items as the MouseClick handler.
        e.ContextMenu = RadContextMenuLiveUsers.DropDown
    End Sub

    Private Sub MenuItemDisconnectSession_Click(sender As Object, e As EventArgs) Handles MenuItemDisconnectSession.Click
        ' With no current row there is no user id to read, so nothing is sent.
        If dgrdLiveUsers.CurrentRow IsNot Nothing Then

            Dim lUserId As String = dgrdLiveUsers.CurrentRow.Cells(frmLiveUsersColumns.UserId).Value

            Dim objDisconnect = New DisconnectUsersModel
            objDisconnect.UserIds = New List(Of Long)
            ' The id was read as a String and is converted implicitly to Long here; a non-numeric
            ' cell value would throw at this point.
            objDisconnect.UserIds.Add(lUserId)
            RequestDisconnectUsers(objDisconnect, Me)
            ' The model is disposed as soon as the request call returns.
            objDisconnect.Dispose()
        End If
    End Sub

    Sub SaveLayout()
        ' Any exception while saving is swallowed, so the caller never learns that a save failed.
        Try
            Dim layoutFile As String = cLayoutsURLS.LULayout

            dgrdLiveUsers.SaveLayout(layoutFile)
        Catch ex As Exception
        End Try
    End Sub

    Sub LoadLayout()
        Try
            Dim layoutFile As String = cLayoutsURLS.LULayout

            ' With no file the grid keeps its designer layout; a file that fails to load is also
            ' ignored by the Catch.
            If IO.File.Exists(layoutFile) Then dgrdLiveUsers.LoadLayout(layoutFile)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdLiveUsers, My.Resources.GeneralStrings.LiveUsers)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    Private Sub ShowColumnChooser()
        dgrdLiveUsers.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdLiveUsers.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.LiveUsers
        ' Showing only when hidden means repeated clicks do not call Show on an already open
        ' chooser.
        If dgrdLiveUsers.ColumnChooser.Visible = False Then dgrdLiveUsers.ColumnChooser.Show(Me)
    End Sub

    Private Sub dgrdLiveUsers_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdLiveUsers.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RadContextMenuLiveUsers.Show(dgrdLiveUsers, e.X, e.Y)
        End If
    End Sub

    Private Sub dgrdLiveUsers_CellDoubleClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdLiveUsers.CellDoubleClick
        ' Header cells report RowIndex -1 and have no user id, so they are skipped.
        If e.RowIndex > -1 Then
            Dim lUserId As Long = e.Row.Cells(frmLiveUsersColumns.UserId).Value
            SelectUser(lUserId, False, False, Me)
        End If
    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdLiveUsers, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdLiveUsers, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdLiveUsers, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdLiveUsers, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
    End Sub

    Private Sub dgrdLiveUsers_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdLiveUsers.KeyDown
        AutoSizeColumns(dgrdLiveUsers, e)
        ' Keeps the menu check mark in step with the grid, since AutoSizeColumns may change the
        ' mode from a key press.
        RadMenuItemAutoArrange.IsChecked = dgrdLiveUsers.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        AutoSizeColumns(dgrdLiveUsers, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdLiveUsers.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
    End Sub

End Class
