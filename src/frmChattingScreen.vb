' Shows pending-position items in a Telerik grid and lets the user accept or reject them, with an
' optional re-quoted price on accept. Construction restores a saved grid layout, and SaveLayout
' writes it back to the same path. A right-click or context menu offers font settings, a column
' chooser, export in four formats and auto-arrange. Accept and Reject gather the checked rows, or
' the current row when none is checked, into one model passed to RequestAcceptPendingPosition,
' then disable both buttons. Most methods wrap their work in Try/Catch and log failures under the
' method's name instead of rethrowing.
Imports Telerik.WinControls.UI

Public Class frmChattingScreen

    Public Sub New()
        InitializeComponent()
        ' Must come after InitializeComponent, because dgrdItems only exists once the designer
        ' code has built it.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdItems)

    End Sub

#Region "Init"

    Public Sub LoadLayout()
        Try
            Dim layoutPath As String = cLayoutsURLS.ChattingLayout
            ' On the first run there is no saved file, so the designer layout stays and no
            ' exception is thrown.
            If System.IO.File.Exists(layoutPath) Then
                dgrdItems.LoadLayout(layoutPath)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub SaveLayout()
        Try
            Dim layoutPath As String = cLayoutsURLS.ChattingLayout
            ' Overwrites the same file LoadLayout reads, so the next construction of this form
            ' restores whatever is saved here.
            dgrdItems.SaveLayout(layoutPath)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

#Region "dgrdItems"

    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Replaces the grid's built-in menu with the form's own menu items, so font, chooser,
            ' export and auto-arrange are offered instead.
            e.ContextMenu = RadContextMenuItems.DropDown
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    'Font Settings
    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            My.Forms.frmFontSettings.ShowForm(My.Forms.frmMDI, dgrdItems, My.Resources.GeneralStrings.Chatting)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    'Column Chooser
    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub ShowColumnChooser()
        Try
            ' Title and position are reset on every click, but Show is only called while the
            ' chooser is hidden, so a second click does not try to show it again.
            dgrdItems.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
            dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.Chatting
            If dgrdItems.ColumnChooser.Visible = False Then
                dgrdItems.ColumnChooser.Show(Me)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            If e.Button = MouseButtons.Right Then
                ' Coordinates are relative to the grid, so the menu opens at the cursor.
                RadContextMenuItems.Show(dgrdItems, e.X, e.Y)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    '---Export
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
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
            If e.KeyCode = Keys.Space Then
                ' Space acts on the Selected checkbox column, which is the same column
                ' AcceptRejectChecked reads to find checked rows.
                FocusOnCheckBoxCell(dgrdItems, frmPendingPositionsColumns.Selected)
            End If
            ' The menu checkmark is refreshed after AutoSizeColumns so it mirrors whether the grid
            ' ended up in Fill mode.
            AutoSizeColumns(dgrdItems, e)
            'Update checkbox checked state for "Auto arrange columns"
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' Nothing is passed because there is no key event here, only the menu click.
            AutoSizeColumns(dgrdItems, Nothing)
            'Update checkbox checked state for "Auto arrange columns"
            RadMenuItemAutoArrange.IsChecked = dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

#Region "Resize"

    Private Sub frmChattingScreen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Negative heights are clamped to zero first, so the halves below can never be
            ' negative.
            If grpAcceptReject.Height < 0 Then
                grpAcceptReject.Height = 0
            End If
            ' CInt uses banker's rounding: a height of 101 gives 50 per button, while 103 gives 52
            ' per button.
            btnAccept.Height = CInt(grpAcceptReject.Height / 2)
            btnReject.Height = CInt(grpAcceptReject.Height / 2)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

