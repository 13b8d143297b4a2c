' Stand-in for Telerik UI for WinForms: split panels, the split container and the collapsible panel.
Namespace Telerik.WinControls.UI.Docking

    Public Enum SplitPanelSizeMode
        Auto
        Absolute
        Relative
        Fill
    End Enum

End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>How a split panel takes its share of its container.</summary>
    Public Class SplitPanelSizeInfo
        Private Shared ReadOnly owners As New Runtime.CompilerServices.ConditionalWeakTable(Of Control, SplitPanelSizeInfo)
        Private _owner As Control
        ''' <summary>The control sized by this; a RadSplitContainer finds it by its control.</summary>
        Friend Property Owner As Control
            Get
                Return _owner
            End Get
            Set(value As Control)
                _owner = value
                owners.Remove(value)
                owners.Add(value, Me)
            End Set
        End Property
        Friend Shared Function [Of](c As Control) As SplitPanelSizeInfo
            Dim info As SplitPanelSizeInfo = Nothing
            owners.TryGetValue(c, info)
            Return info
        End Function
        Private _mode As Docking.SplitPanelSizeMode = Docking.SplitPanelSizeMode.Auto
        Private _absolute As New Size(200, 200)
        Private _scale As SizeF
        ''' <summary>
        ''' Neither SplitterCorrection nor MaximumSize is ever read by this stub's layout. In
        ''' Telerik they take part in sizing a panel: one adjusts for splitter moves and the other
        ''' caps the size.
        ''' </summary>
        Public Property SplitterCorrection As Size
        Public Property MaximumSize As Size
        Public Property SizeMode As Docking.SplitPanelSizeMode
            Get
                Return _mode
            End Get
            Set(value As Docking.SplitPanelSizeMode)
                _mode = value
                Changed()
            End Set
        End Property
        Public Property AbsoluteSize As Size
            Get
                Return _absolute
            End Get
            Set(value As Size)
                _absolute = value
                Changed()
            End Set
        End Property
        Public Property AutoSizeScale As SizeF
            Get
                Return _scale
            End Get
            Set(value As SizeF)
                _scale = value
                Changed()
            End Set
        End Property
        Private Sub Changed()
            If Owner IsNot Nothing AndAlso Owner.Parent IsNot Nothing Then Owner.Parent.PerformLayout()
        End Sub
    End Class

    ''' <summary>A panel that a RadSplitContainer sizes by its SizeInfo.</summary>
    Public Class SplitPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property SizeInfo As New SplitPanelSizeInfo
        Public ReadOnly Property ElementTree As ComponentThemableElementTree
        Public Property ThemeName As String
        Public Property Collapsed As Boolean
            Get
                Return Not Visible
            End Get
            Set(value As Boolean)
                Visible = Not value
            End Set
        End Property
        Public Sub New()
            SizeInfo.Owner = Me
            ElementTree = New ComponentThemableElementTree(Me)
        End Sub
        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return ElementTree.RootElement
            End Get
        End Property
    End Class

    ''' <summary>Lays its split panels (and other controls) side by side, or one above the other.</summary>
    Public Class RadSplitContainer
        Inherits SplitPanel
        Private _orientation As Orientation = Orientation.Vertical
        Private _splitter As Integer = 4
        Public Property IsCleanUpTarget As Boolean
        ''' <summary>Vertical splitters: panels side by side; Horizontal: stacked.</summary>
        Public Property Orientation As Orientation
            Get
                Return _orientation
            End Get
            Set(value As Orientation)
                _orientation = value
                PerformLayout()
            End Set
        End Property
        Public Property SplitterWidth As Integer
            Get
                Return _splitter
            End Get
            Set(value As Integer)
                _splitter = value
                PerformLayout()
            End Set
        End Property

        ''' <summary>
        ''' The stub leaves a gap of SplitterWidth between panes but draws no splitter and offers
        ''' nothing to drag. In Telerik's container the user can drag the splitters, so here sizes
        ''' come only from the SizeInfo rules below.
        ''' </summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim panes = Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso c.Dock = DockStyle.None).ToList()
            If panes.Count = 0 Then Return
            Dim across = _orientation = Orientation.Vertical
            Dim room = DisplayRectangle
            Dim total = If(across, room.Width, room.Height) - _splitter * (panes.Count - 1)
            Dim hasFill = panes.Any(Function(p) ModeOf(p) = Docking.SplitPanelSizeMode.Fill)
            Dim sizes(panes.Count - 1) As Single
            Dim weights(panes.Count - 1) As Single
            Dim left As Single = total
            For i = 0 To panes.Count - 1
                Dim info = SplitPanelSizeInfo.Of(panes(i))
                Dim m = ModeOf(panes(i))
                If m = Docking.SplitPanelSizeMode.Absolute OrElse (m = Docking.SplitPanelSizeMode.Auto AndAlso hasFill) Then
                    Dim a = If(info Is Nothing, panes(i).Size, info.AbsoluteSize)
                    sizes(i) = If(across, a.Width, a.Height)
                    left -= sizes(i)
                ElseIf m = Docking.SplitPanelSizeMode.Fill OrElse info Is Nothing Then
                    weights(i) = 1
                Else
                    ' A Relative pane lands in this branch and is weighted by AutoSizeScale like
                    ' an Auto pane, because the stub has no relative-ratio setting such as the one
                    ' Telerik's size info uses.
                    weights(i) = Math.Max(0.1F, 1 + If(across, info.AutoSizeScale.Width, info.AutoSizeScale.Height))
                End If
            Next
            Dim sum = weights.Sum()
            Dim pos As Single = If(across, room.Left, room.Top)
            For i = 0 To panes.Count - 1
                If weights(i) > 0 Then sizes(i) = Math.Max(0, left) * weights(i) / sum
                Dim n = CInt(sizes(i))
                If across Then
                    panes(i).SetBounds(CInt(pos), room.Top, n, room.Height)
                Else
                    panes(i).SetBounds(room.Left, CInt(pos), room.Width, n)
                End If
                pos += sizes(i) + _splitter
            Next
        End Sub

        Private Shared Function ModeOf(c As Control) As Docking.SplitPanelSizeMode
            Dim info = SplitPanelSizeInfo.Of(c)
            Return If(info Is Nothing, Docking.SplitPanelSizeMode.Auto, info.SizeMode)
        End Function
    End Class

    ''' <summary>A panel with a header button that folds its content away and back.</summary>
    Public Class RadCollapsiblePanel
        Inherits Panel
        Implements ISupportInitialize
        ''' <summary>Between BeginInit and EndInit the designer's state is taken without raising Expanded or Collapsed.</summary>
        Private initializing As Boolean
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
        End Sub
        Private ReadOnly header As New Button With {.FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private _expanded As Boolean = True
        Private _direction As RadDirection = RadDirection.Down
        Public ReadOnly Property PanelContainer As New Panel With {.Dock = DockStyle.Fill}
        ''' <summary>
        ''' AnimationFrames and EnableAnimation are only stored, and Expand and Collapse resize at
        ''' once. Telerik's collapsible panel can animate the change.
        ''' </summary>
        Public Property AnimationFrames As Integer
        Public Property EnableAnimation As Boolean
        Public Property ThemeName As String
        ''' <summary>The bounds the panel takes when expanded.</summary>
        Public Property OwnerBoundsCache As Rectangle
        Public Event Expanded As EventHandler
        Public Event Collapsed As EventHandler

        Public Sub New()
            Controls.Add(PanelContainer)
            Controls.Add(header)
            PlaceHeader()
            AddHandler header.Click, Sub() If _expanded Then Collapse() Else Expand()
        End Sub

        Public Property ExpandDirection As RadDirection
            Get
                Return _direction
            End Get
            Set(value As RadDirection)
                _direction = value
                PlaceHeader()
            End Set
        End Property

        Public Property IsExpanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Sub Expand()
            If _expanded Then Return
            _expanded = True
            PanelContainer.Visible = True
            If Not OwnerBoundsCache.IsEmpty Then Size = OwnerBoundsCache.Size
            PlaceHeader()
            If Not initializing Then RaiseEvent Expanded(Me, EventArgs.Empty)
        End Sub

        Public Sub Collapse()
            If Not _expanded Then Return
            _expanded = False
            OwnerBoundsCache = Bounds
            PanelContainer.Visible = False
            If Sideways() Then Width = header.Width Else Height = header.Height
            PlaceHeader()
            If Not initializing Then RaiseEvent Collapsed(Me, EventArgs.Empty)
        End Sub

        Private Function Sideways() As Boolean
            Return _direction = RadDirection.Left OrElse _direction = RadDirection.Right
        End Function

        Private Sub PlaceHeader()
            Dim arrows = If(Sideways(), If((_direction = RadDirection.Right) = _expanded, "◀", "▶"), If((_direction = RadDirection.Down) = _expanded, "▲", "▼"))
            header.Text = arrows
            If Sideways() Then
                header.Dock = If(_direction = RadDirection.Right, DockStyle.Left, DockStyle.Right)
                header.Width = 18
            Else
                header.Dock = If(_direction = RadDirection.Down, DockStyle.Top, DockStyle.Bottom)
                header.Height = 18
            End If
        End Sub
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Enum RadDirection
        Left
        Right
        Up
        Down
    End Enum

End Namespace
