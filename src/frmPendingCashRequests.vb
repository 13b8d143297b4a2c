' Shows pending cash requests in a Telerik grid and lets an operator accept, conditionally accept
' or reject them. The grid's saved layout is applied when the form is built and can be written
' back through SaveLayout, and a right-click menu offers font settings, a column chooser,
' auto-arranging and exports. Each of the three action buttons builds an
' AcceptRejectCashRequestModel from the checked rows, or from the current row when none is
' checked, passes it to a request routine and then disables the buttons. Cells are looked up by
' the column-name constants declared at the end.
Imports Telerik.WinControls.UI

Public Class frmPendingCashRequests

#Region "INIT"

    ''' <summary>
    ''' LoadLayout must run after InitializeComponent, because dgrdItems does not exist until the
    ''' designer code has created it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdItems)

    End Sub

    Public Sub LoadLayout()
        Try
            Dim LayoutPath As String = cLayoutsURLS.PendingCashRequestsLayout
            ' With no layout file on disk the designer layout is kept, and any load error is only
            ' logged, so a bad layout file does not stop the form from opening.
            If System.IO.File.Exists(LayoutPath) Then
                dgrdItems.LoadLayout(LayoutPath)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the same path LoadLayout reads, so the grid layout saved here is what the next
    ''' construction of the form restores.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            Dim LayoutPath As String = cLayoutsURLS.PendingCashRequestsLayout
            dgrdItems.SaveLayout(LayoutPath)
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdItems.ContextMenuOpening
        Try
            ' Replacing e.ContextMenu makes the grid show this form's menu instead of its built-in
            ' one.
            e.ContextMenu = RadContextMenuItems.DropDown
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemFontSettings.Click
        Try
            frmFontSettings.ShowForm(frmMDI, dgrdItems, My.Resources.GeneralStrings.PendingCashRequests)
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemColumnChooser.Click
        Try
            ShowColumnChooser()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub ShowColumnChooser()
        Try
            dgrdItems.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
            dgrdItems.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.PendingCashRequests
            ' Showing the chooser only while it is hidden means a repeated click just retitles and
            ' recenters it. It is shown owned by this form.
            If Not dgrdItems.ColumnChooser.Visible Then
                dgrdItems.ColumnChooser.Show(Me)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdItems.MouseClick
        Try
            ' e.X and e.Y are relative to the grid, which is why the grid is passed as the menu's
            ' anchor control.
            If e.Button = MouseButtons.Right Then
                RadContextMenuItems.Show(dgrdItems, e.X, e.Y)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The four export handlers differ only in the SpreadExportFormat handed to ExportGridView.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportXLSX.Click
        Try
            ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportTXT.Click
        Try
            ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportPDF.Click
        Try
            ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As System.Object, e As System.EventArgs) Handles RadMenuItemExportCSV.Click
        Try
            ExportGridView(dgrdItems, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub dgrdItems_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgrdItems.KeyDown
        Try
            ' Space passes the grid and the Selected column name to FocusOnCheckBoxCell.
            If e.KeyCode = Keys.Space Then
                FocusOnCheckBoxCell(dgrdItems, frmPendingCashRequestsColumns.Selected)
            End If

            AutoSizeColumns(dgrdItems, e)
            ' The menu check mark is read back from the grid's actual mode after AutoSizeColumns
            ' runs, so it shows whatever that helper decided: checked for Fill, unchecked for any
            ' other mode.
            RadMenuItemAutoArrange.IsChecked = (dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        Try
            ' Nothing is passed because a menu click has no key event to hand over.
            AutoSizeColumns(dgrdItems, Nothing)
            RadMenuItemAutoArrange.IsChecked = (dgrdItems.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub frmPendingCashRequests_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Clamping first keeps a negative height from reaching the three button heights.
            If grpAcceptReject.Height < 0 Then
                grpAcceptReject.Height = 0
            End If

            ' Height / 3 is a Double that is rounded when stored as an Integer. At 100 each button
            ' gets 33 (total 99). At 101 each gets 34, because 33.67 rounds up, so the total is
            ' 102.
            btnAccept.Height = grpAcceptReject.Height / 3
            btnConditionalAccept.Height = grpAcceptReject.Height / 3
            btnReject.Height = grpAcceptReject.Height / 3
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub ConditionalAcceptChecked()
        Try
            ' A current row and column are required even when rows are checked. With no current
            ' cell nothing is sent, whatever the checkboxes hold.
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then
                Return
            End If
            Dim _AcceptRejectCashRequestModel As New AcceptRejectCashRequestModel() With {.CashDeliveryForms = New DisposableList(Of CashRequestForm)}
            Dim chosenItems As New List(Of GridViewRowInfo)
            ' Collects every row whose Selected (cSelected) cell equals True, across all grid
            ' rows.
            chosenItems = (From T In dgrdItems.Rows Where T.Cells(frmPendingCashRequestsColumns.Selected).Value = True).ToList
            ' Three checked rows produce three forms and the current row is ignored. With none
            ' checked, only the current row is sent.
            If chosenItems.Count > 0 Then
                For Each _row In chosenItems
                    ' Each form carries the row's RequestId, BranchId and its AdminComment as the
                    ' comment, with status Conditional.
                    _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = _row.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Conditional, .Comment = _row.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = _row.Cells(frmPendingCashRequestsColumns.BranchId).Value})
                Next
            Else
                _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Conditional, .Comment = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.BranchId).Value})
            End If

            If _AcceptRejectCashRequestModel.CashDeliveryForms.Count > 0 Then
                ' The model goes out together with this form. The buttons are then disabled, and
                ' this method does not enable them again.
                RequestAcceptRejectCashRequest(_AcceptRejectCashRequestModel, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If
            ' The model is disposed right after the request call returns, so anything that call
            ' needs from it has to be read before it returns.
            _AcceptRejectCashRequestModel.Dispose()

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ConditionalAcceptChecked, except that every form is sent with status Rejected.
    ''' </summary>
    Public Sub RejectChecked()
        Try
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then
                Return
            End If
            Dim _AcceptRejectCashRequestModel As New AcceptRejectCashRequestModel() With {.CashDeliveryForms = New DisposableList(Of CashRequestForm)}
            Dim chosenItems As New List(Of GridViewRowInfo)
            chosenItems = (From T In dgrdItems.Rows Where T.Cells(frmPendingCashRequestsColumns.Selected).Value = True).ToList
            If chosenItems.Count > 0 Then
                For Each _row In chosenItems
                    _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = _row.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Rejected, .Comment = _row.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = _row.Cells(frmPendingCashRequestsColumns.BranchId).Value})
                Next
            Else
                ' Fallback for when no row is checked: only the current row is rejected.
                _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Rejected, .Comment = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.BranchId).Value})
            End If

            If _AcceptRejectCashRequestModel.CashDeliveryForms.Count > 0 Then
                RequestAcceptRejectCashRequest(_AcceptRejectCashRequestModel, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If
            ' Disposed here after sending, as in the other two action methods.
            _AcceptRejectCashRequestModel.Dispose()

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same selection rules as the other two actions, but forms get status Accepted and go to
    ''' RequestAcceptAndWitdhdrawCashRequest rather than RequestAcceptRejectCashRequest.
    ''' </summary>
    Public Sub AcceptAndWithdrawChecked()
        Try
            If dgrdItems.CurrentRow Is Nothing Or dgrdItems.CurrentColumn Is Nothing Then
                Return
            End If
            Dim _AcceptRejectCashRequestModel As New AcceptRejectCashRequestModel() With {.CashDeliveryForms = New DisposableList(Of CashRequestForm)}
            Dim chosenItems As New List(Of GridViewRowInfo)
            chosenItems = (From T In dgrdItems.Rows Where T.Cells(frmPendingCashRequestsColumns.Selected).Value = True).ToList
            If chosenItems.Count > 0 Then
                For Each _row In chosenItems
                    _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = _row.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Accepted, .Comment = _row.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = _row.Cells(frmPendingCashRequestsColumns.BranchId).Value})
                Next
            Else
                _AcceptRejectCashRequestModel.CashDeliveryForms.Add(New CashRequestForm With {.RequestId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.RequestId).Value, .Status = CashRequestCreditLoanStatus_Enum.Accepted, .Comment = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.AdminComment).Value, .BranchId = dgrdItems.CurrentRow.Cells(frmPendingCashRequestsColumns.BranchId).Value})
            End If

            If _AcceptRejectCashRequestModel.CashDeliveryForms.Count > 0 Then
                ' This is the only action routed through the withdraw routine. Conditional and
                ' rejected forms both use RequestAcceptRejectCashRequest.
                RequestAcceptAndWitdhdrawCashRequest(_AcceptRejectCashRequestModel, Me)
                FreezeUnFreezeTransferPositionsControls(True)
            End If
            _AcceptRejectCashRequestModel.Dispose()

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' True disables all three action buttons and False enables them. The method only toggles
    ''' Enabled and leaves visibility alone.
    ''' </summary>
    Public Sub FreezeUnFreezeTransferPositionsControls(Freeze As Boolean)
        btnAccept.Enabled = Not (Freeze)
        btnConditionalAccept.Enabled = Not (Freeze)
        btnReject.Enabled = Not (Freeze)
    End Sub

    Public Sub MapBranches(Col As GridViewComboBoxColumn)
        ' The data source is cleared before the members are set, so the column rebinds to
        ' BranchesBindingList using the new Name/Id mapping: cells store the branch Id and display
        ' its Name.
        Col.DataSource = Nothing
        Col.DisplayMember = "Name"
        Col.ValueMember = "Id"
        Col.DataSource = BranchesBindingList
    End Sub

    ''' <summary>
    ''' The Accept button sends status Accepted through the withdraw routine.
    ''' </summary>
    Private Sub btnAccept_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        AcceptAndWithdrawChecked()
    End Sub

    ''' <summary>
    ''' The Conditional Accept button sends status Conditional.
    ''' </summary>
    Private Sub btnConditionalAccept_Click(sender As Object, e As EventArgs) Handles btnConditionalAccept.Click
        ConditionalAcceptChecked()
    End Sub

    ''' <summary>
    ''' The Reject button sends status Rejected.
    ''' </summary>
    Private Sub btnReject_Click(sender As Object, e As EventArgs) Handles btnReject.Click
        RejectChecked()
    End Sub

    Private Sub dgrdItems_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdItems.CellDoubleClick
        Try
            ' Rows with a negative index, such as the header, are ignored.
            If e.RowIndex > -1 Then
                ' Double-clicks on the BranchId or AdminComment columns are left alone. Any other
                ' data cell opens the row's UserId through SelectUser, with both flags False and
                ' this form passed as the owner.
                If e.Column?.Name <> frmPendingCashRequestsColumns.BranchId AndAlso e.Column.Name <> frmPendingCashRequestsColumns.AdminComment Then
                    SelectUser(e.Row.Cells(frmPendingCashRequestsColumns.UserId).Value, False, False, Me)
                End If
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

End Class

#Region " Columns Classes "

Partial Public NotInheritable Class frmPendingCashRequestsColumns
#Region "Database"
    ''' <summary>
    ''' Each constant's value is the grid column name used in Cells lookups, so renaming a grid
    ''' column means changing its value here.
    ''' </summary>
    Public Const RequestId As String = "RequestId"
    ''' <summary>
    ''' The constant is named AuthentcatedBy, but the column name it holds is AuthenticatedBy.
    ''' </summary>
    Public Const AuthentcatedBy As String = "AuthenticatedBy"
    Public Const AuthenticationDate As String = "AuthenticationDate"
    Public Const Amount As String = "Amount"
    Public Const Comment As String = "Comment"
    ''' <summary>
    ''' Read as the comment sent with each accept or reject form.
    ''' </summary>
    Public Const AdminComment As String = "AdminComment"
    Public Const RequestDate As String = "RequestDate"
    Public Const UserId As String = "UserId"
    Public Const EntryBy As String = "EntryBy"
    ''' <summary>
    ''' Sent as BranchId on each form and excluded from the double-click user lookup.
    ''' </summary>
    Public Const BranchId As String = "BranchId"
    Public Const StringAccount As String = "StringAccount"
    ''' <summary>
    ''' The checkbox column ("cSelected") that all three action methods filter on and that the space
    ''' key targets.
    ''' </summary>
    Public Const Selected As String = "cSelected"
#End Region
End Class

#End Region
