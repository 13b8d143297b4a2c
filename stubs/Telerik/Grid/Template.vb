' Stand-in for Telerik UI for WinForms: the grid's template (columns, rows, binding, sorting, grouping, totals).
Imports Telerik.WinControls.Data

Namespace Telerik.WinControls.UI

    Public Class TableViewDefinition
    End Class

    Public Class MasterGridViewTemplate
        Implements ISupportInitialize
        Private _source As Object, _bound As IBindingList
        Private _view As List(Of GridViewRowInfo)
        Private _viewVersion As Integer = -1, _version As Integer
        Private ReadOnly groupRows As New Dictionary(Of String, GridViewGroupRowInfo)
        Private ReadOnly summaryRows As New Dictionary(Of GridViewSummaryRowItem, GridViewSummaryRowInfo)
        Friend Owner As RadGridView
        ''' <summary>The row that the user types a new row into.</summary>
        Friend ReadOnly NewRow As GridViewNewRowInfo
        Public ReadOnly Property Columns As GridViewColumnCollection
        Public ReadOnly Property Rows As GridViewRowCollection
        Public ReadOnly Property SortDescriptors As New SortDescriptorCollection()
        Public ReadOnly Property GroupDescriptors As New GroupDescriptorCollection()
        Public ReadOnly Property SummaryRowsBottom As GridViewSummaryRowItemCollection
        Public ReadOnly Property SummaryRowsTop As GridViewSummaryRowItemCollection
        Public Property AllowAddNewRow As Boolean = True
        Public Property AllowDeleteRow As Boolean = True
        Public Property AllowEditRow As Boolean = True
        Public Property AllowRowResize As Boolean = True
        Public Property AllowColumnResize As Boolean = True
        Public Property AllowColumnReorder As Boolean = True
        Public Property AllowRowReorder As Boolean
        Public Property AllowColumnHeaderContextMenu As Boolean = True
        Public Property AllowCellContextMenu As Boolean = True
        Public Property AllowRowHeaderContextMenu As Boolean = True
        Public Property AllowDragToGroup As Boolean = True
        Public Property AllowSearchRow As Boolean
        Public Property AutoExpandGroups As Boolean
        Public Property AutoGenerateColumns As Boolean = True
        Public Property EnableGrouping As Boolean = True
        Public Property EnableSorting As Boolean = True
        Public Property SelectLastAddedRow As Boolean = True
        Public Property BottomPinnedRowsMode As GridViewBottomPinnedRowsMode
        Public Property AddNewRowPosition As SystemRowPosition
        Public Property NewRowText As String = ""
        Public Property Caption As String = ""
        Public Property ViewDefinition As TableViewDefinition = New TableViewDefinition()

        Private ReadOnly looks As New Dictionary(Of String, Object)
        Private Function Look(name As String, fallback As Object) As Object
            Return If(looks.ContainsKey(name), looks(name), fallback)
        End Function
        Private Sub SetLook(name As String, value As Object)
            looks(name) = value
            Changed(False)
        End Sub
        Public Property EnableAlternatingRowColor As Boolean
            Get
                Return CBool(Look("alt", False))
            End Get
            Set(value As Boolean)
                SetLook("alt", value)
            End Set
        End Property
        Public Property ShowRowHeaderColumn As Boolean
            Get
                Return CBool(Look("rowHeader", True))
            End Get
            Set(value As Boolean)
                SetLook("rowHeader", value)
            End Set
        End Property
        Public Property ShowColumnHeaders As Boolean
            Get
                Return CBool(Look("colHeaders", True))
            End Get
            Set(value As Boolean)
                SetLook("colHeaders", value)
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return CBool(Look("readOnly", False))
            End Get
            Set(value As Boolean)
                SetLook("readOnly", value)
            End Set
        End Property
        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
            Get
                Return CType(Look("autoSize", GridViewAutoSizeColumnsMode.None), GridViewAutoSizeColumnsMode)
            End Get
            Set(value As GridViewAutoSizeColumnsMode)
                SetLook("autoSize", value)
            End Set
        End Property

        Public Sub New()
            Columns = New GridViewColumnCollection(Me)
            Rows = New GridViewRowCollection(Me)
            NewRow = New GridViewNewRowInfo(Me)
            SummaryRowsBottom = New GridViewSummaryRowItemCollection(Me)
            SummaryRowsTop = New GridViewSummaryRowItemCollection(Me)
            AddHandler SortDescriptors.Changed, Sub() Changed()
            AddHandler GroupDescriptors.Changed, Sub() Changed()
        End Sub

        ''' <summary>Marks the rows' order as stale (structure) and asks the control to repaint.</summary>
        Friend Sub Changed(Optional reorder As Boolean = True)
            If reorder Then _version += 1
            If Owner IsNot Nothing Then Owner.RequestSync()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            If Owner IsNot Nothing Then Owner.BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Owner IsNot Nothing Then Owner.EndUpdate()
        End Sub

