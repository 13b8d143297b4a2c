' Hosts a mailbox grid whose column layout is restored from a file when the form is built and
' written back by SaveLayout. A context menu on the grid offers font settings, a column chooser,
' four export formats, auto-sizing and mail actions. Every mail action goes to mServer with this
' form passed along. Delete and mark-read/unread follow one pattern: confirm with the user,
' collect the Ids of rows whose Selected cell is checked, fall back to the current row when none
' are checked, then send one request.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Export
Imports Telerik.WinControls.Data


Public Class FrmMailBox
    ''' <summary>
    ''' The saved layout is applied right after InitializeComponent so the designer's grid and
    ''' columns already exist. Selection of newly added rows is turned off only after that.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        'set layout
        LoadLayout()
        mGeneral.DisableSelectLastAddedRow(dgrdMailbox)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region "Layout functions"

    ''' <summary>
    ''' Any exception while writing the layout is swallowed, so a failed save gives no message.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            Dim LayoutURL As String = cLayoutsURLS.MailboxLayout
            'save layout
            dgrdMailbox.SaveLayout(LayoutURL)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub LoadLayout()
        Try
            Dim LayoutURL As String = cLayoutsURLS.MailboxLayout
            ' With no layout file, for example on first run, the designer layout stays. Errors
            ' while reading the file are swallowed in the same way.
            If System.IO.File.Exists(LayoutURL) Then
                dgrdMailbox.LoadLayout(LayoutURL)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Context menus"
    ''' <summary>
    ''' Replaces the grid's built-in context menu with the drop-down of the mailbox menu.
    ''' </summary>
    Private Sub dgrdMailbox_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdMailbox.ContextMenuOpening
        e.ContextMenu = Me.RadContextMenuMailbox.DropDown
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdMailbox, My.Resources.GeneralStrings.Mailbox)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    ''' <summary>
    ''' The title and position are set on every call. Show is called only when the chooser is
    ''' hidden, so repeated clicks do not open it twice.
    ''' </summary>
    Private Sub ShowColumnChooser()
        dgrdMailbox.ColumnChooser.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        dgrdMailbox.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.Mailbox
        If Not dgrdMailbox.ColumnChooser.Visible Then
            dgrdMailbox.ColumnChooser.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' A right click also opens the mailbox menu at the pointer's grid coordinates.
    ''' </summary>
    Private Sub dgrdMailbox_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdMailbox.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            RadContextMenuMailbox.Show(dgrdMailbox, e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' The four export items differ only in the SpreadExportFormat passed to the shared export
    ''' routine.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        mGeneral.ExportGridView(dgrdMailbox, SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        mGeneral.ExportGridView(dgrdMailbox, SpreadExportFormat.Txt, "")
    End Sub

    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        mGeneral.ExportGridView(dgrdMailbox, SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        mGeneral.ExportGridView(dgrdMailbox, SpreadExportFormat.Csv, "")
    End Sub

    ''' <summary>
    ''' Space moves focus to the row's Selected checkbox cell. Every key is then passed to
    ''' AutoSizeColumns, and the menu check mark is set to whether the grid now fills its width.
    ''' </summary>
    Private Sub dgrdMailbox_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdMailbox.KeyDown
        If e.KeyCode = Keys.Space Then
            mGeneral.FocusOnCheckBoxCell(dgrdMailbox, frmMailboxColumns.Selected)
        End If
        mGeneral.AutoSizeColumns(dgrdMailbox, e)
        RadMenuItemAutoArrange.IsChecked = dgrdMailbox.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Nothing is passed in place of key arguments. The check mark then mirrors the resulting
        ' mode, so Fill means checked.
        mGeneral.AutoSizeColumns(dgrdMailbox, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdMailbox.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub dgrdMailbox_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdMailbox.CellDoubleClick
        ' A RowIndex of -1 means the header row, so double-clicking a header never reads an Id or
        ' asks for a body.
        If e.RowIndex > -1 Then
            mServer.RequestGetMailBody(CLng(e.Row.Cells(frmMailboxColumns.Id).Value), Me)
        End If
    End Sub

    Private Sub RadMenuItemSendNewMail_Click(sender As Object, e As EventArgs) Handles RadMenuItemSendNewMail.Click
        frmMailEditor.ShowForm(frmMDI, String.Empty, String.Empty, String.Empty, False, 0L)
    End Sub

    Private Sub RadMenuItemDeleteChecked_Click(sender As Object, e As EventArgs) Handles RadMenuItemDeleteChecked.Click
        DeleteChecked()
    End Sub

    Private Sub RadMenuItemMarkAsRead_Click(sender As Object, e As EventArgs) Handles RadMenuItemMarkAsRead.Click
        MarkChecked(True)
    End Sub

    Private Sub RadMenuItemMarkAsUnRead_Click(sender As Object, e As EventArgs) Handles RadMenuItemMarkAsUnRead.Click
        MarkChecked(False)
    End Sub

    Public Sub DeleteChecked()
        ' Without a current row or column there is nothing to fall back on, so the method returns
        ' before asking the user.
        If dgrdMailbox.CurrentRow Is Nothing Or dgrdMailbox.CurrentColumn Is Nothing Then Exit Sub
        Dim MailIds As New List(Of Long)
        'check if user really wants to delete
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDeleteCheckedMails, My.Resources.GeneralStrings.Mailbox, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            'build list of mail to delete
            Dim Selected As New List(Of GridViewRowInfo)
            ' Rows whose Selected cell is not True are left out of the list.
            Selected = (From T As GridViewRowInfo In dgrdMailbox.Rows Where T.Cells(frmMailboxColumns.Selected).Value = True).ToList
            If Selected.Count > 0 Then
                For Each r As GridViewRowInfo In Selected
                    MailIds.Add(CLng(r.Cells(frmMailboxColumns.Id).Value))
                Next
            Else
                ' When no box is checked and the current row has Id 42, only 42 is sent for
                ' deletion.
                MailIds.Add(CLng(dgrdMailbox.CurrentRow.Cells(frmMailboxColumns.Id).Value))
            End If
            'request delete
            If MailIds.Count > 0 Then
                mServer.RequestDeleteMails(MailIds, Me)
            End If
        End If
        MailIds = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same steps as DeleteChecked, but the Ids go into an UpdateMailsReadModel
    ''' carrying AsRead. AsRead also picks which confirmation text is shown.
    ''' </summary>
    Public Sub MarkChecked(ByVal AsRead As Boolean)
        If dgrdMailbox.CurrentRow Is Nothing Or dgrdMailbox.CurrentColumn Is Nothing Then Exit Sub
        Dim MailModel As New UpdateMailsReadModel With {.MailIds = New List(Of Long), .IsRead = AsRead}
        Dim Confirmation As DialogResult
        'chekc if user realy wants to do this
        If AsRead Then
            Confirmation = mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToMarkCheckedMailsAsRead, My.Resources.GeneralStrings.Mailbox, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        Else
            Confirmation = mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToMarkCheckedMailsAsUnRead, My.Resources.GeneralStrings.Mailbox, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        End If
        'mark mails as requested
        If Confirmation = System.Windows.Forms.DialogResult.Yes Then
            'build list of mails to mark
            Dim Selected As New List(Of GridViewRowInfo)
            Selected = (From T As GridViewRowInfo In dgrdMailbox.Rows Where T.Cells(frmMailboxColumns.Selected).Value = True).ToList
            If Selected.Count > 0 Then
                For Each r As GridViewRowInfo In Selected
                    MailModel.MailIds.Add(CLng(r.Cells(frmMailboxColumns.Id).Value))
                Next
            Else
                ' When no box is checked, only the current row's mail is marked.
                MailModel.MailIds.Add(CLng(dgrdMailbox.CurrentRow.Cells(frmMailboxColumns.Id).Value))
            End If
            'request mark
            If MailModel.MailIds.Count > 0 Then
                mServer.RequestUpdateMailsRead(MailModel, Me)
            End If
        End If
        ' After the early exit, the model is disposed on every path, including when the user
        ' answers No.
        MailModel.Dispose()
    End Sub

    Private Sub RadMenuItemAllMails_Click(sender As Object, e As EventArgs) Handles RadMenuItemAllMails.Click
        ' MinValue to MaxValue covers every representable date, so no mail is left out by date.
        mServer.RequestGetMails(DateTime.MinValue, DateTime.MaxValue, Me)
    End Sub
#End Region


End Class
