''' <summary>
''' Lists credit loan requests in a grid and lets the operator open, create, update or delete them,
''' and resize, restyle and export the grid. The constructor restores a saved grid layout from a
''' file, and SaveLayout writes the layout back to the same path whenever it is called.
''' Double-click, New Loan and Update Loan each require that mGeneral.vSelectedUser is set with a
''' non-zero UserId and that mGeneral.usersDictionary contains that id before
''' frmCreateUpdateCreditLoan is opened. Delete gathers request ids from the grid and passes them to
''' mServer.RequestDeleteCreditLoan together with this form. Every handler catches exceptions and
''' logs them under its own method name, so a failing action never propagates out of the form.
''' </summary>
Public Class frmCreditLoans

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' LoadLayout must follow InitializeComponent because it needs dgrdItems to exist.
        LoadLayout()
        mGeneral.DisableSelectLastAddedRow(dgrdItems)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub LoadLayout()
        Try
            Dim lLayoutURL As String = cLayoutsURLS.CreditLoansLayout

            ' A missing layout file is not an error; the grid simply keeps the layout it was given
            ' by InitializeComponent.
            If System.IO.File.Exists(lLayoutURL) Then
                dgrdItems.LoadLayout(lLayoutURL)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub SaveLayout()
        Try
            Dim lLayoutURL As String = cLayoutsURLS.CreditLoansLayout

            ' This call is not guarded by an existence check, so it creates or overwrites the file
            ' that LoadLayout reads on the next construction.
            dgrdItems.SaveLayout(lLayoutURL)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Replaces the grid's built-in context menu with this form's own menu, so right-click
            ' actions are the same wherever they are opened.
            e.ContextMenu = RadContextMenuItems.DropDown
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            frmFontSettings.ShowForm(frmMDI, dgrdItems, My.Resources.GeneralStrings.CreditLoans)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub ShowColumnChooser()
        Try
            ' The title and position are set again on every call, even when the chooser is already
            ' open.
            dgrdItems.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
            dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.CreditLoans
            ' Show is called only when the chooser is hidden, so repeated clicks reuse the one
            ' open chooser window.
            If Not dgrdItems.ColumnChooser.Visible Then
                dgrdItems.ColumnChooser.Show(Me)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdItems_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' e.X and e.Y are relative to the grid, which is passed as the menu's owner
                ' control.
                RadContextMenuItems.Show(dgrdItems, e.X, e.Y)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ' The four export handlers differ only in the SpreadExportFormat they pass.
            mGeneral.ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            mGeneral.ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            mGeneral.ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            mGeneral.ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdItems_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdItems.KeyDown
        Try
            ' Space hands the Selected check-box column to FocusOnCheckBoxCell; other keys skip
            ' this step.
            If e.KeyCode = Keys.Space Then
                mGeneral.FocusOnCheckBoxCell(dgrdItems, frmCreditLoansColumns.Selected)
            End If
            ' Every key press goes to AutoSizeColumns, and afterwards the Auto Arrange check mark
            ' is resynced with whether the grid ended in Fill mode.
            mGeneral.AutoSizeColumns(dgrdItems, e)
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' AutoSizeColumns is called with Nothing because there is no key event here; the check
            ' mark then follows whatever mode results.
            mGeneral.AutoSizeColumns(dgrdItems, Nothing)
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' A negative RowIndex means the click was not on a data row, so it is ignored
            ' silently.
            If e.RowIndex > -1 Then
                ' OrElse stops the check before UserId is read when no user is selected; a UserId
                ' of 0 also counts as no selection.
                If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)

                    Exit Sub
                Else

                    ' A Nothing dictionary is treated the same as a missing key, so the privilege
                    ' message is shown.
                    If Not mGeneral.usersDictionary Is Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                        ' Opens the clicked row's RequestId, which may differ from
                        ' dgrdItems.CurrentRow.
                        frmCreateUpdateCreditLoan.ShowForm(mGeneral.vSelectedUser.UserId, e.Row.Cells(frmCreditLoansColumns.RequestId).Value)
                    Else
                        mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
                    End If
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemNewLoan_Click(sender As Object, e As EventArgs) Handles RadMenuItemNewLoan.Click
        Try
            If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)

                Exit Sub
            Else
                If Not mGeneral.usersDictionary Is Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                    ' Passes 0 where the other callers pass an existing row's RequestId.
                    frmCreateUpdateCreditLoan.ShowForm(mGeneral.vSelectedUser.UserId, 0)
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemDeleteChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeleteChecked.Click
        DeleteChecked()
    End Sub
    Public Sub DeleteChecked()
        Try
            ' Or evaluates both null checks; if either is Nothing, the method returns before any
            ' confirmation prompt.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then
                Exit Sub
            End If
            Dim lRequestIdsToDelete As List(Of Int64) = New List(Of Int64)()

            If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDeleteCheckedCreditLoans, My.Resources.GeneralStrings.CreditLoans, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                Dim lRequestsToDelete As List(Of Telerik.WinControls.UI.GridViewRowInfo) = New List(Of Telerik.WinControls.UI.GridViewRowInfo)()
                ' Collects every row whose Selected cell is True. For example, if rows 2 and 5 are
                ' checked, only their two RequestIds are sent, even if the current row is a
                ' different one.
                lRequestsToDelete = dgrdItems.Rows.Where(Function(T) T.Cells(frmCreditLoansColumns.Selected).Value = True).ToList()

                If lRequestsToDelete.Count > 0 Then
                    For Each lRequestToDelete As Telerik.WinControls.UI.GridViewRowInfo In lRequestsToDelete
                        lRequestIdsToDelete.Add(lRequestToDelete.Cells(frmCreditLoansColumns.RequestId).Value)
                    Next
                Else
                    ' If no row is checked, the delete applies only to the current row, which the
                    ' guard above ensures is not Nothing.
                    lRequestIdsToDelete.Add(dgrdItems.CurrentRow.Cells(frmCreditLoansColumns.RequestId).Value)
                End If

                If lRequestIdsToDelete.Count > 0 Then
                    Dim cViewModel As DeleteCreditLoanModel = New DeleteCreditLoanModel() With {.RequestIds = lRequestIdsToDelete}
                    ' The grid is not changed here; removing the rows is left to the server call,
                    ' which receives this form.
                    mServer.RequestDeleteCreditLoan(cViewModel, Me)
                End If
            End If
            lRequestIdsToDelete = Nothing
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemUpdateLoan_Click(sender As Object, e As EventArgs) Handles RadMenuItemUpdateLoan.Click
        Try
            ' Unlike the double-click handler, this acts on the current row and does nothing at
            ' all, with no message, when there is none.
            If dgrdItems.CurrentRow Is Nothing Then Exit Sub
            If mGeneral.vSelectedUser Is Nothing OrElse mGeneral.vSelectedUser.UserId = 0 Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)

                Exit Sub
            Else
                If Not mGeneral.usersDictionary Is Nothing AndAlso mGeneral.usersDictionary.ContainsKey(mGeneral.vSelectedUser.UserId) Then
                    ' Uses the current row's RequestId, so the result depends on the row the grid
                    ' has focused, not on the rows checked for deletion.
                    frmCreateUpdateCreditLoan.ShowForm(mGeneral.vSelectedUser.UserId, dgrdItems.CurrentRow.Cells(frmCreditLoansColumns.RequestId).Value)
                Else
                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.YouDontHavePrivilegeOnThisUser)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
