' Stand-in for Telerik UI for WinForms: the sort and group descriptors that a grid applies to its rows.
Namespace Telerik.WinControls.Data

    Public Class SortDescriptor
        Public Property PropertyName As String
        Public Property Direction As System.ComponentModel.ListSortDirection
        Public Sub New()
        End Sub
        Public Sub New(propertyName As String, direction As System.ComponentModel.ListSortDirection)
            Me.PropertyName = propertyName
            Me.Direction = direction
        End Sub
    End Class

    ''' <summary>A list that tells its owner when it changes.</summary>
    Public Class NotifyList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        ''' <summary>
        ''' Changed carries no details, unlike Telerik's descriptor collections, whose
        ''' CollectionChanged event names the action and the items. AddRange raises it once per
        ''' item.
        ''' </summary>
        Public Event Changed As EventHandler
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overridable Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            OnChanged()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            OnChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub
    End Class

    Public Class SortDescriptorCollection
        Inherits NotifyList(Of SortDescriptor)
        Public Overloads Sub Add(propertyName As String, direction As System.ComponentModel.ListSortDirection)
            Add(New SortDescriptor(propertyName, direction))
        End Sub
    End Class

    Public Class GroupDescriptor
        Public ReadOnly Property GroupNames As New SortDescriptorCollection()
        ''' <summary>Group header text: {0} is the property name, {1} the value.</summary>
        Public Property Format As String = "{0}: {1}"
    End Class

    Public Class GroupDescriptorCollection
        Inherits NotifyList(Of GroupDescriptor)
    End Class

End Namespace
