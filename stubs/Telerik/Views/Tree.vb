' Stand-in for Telerik UI for WinForms: the tree view, its nodes, their events and drag and drop, on the WinForms tree view.
Namespace Telerik.WinControls.UI

    ''' <summary>
    ''' Telerik's tree, nodes and drag service are imitated on the WinForms TreeView, so a
    ''' RadTreeNode here is a WinForms TreeNode, unlike Telerik, whose tree nodes do not derive from
    ''' the WinForms node.
    ''' </summary>
    Public Enum CheckType
        None
        CheckBox
        RadioButton
    End Enum

    Public Enum DropPosition
        None
        BeforeNode
        AfterNode
        AsChildNode
    End Enum

    Public Class RadTreeViewEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As RadTreeNode
        Public Sub New(node As RadTreeNode)
            Me.Node = node
        End Sub
    End Class

    Public Class RadTreeViewCancelEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Node As RadTreeNode
        Public Sub New(node As RadTreeNode)
            Me.Node = node
        End Sub
    End Class

    Public Class TreeNodeCheckedEventArgs
        Inherits RadTreeViewEventArgs
        Public Sub New(node As RadTreeNode)
            MyBase.New(node)
        End Sub
    End Class

    Public Class TreeViewContextMenuOpeningEventArgs
        Inherits RadTreeViewCancelEventArgs
        Public Sub New(node As RadTreeNode)
            MyBase.New(node)
        End Sub
    End Class

    Public Class RadTreeViewDragCancelEventArgs
        Inherits RadTreeViewCancelEventArgs
        Public ReadOnly Property TargetNode As RadTreeNode
        Public Property DropPosition As DropPosition
        Public Sub New(node As RadTreeNode, target As RadTreeNode, position As DropPosition)
            MyBase.New(node)
            TargetNode = target
            DropPosition = position
        End Sub
    End Class

    Public Delegate Sub RadTreeViewEventHandler(sender As Object, e As RadTreeViewEventArgs)
    Public Delegate Sub RadTreeViewCancelEventHandler(sender As Object, e As RadTreeViewCancelEventArgs)
    Public Delegate Sub TreeNodeCheckedEventHandler(sender As Object, e As TreeNodeCheckedEventArgs)
    Public Delegate Sub TreeViewContextMenuOpeningEventHandler(sender As Object, e As TreeViewContextMenuOpeningEventArgs)
    Public Delegate Sub RadTreeViewDragCancelEventHandler(sender As Object, e As RadTreeViewDragCancelEventArgs)

    Public Class RadTreeNodeStyle
        Public Property BorderColor As Color
    End Class

    ''' <summary>The child nodes of a tree or a node, over the WinForms node collection.</summary>
    Public Class RadTreeNodeCollection
        Implements IEnumerable(Of RadTreeNode)
        Private ReadOnly inner As TreeNodeCollection
        Public Sub New(inner As TreeNodeCollection)
            Me.inner = inner
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As RadTreeNode
            Get
                Return TryCast(inner(index), RadTreeNode)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return inner.Count
            End Get
        End Property
        Public Sub Add(node As RadTreeNode)
            inner.Add(node)
            node.ShowImage()
        End Sub
        Public Function Add(text As String) As RadTreeNode
            Dim n As New RadTreeNode(text)
            Add(n)
            Return n
        End Function
        Public Function Add(key As String, text As String, imageKey As String) As RadTreeNode
            Dim n As New RadTreeNode(text) With {.Name = key, .ImageKey = imageKey, .SelectedImageKey = imageKey}
            Add(n)
            Return n
        End Function
        Public Sub AddRange(nodes As IEnumerable(Of RadTreeNode))
            For Each n In nodes
                Add(n)
            Next
        End Sub
        Public Sub Clear()
            inner.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of RadTreeNode) Implements IEnumerable(Of RadTreeNode).GetEnumerator
            Return inner.OfType(Of RadTreeNode)().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A tree node; its Parent and RootNode are tree nodes of this kind.</summary>
    Public Class RadTreeNode
        Inherits TreeNode
        ''' <summary>
        ''' CheckType is only stored, and nothing here draws a check box or radio button from it,
        ''' unlike Telerik, where it sets the kind of check element the node shows.
        ''' </summary>
        Public Property CheckType As CheckType
        ''' <summary>
        ''' AllowDrop is only stored, and OnDragOver and OnDragDrop never read it, so a node set to
        ''' False still takes drops, unlike Telerik, which refuses drops on it.
        ''' </summary>
        Public Property AllowDrop As Boolean = True
        ''' <summary>
        ''' Visible is only stored, so setting it to False leaves the node shown, unlike Telerik,
        ''' which hides the node.
        ''' </summary>
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' BorderColor in this style changes nothing that is drawn, unlike Telerik, where the node
        ''' style is applied.
        ''' </summary>
        Public ReadOnly Property Style As New RadTreeNodeStyle()

        Public Sub New()
        End Sub
        Public Sub New(text As String)
            MyBase.New(text)
        End Sub

        Public Shadows ReadOnly Property Parent As RadTreeNode
            Get
                Return TryCast(MyBase.Parent, RadTreeNode)
            End Get
        End Property

        Public Shadows ReadOnly Property Nodes As RadTreeNodeCollection
            Get
                Return New RadTreeNodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public ReadOnly Property RootNode As RadTreeNode
            Get
                Dim n = Me
                While n.Parent IsNot Nothing
                    n = n.Parent
                End While
                Return n
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If value AndAlso TreeView IsNot Nothing Then TreeView.SelectedNode = Me
            End Set
        End Property

        Public Property Font As Font
            Get
                Return NodeFont
            End Get
            Set(value As Font)
                NodeFont = value
            End Set
        End Property

        ''' <summary>The node's picture; it goes into the tree's image list under its own key.</summary>
        Private _image As Image
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                ShowImage()
            End Set
        End Property

        Friend Sub ShowImage()
            If _image Is Nothing OrElse TreeView Is Nothing Then Return
            If TreeView.ImageList Is Nothing Then TreeView.ImageList = New ImageList()
            Dim key = "node:" & _image.GetHashCode()
            If Not TreeView.ImageList.Images.ContainsKey(key) Then TreeView.ImageList.Images.Add(key, _image)
            If String.IsNullOrEmpty(ImageKey) OrElse Not TreeView.ImageList.Images.ContainsKey(ImageKey) Then
                ImageKey = key
                SelectedImageKey = key
            End If
        End Sub

        Public Shadows Sub Remove()
            Dim tree = TryCast(TreeView, RadTreeView)
            MyBase.Remove()
            tree?.RaiseNodeRemoved(Me)
        End Sub
    End Class

    ''' <summary>Drag and drop state of a tree or a grid, with the previews that handlers may refuse.</summary>
    Public Class RadDragDropService
        Public Property State As RadServiceState = RadServiceState.Stopped
        ''' <summary>
        ''' The tree's own dragging (OnItemDrag, OnDragOver, OnDragDrop) raises none of these three
        ''' previews in this stub, unlike Telerik, where a tree drag goes through the service's
        ''' preview events.
        ''' </summary>
        Public Event PreviewDragStart As EventHandler(Of PreviewDragStartEventArgs)
        Public Event PreviewDragOver As EventHandler(Of RadDragOverEventArgs)
        Public Event PreviewDragDrop As EventHandler(Of RadDropEventArgs)
        Public Function OnPreviewDragStart(e As PreviewDragStartEventArgs) As Boolean
            RaiseEvent PreviewDragStart(Me, e)
            Return e.CanStart
        End Function
        Public Function OnPreviewDragOver(e As RadDragOverEventArgs) As Boolean
            RaiseEvent PreviewDragOver(Me, e)
            Return e.CanDrop
        End Function
        Public Function OnPreviewDragDrop(e As RadDropEventArgs) As Boolean
            RaiseEvent PreviewDragDrop(Me, e)
            Return Not e.Handled
        End Function
    End Class

    Public Class PreviewDragStartEventArgs
        Inherits EventArgs
        Public ReadOnly Property DragInstance As Object
        Public Property CanStart As Boolean = True
        Public Sub New(dragInstance As Object)
            Me.DragInstance = dragInstance
        End Sub
    End Class

    Public Class RadDragOverEventArgs
        Inherits EventArgs
        Public ReadOnly Property DragInstance As Object
        Public ReadOnly Property HitTarget As Object
        Public Property CanDrop As Boolean = True
        Public Sub New(dragInstance As Object, hitTarget As Object)
            Me.DragInstance = dragInstance
            Me.HitTarget = hitTarget
        End Sub
    End Class

    Public Class RadDropEventArgs
        Inherits EventArgs
        Public ReadOnly Property DragInstance As Object
        Public ReadOnly Property HitTarget As Object
        Public ReadOnly Property DropLocation As Point
        Public Property Handled As Boolean
        Public Sub New(dragInstance As Object, hitTarget As Object, dropLocation As Point)
            Me.DragInstance = dragInstance
            Me.HitTarget = hitTarget
            Me.DropLocation = dropLocation
        End Sub
    End Class

    ''' <summary>The element side of the tree: its drag and drop service and the list of all nodes.</summary>
    Public Class TreeViewElement
        Inherits LightVisualElement
        Private ReadOnly tree As RadTreeView
        Public ReadOnly Property DragDropService As New RadDragDropService()
        Public Sub New(tree As RadTreeView)
            Me.tree = tree
        End Sub
        Public Function GetNodes() As IEnumerable(Of RadTreeNode)
            Return tree.AllNodes()
        End Function
    End Class

    ''' <summary>A WinForms tree view with node events, check boxes, a text filter and node dragging.</summary>
    Public Class RadTreeView
        Inherits TreeView
        Implements ISupportInitialize
        Private ReadOnly hidden As New List(Of Tuple(Of TreeNodeCollection, Integer, TreeNode))
        Private _filter As String = ""
        Private checking As Boolean
        Public Shadows Event NodeMouseClick As RadTreeViewEventHandler
        Public Shadows Event NodeMouseDoubleClick As RadTreeViewEventHandler
        Public Event NodeExpandedChanging As RadTreeViewCancelEventHandler
        Public Event NodeCheckedChanged As TreeNodeCheckedEventHandler
        Public Event NodeRemoved As RadTreeViewEventHandler
        Public Event ContextMenuOpening As TreeViewContextMenuOpeningEventHandler
        Public Event DragStarting As RadTreeViewDragCancelEventHandler
        Public Event DragOverNode As RadTreeViewDragCancelEventHandler
        Public Event DragEnding As RadTreeViewDragCancelEventHandler
        ''' <summary>
        ''' ThemeName, SpacingBetweenNodes and KeyboardSearchEnabled are only stored and change
        ''' nothing in this stub, unlike Telerik, which applies them.
        ''' </summary>
        Public Property ThemeName As String
        Public Property SpacingBetweenNodes As Integer
        Public Property KeyboardSearchEnabled As Boolean
        Public Property TriStateMode As Boolean
        Public Property AutoCheckChildNodes As Boolean
        Public ReadOnly Property TreeViewElement As TreeViewElement

        Public Sub New()
            TreeViewElement = New TreeViewElement(Me)
            HideSelection = False
        End Sub

        Public Shadows ReadOnly Property Nodes As RadTreeNodeCollection
            Get
                Return New RadTreeNodeCollection(MyBase.Nodes)
            End Get
        End Property

        Public Shadows Property SelectedNode As RadTreeNode
            Get
                Return TryCast(MyBase.SelectedNode, RadTreeNode)
            End Get
            Set(value As RadTreeNode)
                MyBase.SelectedNode = value
            End Set
        End Property

        ''' <summary>
        ''' Descending only sets Sorted, so nodes sort ascending and the value reads back as
        ''' Ascending, unlike Telerik, which sorts descending.
        ''' </summary>
        Public Property SortOrder As SortOrder
            Get
                Return If(Sorted, SortOrder.Ascending, SortOrder.None)
            End Get
            Set(value As SortOrder)
                Sorted = value <> SortOrder.None
            End Set
        End Property

        Public Property AllowDragDrop As Boolean
            Get
                Return AllowDrop
            End Get
            Set(value As Boolean)
                AllowDrop = value
            End Set
        End Property

        Public ReadOnly Property CheckedNodes As List(Of RadTreeNode)
            Get
                Return AllNodes().Where(Function(n) n.Checked).ToList()
            End Get
        End Property

        ''' <summary>Every node, those shown and those the filter has put aside.</summary>
        Friend Function AllNodes() As List(Of RadTreeNode)
            Dim list As New List(Of RadTreeNode)
            Dim walk As Action(Of TreeNodeCollection) = Nothing
            walk = Sub(nodes)
                       For Each n As TreeNode In nodes
                           If TypeOf n Is RadTreeNode Then list.Add(CType(n, RadTreeNode))
                           walk(n.Nodes)
                       Next
                   End Sub
            walk(MyBase.Nodes)
            For Each h In hidden
                If TypeOf h.Item3 Is RadTreeNode Then list.Add(CType(h.Item3, RadTreeNode))
                walk(h.Item3.Nodes)
            Next
            Return list
        End Function

        Public Sub BringIntoView(node As RadTreeNode)
            node.EnsureVisible()
        End Sub

        Public Function GetNodeByName(name As String) As RadTreeNode
            Return AllNodes().FirstOrDefault(Function(n) n.Name = name)
        End Function

        ''' <summary>Shows only the nodes whose text holds the filter, with their ancestors.</summary>
        Public Property Filter As Object
            Get
                Return _filter
            End Get
            Set(value As Object)
                _filter = If(value Is Nothing, "", value.ToString())
                BeginUpdate()
                For i = hidden.Count - 1 To 0 Step -1
                    Dim h = hidden(i)
                    h.Item1.Insert(Math.Min(h.Item2, h.Item1.Count), h.Item3)
                Next
                hidden.Clear()
                If _filter <> "" Then Prune(MyBase.Nodes)
                EndUpdate()
            End Set
        End Property

        Private Function Prune(nodes As TreeNodeCollection) As Boolean
            Dim any = False
            For i = nodes.Count - 1 To 0 Step -1
                Dim n = nodes(i)
                Dim keep = Prune(n.Nodes) Or n.Text.IndexOf(_filter, StringComparison.OrdinalIgnoreCase) >= 0
                If keep Then
                    any = True
                Else
                    hidden.Add(Tuple.Create(nodes, i, n))
                    nodes.RemoveAt(i)
                End If
            Next
            Return any
        End Function

        Friend Sub RaiseNodeRemoved(node As RadTreeNode)
            RaiseEvent NodeRemoved(Me, New RadTreeViewEventArgs(node))
        End Sub

        ''' <summary>The right button's press selects the node under the mouse, before the control's MouseClick.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Right AndAlso GetNodeAt(e.Location) IsNot Nothing Then MyBase.SelectedNode = GetNodeAt(e.Location)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnNodeMouseClick(e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            RaiseEvent NodeMouseClick(Me, New RadTreeViewEventArgs(TryCast(e.Node, RadTreeNode)))
            ' ContextMenuOpening is raised after the click, and nothing reads its Cancel
            ' afterwards, unlike Telerik, where Cancel keeps the context menu from opening.
            If e.Button = MouseButtons.Right Then RaiseEvent ContextMenuOpening(Me, New TreeViewContextMenuOpeningEventArgs(TryCast(e.Node, RadTreeNode)))
        End Sub

        Protected Overrides Sub OnNodeMouseDoubleClick(e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseDoubleClick(e)
            RaiseEvent NodeMouseDoubleClick(Me, New RadTreeViewEventArgs(TryCast(e.Node, RadTreeNode)))
        End Sub

        Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
            Changing(e)
            MyBase.OnBeforeExpand(e)
        End Sub

        Protected Overrides Sub OnBeforeCollapse(e As TreeViewCancelEventArgs)
            Changing(e)
            MyBase.OnBeforeCollapse(e)
        End Sub

        Private Sub Changing(e As TreeViewCancelEventArgs)
            Dim a As New RadTreeViewCancelEventArgs(TryCast(e.Node, RadTreeNode))
            RaiseEvent NodeExpandedChanging(Me, a)
            e.Cancel = a.Cancel
        End Sub

        ''' <summary>Raises NodeCheckedChanged; with AutoCheckChildNodes the children follow, with TriStateMode the parent too.</summary>
        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            RaiseEvent NodeCheckedChanged(Me, New TreeNodeCheckedEventArgs(TryCast(e.Node, RadTreeNode)))
            If checking Then Return
            checking = True
            Try
                If AutoCheckChildNodes Then SetChildren(e.Node, e.Node.Checked)
                If TriStateMode Then
                    Dim p = e.Node.Parent
                    While p IsNot Nothing
                        p.Checked = p.Nodes.Cast(Of TreeNode)().All(Function(n) n.Checked)
                        p = p.Parent
                    End While
                End If
            Finally
                checking = False
            End Try
        End Sub

        Private Shared Sub SetChildren(n As TreeNode, value As Boolean)
            For Each c As TreeNode In n.Nodes
                c.Checked = value
                SetChildren(c, value)
            Next
        End Sub

        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            Dim node = TryCast(e.Item, RadTreeNode)
            If node Is Nothing OrElse Not AllowDrop Then Return
            Dim a As New RadTreeViewDragCancelEventArgs(node, Nothing, DropPosition.None)
            RaiseEvent DragStarting(Me, a)
            If a.Cancel Then Return
            TreeViewElement.DragDropService.State = RadServiceState.Working
            Try
                DoDragDrop(node, DragDropEffects.Move)
            Finally
                TreeViewElement.DragDropService.State = RadServiceState.Stopped
            End Try
        End Sub

        Private Function DragArgs(e As DragEventArgs) As RadTreeViewDragCancelEventArgs
            Dim node = TryCast(e.Data.GetData(GetType(RadTreeNode)), RadTreeNode)
            If node Is Nothing Then node = e.Data.GetData(e.Data.GetFormats().FirstOrDefault())
            Dim p = PointToClient(New Point(e.X, e.Y))
            Dim target = TryCast(GetNodeAt(p), RadTreeNode)
            Dim pos = DropPosition.None
            If target IsNot Nothing Then
                Dim b = target.Bounds
                pos = If(p.Y < b.Top + b.Height \ 4, DropPosition.BeforeNode, If(p.Y > b.Bottom - b.Height \ 4, DropPosition.AfterNode, DropPosition.AsChildNode))
            End If
            Return New RadTreeViewDragCancelEventArgs(node, target, pos)
        End Function

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            Dim a = DragArgs(e)
            If a.Node Is Nothing Then Return
            RaiseEvent DragOverNode(Me, a)
            e.Effect = If(a.Cancel OrElse a.TargetNode Is Nothing OrElse a.TargetNode Is a.Node, DragDropEffects.None, DragDropEffects.Move)
        End Sub

        ''' <summary>Raises DragEnding and, unless refused, moves the node to where it was dropped.</summary>
        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim a = DragArgs(e)
            If a.Node Is Nothing OrElse a.TargetNode Is Nothing OrElse a.TargetNode Is a.Node Then Return
            RaiseEvent DragEnding(Me, a)
            If a.Cancel Then Return
            Dim t As TreeNode = a.TargetNode
            While t IsNot Nothing
                If t Is a.Node Then Return
                t = t.Parent
            End While
            CType(a.Node, TreeNode).Remove()
            If a.DropPosition = DropPosition.AsChildNode Then
                CType(a.TargetNode, TreeNode).Nodes.Add(a.Node)
            Else
                Dim siblings = If(a.TargetNode.Parent Is Nothing, MyBase.Nodes, CType(a.TargetNode.Parent, TreeNode).Nodes)
                siblings.Insert(a.TargetNode.Index + If(a.DropPosition = DropPosition.AfterNode, 1, 0), a.Node)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each n In AllNodes()
                n.ShowImage()
            Next
        End Sub
    End Class

End Namespace
