' Stand-in for Telerik UI for WinForms: the list view, its data items and visual items, on the WinForms list view.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Public Enum ListViewType
        ListView
        IconsView
        DetailsView
    End Enum

    Public Enum CheckOnClickMode
        Off
        FirstClick
        SecondClick
    End Enum

    ''' <summary>One entry of a list view: its text, value, bound object and check state.</summary>
    Public Class ListViewDataItem
        Friend Owner As RadListView
        Public Property Text As String = ""
        Public Property Value As Object
        Public Property DataBoundItem As Object
        Public Property Tag As Object
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _state As ToggleState = ToggleState.Off

        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Owner?.Redraw()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Owner?.Redraw()
            End Set
        End Property

        Public Property CheckState As ToggleState
            Get
                Return _state
            End Get
            Set(value As ToggleState)
                _state = value
                Owner?.Redraw()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _state = ToggleState.On
            End Get
            Set(value As Boolean)
                CheckState = If(value, ToggleState.On, ToggleState.Off)
            End Set
        End Property
    End Class

    ''' <summary>The element that draws one data item; derived items build their own children.</summary>
    Public Class BaseListViewVisualItem
        Inherits LightVisualElement
        Private _data As ListViewDataItem
        Public Property Data As ListViewDataItem
            Get
                Return _data
            End Get
            Set(value As ListViewDataItem)
                _data = value
                Text = value.Text
                SynchronizeProperties()
            End Set
        End Property
        Protected Overridable Sub SynchronizeProperties()
        End Sub
    End Class

    Public Class SimpleListViewVisualItem
        Inherits BaseListViewVisualItem
    End Class

    Public Class SimpleListViewElement
        Inherits LightVisualElement
        Public Property ItemSize As Size
    End Class

    Public Class RadListViewElement
        Inherits LightVisualElement
        Public ReadOnly Property ViewElement As New SimpleListViewElement()
    End Class

    Public Class ListViewItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As ListViewDataItem
        Public Sub New(item As ListViewDataItem)
            Me.Item = item
        End Sub
    End Class

    Public Class ListViewVisualItemCreatingEventArgs
        Inherits EventArgs
        Public ReadOnly Property DataItem As ListViewDataItem
        Public Property VisualItem As BaseListViewVisualItem
        Public Sub New(item As ListViewDataItem, visual As BaseListViewVisualItem)
            DataItem = item
            VisualItem = visual
        End Sub
    End Class

    Public Delegate Sub ListViewItemEventHandler(sender As Object, e As ListViewItemEventArgs)
    Public Delegate Sub ListViewVisualItemCreatingEventHandler(sender As Object, e As ListViewVisualItemCreatingEventArgs)

    Public Class ListViewDataItemCollection
        Inherits Collection(Of ListViewDataItem)
        Private ReadOnly owner As RadListView
        Public Sub New(owner As RadListView)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As ListViewDataItem)
            item.Owner = owner
            MyBase.InsertItem(index, item)
            owner.Redraw()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner.Redraw()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.Redraw()
        End Sub
    End Class

    ''' <summary>A WinForms list view whose rows are data items, filled by hand or from a data source.
    ''' A row made by a custom visual item shows the texts of that item's elements.</summary>
    Public Class RadListView
        Inherits ListView
        Implements ISupportInitialize
        Private _source As Object
        Private _type As ListViewType = ListViewType.ListView
        Private redrawing As Boolean
        Private ReadOnly visuals As New Dictionary(Of ListViewDataItem, BaseListViewVisualItem)
        Private ReadOnly tip As New ToolTip()
        Public Event ItemMouseDoubleClick As ListViewItemEventHandler
        Public Event VisualItemCreating As ListViewVisualItemCreatingEventHandler
        Public Event ScreenTipNeeded As ScreenTipNeededEventHandler
        Public Event ToolTipTextNeeded As ToolTipTextNeededEventHandler
        Public Shadows ReadOnly Property Items As ListViewDataItemCollection
        Public ReadOnly Property ListViewElement As New RadListViewElement()
        Public Property DisplayMember As String
        Public Property ValueMember As String
        ''' <summary>
        ''' These settings, with ShowColumnHeaders, ThemeName, CheckOnClickMode,
        ''' KeyboardSearchEnabled, ItemSize, GroupItemSize and HorizontalScrollState, are stored but
        ''' never read in this stub, while Telerik applies them to the view.
        ''' </summary>
        Public Property ThemeName As String
        Public Property AllowColumnResize As Boolean
        Public Property AllowEdit As Boolean
        Public Property AllowRemove As Boolean
        Public Property CheckOnClickMode As CheckOnClickMode
        Public Property KeyboardSearchEnabled As Boolean
        Public Property ShowColumnHeaders As Boolean
        Public Property ItemSize As Size
        Public Property GroupItemSize As Size
        Public Property HorizontalScrollState As ScrollState

        ''' <summary>
        ''' Every view starts as one 400-pixel column with no header, so each row shows as one plain
        ''' line of text.
        ''' </summary>
        Public Sub New()
            Items = New ListViewDataItemCollection(Me)
            View = View.Details
            HeaderStyle = ColumnHeaderStyle.None
            FullRowSelect = True
            MultiSelect = False
            Columns.Add("", 400)
        End Sub

        Public Property ViewType As ListViewType
            Get
                Return _type
            End Get
            Set(value As ListViewType)
                _type = value
                ' ListView and DetailsView both map to that one-column details view and IconsView
                ' to large icons, whereas Telerik's details view shows data columns with headers.
                View = If(value = ListViewType.IconsView, View.LargeIcon, View.Details)
            End Set
        End Property

        Public Property ShowCheckBoxes As Boolean
            Get
                Return CheckBoxes
            End Get
            Set(value As Boolean)
                CheckBoxes = value
            End Set
        End Property

        Public Property ShowGridLines As Boolean
            Get
                Return GridLines
            End Get
            Set(value As Boolean)
                GridLines = value
            End Set
        End Property

        Public Shadows ReadOnly Property CheckedItems As List(Of ListViewDataItem)
            Get
                Return Items.Where(Function(i) i.CheckState = ToggleState.On).ToList()
            End Get
        End Property

        Public Property SelectedItem As ListViewDataItem
            Get
                Return If(MyBase.SelectedItems.Count = 0, Nothing, TryCast(MyBase.SelectedItems(0).Tag, ListViewDataItem))
            End Get
            Set(value As ListViewDataItem)
                For Each r As ListViewItem In MyBase.Items
                    r.Selected = r.Tag Is value
                Next
            End Set
        End Property

        ''' <summary>A list, a binding source or Nothing; the items follow its changes.</summary>
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                If TypeOf _source Is IBindingList Then RemoveHandler CType(_source, IBindingList).ListChanged, AddressOf SourceChanged
                _source = value
                If TypeOf _source Is IBindingList Then AddHandler CType(_source, IBindingList).ListChanged, AddressOf SourceChanged
                Fill()
            End Set
        End Property

        Private Sub SourceChanged(sender As Object, e As ListChangedEventArgs)
            Fill()
        End Sub

        Private Shared Function Member(obj As Object, path As String) As Object
            If String.IsNullOrEmpty(path) Then Return obj
            For Each part In path.Split("."c)
                If obj Is Nothing Then Return Nothing
                Dim p = TypeDescriptor.GetProperties(obj).Find(part, False)
                obj = If(p Is Nothing, Nothing, p.GetValue(obj))
            Next
            Return obj
        End Function

        ''' <summary>Rebuilds the data items from the data source, keeping the items of objects still there.</summary>
        Private Sub Fill()
            Dim old As New Dictionary(Of Object, ListViewDataItem)
            For Each i In Items.Where(Function(x) x.DataBoundItem IsNot Nothing)
                old(i.DataBoundItem) = i
            Next
            Dim list = TryCast(If(TypeOf _source Is IListSource, CType(_source, IListSource).GetList(), _source), IEnumerable)
            redrawing = True
            Items.Clear()
            If list IsNot Nothing Then
                For Each o In list
                    Dim item As ListViewDataItem = Nothing
                    If Not old.TryGetValue(o, item) Then item = New ListViewDataItem() With {.DataBoundItem = o}
                    item.Text = Convert.ToString(Member(o, DisplayMember))
                    item.Value = Member(o, ValueMember)
                    Items.Add(item)
                Next
            End If
            redrawing = False
            Redraw()
        End Sub

        ''' <summary>Shows the visible data items as rows.</summary>
        Friend Sub Redraw()
            If redrawing Then Return
            redrawing = True
            BeginUpdate()
            Try
                MyBase.Items.Clear()
                For Each item In Items.Where(Function(i) i.Visible)
                    Dim r As New ListViewItem(RowText(item)) With {.Tag = item, .Checked = item.Checked}
                    If Not item.Enabled Then r.ForeColor = SystemColors.GrayText
                    MyBase.Items.Add(r)
                Next
            Finally
                EndUpdate()
                redrawing = False
            End Try
        End Sub

        ''' <summary>
        ''' A custom visual item is never drawn here. Its element tree is walked from the item
        ''' itself, and the visible non-empty texts are joined with two spaces: item text "a" with a
        ''' child "b" gives "a  b". Telerik renders the elements themselves.
        ''' </summary>
        Private Function RowText(item As ListViewDataItem) As String
            Dim v As BaseListViewVisualItem = Nothing
            If Not visuals.TryGetValue(item, v) Then
                Dim e As New ListViewVisualItemCreatingEventArgs(item, New SimpleListViewVisualItem())
                RaiseEvent VisualItemCreating(Me, e)
                v = e.VisualItem
                visuals(item) = v
            End If
            v.Data = item
            Dim texts As New List(Of String)
            Dim walk As Action(Of RadElement) = Nothing
            walk = Sub(el)
                       If Not String.IsNullOrEmpty(el.Text) AndAlso el.Visibility = ElementVisibility.Visible Then texts.Add(el.Text)
                       For Each c In el.Children
                           walk(c)
                       Next
                   End Sub
            walk(v)
            Return If(texts.Count = 0, item.Text, String.Join("  ", texts))
        End Function

        Protected Overrides Sub OnItemChecked(e As ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            Dim item = TryCast(e.Item.Tag, ListViewDataItem)
            If item IsNot Nothing AndAlso Not redrawing Then
                redrawing = True
                item.Checked = e.Item.Checked
                redrawing = False
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim item = TryCast(GetItemAt(e.X, e.Y)?.Tag, ListViewDataItem)
            If item IsNot Nothing AndAlso item.Enabled Then RaiseEvent ItemMouseDoubleClick(Me, New ListViewItemEventArgs(item))
        End Sub

        ''' <summary>Asks for a tip for the row under the mouse and shows it.</summary>
        Protected Overrides Sub OnItemMouseHover(e As ListViewItemMouseHoverEventArgs)
            MyBase.OnItemMouseHover(e)
            Dim item = TryCast(e.Item.Tag, ListViewDataItem)
            Dim v As BaseListViewVisualItem = Nothing
            ' Tips come only for rows whose visual item was made in RowText. A screen tip is
            ' flattened into caption, main text and an optional footer line in a plain tooltip
            ' shown for three seconds, whereas Telerik draws the formatted screen tip.
            If item Is Nothing OrElse Not visuals.TryGetValue(item, v) Then Return
            Dim t As New ToolTipTextNeededEventArgs(v, "")
            RaiseEvent ToolTipTextNeeded(v, t)
            RaiseEvent ScreenTipNeeded(Me, New ScreenTipNeededEventArgs(v))
            Dim s = TryCast(v.ScreenTip, RadOffice2007ScreenTipElement)
            Dim text = If(s Is Nothing, t.ToolTipText, s.CaptionLabel.Text & vbCrLf & s.MainTextLabel.Text & If(s.FooterVisible, vbCrLf & s.FooterTextLabel.Text, ""))
            If Not String.IsNullOrEmpty(text) Then tip.Show(text, Me, PointToClient(Cursor.Position) + New Size(12, 12), 3000)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