#Region "Accept/Reject"

    Public Sub FreezeUnFreezeTransferPositionsControls(Freeze As Boolean)
        ' Both buttons always share one enabled state. AcceptRejectChecked passes True after
        ' sending a request, and they stay disabled until this is called with False.
        btnAccept.Enabled = Not Freeze
        btnReject.Enabled = Not Freeze
    End Sub

    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        AcceptRejectChecked(True)
    End Sub

    Private Sub btnReject_Click(sender As Object, e As EventArgs) Handles btnReject.Click
        AcceptRejectChecked(False)
    End Sub

    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' A negative RowIndex means a non-data row, such as the header, so no user is opened.
            If e.RowIndex > -1 Then
                ' A double-click on the requested price column is left alone so it can edit the
                ' price. A double-click on any other cell opens the user from the row's UserId.
                If e.Column?.Name <> frmPendingPositionsColumns.RequestedPriceString Then
                    SelectUser(CLng(e.Row.Cells(frmPendingPositionsColumns.UserId).Value), False, False, Me)
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub AcceptRejectChecked(isAccept As Boolean)
        Dim acceptPendingPositionModel As AcceptPendingPositionModel = Nothing
        Try
            ' A current row and column are required even when rows are checked, so an empty grid
            ' exits here.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then Exit Sub

            acceptPendingPositionModel = New AcceptPendingPositionModel
            ' The list is owned by the model and is disposed with it in Finally.
            acceptPendingPositionModel.AcceptPositionForms = New DisposableList(Of AcceptPendingPositionForm)()

            Dim checkedRows As New List(Of GridViewRowInfo)
            ' Checked rows take priority. The current row is used only when no row has Selected
            ' set.
            checkedRows = dgrdItems.Rows.Where(Function(T) CBool(T.Cells(frmPendingPositionsColumns.Selected).Value) = True).ToList
            Dim chattingInfo As PendingPositionItem
            If checkedRows.Count > 0 Then
                For Each i In checkedRows
                    Dim requestedPrice As Decimal? = Nothing
                    ' A reject never carries a re-quote, so ReQuote stays Nothing.
                    If isAccept Then
                        ' The key is built from the row's type and id and looks up the entry held
                        ' in chattingDic for that pending position.
                        Dim key As String = GeneratePendingPositionKey(i.Cells(frmPendingPositionsColumns.NewOrClose).Value, i.Cells(frmPendingPositionsColumns.Id).Value)
                        ' If chattingDic is Nothing, the null-conditional yields Nothing, the If
                        ' is treated as False, and no re-quote is sent.
                        If chattingDic?.ContainsKey(key) Then
                            chattingInfo = chattingDic?.Item(key)
                            ' A re-quote is sent only when the value in RequestedPriceString
                            ' differs from RequestedPrice. For example, 1.2345 edited to 1.2350
                            ' sends 1.2350, while an unchanged price sends Nothing.
                            Dim newRequestedPrice As Decimal = chattingInfo.RequestedPriceString
                            If newRequestedPrice <> chattingInfo.RequestedPrice Then
                                requestedPrice = newRequestedPrice
                            End If
                        End If
                    End If
                    acceptPendingPositionModel.AcceptPositionForms.Add(New AcceptPendingPositionForm With {
                                                                    .PendingPositionId = i.Cells(frmPendingPositionsColumns.Id).Value,
                                                                    .Type = i.Cells(frmPendingPositionsColumns.NewOrClose).Value,
                                                                    .Accept = isAccept,
                                                                    .ReQuote = requestedPrice})
                Next
            Else
                ' This branch repeats the same re-quote logic for the single current row when
                ' nothing is checked.
                Dim requestedPrice As Decimal? = Nothing
                If isAccept Then
                    Dim key As String = GeneratePendingPositionKey(dgrdItems.CurrentRow.Cells(frmPendingPositionsColumns.NewOrClose).Value, dgrdItems.CurrentRow.Cells(frmPendingPositionsColumns.Id).Value)
                    If chattingDic?.ContainsKey(key) Then
                        chattingInfo = chattingDic?.Item(key)
                        Dim newRequestedPrice As Decimal = chattingInfo.RequestedPriceString
                        If newRequestedPrice <> chattingInfo.RequestedPrice Then
                            requestedPrice = newRequestedPrice
                        End If
                    End If
                End If
                acceptPendingPositionModel.AcceptPositionForms.Add(New AcceptPendingPositionForm With {
                                                                .PendingPositionId = dgrdItems.CurrentRow.Cells(frmPendingPositionsColumns.Id).Value,
                                                                .Type = dgrdItems.CurrentRow.Cells(frmPendingPositionsColumns.NewOrClose).Value,
                                                                .Accept = isAccept,
                                                                .ReQuote = requestedPrice})
            End If
            If acceptPendingPositionModel.AcceptPositionForms.Count > 0 Then
                ' The request is sent before the buttons are frozen, so a failing request skips
                ' the freeze and the buttons stay enabled.
                RequestAcceptPendingPosition(acceptPendingPositionModel, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        Finally
            ' Runs even after an exception. The model is disposed as soon as
            ' RequestAcceptPendingPosition returns, so that call must be finished with it by then.
            acceptPendingPositionModel?.Dispose()
        End Try
    End Sub

    Private Sub dgrdItems_CellBeginEdit(sender As Object, e As GridViewCellCancelEventArgs) Handles dgrdItems.CellBeginEdit
        Try
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then Exit Sub

            ' The currency comes from the row being edited, so each edit can get different decimal
            ' places and step.
            Dim currencyId As Long = CLng(dgrdItems.CurrentRow.Cells(frmPendingPositionsColumns.CurrencyId).Value)
            _selectedItemCurrency = GetCurrencyById(currencyId)
            If _selectedItemCurrency IsNot Nothing Then
                Dim stepValue As Decimal = 1
                If _selectedItemCurrency.TickDigits > 0 Then
                    ' The step is TickDigits ticks of the smallest decimal unit. For example,
                    ' TickDigits 5 and DecimalDigits 5 give 5 × 0.00001 = 0.00005. When TickDigits
                    ' is zero or less, the step stays 1.
                    stepValue = _selectedItemCurrency.TickDigits * (10 ^ (_selectedItemCurrency.DecimalDigits * -1))
                End If

                ' TryCast returns Nothing if the column is not a decimal column, and the
                ' formatting is then skipped.
                Dim decimalColumn = TryCast(dgrdItems.Columns(frmPendingPositionsColumns.RequestedPriceString), GridViewDecimalColumn)
                If decimalColumn IsNot Nothing Then
                    ' The price column's decimal places and step are set just before editing
                    ' starts, so the editor uses the current row's currency.
                    decimalColumn.DecimalPlaces = _selectedItemCurrency.DecimalDigits
                    decimalColumn.Step = stepValue
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Set on each CellBeginEdit to the currency of the row being edited, and Nothing when that
    ''' currency is not found.
    ''' </summary>
    Dim _selectedItemCurrency As Currency = Nothing

#End Region

End Class