#Region "Binding"
        ''' <summary>A list, BindingSource, DataTable or any sequence of items: one bound row per item.</summary>
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                If _bound IsNot Nothing Then RemoveHandler _bound.ListChanged, AddressOf OnListChanged
                _source = value
                _bound = TryCast(GridData.ToEnumerable(value), IBindingList)
                If _bound IsNot Nothing Then AddHandler _bound.ListChanged, AddressOf OnListChanged
                Bind(True)
            End Set
        End Property

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Changed()
            Else
                Bind(e.ListChangedType = ListChangedType.PropertyDescriptorChanged)
            End If
        End Sub

        ''' <summary>A bound item's own PropertyChanged refreshes the grid, as an ItemChanged of its list does.</summary>
        Private Sub Watch(item As Object, hook As Boolean)
            Dim npc = TryCast(item, INotifyPropertyChanged)
            If npc Is Nothing Then Return
            If hook Then AddHandler npc.PropertyChanged, AddressOf OnItemChanged Else RemoveHandler npc.PropertyChanged, AddressOf OnItemChanged
        End Sub

        Private Sub OnItemChanged(sender As Object, e As PropertyChangedEventArgs)
            Changed()
        End Sub

        Private Sub Bind(newSource As Boolean)
            Dim items As New List(Of Object)
            Dim list = GridData.ToEnumerable(_source)
            If list IsNot Nothing Then
                For Each i In list
                    items.Add(i)
                Next
            End If
            If newSource AndAlso AutoGenerateColumns AndAlso list IsNot Nothing Then GenerateColumns(list, items)
            Dim old As New Dictionary(Of Object, GridViewRowInfo)
            For Each r In Rows
                If r.DataBoundItem IsNot Nothing AndAlso Not old.ContainsKey(r.DataBoundItem) Then old(r.DataBoundItem) = r
            Next
            Dim newRows As New List(Of GridViewRowInfo)
            For Each i In items
                Dim r As GridViewRowInfo = Nothing
                If Not old.TryGetValue(i, r) Then r = New GridViewDataRowInfo(Me) With {.DataBoundItem = i} : Watch(i, True)
                old.Remove(i)
                newRows.Add(r)
            Next
            For Each i In old.Keys
                Watch(i, False)
            Next
            Rows.Reset(newRows)
            If Owner IsNot Nothing AndAlso (Owner.CurrentRow Is Nothing OrElse Not Rows.Contains(Owner.CurrentRow)) Then Owner.CurrentRow = If(newRows.Count > 0, newRows(0), Nothing)
        End Sub

        Private Sub GenerateColumns(list As IEnumerable, items As List(Of Object))
            Dim props As PropertyDescriptorCollection = Nothing
            If TypeOf list Is ITypedList Then
                props = DirectCast(list, ITypedList).GetItemProperties(Nothing)
            ElseIf items.Count > 0 Then
                props = TypeDescriptor.GetProperties(items(0))
            End If
            If props Is Nothing Then Return
            For Each c In Columns.Where(Function(x) x.AutoGenerated).ToList()
                Columns.Remove(c)
            Next
            For Each p As PropertyDescriptor In props
                If Columns.Any(Function(c) String.Equals(c.FieldName, p.Name, StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                Dim col As GridViewDataColumn
                ' Only Boolean, Decimal, Double and Single get their own column types in this
                ' stub, so a DateTime property gets a text box column, while Telerik generates a
                ' date-time column for DateTime properties.
                If t Is GetType(Boolean) Then
                    col = New GridViewCheckBoxColumn(p.Name)
                ElseIf t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) Then
                    col = New GridViewDecimalColumn(p.Name)
                Else
                    col = New GridViewTextBoxColumn(p.Name)
                End If
                col.HeaderText = p.DisplayName
                col.DataType = t
                col.AutoGenerated = True
                Columns.Add(col)
            Next
        End Sub
#End Region

#Region "View"
        ''' <summary>The shown rows in order: sorted, grouped into group rows, hidden rows left out.</summary>
        Public ReadOnly Property ChildRows As IList(Of GridViewRowInfo)
            Get
                EnsureView()
                Return _view.AsReadOnly()
            End Get
        End Property

        Friend Function GetValueByName(r As GridViewRowInfo, name As String) As Object
            Dim c = Columns.Find(name)
            If c IsNot Nothing Then Return r.GetValue(c)
            Return If(r.DataBoundItem Is Nothing, Nothing, GridData.ReadMember(r.DataBoundItem, name))
        End Function

        Private Function Compare(a As Object, b As Object) As Integer
            If a Is Nothing OrElse IsDBNull(a) Then Return If(b Is Nothing OrElse IsDBNull(b), 0, -1)
            If b Is Nothing OrElse IsDBNull(b) Then Return 1
            If TypeOf a Is IComparable AndAlso a.GetType() Is b.GetType() Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function

        Friend Sub EnsureView()
            If _viewVersion = _version AndAlso _view IsNot Nothing Then Return
            _viewVersion = _version
            Dim keys As New List(Of SortDescriptor)
            Dim groups = If(EnableGrouping, GroupDescriptors.Where(Function(g) g.GroupNames.Count > 0).ToList(), New List(Of GroupDescriptor))
            For Each g In groups
                keys.AddRange(g.GroupNames)
            Next
            keys.AddRange(SortDescriptors)
            Dim shown = Rows.Where(Function(r) r.IsVisible).ToList()
            If keys.Count > 0 Then
                Dim pos = shown.Select(Function(r, i) New KeyValuePair(Of GridViewRowInfo, Integer)(r, i)).ToList()
                pos.Sort(Function(x, y)
                             For Each k In keys
                                 Dim c = Compare(GetValueByName(x.Key, k.PropertyName), GetValueByName(y.Key, k.PropertyName))
                                 If c <> 0 Then Return If(k.Direction = ListSortDirection.Descending, -c, c)
                             Next
                             Return x.Value.CompareTo(y.Value)
                         End Function)
                shown = pos.Select(Function(p) p.Key).ToList()
            End If
            For Each r In shown
                r._parent = Nothing
            Next
            _view = Group(shown, groups, 0, "", Nothing)
        End Sub

        Private Function Group(rows As List(Of GridViewRowInfo), groups As List(Of GroupDescriptor), level As Integer, path As String, parent As GridViewGroupRowInfo) As List(Of GridViewRowInfo)
            If level >= groups.Count Then
                For Each r In rows
                    r._parent = parent
                Next
                Return rows
            End If
            Dim g = groups(level)
            Dim result As New List(Of GridViewRowInfo)
            Dim current As GridViewGroupRowInfo = Nothing, members As New List(Of GridViewRowInfo), lastKey As String = Nothing
            Dim flush = Sub()
                            If current Is Nothing Then Return
                            current.Children.Clear()
                            current.Children.AddRange(Group(members, groups, level + 1, path & "|" & lastKey, current))
                            result.Add(current)
                        End Sub
            For Each r In rows
                Dim vals = g.GroupNames.Select(Function(s) GetValueByName(r, s.PropertyName)).ToList()
                Dim key = String.Join(", ", vals.Select(Function(v) If(v Is Nothing, "", v.ToString())))
                If key <> lastKey OrElse current Is Nothing Then
                    flush()
                    members = New List(Of GridViewRowInfo)
                    lastKey = key
                    Dim id = level & path & "|" & key
                    If Not groupRows.TryGetValue(id, current) Then
                        current = New GridViewGroupRowInfo(Me)
                        groupRows(id) = current
                    End If
                    current._parent = parent
                    current.GroupLevel = level
                    current.HeaderText = String.Format(g.Format, String.Join(", ", g.GroupNames.Select(Function(s) s.PropertyName)), key)
                End If
                members.Add(r)
            Next
            flush()
            Return result
        End Function

        ''' <summary>The shown data rows (inside collapsed groups too), in order.</summary>
        Friend Function DataRowsInView() As List(Of GridViewRowInfo)
            Dim result As New List(Of GridViewRowInfo)
            Dim walk As Action(Of IList(Of GridViewRowInfo)) = Nothing
            walk = Sub(list)
                       For Each r In list
                           If TypeOf r Is GridViewGroupRowInfo Then
                               walk(DirectCast(r, GridViewGroupRowInfo).Children)
                           Else
                               result.Add(r)
                           End If
                       Next
                   End Sub
            EnsureView()
            walk(_view)
            Return result
        End Function

        ''' <summary>The rows as the control lists them: group rows, the rows of expanded groups, then the totals.</summary>
        Friend Function FlatRows() As List(Of GridViewRowInfo)
            Dim result As New List(Of GridViewRowInfo)
            Dim walk As Action(Of IList(Of GridViewRowInfo)) = Nothing
            walk = Sub(list)
                       For Each r In list
                           result.Add(r)
                           If TypeOf r Is GridViewGroupRowInfo AndAlso r.IsExpanded Then walk(DirectCast(r, GridViewGroupRowInfo).Children)
                       Next
                   End Sub
            EnsureView()
            Dim top = SummaryRowInfos(SummaryRowsTop)
            result.AddRange(top)
            walk(_view)
            Dim pinned = result.Where(Function(r) r.PinPosition = PinnedRowPosition.Bottom AndAlso Not top.Contains(TryCast(r, GridViewSummaryRowInfo))).ToList()
            result.RemoveAll(Function(r) pinned.Contains(r))
            result.AddRange(pinned)
            If AllowAddNewRow AndAlso AllowEditRow AndAlso Not [ReadOnly] Then result.Insert(If(AddNewRowPosition = SystemRowPosition.Top, top.Count, result.Count), NewRow)
            result.AddRange(SummaryRowInfos(SummaryRowsBottom))
            Return result
        End Function

        Friend Function SummaryRowInfos(items As IEnumerable(Of GridViewSummaryRowItem)) As List(Of GridViewSummaryRowInfo)
            Dim result As New List(Of GridViewSummaryRowInfo)
            For Each i In items
                If Not summaryRows.ContainsKey(i) Then summaryRows(i) = New GridViewSummaryRowInfo(Me, i)
                result.Add(summaryRows(i))
            Next
            Return result
        End Function

        Public ReadOnly Property Groups As IList(Of GridViewGroupRowInfo)
            Get
                Return ChildRows.OfType(Of GridViewGroupRowInfo)().ToList()
            End Get
        End Property
#End Region
    End Class

    ''' <summary>The master view: its totals rows and search row.</summary>
    Public Class GridViewInfo
        Private ReadOnly template As MasterGridViewTemplate
        Public ReadOnly Property TableSearchRow As GridViewSearchRowInfo
        Friend Sub New(template As MasterGridViewTemplate)
            Me.template = template
            TableSearchRow = New GridViewSearchRowInfo(template)
        End Sub
        Public ReadOnly Property SummaryRows As IList(Of GridViewSummaryRowInfo)
            Get
                Dim l = template.SummaryRowInfos(template.SummaryRowsTop)
                l.AddRange(template.SummaryRowInfos(template.SummaryRowsBottom))
                Return l
            End Get
        End Property
        Public ReadOnly Property ViewTemplate As MasterGridViewTemplate
            Get
                Return template
            End Get
        End Property
    End Class

    ''' <summary>The search row: makes current the first row whose text holds the searched text.</summary>
    Public Class GridViewSearchRowInfo
        Inherits GridViewRowInfo
        Public Property SearchText As String = ""
        Public Property CaseSensitive As Boolean
        Public Property AutomaticallySelectFirstResult As Boolean = True
        Public Property CloseOnEscape As Boolean
        Public Property HighlightResults As Boolean
        Public Property IsPinned As Boolean
        Public Property IsSearchAsync As Boolean
        Public Property SearchDelay As Integer
        Public Property ShowClearButton As Boolean
        Public Property ShowCloseButton As Boolean
        Public Sub New(template As MasterGridViewTemplate)
            MyBase.New(template)
        End Sub
        ''' <summary>
        ''' In this stub, Search runs at once on the calling thread and only moves the current row
        ''' to the first data row with a visible cell that holds the text. It reads neither
        ''' IsSearchAsync nor SearchDelay, while Telerik can run the search on a background thread.
        ''' </summary>
        Public Sub Search(text As String)
            SearchText = If(text, "")
            If SearchText = "" OrElse ViewTemplate.Owner Is Nothing OrElse Not AutomaticallySelectFirstResult Then Return
            Dim how = If(CaseSensitive, StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            For Each r In ViewTemplate.DataRowsInView()
                If r.Cells.Any(Function(c) c.ColumnInfo.IsVisible AndAlso c.Text.IndexOf(SearchText, how) >= 0) Then
                    ViewTemplate.Owner.CurrentRow = r
                    Return
                End If
            Next
        End Sub
    End Class

End Namespace
