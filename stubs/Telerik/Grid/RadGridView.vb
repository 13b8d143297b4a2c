' Stand-in for Telerik UI for WinForms: RadGridView, a control that shows its template's rows in a DataGridView.
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Friend Class GridHost
        Inherits DataGridView
        Public Sub New()
            DoubleBuffered = True
        End Sub
        ''' <summary>Enter that ends an edit leaves the current row where it is.</summary>
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If keyData <> Keys.Enter OrElse Not IsCurrentCellInEditMode Then Return MyBase.ProcessDialogKey(keyData)
            EndEdit()
            Return True
        End Function
    End Class

    ''' <summary>Lists the columns shown in the chooser; unticking one hides it.</summary>
    Public Class GridViewColumnChooser
        Inherits Form
        Private ReadOnly grid As RadGridView
        Private ReadOnly list As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
        Private ReadOnly cols As New List(Of GridViewColumn)
        Friend Sub New(grid As RadGridView)
            Me.grid = grid
            Text = "Column Chooser"
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            ShowInTaskbar = False
            Size = New Size(220, 300)
            Controls.Add(list)
            AddHandler list.ItemCheck, Sub(s, e) cols(e.Index).IsVisible = (e.NewValue = CheckState.Checked)
        End Sub
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Return
            cols.Clear()
            list.Items.Clear()
            ' Every column that allows the chooser is listed with a tick for its shown state.
            ' Telerik's chooser instead lists only the hidden columns, which the user drags back
            ' onto the header to show.
            For Each c In grid.Columns.Where(Function(x) x.VisibleInColumnChooser)
                cols.Add(c)
                list.Items.Add(c.HeaderText, c.IsVisible)
            Next
        End Sub
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>The grid: a header, its rows (grouped and sorted as described), totals rows, editing and its events.</summary>
    Partial Public Class RadGridView
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly View As New GridHost()
        Friend ReadOnly ScrollProxy As RowScrollProxy
        Private ReadOnly headerRow As GridViewTableHeaderRowInfo
        Private shown As New List(Of GridViewRowInfo)
        Private viewCols As New List(Of GridViewColumn)
        Private ReadOnly cellCache As New Dictionary(Of Long, GridCellElement)
        Private ReadOnly rowCache As New Dictionary(Of Integer, GridRowElement)
        Private _currentRow As GridViewRowInfo, _currentColumn As GridViewColumn
        Private updateLevel As Integer, syncPending, syncing, cellChanged, formatting As Boolean
        Private _chooser As GridViewColumnChooser, _autoSizeRows As Boolean
        Private editor As BaseInputEditor, editorControl As Control, editCell, editRedirect As GridViewCellInfo, beginning As Boolean
        Private dragRow As GridViewRowInfo, dragStart As Point, dragging As Boolean

        Public ReadOnly Property MasterTemplate As New MasterGridViewTemplate()
        Public ReadOnly Property MasterView As GridViewInfo
        Public ReadOnly Property ElementTree As ComponentThemableElementTree
        Public ReadOnly Property TableElement As GridTableElement
        Public ReadOnly Property GridViewElement As RadGridViewElement
        Public ReadOnly Property GridBehavior As New BaseGridBehavior()
        Public Property ThemeName As String = ""
        Public Property ShowGroupPanel As Boolean = True

        Public Event CellFormatting As CellFormattingEventHandler
        Public Event ViewCellFormatting As CellFormattingEventHandler
        Public Event RowFormatting As RowFormattingEventHandler
        Public Event CreateCell As GridViewCreateCellEventHandler
        Public Event CellClick As GridViewCellEventHandler
        Public Event CellDoubleClick As GridViewCellEventHandler
        Public Event CommandCellClick As GridViewCellEventHandler
        Public Event CellBeginEdit As GridViewCellCancelEventHandler
        Public Event CellEditorInitialized As GridViewCellEventHandler
        Public Event CellEndEdit As GridViewCellEventHandler
        Public Event CellValueChanged As GridViewCellEventHandler
        Public Event ValueChanged As EventHandler
        Public Event EditorRequired As EditorRequiredEventHandler
        Public Event ContextMenuOpening As ContextMenuOpeningEventHandler
        Public Event HeaderCellToggleStateChanged As GridViewHeaderCellEventHandler
        Public Event UserAddedRow As GridViewRowEventHandler
        Public Event CellMouseMove As MouseEventHandler

        Public Sub New()
            ElementTree = New ComponentThemableElementTree(Me)
            MasterTemplate.Owner = Me
            MasterView = New GridViewInfo(MasterTemplate)
            headerRow = New GridViewTableHeaderRowInfo(MasterTemplate)
            ScrollProxy = New RowScrollProxy(Me)
            TableElement = New GridTableElement(Me)
            GridViewElement = New RadGridViewElement(Me)
            With View
                .Dock = DockStyle.Fill
                .VirtualMode = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoGenerateColumns = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .BackgroundColor = SystemColors.Window
                .BorderStyle = BorderStyle.FixedSingle
                .RowHeadersWidth = 24
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            End With
            Controls.Add(View)
            AddHandler View.CellValueNeeded, AddressOf View_CellValueNeeded
            AddHandler View.CellValuePushed, AddressOf View_CellValuePushed
            AddHandler View.CellFormatting, AddressOf View_CellFormatting
            AddHandler View.CellPainting, AddressOf View_CellPainting
            ' Data errors from the view are dropped without raising any event, whereas Telerik's
            ' grid reports such errors through its DataError event.
            AddHandler View.DataError, Sub(s, e) e.ThrowException = False
            AddHandler View.CellToolTipTextNeeded, Sub(s, e) e.ToolTipText = If(CellAt(e.RowIndex, e.ColumnIndex)?.ToolTipText, "")
            AddHandler View.CellMouseClick, AddressOf View_CellMouseClick
            AddHandler View.CellDoubleClick, AddressOf View_CellDoubleClick
            AddHandler View.CellContentClick, AddressOf View_CellContentClick
            AddHandler View.ColumnHeaderMouseClick, AddressOf View_ColumnHeaderMouseClick
            AddHandler View.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler View.CellEndEdit, AddressOf View_CellEndEdit
            AddHandler View.CurrentCellDirtyStateChanged, AddressOf View_DirtyStateChanged
            AddHandler View.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler View.SelectionChanged, AddressOf View_SelectionChanged
            AddHandler View.ColumnWidthChanged, Sub(s, e) If Not syncing AndAlso View.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None Then DirectCast(e.Column.Tag, GridViewColumn).Width = e.Column.Width
            AddHandler View.CellMouseMove, Sub(s, e)
                                               Dim el = CellAt(e.RowIndex, e.ColumnIndex)
                                               If el IsNot Nothing Then RaiseEvent CellMouseMove(el, New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta))
                                           End Sub
            AddHandler View.Scroll, Sub(s, e) ScrollProxy.Follow(e)
            AddHandler View.KeyDown, AddressOf View_KeyDown
            AddHandler View.MouseClick, Sub(s, e) OnMouseClick(e)
            AddHandler View.MouseDown, AddressOf View_MouseDown
            AddHandler View.MouseMove, AddressOf View_MouseMove
            AddHandler View.MouseUp, AddressOf View_MouseUp
            AddHandler View.Paint, Sub(s, e) OnPaint(e)
            Size = New Size(240, 150)
        End Sub

