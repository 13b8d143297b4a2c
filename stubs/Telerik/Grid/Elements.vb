' Stand-in for Telerik UI for WinForms: the grid's visual elements (cells, rows, table) and its behaviors.
Namespace Telerik.WinControls.UI

    Public Enum GridUINotifyAction
        Reset
        DataChanged
        StateChanged
        RowHeightChanged
    End Enum

    ''' <summary>One shown cell: the control formats it, then paints its values.</summary>
    Public Class GridCellElement
        Inherits LightVisualElement
        Public Property RowInfo As GridViewRowInfo
        Public Property ColumnInfo As GridViewColumn
        Public Property RowElement As GridRowElement
        Public Property Value As Object

        Public Sub New(column As GridViewColumn, row As GridRowElement)
            ColumnInfo = column
            RowElement = row
            If row IsNot Nothing Then
                RowInfo = row.RowInfo
                ElementTree = row.ElementTree
            End If
        End Sub

        Protected Overrides ReadOnly Property ThemeEffectiveType As Type
            Get
                Return GetType(GridCellElement)
            End Get
        End Property

        ''' <summary>Takes the value and text of its cell.</summary>
        Public Overridable Sub SetContent()
            If RowInfo Is Nothing OrElse ColumnInfo Is Nothing Then Return
            Value = RowInfo.GetValue(ColumnInfo)
            Text = ColumnInfo.FormatValue(Value)
        End Sub

        Friend Sub Attach(row As GridRowElement)
            RowElement = row
            RowInfo = row.RowInfo
            ElementTree = row.ElementTree
            SetContent()
        End Sub

        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return If(ColumnInfo Is Nothing, -1, ColumnInfo.Index)
            End Get
        End Property
        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(RowInfo Is Nothing, -1, RowInfo.Index)
            End Get
        End Property
        Public ReadOnly Property GridControl As RadGridView
            Get
                Return If(RowElement Is Nothing, Nothing, RowElement.GridControl)
            End Get
        End Property
        Public ReadOnly Property GridViewElement As RadGridViewElement
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.GridViewElement)
            End Get
        End Property
        Public ReadOnly Property TableElement As GridTableElement
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.TableElement)
            End Get
        End Property
    End Class

    Public Class GridDataCellElement
        Inherits GridCellElement
        Public Sub New(column As GridViewColumn, row As GridRowElement)
            MyBase.New(column, row)
        End Sub
    End Class

    Public Class GridHeaderCellElement
        Inherits GridCellElement
        Public Sub New(column As GridViewColumn, row As GridRowElement)
            MyBase.New(column, row)
        End Sub
    End Class

    Public Class GridCommandCellElement
        Inherits GridDataCellElement
        ''' <summary>The cell's button: its ForeColor and Enabled are what the cell shows.</summary>
        Public ReadOnly Property CommandButton As New RadButtonElement()
        Public Sub New(column As GridViewColumn, row As GridRowElement)
            MyBase.New(column, row)
        End Sub
        Public Overrides Sub SetContent()
            MyBase.SetContent()
            Dim c = TryCast(ColumnInfo, GridViewCommandColumn)
            If c IsNot Nothing AndAlso c.UseDefaultText Then Text = c.DefaultText
            CommandButton.Text = Text
        End Sub
    End Class

    Public Class GridGroupContentCellElement
        Inherits GridCellElement
        Public Sub New(column As GridViewColumn, row As GridRowElement)
            MyBase.New(column, row)
        End Sub
        Public Overrides Sub SetContent()
            Dim g = TryCast(RowInfo, GridViewGroupRowInfo)
            If g Is Nothing Then Return
            Value = g.HeaderText
            Text = g.HeaderText
        End Sub
    End Class

    Public Class GridSummaryCellElement
        Inherits GridCellElement
        Public Sub New(column As GridViewColumn, row As GridRowElement)
            MyBase.New(column, row)
        End Sub
    End Class

    ''' <summary>One shown row.</summary>
    Public Class GridRowElement
        Inherits LightVisualElement
        Public Property RowInfo As GridViewRowInfo
        Public Property GridControl As RadGridView
        Friend Sub Attach(grid As RadGridView, row As GridViewRowInfo, height As Integer)
            GridControl = grid
            RowInfo = row
            ElementTree = grid.ElementTree
            Size = New Size(grid.Width, height)
        End Sub
        Public ReadOnly Property TableElement As GridTableElement
            Get
                Return GridControl?.TableElement
            End Get
        End Property
    End Class

    Public Class GridDataRowElement
        Inherits GridRowElement
    End Class

    Public Class GridGroupHeaderRowElement
        Inherits GridRowElement
    End Class

    Public Class GridSummaryRowElement
        Inherits GridRowElement
    End Class

    Public Class GridTableHeaderRowElement
        Inherits GridRowElement
    End Class

    Public Class RowScroller
        Private ReadOnly grid As RadGridView
        Friend Sub New(grid As RadGridView)
            Me.grid = grid
        End Sub
        Public Sub UpdateScrollRange()
            grid.SyncNow()
        End Sub
    End Class

    ''' <summary>A hidden scroll bar counted in rows: it follows the rows area and scrolls it when set.</summary>
    Friend Class RowScrollProxy
        Inherits VScrollBar
        Private ReadOnly grid As RadGridView
        Private updating As Boolean
        Friend Sub New(grid As RadGridView)
            Me.grid = grid
        End Sub
        Friend Sub Follow(e As ScrollEventArgs)
            updating = True
            Dim v = grid.View
            Maximum = Math.Max(0, v.RowCount - 1)
            LargeChange = Math.Max(1, v.DisplayedRowCount(False))
            Dim old = Value
            Value = Math.Min(Math.Max(0, v.FirstDisplayedScrollingRowIndex), Maximum)
            If e IsNot Nothing Then OnScroll(New ScrollEventArgs(e.Type, old, Value, ScrollOrientation.VerticalScroll))
            updating = False
        End Sub
        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            If updating Then Return
            Try
                If Value < grid.View.RowCount Then grid.View.FirstDisplayedScrollingRowIndex = Value
            Catch ex As InvalidOperationException
            End Try
        End Sub
    End Class

    ''' <summary>The rows area: its scroll bar and the rows now on screen.</summary>
    Public Class GridTableElement
        Inherits LightVisualElement
        Private ReadOnly grid As RadGridView
        Public ReadOnly Property VScrollBar As New RadScrollBarElement()
        Public ReadOnly Property RowScroller As RowScroller
        Friend Sub New(grid As RadGridView)
            Me.grid = grid
            ElementTree = grid.ElementTree
            VScrollBar.Bind(grid.ScrollProxy)
            RowScroller = New RowScroller(grid)
        End Sub
        Public Property RowHeight As Integer
            Get
                Return grid.View.RowTemplate.Height
            End Get
            Set(value As Integer)
                grid.View.RowTemplate.Height = value
                grid.RequestSync()
            End Set
        End Property
        Public ReadOnly Property VisualRows As IList(Of GridRowElement)
            Get
                Return grid.VisualRows()
            End Get
        End Property
        ''' <summary>
        ''' The action is ignored: Reset, DataChanged, StateChanged and RowHeightChanged all make
        ''' the same SyncNow call on the grid. In Telerik, the action picks what gets refreshed.
        ''' </summary>
        Public Overloads Sub Update(action As GridUINotifyAction)
            grid.SyncNow()
        End Sub
    End Class

    Public Class RadGridViewElement
        Inherits LightVisualElement
        Private ReadOnly services As New Dictionary(Of Type, Object)
        Public ReadOnly Property GridControl As RadGridView
        Friend Sub New(grid As RadGridView)
            GridControl = grid
            ElementTree = grid.ElementTree
        End Sub
        Public ReadOnly Property TableElement As GridTableElement
            Get
                Return GridControl.TableElement
            End Get
        End Property
        Friend Function FindService(Of T As Class)() As T
            Dim s As Object = Nothing
            services.TryGetValue(GetType(T), s)
            Return TryCast(s, T)
        End Function
        Public Function GetService(Of T As Class)() As T
            If Not services.ContainsKey(GetType(T)) Then services(GetType(T)) = Activator.CreateInstance(GetType(T))
            Return DirectCast(services(GetType(T)), T)
        End Function
    End Class

    ''' <summary>Holds the behaviors registered per row type.</summary>
    Public Class BaseGridBehavior
        Private ReadOnly behaviors As New Dictionary(Of Type, Object)
        Public Sub RegisterBehavior(rowType As Type, behavior As Object)
            behaviors(rowType) = behavior
        End Sub
        Public Function UnregisterBehavior(rowType As Type) As Boolean
            Return behaviors.Remove(rowType)
        End Function
        Public Function GetBehavior(rowType As Type) As Object
            Dim b As Object = Nothing
            behaviors.TryGetValue(rowType, b)
            Return b
        End Function
    End Class

    Public Class GridRowBehavior
    End Class

    Public Class GridDataRowBehavior
        Inherits GridRowBehavior
    End Class

End Namespace
