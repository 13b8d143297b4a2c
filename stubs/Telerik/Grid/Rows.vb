' Stand-in for Telerik UI for WinForms: the grid's rows, cells and summary rows.
Namespace Telerik.WinControls.UI

    Public Enum PinnedRowPosition
        None
        Top
        Bottom
    End Enum

    Public Enum GridViewBottomPinnedRowsMode
        Float
        Fixed
    End Enum

    Public Enum SystemRowPosition
        Top
        Bottom
    End Enum

    Public Enum GridAggregateFunction
        None
        Count
        Sum
        Avg
        Min
        Max
        First
        Last
    End Enum

    ''' <summary>Reads and writes the members of bound items (dotted paths allowed).</summary>
    Public Module GridData
        Public Function ToEnumerable(source As Object) As IEnumerable
            If TypeOf source Is IListSource Then Return DirectCast(source, IListSource).GetList()
            Return TryCast(source, IEnumerable)
        End Function

        Private Function FindProperty(item As Object, name As String) As PropertyDescriptor
            Return TypeDescriptor.GetProperties(item).Find(name, True)
        End Function

        Public Function HasMember(item As Object, path As String) As Boolean
            If item Is Nothing OrElse String.IsNullOrEmpty(path) Then Return False
            Return FindProperty(item, path.Split("."c)(0)) IsNot Nothing
        End Function

        Public Function ReadMember(item As Object, path As String) As Object
            For Each part In path.Split("."c)
                If item Is Nothing Then Return Nothing
                Dim p = FindProperty(item, part)
                If p Is Nothing Then Return Nothing
                item = p.GetValue(item)
            Next
            Return item
        End Function

        Public Sub WriteMember(item As Object, path As String, value As Object)
            Dim parts = path.Split("."c)
            For i = 0 To parts.Length - 2
                item = ReadMember(item, parts(i))
            Next
            If item Is Nothing Then Return
            Dim p = FindProperty(item, parts(parts.Length - 1))
            If p Is Nothing OrElse p.IsReadOnly Then Return
            Dim t = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
            If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso value.ToString() = "" AndAlso t IsNot GetType(String)) Then
                p.SetValue(item, If(p.PropertyType.IsValueType AndAlso Nullable.GetUnderlyingType(p.PropertyType) Is Nothing, Activator.CreateInstance(p.PropertyType), Nothing))
            ElseIf t.IsEnum Then
                p.SetValue(item, [Enum].ToObject(t, If(TypeOf value Is String, [Enum].Parse(t, value.ToString()), value)))
            ElseIf TypeOf value Is IConvertible AndAlso Not t.IsInstanceOfType(value) Then
                p.SetValue(item, Convert.ChangeType(value, t))
            Else
                p.SetValue(item, value)
            End If
        End Sub
    End Module

    Public Class GridViewRowInfo
        Private ReadOnly values As New Dictionary(Of GridViewColumn, Object)
        Private _cells As GridViewCellInfoCollection
        Friend _selected As Boolean
        Private _expanded As Boolean
        Friend _parent As Object
        Public Property ViewTemplate As MasterGridViewTemplate
        Public Property DataBoundItem As Object
        Public Property Tag As Object
        Public Property Height As Integer = 24
        Public Property AllowResize As Boolean = True
        Public Property PinPosition As PinnedRowPosition
        Public Property IsVisible As Boolean = True

        Public Sub New(viewTemplate As MasterGridViewTemplate)
            Me.ViewTemplate = viewTemplate
        End Sub

        Public ReadOnly Property Cells As GridViewCellInfoCollection
            Get
                If _cells Is Nothing Then _cells = New GridViewCellInfoCollection(Me)
                Return _cells
            End Get
        End Property

        ''' <summary>Position in the template's Rows, or -1.</summary>
        Public Overridable ReadOnly Property Index As Integer
            Get
                Return If(ViewTemplate Is Nothing, -1, ViewTemplate.Rows.IndexOf(Me))
            End Get
        End Property

        ''' <summary>The group row that holds this row, or the template.</summary>
        Public ReadOnly Property Parent As Object
            Get
                If ViewTemplate IsNot Nothing Then ViewTemplate.EnsureView()
                Return If(_parent, ViewTemplate)
            End Get
        End Property

        Public Overridable ReadOnly Property ChildRows As IList(Of GridViewRowInfo)
            Get
                Return New List(Of GridViewRowInfo)()
            End Get
        End Property

        Public Property IsSelected As Boolean
            Get
                Return _selected
            End Get
            Set(value As Boolean)
                _selected = value
                If ViewTemplate IsNot Nothing AndAlso ViewTemplate.Owner IsNot Nothing Then ViewTemplate.Owner.SyncSelection()
            End Set
        End Property

        Public Property IsCurrent As Boolean
            Get
                Return ViewTemplate IsNot Nothing AndAlso ViewTemplate.Owner IsNot Nothing AndAlso ViewTemplate.Owner.CurrentRow Is Me
            End Get
            Set(value As Boolean)
                If ViewTemplate IsNot Nothing AndAlso ViewTemplate.Owner IsNot Nothing Then
                    If value Then
                        ViewTemplate.Owner.CurrentRow = Me
                    ElseIf IsCurrent Then
                        ViewTemplate.Owner.CurrentRow = Nothing
                    End If
                End If
            End Set
        End Property

        Public Property IsExpanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                If ViewTemplate IsNot Nothing Then ViewTemplate.Changed(False)
            End Set
        End Property

        Public Overridable Function GetValue(column As GridViewColumn) As Object
            If DataBoundItem IsNot Nothing AndAlso GridData.HasMember(DataBoundItem, column.FieldName) Then Return GridData.ReadMember(DataBoundItem, column.FieldName)
            Dim v As Object = Nothing
            values.TryGetValue(column, v)
            Return v
        End Function

        Public Overridable Sub SetValue(column As GridViewColumn, value As Object)
            If DataBoundItem IsNot Nothing AndAlso GridData.HasMember(DataBoundItem, column.FieldName) Then
                GridData.WriteMember(DataBoundItem, column.FieldName, value)
            Else
                values(column) = value
            End If
            If ViewTemplate IsNot Nothing Then ViewTemplate.Changed(False)
        End Sub

        ''' <summary>Removes the row (and its item from a bound list).</summary>
        Public Sub Delete()
            If ViewTemplate Is Nothing Then Return
            Dim list = TryCast(GridData.ToEnumerable(ViewTemplate.DataSource), IList)
            If DataBoundItem IsNot Nothing AndAlso list IsNot Nothing AndAlso Not list.IsReadOnly AndAlso Not list.IsFixedSize Then list.Remove(DataBoundItem)
            ViewTemplate.Rows.Remove(Me)
        End Sub

        Public Sub EnsureVisible()
            If ViewTemplate IsNot Nothing AndAlso ViewTemplate.Owner IsNot Nothing Then ViewTemplate.Owner.EnsureRowVisible(Me)
        End Sub
    End Class

    Public Class GridViewDataRowInfo
        Inherits GridViewRowInfo
        Public Sub New(viewTemplate As MasterGridViewTemplate)
            MyBase.New(viewTemplate)
        End Sub
    End Class

    Public Class GridViewNewRowInfo
        Inherits GridViewDataRowInfo
        Friend ReadOnly Typed As New Dictionary(Of GridViewColumn, Object)
        Public Sub New(viewTemplate As MasterGridViewTemplate)
            MyBase.New(viewTemplate)
        End Sub
        Public Overrides Function GetValue(column As GridViewColumn) As Object
            Dim v As Object = Nothing
            Typed.TryGetValue(column, v)
            Return v
        End Function
        Public Overrides Sub SetValue(column As GridViewColumn, value As Object)
            Typed(column) = value
        End Sub
    End Class

    ''' <summary>The row of column headers.</summary>
    Public Class GridViewTableHeaderRowInfo
        Inherits GridViewRowInfo
        Public Sub New(viewTemplate As MasterGridViewTemplate)
            MyBase.New(viewTemplate)
        End Sub
        Public Overrides Function GetValue(column As GridViewColumn) As Object
            Return column.HeaderText
        End Function
    End Class

    Public Class GridViewGroupRowInfo
        Inherits GridViewRowInfo
        Friend ReadOnly Children As New List(Of GridViewRowInfo)
        Public Property HeaderText As String = ""
        Public Property GroupLevel As Integer
        Public Sub New(viewTemplate As MasterGridViewTemplate)
            MyBase.New(viewTemplate)
            IsExpanded = True
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                Return -1
            End Get
        End Property
        Public Overrides ReadOnly Property ChildRows As IList(Of GridViewRowInfo)
            Get
                ViewTemplate.EnsureView()
                Return Children.AsReadOnly()
            End Get
        End Property
        Public Overrides Function GetValue(column As GridViewColumn) As Object
            Return HeaderText
        End Function
    End Class

    ''' <summary>A row of totals over the shown data rows.</summary>
    Public Class GridViewSummaryRowInfo
        Inherits GridViewRowInfo
        Public ReadOnly Property SummaryRowItem As GridViewSummaryRowItem
        Public Sub New(viewTemplate As MasterGridViewTemplate, item As GridViewSummaryRowItem)
            MyBase.New(viewTemplate)
            SummaryRowItem = item
            PinPosition = PinnedRowPosition.Bottom
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                Return -1
            End Get
        End Property
        Public Overrides Function GetValue(column As GridViewColumn) As Object
            Dim parts As New List(Of String)
            For Each s In SummaryRowItem
                If String.Equals(s.Name, column.Name, StringComparison.OrdinalIgnoreCase) Then parts.Add(s.Evaluate(ViewTemplate))
            Next
            Return String.Join(" ", parts)
        End Function
        Public Overrides Sub SetValue(column As GridViewColumn, value As Object)
        End Sub
    End Class

    Public Class GridViewCellStyle
        Private ReadOnly cell As GridViewCellInfo
        Private _fore As Color = Color.Empty, _back As Color = Color.Empty, _font As Font
        Friend Sub New(cell As GridViewCellInfo)
            Me.cell = cell
        End Sub
        Private Sub Changed()
            If cell.RowInfo.ViewTemplate IsNot Nothing Then cell.RowInfo.ViewTemplate.Changed(False)
        End Sub
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value
                Changed()
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value
                Changed()
            End Set
        End Property
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Changed()
            End Set
        End Property
        Public Property CustomizeFill As Boolean
        Public Property DrawFill As Boolean
        Public Sub Reset()
            _fore = Color.Empty
            _back = Color.Empty
            _font = Nothing
            Changed()
        End Sub
    End Class

    Public Class GridViewCellInfo
        Private _style As GridViewCellStyle
        Public ReadOnly Property RowInfo As GridViewRowInfo
        Public ReadOnly Property ColumnInfo As GridViewDataColumn
        Public Property Tag As Object
        Public Sub New(row As GridViewRowInfo, column As GridViewDataColumn)
            RowInfo = row
            ColumnInfo = column
        End Sub
        Public Property Value As Object
            Get
                Return RowInfo.GetValue(ColumnInfo)
            End Get
            Set(value As Object)
                RowInfo.SetValue(ColumnInfo, value)
            End Set
        End Property
        ''' <summary>The shown text of the value.</summary>
        Public ReadOnly Property Text As String
            Get
                Return ColumnInfo.FormatValue(Value)
            End Get
        End Property
        Friend ReadOnly Property HasStyle As Boolean
            Get
                Return _style IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property Style As GridViewCellStyle
            Get
                If _style Is Nothing Then _style = New GridViewCellStyle(Me)
                Return _style
            End Get
        End Property
        Public ReadOnly Property IsSelected As Boolean
            Get
                Return RowInfo.IsSelected
            End Get
        End Property
        Public Property [ReadOnly] As Boolean
        Public Sub BeginEdit()
            Dim g = RowInfo.ViewTemplate?.Owner
            If g IsNot Nothing Then g.BeginEditCell(Me)
        End Sub
        Public Sub EndEdit()
            Dim g = RowInfo.ViewTemplate?.Owner
            If g IsNot Nothing Then g.EndEdit()
        End Sub
    End Class

    Public Class GridViewCellInfoCollection
        Implements IEnumerable(Of GridViewCellInfo)
        Private ReadOnly row As GridViewRowInfo
        Private ReadOnly cells As New Dictionary(Of GridViewDataColumn, GridViewCellInfo)
        Friend Sub New(row As GridViewRowInfo)
            Me.row = row
        End Sub
        Default Public ReadOnly Property Item(column As GridViewColumn) As GridViewCellInfo
            Get
                Dim c = TryCast(column, GridViewDataColumn)
                If c Is Nothing Then Return Nothing
                Dim cell As GridViewCellInfo = Nothing
                If Not cells.TryGetValue(c, cell) Then
                    cell = New GridViewCellInfo(row, c)
                    cells(c) = cell
                End If
                Return cell
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As GridViewCellInfo
            Get
                Return Item(row.ViewTemplate.Columns.Find(name))
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As GridViewCellInfo
            Get
                Return Item(row.ViewTemplate.Columns(index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return row.ViewTemplate.Columns.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of GridViewCellInfo) Implements IEnumerable(Of GridViewCellInfo).GetEnumerator
            Return row.ViewTemplate.Columns.Select(Function(c) Item(c)).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class GridViewRowCollection
        Inherits Telerik.WinControls.Data.NotifyList(Of GridViewRowInfo)
        Private ReadOnly owner As MasterGridViewTemplate
        Friend Sub New(owner As MasterGridViewTemplate)
            Me.owner = owner
        End Sub
        ''' <summary>Adds an unbound row holding the values in column order.</summary>
        Public Overloads Function Add(ParamArray values As Object()) As GridViewRowInfo
            Dim r As New GridViewDataRowInfo(owner)
            For i = 0 To Math.Min(values.Length, owner.Columns.Count) - 1
                r.SetValue(owner.Columns(i), values(i))
            Next
            Add(r)
            Return r
        End Function
        Public Function AddNew() As GridViewRowInfo
            Dim r = Add(New Object() {})
            If owner.Owner IsNot Nothing Then owner.Owner.CurrentRow = r
            Return r
        End Function
        Public Function NewRow() As GridViewDataRowInfo
            Return New GridViewDataRowInfo(owner)
        End Function
        Friend Sub Reset(rows As IEnumerable(Of GridViewRowInfo))
            Items.Clear()
            For Each r In rows
                Items.Add(r)
            Next
            OnChanged()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As GridViewRowInfo)
            item.ViewTemplate = owner
            MyBase.InsertItem(index, item)
        End Sub
        Protected Overrides Sub OnChanged()
            MyBase.OnChanged()
            owner.Changed()
        End Sub
    End Class

    Public Class GridViewSummaryItem
        Public Property Name As String = ""
        Public Property FormatString As String = "{0}"
        ''' <summary>
        ''' Telerik evaluates AggregateExpression in place of Aggregate when it is set; this stub
        ''' computes totals only from Aggregate.
        ''' </summary>
        Public Property Aggregate As GridAggregateFunction
        ''' <summary>Not evaluated: the totals come from Aggregate over the column's values.</summary>
        Public Property AggregateExpression As String
        Public Sub New()
        End Sub
        Public Sub New(name As String, formatString As String, aggregate As GridAggregateFunction)
            Me.Name = name
            Me.FormatString = formatString
            Me.Aggregate = aggregate
        End Sub

        ''' <summary>The formatted total over the template's shown data rows.</summary>
        Public Overridable Function Evaluate(template As MasterGridViewTemplate) As String
            Dim col = template.Columns.Find(Name)
            If col Is Nothing Then Return ""
            Dim nums As New List(Of Decimal)
            Dim all As New List(Of Object)
            For Each r In template.DataRowsInView()
                Dim v = r.GetValue(col)
                all.Add(v)
                Dim d As Decimal
                If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso Decimal.TryParse(v.ToString(), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then nums.Add(d)
            Next
            Dim result As Object = Nothing
            Select Case Aggregate
                Case GridAggregateFunction.Count : result = all.Count
                Case GridAggregateFunction.Sum : result = nums.Sum()
                Case GridAggregateFunction.Avg : result = If(nums.Count = 0, 0D, nums.Average())
                Case GridAggregateFunction.Min : result = If(nums.Count = 0, Nothing, CObj(nums.Min()))
                Case GridAggregateFunction.Max : result = If(nums.Count = 0, Nothing, CObj(nums.Max()))
                Case GridAggregateFunction.First : result = all.FirstOrDefault()
                Case GridAggregateFunction.Last : result = all.LastOrDefault()
            End Select
            If result Is Nothing Then Return ""
            Return String.Format(If(String.IsNullOrEmpty(FormatString), "{0}", FormatString), result)
        End Function
    End Class

    Public Class GridViewSummaryRowItem
        Inherits System.Collections.ObjectModel.Collection(Of GridViewSummaryItem)
        Public Sub New()
        End Sub
        Public Sub New(items As GridViewSummaryItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        ''' <summary>The items that total the named column.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As GridViewSummaryItem()
            Get
                Return Me.Where(Function(i) String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase)).ToArray()
            End Get
        End Property
    End Class

    Public Class GridViewSummaryRowItemCollection
        Inherits Telerik.WinControls.Data.NotifyList(Of GridViewSummaryRowItem)
        Private ReadOnly owner As MasterGridViewTemplate
        Friend Sub New(owner As MasterGridViewTemplate)
            Me.owner = owner
        End Sub
        Protected Overrides Sub OnChanged()
            MyBase.OnChanged()
            owner.Changed()
        End Sub
    End Class

End Namespace