#Region "Forwarded to the template"
        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return ElementTree.RootElement
            End Get
        End Property
        Public ReadOnly Property Columns As GridViewColumnCollection
            Get
                Return MasterTemplate.Columns
            End Get
        End Property
        Public ReadOnly Property Rows As GridViewRowCollection
            Get
                Return MasterTemplate.Rows
            End Get
        End Property
        Public ReadOnly Property ChildRows As IList(Of GridViewRowInfo)
            Get
                Return MasterTemplate.ChildRows
            End Get
        End Property
        Public ReadOnly Property Groups As IList(Of GridViewGroupRowInfo)
            Get
                Return MasterTemplate.Groups
            End Get
        End Property
        Public ReadOnly Property SortDescriptors As SortDescriptorCollection
            Get
                Return MasterTemplate.SortDescriptors
            End Get
        End Property
        Public ReadOnly Property GroupDescriptors As GroupDescriptorCollection
            Get
                Return MasterTemplate.GroupDescriptors
            End Get
        End Property
        Public ReadOnly Property SummaryRowsBottom As GridViewSummaryRowItemCollection
            Get
                Return MasterTemplate.SummaryRowsBottom
            End Get
        End Property
        Public ReadOnly Property SummaryRowsTop As GridViewSummaryRowItemCollection
            Get
                Return MasterTemplate.SummaryRowsTop
            End Get
        End Property
        Public ReadOnly Property RowCount As Integer
            Get
                Return MasterTemplate.Rows.Count
            End Get
        End Property
        Public Property DataSource As Object
            Get
                Return MasterTemplate.DataSource
            End Get
            Set(value As Object)
                MasterTemplate.DataSource = value
            End Set
        End Property
        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
            Get
                Return MasterTemplate.AutoSizeColumnsMode
            End Get
            Set(value As GridViewAutoSizeColumnsMode)
                MasterTemplate.AutoSizeColumnsMode = value
            End Set
        End Property
        Public Property ShowRowHeaderColumn As Boolean
            Get
                Return MasterTemplate.ShowRowHeaderColumn
            End Get
            Set(value As Boolean)
                MasterTemplate.ShowRowHeaderColumn = value
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return MasterTemplate.ReadOnly
            End Get
            Set(value As Boolean)
                MasterTemplate.ReadOnly = value
            End Set
        End Property
        Public Property AllowAddNewRow As Boolean
            Get
                Return MasterTemplate.AllowAddNewRow
            End Get
            Set(value As Boolean)
                MasterTemplate.AllowAddNewRow = value
            End Set
        End Property
        Public Property AllowDeleteRow As Boolean
            Get
                Return MasterTemplate.AllowDeleteRow
            End Get
            Set(value As Boolean)
                MasterTemplate.AllowDeleteRow = value
            End Set
        End Property
        Public Property AllowEditRow As Boolean
            Get
                Return MasterTemplate.AllowEditRow
            End Get
            Set(value As Boolean)
                MasterTemplate.AllowEditRow = value
            End Set
        End Property
        Public Property AllowRowResize As Boolean
            Get
                Return MasterTemplate.AllowRowResize
            End Get
            Set(value As Boolean)
                MasterTemplate.AllowRowResize = value
            End Set
        End Property
        Public Property AllowSearchRow As Boolean
            Get
                Return MasterTemplate.AllowSearchRow
            End Get
            Set(value As Boolean)
                MasterTemplate.AllowSearchRow = value
            End Set
        End Property
        Public Property EnableGrouping As Boolean
            Get
                Return MasterTemplate.EnableGrouping
            End Get
            Set(value As Boolean)
                MasterTemplate.EnableGrouping = value
                MasterTemplate.Changed()
            End Set
        End Property
        Public Property EnableSorting As Boolean
            Get
                Return MasterTemplate.EnableSorting
            End Get
            Set(value As Boolean)
                MasterTemplate.EnableSorting = value
            End Set
        End Property
        Public Property AutoSizeRows As Boolean
            Get
                Return _autoSizeRows
            End Get
            Set(value As Boolean)
                _autoSizeRows = value
                RequestSync()
            End Set
        End Property
        Public ReadOnly Property ColumnChooser As GridViewColumnChooser
            Get
                If _chooser Is Nothing Then _chooser = New GridViewColumnChooser(Me)
                Return _chooser
            End Get
        End Property
#End Region

