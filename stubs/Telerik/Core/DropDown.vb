' Stand-in for Telerik UI for WinForms: RadDropDownList (a ComboBox showing RadListDataItems), its element,
' its items and data binding, and RadCheckedDropDownList.
' RadDropDownListElement always has a RadDropDownList that shows it (Owner): a grid editor can put
' element.Owner in a cell as its editing control.
Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI.Data
    Public Class PositionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Integer
        Public Sub New(position As Integer)
            Me.Position = position
        End Sub
    End Class
    Public Delegate Sub PositionChangedEventHandler(sender As Object, e As PositionChangedEventArgs)
End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>One entry of a drop-down list; shows as its Text.</summary>
    Partial Public Class RadListDataItem
        Private _text As String = ""
        Private _value As Object
        Private _valueSet As Boolean
        Friend Owner As RadListDataItemCollection
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            _text = text
        End Sub
        Public Sub New(text As String, value As Object)
            _text = text
            Me.Value = value
        End Sub
        Public Property Tag As Object
        Public Property Enabled As Boolean = True
        Public Property Image As Image
        Public Property DataBoundItem As Object
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Owner?.NotifyChanged(Me)
            End Set
        End Property
        ''' <summary>The value set, or for an item given none, its Text.</summary>
        Public Property Value As Object
            Get
                Return If(_valueSet, _value, _text)
            End Get
            Set(value As Object)
                _value = value
                _valueSet = True
            End Set
        End Property
        Public ReadOnly Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.Host IsNot Nothing AndAlso Owner.Host.SelectedItem Is Me
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

    ''' <summary>The items of a RadDropDownList; changes show at once in the list.</summary>
    Partial Public Class RadListDataItemCollection
        Inherits ObjectModel.Collection(Of RadListDataItem)
        Friend ReadOnly Host As RadDropDownList
        Public Sub New(host As RadDropDownList)
            Me.Host = host
        End Sub
        Public Overloads Sub Add(text As String)
            Add(New RadListDataItem(text))
        End Sub
        Public Sub AddRange(items As IEnumerable(Of RadListDataItem))
            For Each i In items
                Add(i)
            Next
        End Sub
        ''' <summary>Whether an item shows this text.</summary>
        Public Overloads Function Contains(text As String) As Boolean
            Return Me.Any(Function(i) i.Text = text)
        End Function
        Friend Sub NotifyChanged(item As RadListDataItem)
            Host?.ItemChanged(IndexOf(item))
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadListDataItem)
            item.Owner = Me
            MyBase.InsertItem(index, item)
            Host?.ItemInserted(index, item)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            Host?.ItemRemoved(index)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As RadListDataItem)
            item.Owner = Me
            MyBase.SetItem(index, item)
            Host?.ItemRemoved(index)
            Host?.ItemInserted(index, item)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each i In Me
                i.Owner = Nothing
            Next
            MyBase.ClearItems()
            Host?.ItemsCleared()
        End Sub
    End Class

    ''' <summary>The element of a drop-down list: its values live in the RadDropDownList that shows it (Owner).</summary>
    Partial Public Class RadDropDownListElement
        Inherits LightVisualElement
        Public ReadOnly Property Owner As RadDropDownList
        Public ReadOnly Property TextBoxItem As New LightVisualElement()
        ''' <summary>
        ''' When created standalone, the element builds a RadDropDownList that holds its items, text
        ''' and selection, and each property below forwards to that control; Telerik works the other
        ''' way round, with the control passing these members to its element.
        ''' </summary>
        Public Sub New()
            Owner = New RadDropDownList(Me)
        End Sub
        Friend Sub New(owner As RadDropDownList)
            Me.Owner = owner
        End Sub
        Public ReadOnly Property Items As RadListDataItemCollection
            Get
                Return Owner.Items
            End Get
        End Property
        Public Overrides Property Text As String
            Get
                Return Owner.Text
            End Get
            Set(value As String)
                Owner.Text = value
            End Set
        End Property
        Public Property DropDownStyle As RadDropDownStyle
            Get
                Return Owner.DropDownStyle
            End Get
            Set(value As RadDropDownStyle)
                Owner.DropDownStyle = value
            End Set
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return Owner.SelectedIndex
            End Get
            Set(value As Integer)
                Owner.SelectedIndex = value
            End Set
        End Property
        Public Property SelectedValue As Object
            Get
                Return Owner.SelectedValue
            End Get
            Set(value As Object)
                Owner.SelectedValue = value
            End Set
        End Property
        Public Property DropDownWidth As Integer
            Get
                Return Owner.DropDownWidth
            End Get
            Set(value As Integer)
                If value > 0 Then Owner.DropDownWidth = value
            End Set
        End Property
    End Class

    ''' <summary>A drop-down list as a ComboBox of RadListDataItems, filled by Items or by DataSource / DisplayMember / ValueMember.</summary>
    Partial Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize
        ''' <summary>
        ''' Unlike Telerik's RadDropDownList, which is not a ComboBox, this stub inherits ComboBox;
        ''' its Items, DropDownStyle, SelectedItem, SelectedValue, DataSource, DisplayMember and
        ''' ValueMember are Shadows, so code that holds the control through a ComboBox reference
        ''' reaches the base members instead.
        ''' </summary>
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub

        Private ReadOnly _element As RadDropDownListElement
        Private ReadOnly _items As RadListDataItemCollection
        Private _dataSource As Object
        Private _bindingList As IBindingList
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        Private _style As RadDropDownStyle = RadDropDownStyle.DropDown
        Private ReadOnly tips As New ToolTip()
        Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler

        Public Sub New()
            _items = New RadListDataItemCollection(Me)
            _element = New RadDropDownListElement(Me)
            RootElement.Children.Add(_element)
        End Sub
        Friend Sub New(element As RadDropDownListElement)
            _items = New RadListDataItemCollection(Me)
            _element = element
        End Sub

        Public ReadOnly Property DropDownListElement As RadDropDownListElement
            Get
                Return _element
            End Get
        End Property
        Public Shadows ReadOnly Property Items As RadListDataItemCollection
            Get
                Return _items
            End Get
        End Property
        Public Property DropDownAnimationEnabled As Boolean
        Public Property AllowShowFocusCues As Boolean
        Public Shadows Property AutoCompleteMode As AutoCompleteMode
        Public Property DefaultItemsCountInDropDown As Integer
            Get
                Return MaxDropDownItems
            End Get
            Set(value As Integer)
                MaxDropDownItems = Math.Max(1, Math.Min(100, value))
            End Set
        End Property
        Public Shadows Property DropDownStyle As RadDropDownStyle
            Get
                Return _style
            End Get
            Set(value As RadDropDownStyle)
                _style = value
                MyBase.DropDownStyle = If(value = RadDropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows Property SelectedItem As RadListDataItem
            Get
                Dim i = SelectedIndex
                Return If(i >= 0 AndAlso i < _items.Count, _items(i), Nothing)
            End Get
            Set(value As RadListDataItem)
                SelectedIndex = If(value Is Nothing, -1, _items.IndexOf(value))
            End Set
        End Property
        Public Shadows Property SelectedValue As Object
            Get
                Return SelectedItem?.Value
            End Get
            Set(value As Object)
                Dim found = -1
                If value IsNot Nothing Then
                    For i = 0 To _items.Count - 1
                        If SameValue(_items(i).Value, value) Then
                            found = i
                            Exit For
                        End If
                    Next
                End If
                SelectedIndex = found
            End Set
        End Property
        Private Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            If a.Equals(b) Then Return True
            If TypeOf a Is IConvertible AndAlso TypeOf b Is IConvertible AndAlso IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not (TypeOf a Is String AndAlso TypeOf b Is String) Then
                Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
            End If
            Return False
        End Function

        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                If _bindingList IsNot Nothing Then RemoveHandler _bindingList.ListChanged, AddressOf SourceListChanged
                _dataSource = value
                _bindingList = TryCast(ListBindingHelper.GetList(value), IBindingList)
                If _bindingList IsNot Nothing Then AddHandler _bindingList.ListChanged, AddressOf SourceListChanged
                Rebind(False)
            End Set
        End Property
        Public Shadows Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind(True)
            End Set
        End Property
        Public Shadows Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                If _dataSource IsNot Nothing Then Rebind(True)
            End Set
        End Property

        Protected Overridable Function CreateItem() As RadListDataItem
            Return New RadListDataItem()
        End Function

        Private Sub SourceListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType <> ListChangedType.ItemChanged OrElse e.NewIndex < 0 OrElse e.NewIndex >= _items.Count Then
                Rebind(True)
            Else
                FillItem(_items(e.NewIndex), _items(e.NewIndex).DataBoundItem)
            End If
        End Sub
        Private Sub FillItem(item As RadListDataItem, obj As Object)
            item.DataBoundItem = obj
            item.Value = If(_valueMember = "", obj, MemberValue(obj, _valueMember))
            item.Text = Convert.ToString(If(_displayMember = "", obj, MemberValue(obj, _displayMember)))
        End Sub
        Private Shared Function MemberValue(obj As Object, member As String) As Object
            For Each part In member.Split("."c)
                If obj Is Nothing Then Return Nothing
                Dim p = TypeDescriptor.GetProperties(obj).Find(part, True)
                If p Is Nothing Then Return Nothing
                obj = p.GetValue(obj)
            Next
            Return obj
        End Function
        ''' <summary>Rebuilds the items from the data source; keeps the selected position, or selects the first item of a new source.</summary>
        Private Sub Rebind(keepSelection As Boolean)
            Dim oldIndex = SelectedIndex
            BeginUpdate()
            _items.Clear()
            Dim list = TryCast(ListBindingHelper.GetList(_dataSource), IEnumerable)
            If list IsNot Nothing AndAlso Not TypeOf list Is String Then
                For Each obj In list
                    Dim item = CreateItem()
                    FillItem(item, obj)
                    _items.Add(item)
                Next
            End If
            EndUpdate()
            If Not keepSelection OrElse oldIndex < 0 Then oldIndex = 0
            SelectedIndex = Math.Min(oldIndex, _items.Count - 1)
        End Sub

        Friend Sub ItemInserted(index As Integer, item As RadListDataItem)
            MyBase.Items.Insert(index, item)
        End Sub
        Friend Sub ItemRemoved(index As Integer)
            MyBase.Items.RemoveAt(index)
        End Sub
        Friend Sub ItemsCleared()
            MyBase.Items.Clear()
        End Sub
        Friend Sub ItemChanged(index As Integer)
            If index >= 0 AndAlso index < MyBase.Items.Count Then RefreshItem(index)
        End Sub

        ''' <summary>A pick by the user or the code raises SelectedIndexChanged, then TextChanged when the shown text moves (Mono's ComboBox raises no TextChanged for a pick).</summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(SelectedIndex))
            RaiseIfMoved()
        End Sub
        Private _raisedText As String = ""
        Private Sub RaiseIfMoved()
            If Text <> _raisedText Then OnTextChanged(EventArgs.Empty)
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            _raisedText = Text
            MyBase.OnTextChanged(e)
        End Sub
        ''' <summary>Text typed (the key messages Mono passes on to the edit) or set by the code raises TextChanged when it moves: Mono's ComboBox raises none for a text that comes back to an item's text.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg >= &H100 AndAlso m.Msg <= &H102 Then RaiseIfMoved()
        End Sub
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                RaiseIfMoved()
            End Set
        End Property
        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            tips.SetToolTip(Me, _element.ToolTipText)
        End Sub
    End Class

    ''' <summary>An item with a check mark; shows as "[x] Text" or "[ ] Text".</summary>
    Partial Public Class RadCheckedListDataItem
        Inherits RadListDataItem
        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value = _checked Then Return
                _checked = value
                Owner?.NotifyChanged(Me)
                TryCast(Owner?.Host, RadCheckedDropDownList)?.OnItemCheckedChanged(Me)
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return If(_checked, CheckState.Checked, CheckState.Unchecked)
            End Get
            Set(value As CheckState)
                Checked = (value = CheckState.Checked)
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return If(_checked, "[x] ", "[ ] ") & Text
        End Function
    End Class

    Public Class RadCheckedListDataItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As RadCheckedListDataItem
        Public Sub New(item As RadCheckedListDataItem)
            Me.Item = item
        End Sub
    End Class
    Public Delegate Sub RadCheckedListDataItemEventHandler(sender As Object, e As RadCheckedListDataItemEventArgs)

    ''' <summary>A drop-down list of check items: picking an item in the list checks or unchecks it; the box shows the checked items.</summary>
    Partial Public Class RadCheckedDropDownList
        Inherits RadDropDownList
        Public Event ItemCheckedChanged As RadCheckedListDataItemEventHandler
        ''' <summary>
        ''' Only stored here, with no effect on the list; in Telerik this property adds a "Check
        ''' All" entry at the top of the drop-down.
        ''' </summary>
        Public Property ShowCheckAllItems As Boolean
        Public Sub New()
            DropDownStyle = RadDropDownStyle.DropDownList
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub
        Protected Overrides Function CreateItem() As RadListDataItem
            Return New RadCheckedListDataItem()
        End Function
        Public ReadOnly Property CheckedItems As IList(Of RadCheckedListDataItem)
            Get
                Return Items.OfType(Of RadCheckedListDataItem)().Where(Function(i) i.Checked).ToList()
            End Get
        End Property
        Friend Sub OnItemCheckedChanged(item As RadCheckedListDataItem)
            Invalidate()
            RaiseEvent ItemCheckedChanged(Me, New RadCheckedListDataItemEventArgs(item))
        End Sub
        Protected Overrides Sub OnSelectionChangeCommitted(e As EventArgs)
            MyBase.OnSelectionChangeCommitted(e)
            Dim item = TryCast(SelectedItem, RadCheckedListDataItem)
            If item Is Nothing Then Return
            item.Checked = Not item.Checked
            BeginInvoke(New MethodInvoker(Sub() SelectedIndex = -1))
        End Sub
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            Dim edit = e.Index < 0 OrElse (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit
            Dim text = If(edit, String.Join("; ", CheckedItems.Select(Function(i) i.Text)), MyBase.Items(e.Index).ToString())
            TextRenderer.DrawText(e.Graphics, text, Font, e.Bounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
