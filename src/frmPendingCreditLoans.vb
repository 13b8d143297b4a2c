' Lists pending credit loan requests in a Telerik grid and lets the operator accept, conditionally
' accept or reject them. The grid's saved layout is restored when the form is built, and
' SaveLayout writes it back to the same cLayoutsURLS path. One context menu, opened by right-click
' or by the grid's own menu event, offers font settings, the column chooser, auto-arrange and
' exports in four formats. Each of the three action buttons builds a model of CreditLoanForm
' entries from the checked rows, or from the current row when none is checked. It then passes the
' model to mServer and disables all three buttons until FreezeUnFreezeTransferPositionsControls is
' called with False.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Export
Public Class frmPendingCreditLoans
    Public Sub New()
        InitializeComponent()
        ' The layout is restored right after InitializeComponent, because dgrdItems must already
        ' exist to receive the saved column settings.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdItems)
    End Sub
#Region "Load, Save & Exit"
    Public Sub LoadLayout()
        Try
            Dim PathFileName As String = cLayoutsURLS.PendingCreditLoansLayout
            ' If there is no layout file yet, the grid keeps its designer layout, and the file
            ' only appears once SaveLayout has run.
            If IO.File.Exists(PathFileName) Then
                dgrdItems.LoadLayout(PathFileName)
            End If
        Catch ex As Exception
            ' Any exception while reading the layout is logged and swallowed, so the form still
            ' opens with its default layout.
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub SaveLayout()
        Try
            Dim PathFileName As String = cLayoutsURLS.PendingCreditLoansLayout
            ' Writes the file without checking whether it exists, so any earlier layout at this
            ' path is replaced; LoadLayout reads the same path back.
            dgrdItems.SaveLayout(PathFileName)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region