#Region "Current and selected rows"
        ''' <summary>The row the user is on; setting it selects that row alone.</summary>
        Public Property CurrentRow As GridViewRowInfo
            Get
                Return _currentRow
            End Get
            Set(value As GridViewRowInfo)
                _currentRow = value
                For Each r In MasterTemplate.Rows.Concat(shown)
                    r._selected = r Is value
                Next
                If value IsNot Nothing Then value._selected = True
                RequestSync()
            End Set
        End Property
        Public Property CurrentColumn As GridViewColumn
            Get
                Return _currentColumn
            End Get
            Set(value As GridViewColumn)
                _currentColumn = value
                RequestSync()
            End Set
        End Property
        ''' <summary>The current cell as an element holding its value and text.</summary>
        Public ReadOnly Property CurrentCell As GridDataCellElement
            Get
                ' A row made current by the binding has no column yet: the view's current column stands for it.
                Dim column = If(_currentColumn, ColAt(View.CurrentCellAddress.X))
                If _currentRow Is Nothing OrElse column Is Nothing Then Return Nothing
                Dim el As New GridDataCellElement(column, Nothing) With {.RowInfo = _currentRow}
                el.SetContent()
                Return el
            End Get
        End Property
        Public ReadOnly Property SelectedRows As IList(Of GridViewRowInfo)
            Get
                Dim l = MasterTemplate.DataRowsInView().Where(Function(r) r._selected).ToList()
                If l.Count = 0 AndAlso _currentRow IsNot Nothing AndAlso _currentRow._selected Then l.Add(_currentRow)
                Return l.AsReadOnly()
            End Get
        End Property
        Friend Sub SyncSelection()
            RequestSync()
        End Sub
        Friend Sub EnsureRowVisible(r As GridViewRowInfo)
            SyncNow()
            Dim i = shown.IndexOf(r)
            If i >= 0 AndAlso IsHandleCreated AndAlso (i < View.FirstDisplayedScrollingRowIndex OrElse i >= View.FirstDisplayedScrollingRowIndex + View.DisplayedRowCount(False)) Then View.FirstDisplayedScrollingRowIndex = i
        End Sub
#End Region

