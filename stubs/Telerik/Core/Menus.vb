' Stand-in for Telerik UI for WinForms: menu items, separators, drop-down menus and context menus.
' A RadItem is shown in a WinForms strip through GetToolStripItem (one ToolStripItem per item, brought up
' to date on each call; its click calls PerformClick). RadDropDownMenu is a ContextMenuStrip whose strip
' items are rebuilt from its RadItems each time it opens (SyncItems).
Imports System.ComponentModel
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls

    ''' <summary>Items of a menu, group or strip; ItemsChanged tells the owner.</summary>
    Partial Public Class RadItemCollection
        Inherits ObjectModel.Collection(Of RadItem)
        Public Event ItemsChanged As EventHandler
        Public Sub AddRange(ParamArray items As RadItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
            MyBase.InsertItem(index, item)
            RaiseEvent ItemsChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent ItemsChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As RadItem)
            MyBase.SetItem(index, item)
            RaiseEvent ItemsChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent ItemsChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Items owned by an element: each added item gets the owner as Parent.</summary>
    Partial Public Class RadItemOwnerCollection
        Inherits RadItemCollection
        Public ReadOnly Property Owner As RadElement
        Public Sub New()
        End Sub
        Public Sub New(owner As RadElement)
            Me.Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
            If Owner IsNot Nothing Then item.Parent = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Partial Public Class RadItem
        Private _host As ToolStripItem
        Public Property ScreenTip As RadElement
        ''' <summary>The strip item that shows this item, brought up to date.</summary>
        Public Overridable Function GetToolStripItem() As ToolStripItem
            If _host Is Nothing Then _host = CreateToolStripItem()
            SyncToolStripItem(_host)
            Return _host
        End Function
        Protected Overridable Function CreateToolStripItem() As ToolStripItem
            Dim h As New ToolStripMenuItem()
            AddHandler h.Click, Sub() PerformClick()
            Return h
        End Function
        Protected Overridable Sub SyncToolStripItem(h As ToolStripItem)
            h.Name = Name
            h.Text = Text
            h.Image = Image
            h.Enabled = Enabled
            h.ToolTipText = ToolTipText
            h.Available = (Visibility = ElementVisibility.Visible)
        End Sub
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Enum PopupAnimationTypes
        None
        Fade
        Easing
        FadeAndEasing
    End Enum

    ''' <summary>A drop-down menu as a ContextMenuStrip of RadItems.</summary>
    Partial Public Class RadDropDownMenu
        Inherits ContextMenuStrip
        Private ReadOnly _items As RadItemOwnerCollection
        Public Property ThemeName As String = ""
        Public Property AnimationEnabled As Boolean
        Public Sub New()
            Me.New(New RadItemOwnerCollection())
        End Sub
        Friend Sub New(items As RadItemOwnerCollection)
            _items = items
            AddHandler _items.ItemsChanged, Sub() SyncItems()
        End Sub
        Public Shadows ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return _items
            End Get
        End Property
        ''' <summary>
        ''' Puts the strip items of the RadItems on the menu. Those already on it in the same order stay (an item added to
        ''' the RadItems adds its own strip item only): under Mono each strip item put on a menu is measured with a new
        ''' Font, which the finalizer thread deletes while the UI thread draws.
        ''' </summary>
        Public Sub SyncItems()
            SuspendLayout()
            Dim hosts = _items.Select(Function(it) it.GetToolStripItem()).ToList()
            Dim kept = 0
            While kept < hosts.Count AndAlso kept < MyBase.Items.Count AndAlso MyBase.Items(kept) Is hosts(kept)
                kept += 1
            End While
            While MyBase.Items.Count > kept
                MyBase.Items.RemoveAt(MyBase.Items.Count - 1)
            End While
            For Each h In hosts.Skip(kept)
                MyBase.Items.Add(h)
            Next
            ResumeLayout()
        End Sub
        Protected Overrides Sub OnOpening(e As CancelEventArgs)
            SyncItems()
            MyBase.OnOpening(e)
        End Sub
    End Class

    Partial Public Class RadMenuItemBase
        Inherits RadButtonItem
        Private _items As RadItemOwnerCollection
        Private _dropDown As RadDropDownMenu
        Public Event DropDownOpened As EventHandler
        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                If _items Is Nothing Then _items = New RadItemOwnerCollection(Me)
                Return _items
            End Get
        End Property
        ''' <summary>The menu of the sub-items.</summary>
        Public ReadOnly Property DropDown As RadDropDownMenu
            Get
                If _dropDown Is Nothing Then _dropDown = New RadDropDownMenu(Items)
                Return _dropDown
            End Get
        End Property
        Protected Overrides Function CreateToolStripItem() As ToolStripItem
            Dim h = CType(MyBase.CreateToolStripItem(), ToolStripMenuItem)
            AddHandler h.DropDownOpened, Sub() RaiseEvent DropDownOpened(Me, EventArgs.Empty)
            Return h
        End Function
        Protected Overrides Sub SyncToolStripItem(h As ToolStripItem)
            MyBase.SyncToolStripItem(h)
            Dim m = TryCast(h, ToolStripMenuItem)
            If m IsNot Nothing AndAlso _items IsNot Nothing AndAlso _items.Count > 0 Then
                DropDown.SyncItems()
                If m.DropDown IsNot DropDown Then m.DropDown = DropDown
            End If
        End Sub
    End Class

    ''' <summary>A menu entry; Click is raised when the user picks it. Shortcuts fire it while focus is in the form its menu was last shown on.</summary>
    Partial Public Class RadMenuItem
        Inherits RadMenuItemBase
        Implements IShortcutProvider
        Private _state As ToggleState
        Private _shortcuts As RadShortcutCollection
        Private registered As Boolean
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public Property CheckOnClick As Boolean
        Public Property ToggleState As ToggleState
            Get
                Return _state
            End Get
            Set(value As ToggleState)
                _state = value
            End Set
        End Property
        Public Property IsChecked As Boolean
            Get
                Return _state = ToggleState.On
            End Get
            Set(value As Boolean)
                _state = If(value, ToggleState.On, ToggleState.Off)
            End Set
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            If CheckOnClick Then IsChecked = Not IsChecked
            MyBase.OnClick(e)
        End Sub
        Protected Overrides Sub SyncToolStripItem(h As ToolStripItem)
            MyBase.SyncToolStripItem(h)
            Dim m = TryCast(h, ToolStripMenuItem)
            If m IsNot Nothing Then m.CheckState = If(_state = ToggleState.On, CheckState.Checked, If(_state = ToggleState.Indeterminate, CheckState.Indeterminate, CheckState.Unchecked))
        End Sub

        Public ReadOnly Property Shortcuts As RadShortcutCollection Implements IShortcutProvider.Shortcuts
            Get
                If _shortcuts Is Nothing Then _shortcuts = New RadShortcutCollection(Me)
                Return _shortcuts
            End Get
        End Property
        Public Sub OnShortcutsChanged() Implements IShortcutProvider.OnShortcutsChanged
            If Not registered AndAlso _shortcuts.Count > 0 Then
                RadShortcutManager.Instance.AddShortcutProvider(Me)
                registered = True
            End If
        End Sub
        Public Sub OnShortcut(e As ShortcutEventArgs) Implements IShortcutProvider.OnShortcut
            Dim src = TryCast(GetToolStripItem().Owner, ContextMenuStrip)?.SourceControl
            If Enabled AndAlso src IsNot Nothing AndAlso src.FindForm() IsNot Nothing AndAlso src.FindForm().ContainsFocus Then
                PerformClick()
                e.Handled = True
            End If
        End Sub
        Public Sub OnPartialShortcut(e As PartialShortcutEventArgs) Implements IShortcutProvider.OnPartialShortcut
        End Sub
    End Class

    Partial Public Class RadMenuSeparatorItem
        Inherits RadMenuItemBase
        Protected Overrides Function CreateToolStripItem() As ToolStripItem
            Return New ToolStripSeparator()
        End Function
    End Class

    ''' <summary>A context menu component: its DropDown shows its Items.</summary>
    Partial Public Class RadContextMenu
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public ReadOnly Property DropDown As New RadDropDownMenu()
        Public ReadOnly Property Items As RadItemOwnerCollection
            Get
                Return DropDown.Items
            End Get
        End Property
        Public Property ThemeName As String = ""
        Public Property AnimationEnabled As Boolean
        Public Property AnimationType As PopupAnimationTypes
        Public Sub Show(control As Control, x As Integer, y As Integer)
            DropDown.Show(control, New Point(x, y))
        End Sub
        Public Sub Show(screenLocation As Point)
            DropDown.Show(screenLocation)
        End Sub
    End Class

End Namespace