#Region "ContextMenu, Export & Columns"

    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Swaps the grid's built-in menu for the form's own dropdown, so this path and the
            ' right-click handler below show the same items.
            e.ContextMenu = RadContextMenuItems.DropDown
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            ' The localized PendingCreditLoans string is passed to ShowForm together with the grid
            ' and frmMDI.
            frmFontSettings.ShowForm(frmMDI, dgrdItems, My.Resources.GeneralStrings.PendingCreditLoans)
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub ShowColumnChooser()
        Try
            ' The position and title are set again on every call, but Show runs only when the
            ' chooser is hidden, so a second click does not open it again.
            dgrdItems.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
            dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.PendingCreditLoans
            If Not dgrdItems.ColumnChooser.Visible Then
                dgrdItems.ColumnChooser.Show(Me)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dgrdItems_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' e.X and e.Y are relative to dgrdItems, so the menu opens at the click point
                ' inside the grid.
                RadContextMenuItems.Show(dgrdItems, e.X, e.Y)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ' The four export handlers differ only in the SpreadExportFormat they pass for the
            ' same grid.
            ExportGridView(dgrdItems, SpreadExportFormat.Xlsx, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub


    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            ExportGridView(dgrdItems, SpreadExportFormat.Txt, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            ExportGridView(dgrdItems, SpreadExportFormat.Pdf, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            ExportGridView(dgrdItems, SpreadExportFormat.Csv, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdItems.KeyDown
        Try
            ' Space sends focus to the Selected checkbox column through FocusOnCheckBoxCell, which
            ' is the column the accept and reject methods read.
            If e.KeyCode = Keys.Space Then
                FocusOnCheckBoxCell(dgrdItems, frmPendingCreditLoansColumns.Selected)
            End If
            ' Every key, not only Space, is passed to AutoSizeColumns, and then the Auto Arrange
            ' check mark is synced to whether the grid ended up in Fill mode.
            AutoSizeColumns(dgrdItems, e)
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' Passes Nothing instead of key arguments, since this call comes from the menu and not
            ' from a key press; the check mark is synced the same way as in KeyDown.
            AutoSizeColumns(dgrdItems, Nothing)
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region
#Region "Accept - Reject"

    Private Sub frmPendingCrediLoans_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' A negative group height is clamped to 0 so the button heights below are never
            ' negative.
            If grpAcceptReject.Height < 0 Then grpAcceptReject.Height = 0
            ' Each button gets a third of the group height; the Double result is converted to
            ' Integer on assignment, so a height of 100 gives 33.33, and each button is 33 high.
            btnAccept.Height = grpAcceptReject.Height / 3
            btnConditionalAccept.Height = grpAcceptReject.Height / 3
            btnReject.Height = grpAcceptReject.Height / 3
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub AcceptChecked()
        Try
            ' A current row and a current column are both required, even when rows are checked, so
            ' with no current cell nothing is sent at all.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then Exit Sub
            Dim Model As New AcceptCreditLoanModel
            Model.AcceptCreditLoanForms = New DisposableList(Of CreditLoanForm)
            Dim Rows As New List(Of GridViewRowInfo)
            ' Collects every grid row whose Selected checkbox cell equals True, across the whole
            ' Rows collection.
            Rows = dgrdItems.Rows.Where(Function(T) T.Cells(frmPendingCreditLoansColumns.Selected).Value = True).ToList
            ' When any row is checked, only the checked rows are sent, and the current row is left
            ' out unless it is also checked. With 2 of 10 rows checked, the model holds 2 forms;
            ' with none checked, it holds the current row alone.
            If Rows.Count > 0 Then
                For Each Row As GridViewRowInfo In Rows
                    ' Each form carries the row's RequestId, AdminComment and BranchId cell values
                    ' as they stand in the grid.
                    Model.AcceptCreditLoanForms.Add(New CreditLoanForm With {.RequestId = Row.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                             .Comment = Row.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                             .BranchId = Row.Cells(frmPendingCreditLoansColumns.BranchId).Value})
                Next
            Else
                Model.AcceptCreditLoanForms.Add(New CreditLoanForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                         .Comment = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                         .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.BranchId).Value})
            End If
            If Model.AcceptCreditLoanForms.Count > 0 Then
                ' The buttons are disabled after the request is handed to mServer, so a second
                ' request cannot come from these buttons until they are enabled again.
                mServer.RequestAcceptCreditLoan(Model, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If

            ' The model is disposed once RequestAcceptCreditLoan returns.
            Model.Dispose()

        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as AcceptChecked, but fills PartialAcceptCreditLoanModel and sends it
    ''' with RequestPartialAcceptCreditLoan; btnConditionalAccept calls it.
    ''' </summary>
    Public Sub PartialAcceptChecked()
        Try
            ' The same precondition as in AcceptChecked applies: without a current cell, checked
            ' rows are not sent either.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then Exit Sub
            Dim Model As New PartialAcceptCreditLoanModel
            Model.AcceptCreditLoanPartiallyForms = New DisposableList(Of CreditLoanForm)
            Dim Rows As New List(Of GridViewRowInfo)
            Rows = dgrdItems.Rows.Where(Function(T) T.Cells(frmPendingCreditLoansColumns.Selected).Value = True).ToList
            If Rows.Count > 0 Then
                For Each Row As GridViewRowInfo In Rows
                    Model.AcceptCreditLoanPartiallyForms.Add(New CreditLoanForm With {.RequestId = Row.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                             .Comment = Row.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                             .BranchId = Row.Cells(frmPendingCreditLoansColumns.BranchId).Value})
                Next
            Else
                Model.AcceptCreditLoanPartiallyForms.Add(New CreditLoanForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                         .Comment = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                         .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.BranchId).Value})
            End If
            If Model.AcceptCreditLoanPartiallyForms.Count > 0 Then
                mServer.RequestPartialAcceptCreditLoan(Model, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If

            ' The model is disposed once RequestPartialAcceptCreditLoan returns.
            Model.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as AcceptChecked, but fills RejectCreditLoanModel and sends it with
    ''' RequestRejectCreditLoan.
    ''' </summary>
    Public Sub RejectChecked()
        Try
            ' The same precondition as in AcceptChecked applies: without a current cell, checked
            ' rows are not sent either.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then Exit Sub
            Dim Model As New RejectCreditLoanModel
            Model.RejectCreditLoanForms = New DisposableList(Of CreditLoanForm)
            Dim Rows As New List(Of GridViewRowInfo)
            Rows = dgrdItems.Rows.Where(Function(T) T.Cells(frmPendingCreditLoansColumns.Selected).Value = True).ToList
            If Rows.Count > 0 Then
                For Each Row As GridViewRowInfo In Rows
                    Model.RejectCreditLoanForms.Add(New CreditLoanForm With {.RequestId = Row.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                             .Comment = Row.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                             .BranchId = Row.Cells(frmPendingCreditLoansColumns.BranchId).Value})
                Next
            Else
                Model.RejectCreditLoanForms.Add(New CreditLoanForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.RequestId).Value,
                                                                         .Comment = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.AdminComment).Value,
                                                                         .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCreditLoansColumns.BranchId).Value})
            End If
            If Model.RejectCreditLoanForms.Count > 0 Then
                mServer.RequestRejectCreditLoan(Model, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If

            ' The model is disposed once RequestRejectCreditLoan returns.
            Model.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sets all three action buttons together; True disables them and False enables them. Unlike
    ''' the other methods here, it has no Try block.
    ''' </summary>
    Public Sub FreezeUnFreezeTransferPositionsControls(ByVal Freeze As Boolean)
        btnAccept.Enabled = Not Freeze
        btnConditionalAccept.Enabled = Not Freeze
        btnReject.Enabled = Not Freeze
    End Sub

    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        ' The click handlers only forward to the public methods, so the same actions can be
        ' started without a button click.
        AcceptChecked()
    End Sub
    Private Sub btnConditionalAccept_Click(sender As Object, e As EventArgs) Handles btnConditionalAccept.Click
        PartialAcceptChecked()
    End Sub
    Private Sub btnReject_Click(sender As Object, e As EventArgs) Handles btnReject.Click
        RejectChecked()
    End Sub
    Public Sub MapBranches(ByVal Col As GridViewComboBoxColumn)
        ' DataSource is cleared before the members are set and the column is bound again to
        ' mGeneral.BranchesBindingList, so the combo shows each branch's Name and stores its Id.
        Col.DataSource = Nothing
        Col.DisplayMember = "Name"
        Col.ValueMember = "Id"
        Col.DataSource = mGeneral.BranchesBindingList
    End Sub
#End Region

    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' RowIndex -1 is excluded, so double-clicks on the header row do nothing.
            If e.RowIndex > -1 Then
                ' Double-clicks on the BranchId and AdminComment cells are skipped; these two
                ' cells hold values that are sent with the accept and reject requests.
                If e.Column?.Name <> frmPendingCreditLoansColumns.BranchId AndAlso e.Column.Name <> frmPendingCreditLoansColumns.AdminComment Then
                    ' Opens the user in the row's UserId cell; the two False flags and Me are
                    ' passed to SelectUser as they stand.
                    SelectUser(e.Row.Cells(frmPendingCreditLoansColumns.UserId).Value, False, False, Me)
                End If
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodInfo.GetCurrentMethod.Name, LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