#Region "Updating the shown rows"
        Public Sub BeginUpdate()
            updateLevel += 1
        End Sub
        Public Sub EndUpdate()
            EndUpdate(True)
        End Sub
        Public Sub EndUpdate(performUpdate As Boolean)
            updateLevel = Math.Max(0, updateLevel - 1)
            If updateLevel = 0 AndAlso performUpdate Then RequestSync()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
        Public Overrides Sub Refresh()
            MasterTemplate.Changed()
            SyncNow()
            MyBase.Refresh()
        End Sub
        Public Sub BestFitColumns()
            For Each c In Columns.Where(Function(x) x.IsVisible)
                c.BestFit()
            Next
        End Sub

        Friend Sub RequestSync()
            ' A bound value that a CellFormatting handler sets shows at the next sync, rather than
            ' repainting the grid from its own painting without end.
            If updateLevel > 0 OrElse syncPending OrElse formatting OrElse Not IsHandleCreated Then Return
            syncPending = True
            Try
                BeginInvoke(New MethodInvoker(AddressOf SyncNow))
            Catch ex As InvalidOperationException
                syncPending = False
            End Try
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            SyncNow()
        End Sub

        Private Shared Function Align(a As ContentAlignment) As DataGridViewContentAlignment
            Return CType([Enum].Parse(GetType(DataGridViewContentAlignment), a.ToString()), DataGridViewContentAlignment)
        End Function

        Private Function HeaderTextOf(c As GridViewColumn) As String
            Dim chk = TryCast(c, GridViewCheckBoxColumn)
            If chk IsNot Nothing AndAlso chk.EnableHeaderCheckBox Then Return If(chk.HeaderChecked, "☑ ", "☐ ") & c.HeaderText
            Return c.HeaderText
        End Function

        ''' <summary>Shows the template as it now stands: columns, rows in order, current and selected rows.</summary>
        Friend Sub SyncNow()
            syncPending = False
            If syncing OrElse Not IsHandleCreated Then Return
            If InvokeRequired Then
                RequestSync()
                Return
            End If
            syncing = True
            Try
                Dim t = MasterTemplate
                shown = t.FlatRows()
                Dim cols = t.Columns.Where(Function(c) c.IsVisible).Cast(Of GridViewColumn)().ToList()
                If Not cols.SequenceEqual(viewCols) Then
                    View.Columns.Clear()
                    cellCache.Clear()
                    For Each c In cols
                        Dim dc As DataGridViewColumn
                        If TypeOf c Is GridViewCheckBoxColumn Then
                            dc = New DataGridViewCheckBoxColumn()
                        ElseIf TypeOf c Is GridViewCommandColumn Then
                            dc = New DataGridViewButtonColumn()
                        ElseIf TypeOf c Is GridViewImageColumn Then
                            dc = New DataGridViewImageColumn() With {.ValuesAreIcons = False}
                        Else
                            dc = New DataGridViewTextBoxColumn()
                        End If
                        dc.Tag = c
                        dc.SortMode = DataGridViewColumnSortMode.Programmatic
                        View.Columns.Add(dc)
                    Next
                    viewCols = cols
                End If
                Dim fill = t.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
                View.AutoSizeColumnsMode = If(fill, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                For Each dc As DataGridViewColumn In View.Columns
                    Dim c = DirectCast(dc.Tag, GridViewColumn)
                    dc.HeaderText = HeaderTextOf(c)
                    dc.MinimumWidth = Math.Max(2, c.MinWidth)
                    If fill Then dc.FillWeight = Math.Min(1000, Math.Max(1, c.Width)) Else dc.Width = Math.Max(dc.MinimumWidth, c.Width)
                    dc.ReadOnly = c.ReadOnly OrElse t.ReadOnly OrElse Not t.AllowEditRow
                    dc.Resizable = If(c.AllowResize, DataGridViewTriState.True, DataGridViewTriState.False)
                    dc.HeaderCell.Style.Alignment = Align(c.HeaderTextAlignment)
                    dc.DefaultCellStyle.Alignment = Align(c.TextAlignment)
                    dc.DefaultCellStyle.WrapMode = If(c.WrapText, DataGridViewTriState.True, DataGridViewTriState.NotSet)
                    Dim s = t.SortDescriptors.FirstOrDefault(Function(d) String.Equals(d.PropertyName, c.Name, StringComparison.OrdinalIgnoreCase))
                    dc.HeaderCell.SortGlyphDirection = If(s Is Nothing, SortOrder.None, If(s.Direction = ListSortDirection.Ascending, SortOrder.Ascending, SortOrder.Descending))
                Next
                View.RowHeadersVisible = t.ShowRowHeaderColumn
                View.ColumnHeadersVisible = t.ShowColumnHeaders
                View.AllowUserToResizeRows = t.AllowRowResize
                View.AllowUserToOrderColumns = t.AllowColumnReorder
                View.AlternatingRowsDefaultCellStyle.BackColor = If(t.EnableAlternatingRowColor, Color.FromArgb(244, 246, 250), Color.Empty)
                View.AutoSizeRowsMode = If(_autoSizeRows, DataGridViewAutoSizeRowsMode.DisplayedCells, DataGridViewAutoSizeRowsMode.None)
                If editor Is Nothing AndAlso View.IsCurrentCellInEditMode Then View.EndEdit()
                ' A view without columns takes no rows: setting them would add a column of its own.
                Dim viewRows = If(View.Columns.Count = 0, 0, shown.Count)
                If View.RowCount <> viewRows Then View.RowCount = viewRows
                Dim ri = shown.IndexOf(_currentRow)
                Dim y = View.CurrentCellAddress.Y
                Dim userAtNewRow = View.IsCurrentCellInEditMode OrElse (y >= 0 AndAlso y < shown.Count AndAlso TypeOf shown(y) Is GridViewNewRowInfo)
                If ri >= 0 AndAlso View.Columns.Count > 0 Then
                    If y <> ri AndAlso Not userAtNewRow Then View.CurrentCell = View(Math.Max(0, viewCols.IndexOf(_currentColumn)), ri)
                ElseIf _currentRow Is Nothing AndAlso View.CurrentCell IsNot Nothing Then
                    View.CurrentCell = Nothing
                End If
                Dim selected = View.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(x) x.Index).ToList()
                For i = 0 To viewRows - 1
                    If selected.Contains(i) <> shown(i)._selected Then View.Rows(i).Selected = shown(i)._selected
                Next
                View.Invalidate()
            Catch ex As InvalidOperationException
            Finally
                syncing = False
            End Try
            ScrollProxy.Follow(Nothing)
        End Sub

        Friend Function VisualRows() As IList(Of GridRowElement)
            Dim l As New List(Of GridRowElement)
            If Not IsHandleCreated OrElse shown.Count = 0 Then Return l
            Dim first = Math.Max(0, View.FirstDisplayedScrollingRowIndex)
            For i = first To Math.Min(shown.Count, first + View.DisplayedRowCount(True)) - 1
                l.Add(RowElementAt(i))
            Next
            Return l
        End Function
#End Region

#Region "Elements of the shown cells"
        Private Function ColAt(i As Integer) As GridViewColumn
            Return If(i >= 0 AndAlso i < viewCols.Count, viewCols(i), Nothing)
        End Function

        Private Function RowElementAt(i As Integer) As GridRowElement
            Dim r = shown(i)
            Dim want = If(TypeOf r Is GridViewGroupRowInfo, GetType(GridGroupHeaderRowElement), If(TypeOf r Is GridViewSummaryRowInfo, GetType(GridSummaryRowElement), GetType(GridDataRowElement)))
            Dim el As GridRowElement = Nothing
            If Not rowCache.TryGetValue(i, el) OrElse el.GetType() IsNot want Then
                el = DirectCast(Activator.CreateInstance(want), GridRowElement)
                rowCache(i) = el
            End If
            el.Attach(Me, r, View.RowTemplate.Height)
            Return el
        End Function

        ''' <summary>The element of a shown cell; group rows have one element for the whole row.</summary>
        Private Function CellAt(i As Integer, ci As Integer) As GridCellElement
            If i < 0 OrElse i >= shown.Count OrElse ColAt(ci) Is Nothing Then Return Nothing
            Dim r = shown(i)
            If TypeOf r Is GridViewGroupRowInfo Then ci = 0
            Dim c = viewCols(ci)
            Dim want = If(TypeOf r Is GridViewGroupRowInfo, GetType(GridGroupContentCellElement), If(TypeOf r Is GridViewSummaryRowInfo, GetType(GridSummaryCellElement), If(TypeOf c Is GridViewCommandColumn, GetType(GridCommandCellElement), GetType(GridDataCellElement))))
            Dim key = (CLng(i) << 16) Or ci
            Dim rowEl = RowElementAt(i)
            Dim el As GridCellElement = Nothing
            If Not cellCache.TryGetValue(key, el) OrElse Not want.IsInstanceOfType(el) Then
                Dim a As New GridViewCreateCellEventArgs(rowEl, c, want)
                RaiseEvent CreateCell(Me, a)
                el = If(a.CellElement, DirectCast(Activator.CreateInstance(a.CellType, c, rowEl), GridCellElement))
                cellCache(key) = el
            End If
            el.ColumnInfo = c
            el.Attach(rowEl)
            Return el
        End Function

        Private Shared Function FindCheck(el As RadElement) As RadCheckBoxElement
            For Each ch In el.Children
                Dim found = If(TryCast(ch, RadCheckBoxElement), FindCheck(ch))
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Private Function IsDataRow(r As GridViewRowInfo) As Boolean
            Return Not (TypeOf r Is GridViewGroupRowInfo OrElse TypeOf r Is GridViewSummaryRowInfo)
        End Function

        Private Sub View_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex >= shown.Count Then Return
            Dim r = shown(e.RowIndex)
            If TypeOf r Is GridViewGroupRowInfo Then
                Dim chk = FindCheck(CellAt(e.RowIndex, 0))
                If TypeOf c Is GridViewCheckBoxColumn Then
                    e.Value = chk IsNot Nothing AndAlso chk.Checked
                ElseIf e.ColumnIndex = viewCols.FindIndex(Function(x) Not TypeOf x Is GridViewCheckBoxColumn) Then
                    e.Value = If(chk Is Nothing, "", If(chk.Checked, "☑ ", "☐ ")) & If(r.IsExpanded, "▾ ", "▸ ") & DirectCast(r, GridViewGroupRowInfo).HeaderText
                End If
                Return
            End If
            Dim v = r.GetValue(c)
            If TypeOf r Is GridViewNewRowInfo AndAlso v Is Nothing AndAlso e.ColumnIndex = viewCols.FindIndex(Function(x) Not TypeOf x Is GridViewCheckBoxColumn) AndAlso Not View.IsCurrentCellInEditMode Then
                e.Value = If(MasterTemplate.NewRowText = "", "Click here to add a new row", MasterTemplate.NewRowText)
                Return
            End If
            If TypeOf c Is GridViewCheckBoxColumn Then
                Dim b As Boolean
                e.Value = v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso (If(TypeOf v Is Boolean, CBool(v), Boolean.TryParse(v.ToString(), b) AndAlso b))
            ElseIf TypeOf c Is GridViewImageColumn Then
                e.Value = TryCast(v, Image)
            ElseIf TypeOf r Is GridViewSummaryRowInfo Then
                e.Value = v
            Else
                e.Value = c.FormatValue(v)
            End If
        End Sub

        Private Sub View_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim el = CellAt(e.RowIndex, e.ColumnIndex)
            If el Is Nothing Then Return
            Dim r = shown(e.RowIndex)
            Dim args As New CellFormattingEventArgs(el)
            If TypeOf r Is GridViewNewRowInfo Then
                e.CellStyle.ForeColor = SystemColors.GrayText
            ElseIf IsDataRow(r) Then
                If e.ColumnIndex = 0 Then RaiseEvent RowFormatting(Me, New RowFormattingEventArgs(el.RowElement))
                ApplyLooks(el.RowElement, e.CellStyle)
                formatting = True
                Try
                    RaiseEvent CellFormatting(el, args)
                Finally
                    formatting = False
                End Try
            Else
                e.CellStyle.Font = New Font(Font, FontStyle.Bold)
                e.CellStyle.BackColor = If(TypeOf r Is GridViewGroupRowInfo, Color.Gainsboro, Color.WhiteSmoke)
            End If
            ' CellAt gives Nothing for the header row (index -1), so column header cells never
            ' reach this line. Unlike Telerik, which also raises ViewCellFormatting for header
            ' cells, this stub raises it only for data, new, group and totals rows.
            RaiseEvent ViewCellFormatting(el, args)
            ApplyLooks(el, e.CellStyle)
            Dim cmd = TryCast(el, GridCommandCellElement)
            If cmd IsNot Nothing Then
                If cmd.CommandButton.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = cmd.CommandButton.ForeColor
                If Not cmd.CommandButton.Enabled Then e.CellStyle.ForeColor = SystemColors.GrayText
            End If
            If IsDataRow(r) AndAlso TypeOf el.ColumnInfo Is GridViewDataColumn Then
                Dim cell = r.Cells(el.ColumnInfo)
                If cell.HasStyle Then
                    If cell.Style.ForeColor <> Color.Empty Then e.CellStyle.ForeColor = cell.Style.ForeColor
                    If cell.Style.BackColor <> Color.Empty Then e.CellStyle.BackColor = cell.Style.BackColor
                    If cell.Style.Font IsNot Nothing Then
                        e.CellStyle.Font = cell.Style.Font
                        ' Mono draws no text in a cell lower than its font: the row grows to hold it, never shrinks.
                        If View.Rows(e.RowIndex).Height < cell.Style.Font.Height + 8 Then View.Rows(e.RowIndex).Height = cell.Style.Font.Height + 8
                    End If
                End If
            End If
        End Sub

        ''' <summary>Group and totals rows show no check box or button where they hold nothing.</summary>
        Private Sub View_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If e.RowIndex < 0 OrElse e.RowIndex >= shown.Count OrElse IsDataRow(shown(e.RowIndex)) OrElse Not (TypeOf c Is GridViewCheckBoxColumn OrElse TypeOf c Is GridViewCommandColumn) Then Return
            If TypeOf c Is GridViewCheckBoxColumn AndAlso TypeOf shown(e.RowIndex) Is GridViewGroupRowInfo AndAlso FindCheck(CellAt(e.RowIndex, 0)) IsNot Nothing Then Return
            e.PaintBackground(e.ClipBounds, False)
            e.Handled = True
        End Sub

        Private Shared Sub ApplyLooks(el As LightVisualElement, s As DataGridViewCellStyle)
            If el.BackColor <> Color.Empty Then s.BackColor = el.BackColor
            If el.ForeColor <> Color.Empty Then
                s.ForeColor = el.ForeColor
                s.SelectionForeColor = el.ForeColor
            End If
            If el.Font IsNot Nothing Then s.Font = el.Font
        End Sub
#End Region

#Region "Mouse and keys"
        Private Sub View_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            Dim c = ColAt(e.ColumnIndex)
            If e.RowIndex < 0 Then
                If c IsNot Nothing Then RaiseEvent CellClick(Me, New GridViewCellEventArgs(headerRow, c, Nothing))
                Return
            End If
            If e.RowIndex >= shown.Count OrElse c Is Nothing Then Return
            Dim r = shown(e.RowIndex)
            Dim el = CellAt(e.RowIndex, e.ColumnIndex)
            If TypeOf r Is GridViewGroupRowInfo Then
                Dim chk = FindCheck(el)
                If chk IsNot Nothing AndAlso (TypeOf c Is GridViewCheckBoxColumn OrElse e.X < 18) Then
                    chk.Checked = Not chk.Checked
                Else
                    r.IsExpanded = Not r.IsExpanded
                End If
                RequestSync()
                Return
            End If
            RaiseEvent CellClick(el, New GridViewCellEventArgs(r, c, Nothing))
        End Sub

        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If e.RowIndex < 0 Then
                RaiseEvent CellDoubleClick(Me, New GridViewCellEventArgs(headerRow, c, Nothing))
            ElseIf e.RowIndex < shown.Count AndAlso IsDataRow(shown(e.RowIndex)) AndAlso Not TypeOf shown(e.RowIndex) Is GridViewNewRowInfo Then
                RaiseEvent CellDoubleClick(CellAt(e.RowIndex, e.ColumnIndex), New GridViewCellEventArgs(shown(e.RowIndex), c, Nothing))
            End If
        End Sub

        Private Sub View_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
            ' Mono marks a tick on the check box cell alone and raises no dirty-state change.
            View_DirtyStateChanged(sender, e)
            Dim cmd = TryCast(CellAt(e.RowIndex, e.ColumnIndex), GridCommandCellElement)
            If cmd IsNot Nothing AndAlso cmd.CommandButton.Enabled Then RaiseEvent CommandCellClick(cmd, New GridViewCellEventArgs(cmd.RowInfo, cmd.ColumnInfo, Nothing))
        End Sub

        ''' <summary>A header click ticks a header check box, or sorts by the column.</summary>
        Private Sub View_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If c Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            Dim chk = TryCast(c, GridViewCheckBoxColumn)
            If chk IsNot Nothing AndAlso chk.EnableHeaderCheckBox Then
                chk.HeaderChecked = Not chk.HeaderChecked
                BeginUpdate()
                For Each r In MasterTemplate.DataRowsInView()
                    r.SetValue(c, chk.HeaderChecked)
                Next
                EndUpdate()
                RaiseEvent HeaderCellToggleStateChanged(Me, New GridViewHeaderCellEventArgs(headerRow, c, If(chk.HeaderChecked, ToggleState.On, ToggleState.Off)))
                Return
            End If
            If Not MasterTemplate.EnableSorting OrElse Not c.AllowSort Then Return
            Dim s = SortDescriptors.FirstOrDefault(Function(d) String.Equals(d.PropertyName, c.Name, StringComparison.OrdinalIgnoreCase))
            SortDescriptors.Clear()
            If s Is Nothing Then
                SortDescriptors.Add(c.Name, ListSortDirection.Ascending)
            ElseIf s.Direction = ListSortDirection.Ascending Then
                SortDescriptors.Add(c.Name, ListSortDirection.Descending)
            End If
        End Sub

        Private Sub View_KeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
            If Not e.Handled AndAlso e.KeyCode = Keys.Delete AndAlso editor Is Nothing AndAlso Not View.IsCurrentCellInEditMode AndAlso MasterTemplate.AllowDeleteRow AndAlso Not MasterTemplate.ReadOnly AndAlso _currentRow IsNot Nothing AndAlso IsDataRow(_currentRow) Then
                _currentRow.Delete()
                e.Handled = True
            End If
        End Sub

        Private Sub View_MouseDown(sender As Object, e As MouseEventArgs)
            Dim hit = View.HitTest(e.X, e.Y)
            dragRow = If(hit.RowIndex >= 0 AndAlso hit.RowIndex < shown.Count AndAlso IsDataRow(shown(hit.RowIndex)), shown(hit.RowIndex), Nothing)
            dragStart = e.Location
            dragging = False
            If e.Button = MouseButtons.Right AndAlso dragRow IsNot Nothing AndAlso Not dragRow._selected Then
                _currentColumn = ColAt(hit.ColumnIndex)
                CurrentRow = dragRow
                SyncNow()
            End If
        End Sub

        ''' <summary>Dragging a row starts the drag service of the grid element, when one was asked for.</summary>
        Private Sub View_MouseMove(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse dragRow Is Nothing OrElse dragging Then Return
            If Math.Abs(e.X - dragStart.X) < SystemInformation.DragSize.Width AndAlso Math.Abs(e.Y - dragStart.Y) < SystemInformation.DragSize.Height Then Return
            Dim svc = GridViewElement.FindService(Of RadDragDropService)()
            If svc Is Nothing Then Return
            Dim i = shown.IndexOf(dragRow)
            dragging = i >= 0 AndAlso svc.OnPreviewDragStart(New PreviewDragStartEventArgs(RowElementAt(i)))
        End Sub

        Private Sub View_MouseUp(sender As Object, e As MouseEventArgs)
            Dim hit = View.HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso dragging Then
                dragging = False
                Dim source = RowElementAt(shown.IndexOf(dragRow))
                Dim target As Object = TableElement
                Dim location = e.Location
                If hit.RowIndex >= 0 AndAlso hit.RowIndex < shown.Count Then
                    target = RowElementAt(hit.RowIndex)
                    Dim rect = View.GetRowDisplayRectangle(hit.RowIndex, False)
                    location = New Point(e.X - rect.X, e.Y - rect.Y)
                    DirectCast(target, GridRowElement).Size = rect.Size
                End If
                Dim svc = GridViewElement.FindService(Of RadDragDropService)()
                If svc.OnPreviewDragOver(New RadDragOverEventArgs(source, target)) Then svc.OnPreviewDragDrop(New RadDropEventArgs(source, target, location))
            ElseIf e.Button = MouseButtons.Right Then
                ' The menu starts as Nothing in this stub, so nothing shows unless a handler sets
                ' one. Telerik instead hands handlers its default menu, which they can change. The
                ' provider is the cell element under the mouse, or Nothing off the cells.
                Dim args As New ContextMenuOpeningEventArgs(CellAt(hit.RowIndex, hit.ColumnIndex), Nothing)
                RaiseEvent ContextMenuOpening(Me, args)
                If Not args.Cancel AndAlso args.ContextMenu IsNot Nothing Then args.ContextMenu.Show(View, e.Location)
            End If
        End Sub
#End Region

#Region "Editing"
        Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs)
            If syncing Then Return
            Dim a = View.CurrentCellAddress
            If a.Y < 0 OrElse a.Y >= shown.Count Then Return
            _currentColumn = ColAt(a.X)
            If IsDataRow(shown(a.Y)) AndAlso Not TypeOf shown(a.Y) Is GridViewNewRowInfo Then _currentRow = shown(a.Y)
        End Sub

        Private Sub View_SelectionChanged(sender As Object, e As EventArgs)
            If syncing Then Return
            For Each r In MasterTemplate.Rows.Concat(shown)
                r._selected = False
            Next
            For Each row As DataGridViewRow In View.SelectedRows
                If row.Index >= 0 AndAlso row.Index < shown.Count AndAlso IsDataRow(shown(row.Index)) Then shown(row.Index)._selected = True
            Next
        End Sub

        Private Function DefaultEditor(c As GridViewColumn) As Type
            If TypeOf c Is GridViewCheckBoxColumn Then Return GetType(RadCheckBoxEditor)
            If TypeOf c Is GridViewComboBoxColumn Then Return GetType(RadDropDownListEditor)
            If TypeOf c Is GridViewBrowseColumn Then Return GetType(GridBrowseEditor)
            Return GetType(BaseTextBoxEditor)
        End Function

        ''' <summary>Edits the cell; asked while another cell begins its edit, it takes that edit's place.</summary>
        Friend Sub BeginEditCell(cell As GridViewCellInfo)
            If beginning Then
                editRedirect = cell
                Return
            End If
            SyncNow()
            Dim i = shown.IndexOf(cell.RowInfo), ci = viewCols.IndexOf(cell.ColumnInfo)
            If i < 0 OrElse ci < 0 Then Return
            View.CurrentCell = View(ci, i)
            View.BeginEdit(True)
        End Sub

        ''' <summary>Commits the open editor.</summary>
        Public Function EndEdit() As Boolean
            If editorControl IsNot Nothing Then
                CloseEditor(True)
            ElseIf View.IsCurrentCellInEditMode Then
                View.EndEdit()
            End If
            Return True
        End Function

        Public Sub CancelEdit()
            If editorControl IsNot Nothing Then CloseEditor(False) Else View.CancelEdit()
        End Sub

        ''' <summary>Asks the handlers for the editor; drop-down, date, color and browse editors open over the cell.</summary>
        Private Sub View_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex >= shown.Count OrElse Not IsDataRow(shown(e.RowIndex)) Then
                e.Cancel = True
                Return
            End If
            Dim r = shown(e.RowIndex)
            Dim a As New GridViewCellCancelEventArgs(r, c, Nothing)
            beginning = True
            RaiseEvent CellBeginEdit(Me, a)
            beginning = False
            If editRedirect IsNot Nothing Then
                Dim other = editRedirect
                editRedirect = Nothing
                e.Cancel = True
                BeginInvoke(New MethodInvoker(Sub() BeginEditCell(other)))
                Return
            End If
            Dim req As New EditorRequiredEventArgs(DefaultEditor(c))
            If Not a.Cancel Then RaiseEvent EditorRequired(Me, req)
            If a.Cancel OrElse (req.Editor Is Nothing AndAlso req.EditorType Is Nothing) Then
                e.Cancel = True
                Return
            End If
            editor = If(req.Editor, DirectCast(Activator.CreateInstance(req.EditorType), BaseInputEditor))
            editor.OwnerElement = CellAt(e.RowIndex, e.ColumnIndex)
            editor.EditorElement.Parent = editor.OwnerElement
            editCell = r.Cells(c)
            cellChanged = False
            If TypeOf editor Is RadCheckBoxEditor OrElse TypeOf editor Is BaseTextBoxEditor Then
                editor.Value = r.GetValue(c)
                If Not editor.EditorElement.Enabled Then e.Cancel = True
                RaiseEvent CellEditorInitialized(Me, New GridViewCellEventArgs(r, c, editor))
                Return
            End If
            e.Cancel = True
            Dim ri = e.RowIndex, ci = e.ColumnIndex
            BeginInvoke(New MethodInvoker(Sub() OpenEditor(ri, ci)))
        End Sub

        Private Sub OpenEditor(ri As Integer, ci As Integer)
            If editor Is Nothing Then Return
            Dim r = editCell.RowInfo, c = editCell.ColumnInfo, current = r.GetValue(c)
            Dim ctl As Control = Nothing
            If TypeOf editor Is RadDropDownListEditor Then
                Dim el = DirectCast(editor.EditorElement, RadDropDownListElement)
                Dim combo = TryCast(c, GridViewComboBoxColumn)
                If combo IsNot Nothing AndAlso editor.GetType() Is GetType(RadDropDownListEditor) Then
                    el.DropDownStyle = combo.DropDownStyle
                    For Each p In combo.GetItems()
                        el.Items.Add(New RadListDataItem(p.Value, p.Key))
                    Next
                End If
                editor.Value = current
                ctl = el.Owner
                AddHandler DirectCast(ctl, ComboBox).SelectionChangeCommitted, Sub() If el.DropDownStyle = RadDropDownStyle.DropDownList Then CloseEditor(True)
            ElseIf TypeOf editor Is RadDateTimeEditor Then
                editor.Value = current
                Dim el = DirectCast(editor.EditorElement, RadDateTimePickerElement)
                Dim p As New DateTimePicker With {.Format = el.Format, .CustomFormat = el.CustomFormat, .ShowUpDown = el.Format = DateTimePickerFormat.Time}
                If el.Value.HasValue Then p.Value = el.Value.Value
                AddHandler p.ValueChanged, Sub() el.Value = p.Value
                ctl = p
            ElseIf TypeOf editor Is BaseColorEditor Then
                editor.Value = current
                RaiseEvent CellEditorInitialized(Me, New GridViewCellEventArgs(r, c, editor))
                Using d As New ColorDialog With {.Color = DirectCast(editor.EditorElement, RadColorBoxElement).Value}
                    Dim ok = d.ShowDialog(Me) = DialogResult.OK
                    If ok Then editor.Value = d.Color
                    CloseEditor(ok)
                End Using
                Return
            ElseIf TypeOf editor Is GridBrowseEditor Then
                editor.Value = current
                RaiseEvent CellEditorInitialized(Me, New GridViewCellEventArgs(r, c, editor))
                DirectCast(editor.EditorElement, RadBrowseEditorElement).Browse(Me)
                CloseEditor(True)
                Return
            End If
            If ctl Is Nothing Then
                CloseEditor(False)
                Return
            End If
            editorControl = ctl
            ctl.Bounds = View.GetCellDisplayRectangle(ci, ri, False)
            View.Controls.Add(ctl)
            ' Enter and Escape reach the editor's KeyDown instead of the grid's dialog keys.
            AddHandler ctl.PreviewKeyDown, Sub(s, k) k.IsInputKey = k.IsInputKey OrElse k.KeyCode = Keys.Enter OrElse k.KeyCode = Keys.Escape
            AddHandler ctl.KeyDown, Sub(s, k)
                                        If k.KeyCode = Keys.Enter OrElse k.KeyCode = Keys.Escape Then CloseEditor(k.KeyCode = Keys.Enter)
                                    End Sub
            AddHandler ctl.Leave, Sub() CloseEditor(True)
            RaiseEvent CellEditorInitialized(Me, New GridViewCellEventArgs(r, c, editor))
            ctl.Focus()
        End Sub

        Private Sub CloseEditor(save As Boolean)
            If editor Is Nothing Then Return
            Dim ed = editor, cell = editCell
            editor = Nothing
            editCell = Nothing
            If editorControl IsNot Nothing Then
                View.Controls.Remove(editorControl)
                editorControl = Nothing
            End If
            Dim changed = False
            If save Then
                Dim nv = ed.Value
                If Not Object.Equals(cell.Value, nv) Then
                    cell.Value = nv
                    changed = True
                    RaiseEvent ValueChanged(ed, EventArgs.Empty)
                End If
            End If
            Dim args As New GridViewCellEventArgs(cell.RowInfo, cell.ColumnInfo, ed)
            RaiseEvent CellEndEdit(Me, args)
            If changed Then RaiseEvent CellValueChanged(Me, args)
            If changed AndAlso TypeOf cell.RowInfo Is GridViewNewRowInfo Then AddTypedRow()
            View.Focus()
        End Sub

        Private Sub View_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim c = ColAt(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex >= shown.Count Then Return
            Dim r = shown(e.RowIndex)
            Dim old = r.GetValue(c)
            Dim nv = e.Value
            Dim d As Decimal
            If TypeOf c Is GridViewDecimalColumn AndAlso nv IsNot Nothing AndAlso Decimal.TryParse(nv.ToString(), d) Then nv = d
            If Object.Equals(If(old, "").ToString(), If(nv, "").ToString()) Then Return
            r.SetValue(c, nv)
            cellChanged = True
            If editor IsNot Nothing Then editor.Value = nv
        End Sub

        Private Sub View_DirtyStateChanged(sender As Object, e As EventArgs)
            If TypeOf View.CurrentCell Is DataGridViewCheckBoxCell AndAlso (View.IsCurrentCellDirty OrElse DirectCast(View.CurrentCell, IDataGridViewEditingCell).EditingCellValueChanged) Then
                View.CommitEdit(DataGridViewDataErrorContexts.Commit)
                If editor IsNot Nothing Then RaiseEvent ValueChanged(editor, EventArgs.Empty)
            End If
        End Sub

        Private Sub View_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
            If editorControl IsNot Nothing OrElse editCell Is Nothing Then Return
            Dim args As New GridViewCellEventArgs(editCell.RowInfo, editCell.ColumnInfo, editor)
            editor = Nothing
            editCell = Nothing
            RaiseEvent CellEndEdit(Me, args)
            If cellChanged Then RaiseEvent CellValueChanged(Me, args)
            If cellChanged AndAlso TypeOf args.Row Is GridViewNewRowInfo Then BeginInvoke(New MethodInvoker(AddressOf AddTypedRow))
            cellChanged = False
        End Sub

        ''' <summary>Adds what was typed in the new row: to the bound list, or as an unbound row.</summary>
        Private Sub AddTypedRow()
            Dim t = MasterTemplate
            Dim typed = t.NewRow.Typed.ToList()
            t.NewRow.Typed.Clear()
            Dim row As GridViewRowInfo
            If t.DataSource Is Nothing Then
                row = t.Rows.Add(New Object() {})
            Else
                Dim list = TryCast(GridData.ToEnumerable(t.DataSource), IBindingList)
                If list Is Nothing OrElse Not list.AllowNew Then Return
                Dim item As Object
                Try
                    item = list.AddNew()
                Catch ex As Exception When TypeOf ex Is MissingMethodException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is NotSupportedException
                    Return
                End Try
                row = t.Rows.FirstOrDefault(Function(r) r.DataBoundItem Is item)
                If row Is Nothing Then Return
                TryCast(list, ICancelAddNew)?.EndNew(list.IndexOf(item))
            End If
            For Each p In typed
                row.SetValue(p.Key, p.Value)
            Next
            ' Only UserAddedRow is raised here, after the row exists. Telerik raises a cancelable
            ' UserAddingRow before adding the row, and this method raises nothing that a handler
            ' could use to stop the add.
            RaiseEvent UserAddedRow(Me, New GridViewRowEventArgs(row))
        End Sub
#End Region

#Region "Layout"
        ''' <summary>Writes each column's name, width, shown state and place, one a line.</summary>
        Public Sub SaveLayout(fileName As String)
            ' This writes plain tab-separated lines that hold only column name, width, shown state
            ' and index. Telerik's SaveLayout writes the grid's layout as XML, and LoadLayout
            ' below reads only this line format.
            IO.File.WriteAllLines(fileName, Columns.Select(Function(c) String.Join(vbTab, c.Name, c.Width, c.IsVisible, c.Index)))
        End Sub

        Public Sub LoadLayout(fileName As String)
            BeginUpdate()
            For Each line In IO.File.ReadAllLines(fileName)
                Dim p = line.Split(CChar(vbTab))
                Dim c = If(p.Length = 4, Columns(p(0)), Nothing)
                Dim w, i As Integer, v As Boolean
                If c Is Nothing OrElse Not Integer.TryParse(p(1), w) OrElse Not Boolean.TryParse(p(2), v) OrElse Not Integer.TryParse(p(3), i) Then Continue For
                c.Width = w
                c.IsVisible = v
                If i >= 0 AndAlso i < Columns.Count AndAlso i <> c.Index Then
                    Columns.Remove(c)
                    Columns.Insert(i, c)
                End If
            Next
            EndUpdate()
        End Sub
#End Region
    End Class

    Public Delegate Sub CellFormattingEventHandler(sender As Object, e As CellFormattingEventArgs)
    Public Delegate Sub RowFormattingEventHandler(sender As Object, e As RowFormattingEventArgs)
    Public Delegate Sub GridViewCreateCellEventHandler(sender As Object, e As GridViewCreateCellEventArgs)
    Public Delegate Sub GridViewCellEventHandler(sender As Object, e As GridViewCellEventArgs)
    Public Delegate Sub GridViewCellCancelEventHandler(sender As Object, e As GridViewCellCancelEventArgs)
    Public Delegate Sub EditorRequiredEventHandler(sender As Object, e As EditorRequiredEventArgs)
    Public Delegate Sub ContextMenuOpeningEventHandler(sender As Object, e As ContextMenuOpeningEventArgs)
    Public Delegate Sub GridViewHeaderCellEventHandler(sender As Object, e As GridViewHeaderCellEventArgs)
    Public Delegate Sub GridViewRowEventHandler(sender As Object, e As GridViewRowEventArgs)

End Namespace
