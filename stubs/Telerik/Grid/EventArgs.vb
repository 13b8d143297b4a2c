' Stand-in for Telerik UI for WinForms: the arguments of the grid's events.
Namespace Telerik.WinControls.UI

    Public Class GridViewCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridViewRowInfo
        Public ReadOnly Property Column As GridViewColumn
        Public ReadOnly Property ActiveEditor As Object
        Public Sub New(row As GridViewRowInfo, column As GridViewColumn, editor As Object)
            Me.Row = row
            Me.Column = column
            ActiveEditor = editor
        End Sub
        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(Row Is Nothing, -1, Row.Index)
            End Get
        End Property
        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return If(Column Is Nothing, -1, Column.Index)
            End Get
        End Property
        Public Property Value As Object
            Get
                If Row Is Nothing OrElse Column Is Nothing Then Return Nothing
                Return Row.GetValue(Column)
            End Get
            Set(value As Object)
                If Row IsNot Nothing AndAlso Column IsNot Nothing Then Row.SetValue(Column, value)
            End Set
        End Property
    End Class

    Public Class GridViewCellCancelEventArgs
        Inherits GridViewCellEventArgs
        Public Property Cancel As Boolean
        Public Sub New(row As GridViewRowInfo, column As GridViewColumn, editor As Object)
            MyBase.New(row, column, editor)
        End Sub
    End Class

    Public Class GridViewRowEventArgs
        Inherits EventArgs
        Public ReadOnly Property Rows As GridViewRowInfo()
        Public Sub New(ParamArray rows As GridViewRowInfo())
            Me.Rows = rows
        End Sub
        Public ReadOnly Property Row As GridViewRowInfo
            Get
                Return If(Rows.Length > 0, Rows(0), Nothing)
            End Get
        End Property
    End Class

    Public Class CellFormattingEventArgs
        Inherits GridViewCellEventArgs
        Public ReadOnly Property CellElement As GridCellElement
        Public Sub New(cell As GridCellElement)
            MyBase.New(cell.RowInfo, cell.ColumnInfo, Nothing)
            CellElement = cell
        End Sub
    End Class

    Public Class RowFormattingEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowElement As GridRowElement
        Public Sub New(row As GridRowElement)
            RowElement = row
        End Sub
    End Class

    Public Class GridViewCreateCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridRowElement
        Public ReadOnly Property Column As GridViewColumn
        Public Property CellType As Type
        Public Property CellElement As GridCellElement
        Public Sub New(row As GridRowElement, column As GridViewColumn, cellType As Type)
            Me.Row = row
            Me.Column = column
            Me.CellType = cellType
        End Sub
    End Class

    Public Class GridViewHeaderCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridViewRowInfo
        Public ReadOnly Property Column As GridViewColumn
        Public ReadOnly Property State As Telerik.WinControls.Enumerations.ToggleState
        Public Sub New(row As GridViewRowInfo, column As GridViewColumn, state As Telerik.WinControls.Enumerations.ToggleState)
            Me.Row = row
            Me.Column = column
            Me.State = state
        End Sub
    End Class

    Public Class ContextMenuOpeningEventArgs
        Inherits CancelEventArgs
        Public Property ContextMenu As RadDropDownMenu
        Public ReadOnly Property ContextMenuProvider As Object
        Public Sub New(provider As Object, menu As RadDropDownMenu)
            ContextMenuProvider = provider
            ContextMenu = menu
        End Sub
    End Class

    Public Class EditorRequiredEventArgs
        Inherits EventArgs
        Public Property EditorType As Type
        Public Property Editor As BaseInputEditor
        Public Sub New(editorType As Type)
            Me.EditorType = editorType
        End Sub
    End Class

End Namespace
