' Shows cash requests in a Telerik grid and lets the user open, create, update, delete and export
' them. Every handler catches its own exceptions and logs them through mGeneral.AddLog with the
' current method's name instead of letting them reach the caller. The grid layout is read from the
' path in cLayoutsURLS.CashRequestsLayout at construction, and SaveLayout writes back to that same
' path. Create, update and double-click all check the shared mGeneral.vSelectedUser and
' mGeneral.usersDictionary before calling frmCreateUpdateCashRequest.ShowForm. Delete collects
' request ids from checked rows and sends them in one DeleteCashRequestModel through mServer.
Imports Telerik.WinControls
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.UI
Public Class frmCashRequests

#Region "Form"
    ''' <summary>
    ''' The layout is loaded after InitializeComponent because dgrdItems does not exist until the
    ''' designer code has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadLayout()
        mGeneral.DisableSelectLastAddedRow(dgrdItems)
    End Sub
#End Region

#Region "Layout"
    Public Sub LoadLayout()
        Try
            Dim LayoutURL As String = cLayoutsURLS.CashRequestsLayout
            ' When no saved layout file exists, the grid keeps its designer layout, and no error
            ' is logged.
            If IO.File.Exists(LayoutURL) = True Then
                dgrdItems.LoadLayout(LayoutURL)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub SaveLayout()
        Try
            Dim LayoutURL As String = cLayoutsURLS.CashRequestsLayout
            ' Errors here, such as an unwritable path, are only logged, so the caller never learns
            ' that the save failed.
            dgrdItems.SaveLayout(LayoutURL)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Context Menu"
    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Replaces the grid's built-in context menu with the form's own menu, so the custom
            ' items appear wherever the grid opens a menu.
            e.ContextMenu = Me.RadContextMenuItems.DropDown
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            frmFontSettings.ShowForm(frmMDI, Me.dgrdItems, My.Resources.GeneralStrings.CashRequests)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub ShowColumnChooser()
        Try
            ' Position and title are set again on every call, even when the chooser is already
            ' open.
            Me.dgrdItems.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
            Me.dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.CashRequests
            ' The chooser is shown only when it is hidden, so repeated clicks reuse the open
            ' window instead of calling Show again.
            If Me.dgrdItems.ColumnChooser.Visible = False Then Me.dgrdItems.ColumnChooser.Show(Me)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Shows the menu at the click point relative to the grid, in addition to the
                ' ContextMenuOpening path above.
                Me.RadContextMenuItems.Show(Me.dgrdItems, e.X, e.Y)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Export"
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ' The four export handlers differ only in the SpreadExportFormat passed to the same
            ' helper.
            mGeneral.ExportGridView(dgrdItems, SpreadExportFormat.Xlsx, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            mGeneral.ExportGridView(dgrdItems, SpreadExportFormat.Txt, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            mGeneral.ExportGridView(dgrdItems, SpreadExportFormat.Pdf, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            mGeneral.ExportGridView(dgrdItems, SpreadExportFormat.Csv, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Cell Items"
    Private Sub dgrdItems_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdItems.KeyDown
        Try
            ' Space is forwarded to the Selected checkbox column, so the keyboard can toggle a
            ' row's check mark.
            If e.KeyCode = Keys.Space Then mGeneral.FocusOnCheckBoxCell(dgrdItems, frmCashRequestsColumns.Selected)
            'AutoSizeColumns
            mGeneral.AutoSizeColumns(dgrdItems, e)
            ' Keeps the menu item's check mark in sync with whether the grid is now in Fill mode
            ' after the helper ran.
            Me.RadMenuItemAutoArrange.IsChecked = (Me.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            'AutoSizeColumns
            mGeneral.AutoSizeColumns(dgrdItems, Nothing)
            Me.RadMenuItemAutoArrange.IsChecked = (Me.dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "New Request"
    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' Negative row indices are ignored, so only data rows open the editor.
            If e.RowIndex > -1 Then
                ' A missing selected user and a UserId of 0 are both treated as no user chosen.
                If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                    Exit Sub
                End If
                ' The selected user's id must be a key in usersDictionary, and a Nothing
                ' dictionary counts as no privilege.
                If mGeneral.usersDictionary IsNot Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                    frmCreateUpdateCashRequest.ShowForm(mGeneral.vSelectedUser.UserId, CLng(e.Row.Cells(frmCashRequestsColumns.RequestId).Value))
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub


    Private Sub RadMenuItemNewRequest_Click(sender As Object, e As EventArgs) Handles RadMenuItemNewRequest.Click
        Try
            If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If
            If mGeneral.usersDictionary IsNot Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                ' Passes 0 as the request id, whereas update and double-click pass the row's
                ' RequestId.
                frmCreateUpdateCashRequest.ShowForm(mGeneral.vSelectedUser.UserId, 0)
            Else
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Delete Request"
    Private Sub RadMenuItemDeleteChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeleteChecked.Click
        DeleteChecked()
    End Sub

    Public Sub DeleteChecked()
        Try
            ' Exits without asking anything when there is no current cell, even if some rows are
            ' checked.
            If Me.dgrdItems.CurrentRow Is Nothing Or Me.dgrdItems.CurrentColumn Is Nothing Then Exit Sub
            Dim vSelectedIds As New List(Of Long)
            Dim mResult As DialogResult = mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDeleteCheckedCashRequests, My.Resources.GeneralStrings.CashRequests, MessageBoxButtons.YesNo, RadMessageIcon.Question)
            If mResult = Windows.Forms.DialogResult.Yes Then
                Dim CheckedRows As New List(Of GridViewRowInfo)
                ' Keeps only rows whose Selected cell is True. For example, with rows 2 and 5
                ' checked, only those two ids are sent.
                CheckedRows = Me.dgrdItems.Rows.Where(Function(T) T.Cells(frmCashRequestsColumns.Selected).Value = True).ToList
                ' With no checked rows, the current row alone is deleted, so the confirmation
                ' covers either case.
                If CheckedRows.Count > 0 Then
                    For Each crRow As GridViewRowInfo In CheckedRows
                        vSelectedIds.Add(CLng(crRow.Cells(frmCashRequestsColumns.RequestId).Value))
                    Next
                Else
                    vSelectedIds.Add(CLng(Me.dgrdItems.CurrentRow.Cells(frmCashRequestsColumns.RequestId).Value))
                End If
                If vSelectedIds.Count > 0 Then
                    ' All ids go in a single model and a single server call, and the form is
                    ' passed along with it.
                    mServer.RequestDeleteCashRequest(New DeleteCashRequestModel With {.RequestIds = vSelectedIds}, Me)
                End If
            End If
            vSelectedIds = Nothing
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Update Request"
    Private Sub RadMenuItemUpdateRequest_Click(sender As Object, e As EventArgs) Handles RadMenuItemUpdateRequest.Click
        Try
            ' Without a current row this exits silently, before the user and privilege checks can
            ' show a message.
            If Me.dgrdItems.CurrentRow Is Nothing Then Exit Sub
            If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Exit Sub
            End If
            If mGeneral.usersDictionary IsNot Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                frmCreateUpdateCashRequest.ShowForm(mGeneral.vSelectedUser.UserId, CLng(Me.dgrdItems.CurrentRow.Cells(frmCashRequestsColumns.RequestId).Value))
            Else
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

End Class
