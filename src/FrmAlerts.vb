' Shows price alerts in a Telerik grid, restores and saves the grid layout through a file path,
' and routes context-menu actions to shared helpers for font settings, the column chooser, export
' and column auto-sizing. Opening, creating and updating alerts all apply the same gate: a
' selected user with a nonzero id that is also a key in usersDictionary. When that gate passes,
' FrmPriceAlert opens with either a row's alert id or 0. Deletion gathers ids from checked rows,
' or from the current row, and splits them by the alert type held in vSelectedUser.PriceAlertsDic.
' It then sends one server request per type. Handlers catch exceptions and log them under the
' current method name instead of rethrowing.
Imports Telerik.WinControls.UI

Public Class FrmAlerts
#Region "Layout"
    Public Sub New()
        InitializeComponent()
        ' The layout is applied after InitializeComponent has created the grid, so a saved layout
        ' overrides the designer's column setup.
        LoadLayout()
        mGeneral.DisableSelectLastAddedRow(Me.dgrdAlerts)

    End Sub

    Public Sub LoadLayout()
        Try
            Dim path As String = cLayoutsURLS.AlertsLayout
            ' When no layout file exists, the grid keeps its designer layout and nothing is
            ' logged.
            If System.IO.File.Exists(path) Then
                Me.dgrdAlerts.LoadLayout(path)

            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes to the same path that LoadLayout reads, so the next construction of the form restores
    ''' whatever this saves.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            Dim path As String = cLayoutsURLS.AlertsLayout
            Me.dgrdAlerts.SaveLayout(path)
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region
#Region "ContextMenu"
    Private Sub dgrdAlerts_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdAlerts.ContextMenuOpening
        Try
            ' Swaps the grid's built-in context menu for the form's own dropdown, so the grid
            ' opens the same items as the right-click handler below.
            e.ContextMenu = Me.RadContextMenuAlerts.DropDown
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub
    Private Sub RadMenuItemFontSettings_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            frmFontSettings.ShowForm(frmMDI, Me.dgrdAlerts, My.Resources.GeneralStrings.Alerts)
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemColumnChooser_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub ShowColumnChooser()
        Try
            ' Position and title are set again on every call, before the visibility check.
            Me.dgrdAlerts.ColumnChooser.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.dgrdAlerts.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser + " - " + My.Resources.GeneralStrings.Alerts
            ' Show is called only while the chooser is hidden, so a repeated click leaves an
            ' already open chooser as it is.
            If Me.dgrdAlerts.ColumnChooser.Visible = False Then
                Me.dgrdAlerts.ColumnChooser.Show(Me)
            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdAlerts_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdAlerts.MouseClick
        Try
            ' Only the right button opens the menu. The coordinates come from the grid's mouse
            ' event and are passed with the grid as the anchor control.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.RadContextMenuAlerts.Show(Me.dgrdAlerts, e.X, e.Y)
            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As System.EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ' The four export handlers differ only in the SpreadExportFormat they pass to
            ' ExportGridView.
            ExportGridView(Me.dgrdAlerts, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As System.EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            ExportGridView(Me.dgrdAlerts, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As System.EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            ExportGridView(Me.dgrdAlerts, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As System.EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            ExportGridView(Me.dgrdAlerts, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdAlerts_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgrdAlerts.KeyDown
        Try
            ' Space sends focus to the Selected check-box cell of the grid.
            If e.KeyCode = Keys.Space Then
                FocusOnCheckBoxCell(dgrdAlerts, frmAlertsColumns.Selected)
            End If
            ' Every key press is passed to AutoSizeColumns. The menu tick is then recomputed, so
            ' it matches whether the grid ended up in Fill mode.
            AutoSizeColumns(dgrdAlerts, e)
            RadMenuItemAutoArrange.IsChecked = dgrdAlerts.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemAutoArrange_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' Passes Nothing in place of key arguments, since this is a menu click rather than a
            ' key press. The tick is then synced the same way as in the key handler.
            AutoSizeColumns(dgrdAlerts, Nothing)
            RadMenuItemAutoArrange.IsChecked = dgrdAlerts.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdAlerts_CellDoubleClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAlerts.CellDoubleClick
        Try
            ' Double-clicks that report a row index of -1 are ignored, so only data rows open an
            ' alert.
            If e.RowIndex > -1 Then
                ' A missing user or user id 0 counts as no selection. This check comes before the
                ' privilege lookup, so each case shows its own message.
                If vSelectedUser Is Nothing OrElse vSelectedUser.UserId = 0 Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                    Exit Sub
                End If
                ' The privilege check needs usersDictionary to exist and to contain the selected
                ' user's id. Otherwise the privilege message is shown.
                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(vSelectedUser.UserId) Then
                    ' The row's ID cell is converted to Long and passed as the alert to open.
                    FrmPriceAlert.ShowForm(CLng(e.Row.Cells(frmAlertsColumns.ID).Value))
                Else
                    ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
                End If
            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemNewAlert_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemNewAlert.Click
        Try
            If vSelectedUser Is Nothing OrElse vSelectedUser.UserId = 0 Then
                ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If
            If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(vSelectedUser.UserId) Then
                ' Passes 0 as the id, whereas the edit paths pass the ID of a row.
                FrmPriceAlert.ShowForm(0)
            Else
                ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemDeleteChecked_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemDeleteChecked.Click
        DeleteChecked()
    End Sub
    Public Sub DeleteChecked()
        Try
            ' Returns before the confirmation prompt when the grid has no current row or column,
            ' so nothing is asked or deleted.
            If dgrdAlerts.CurrentRow Is Nothing Or dgrdAlerts.CurrentColumn Is Nothing Then Exit Sub
            Dim List As New List(Of Int64)
            Dim List1 As New List(Of Int64)
            Dim List2 As New List(Of Int64)
            If Message(My.Resources.GeneralStrings.DoYouWantToDeleteCheckedAlerts, My.Resources.GeneralStrings.Alerts, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                Dim ListChecked As New List(Of GridViewRowInfo)
                ' Collects every row whose Selected cell equals True. This list decides whether
                ' the checked rows or the current row are deleted.
                ListChecked = Me.dgrdAlerts.Rows.Where(Function(T) T.Cells(frmAlertsColumns.Selected).Value = True).ToList
                ' If nothing is checked, only the current row's ID is queued. Example: no checked
                ' rows and current row ID 12 give List = {12}.
                If ListChecked.Count > 0 Then
                    For Each row In ListChecked
                        List.Add(CLng(row.Cells(frmAlertsColumns.ID).Value))
                    Next
                Else
                    List.Add(CLng(Me.dgrdAlerts.CurrentRow.Cells(frmAlertsColumns.ID).Value))
                End If

                For Each PriceAlertId In List
                    ' Ids missing from PriceAlertsDic are skipped. If vSelectedUser is Nothing,
                    ' the null-conditional yields Nothing, which If treats as False, so every id
                    ' is skipped.
                    If vSelectedUser?.PriceAlertsDic.ContainsKey(PriceAlertId) Then
                        ' Splits ids by type. Example: checked ids 5 (FrequentPriceAlert) and 9
                        ' (any other type) give List2 = {5} and List1 = {9}, so two separate
                        ' requests go out.
                        If vSelectedUser?.PriceAlertsDic(PriceAlertId).AlertType = General.PriceAlertType_Enum.FrequentPriceAlert Then
                            List2.Add(PriceAlertId)
                        Else
                            List1.Add(PriceAlertId)
                        End If
                    End If
                Next
                ' Each request is built and sent only when its list is non-empty, and the form is
                ' passed to mServer along with it.
                If List1.Count > 0 Then
                    Dim reqDeletePriceAlert As New DeletePriceAlertModel
                    reqDeletePriceAlert.PriceAlertIds = List1
                    mServer.RequestDeletePriceAlert(reqDeletePriceAlert, Me)
                End If

                If List2.Count > 0 Then
                    Dim reqDeleteFrewquentPriceAlert As New DeleteFrequentPriceAlertModel
                    reqDeleteFrewquentPriceAlert.FrequentAlertIds = List2
                    mServer.RequestDeleteFrequentPriceAlert(reqDeleteFrewquentPriceAlert, Me)
                End If
            End If
            List = Nothing
            List1 = Nothing
            List2 = Nothing
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemUpdateAlert_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemUpdateAlert.Click
        Try
            ' Unlike the double-click path, this handler uses the grid's current row and exits
            ' silently when there is none, before any user check.
            If dgrdAlerts.CurrentRow Is Nothing Then Exit Sub
            If vSelectedUser Is Nothing OrElse vSelectedUser.UserId = 0 Then
                ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If
            If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(vSelectedUser.UserId) Then
                FrmPriceAlert.ShowForm(CLng(dgrdAlerts.CurrentRow.Cells(frmAlertsColumns.ID).Value))
            Else
                ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        Catch ex As System.Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region


End Class
