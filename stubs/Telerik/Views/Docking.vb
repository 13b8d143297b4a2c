' Stand-in for Telerik UI for WinForms: docking (RadDock, dock windows, tab strips), built on plain tab controls and panels.
Imports System.Xml.Linq

Namespace Telerik.WinControls.UI.Docking

    Public Enum DockState
        Docked
        TabbedDocument
        Hidden
        AutoHide
        Floating
    End Enum

    Public Enum DockPosition
        Left
        Top
        Right
        Bottom
        Fill
    End Enum

    Public Enum AutoHidePosition
        Left
        Top
        Right
        Bottom
        Auto
    End Enum

    Public Enum DockWindowCloseAction
        Close
        CloseAndDispose
        Hide
    End Enum

    <Flags>
    Public Enum AllowedDockState
        Docked = 1
        TabbedDocument = 2
        Hidden = 4
        AutoHide = 8
        Floating = 16
        All = 31
    End Enum

    Public Class DockWindowEventArgs
        Inherits EventArgs
        Public ReadOnly Property DockWindow As DockWindow
        Public Sub New(window As DockWindow)
            DockWindow = window
        End Sub
    End Class

    Public Delegate Sub DockWindowEventHandler(sender As Object, e As DockWindowEventArgs)

    ''' <summary>The tab of one dock window in its strip.</summary>
    Public Class TabStripItem
        Inherits RadItem
    End Class

    ''' <summary>A window that lives in a dock tab strip, docked, floating or hidden.</summary>
    Public Class DockWindow
        Inherits TabPage
        Private _state As DockState = DockState.Docked
        Private lastDocked As DockTabStrip
        Public Property CloseAction As DockWindowCloseAction = DockWindowCloseAction.Close
        Public Property DefaultFloatingSize As Size = New Size(300, 300)
        Public Property PreviousDockState As DockState = DockState.Docked
        ''' <summary>
        ''' Only stored in this stub: the DockState setter, DockTo and FloatWindow never check it,
        ''' while Telerik keeps a window out of a state these flags leave out.
        ''' </summary>
        Public Property AllowedDockState As AllowedDockState = AllowedDockState.All
        Public ReadOnly Property TabStripItem As New TabStripItem()

        Public ReadOnly Property DockTabStrip As DockTabStrip
            Get
                Dim s = TryCast(Parent, DockTabStrip)
                Return If(s, lastDocked)
            End Get
        End Property

        Public ReadOnly Property TabStrip As DockTabStrip
            Get
                Return DockTabStrip
            End Get
        End Property

        ''' <summary>The RadDock that holds this window, found through its strip.</summary>
        Public ReadOnly Property DockManager As RadDock
            Get
                Dim c As Control = DockTabStrip
                While c IsNot Nothing
                    If TypeOf c Is RadDock Then Return CType(c, RadDock)
                    If TypeOf c Is FloatingWindow Then Return CType(c, FloatingWindow).DockManager
                    c = c.Parent
                End While
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If String.IsNullOrEmpty(Text) Then Text = e.Control.Text
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Dim s = TryCast(Parent, DockTabStrip)
            If s IsNot Nothing AndAlso Not TypeOf s.Parent Is FloatingWindow Then lastDocked = s
        End Sub

        Public Property DockState As DockState
            Get
                Return _state
            End Get
            Set(value As DockState)
                If value = _state Then Return
                Dim dock = DockManager
                Detach()
                PreviousDockState = _state
                _state = value
                Select Case value
                    Case DockState.Floating
                        If dock IsNot Nothing Then dock.PutFloating(Me, New Rectangle(Cursor.Position, DefaultFloatingSize))
                    ' AutoHide and TabbedDocument go back into the last strip the window was
                    ' docked in, just as Docked does. In Telerik, an auto-hidden window moves to a
                    ' tab strip on the dock's edge that slides it out, and a tabbed document goes
                    ' into the main document container.
                    Case DockState.Docked, DockState.AutoHide, DockState.TabbedDocument
                        If lastDocked Is Nothing AndAlso dock IsNot Nothing Then lastDocked = dock.NewStrip(DockStyle.Left)
                        If lastDocked IsNot Nothing Then lastDocked.Controls.Add(Me)
                End Select
            End Set
        End Property

        ''' <summary>Takes the window off its strip (the strip first selects nothing when it is its last tab).</summary>
        Friend Sub Detach()
            Dim s = TryCast(Parent, DockTabStrip)
            If s Is Nothing Then Return
            If s.TabPages.Count = 1 Then s.SelectedIndex = -1
            s.Controls.Remove(Me)
        End Sub

        Friend Sub SetFloating()
            PreviousDockState = _state
            _state = DockState.Floating
        End Sub

        ''' <summary>Hides the window: it leaves its strip and can be shown again.</summary>
        Public Shadows Sub Hide()
            Close(DockWindowCloseAction.Hide)
        End Sub

        Public Shadows Sub Show()
            If _state = DockState.Hidden Then DockState = If(PreviousDockState = DockState.Hidden, DockState.Docked, PreviousDockState)
            MyBase.Show()
        End Sub

        Public Shadows Sub [Select]()
            Dim strip = TryCast(Parent, DockTabStrip)
            If strip IsNot Nothing Then strip.SelectedTab = Me
            MyBase.Select()
        End Sub

        Public Sub Close()
            Close(CloseAction)
        End Sub

        Private Sub Close(action As DockWindowCloseAction)
            Dim dock = DockManager
            If _state <> DockState.Hidden Then
                Detach()
                PreviousDockState = _state
                _state = DockState.Hidden
            End If
            ' Raised while the window still holds its content: the handlers find what was closed by it.
            If dock IsNot Nothing Then dock.RaiseDockWindowClosed(Me)
            If action = DockWindowCloseAction.CloseAndDispose Then Dispose()
        End Sub

        Public Sub DockTo(target As DockWindow, position As DockPosition)
            Dim dock = If(DockManager, target.DockManager)
            Detach()
            If position = DockPosition.Fill AndAlso target IsNot Me AndAlso target.DockTabStrip IsNot Nothing Then
                target.DockTabStrip.Controls.Add(Me)
            ElseIf target.DockTabStrip?.Dock = DockStyle.Fill Then
                ' Beside a strip that fills its container (as the designer lays them out): a new strip takes half of it
                ' on that side, docked just before it.
                Dim strip = target.DockTabStrip
                Dim s As New ToolTabStrip() With {.Dock = RadDock.SideOf(position), .Size = New Size(strip.Width \ 2, strip.Height \ 2)}
                strip.Parent.Controls.Add(s)
                strip.Parent.Controls.SetChildIndex(s, strip.Parent.Controls.GetChildIndex(strip) + 1)
                s.Controls.Add(Me)
            ElseIf target.DockTabStrip?.Dock = DockStyle.None AndAlso TypeOf target.DockTabStrip.Parent Is RadSplitContainer Then
                ' Beside a pane that its container sizes: the two share the pane's place in a container of their own.
                Dim strip = target.DockTabStrip, outer = strip.Parent
                Dim pair As New RadSplitContainer() With {.Orientation = If(position = DockPosition.Left OrElse position = DockPosition.Right, Orientation.Vertical, Orientation.Horizontal)}
                outer.Controls.Add(pair)
                outer.Controls.SetChildIndex(pair, outer.Controls.GetChildIndex(strip))
                Dim s As New ToolTabStrip()
                pair.Controls.AddRange({strip, s})
                If position = DockPosition.Left OrElse position = DockPosition.Top Then pair.Controls.SetChildIndex(s, 0)
                s.Controls.Add(Me)
            ElseIf dock IsNot Nothing Then
                dock.NewStrip(RadDock.SideOf(position)).Controls.Add(Me)
            End If
            PreviousDockState = _state
            _state = If(TypeOf Parent?.Parent Is FloatingWindow, DockState.Floating, DockState.Docked)
        End Sub
    End Class

    ''' <summary>A dock window that hosts one control or form.</summary>
    Public Class HostWindow
        Inherits DockWindow
        Public Sub New()
        End Sub
        Public Sub New(content As Control)
            Text = content.Text
            Name = content.Name
            If TypeOf content Is Form Then
                With CType(content, Form)
                    .TopLevel = False
                    .FormBorderStyle = FormBorderStyle.None
                End With
            End If
            content.Dock = DockStyle.Fill
            Controls.Add(content)
            content.Show()
        End Sub
        Public ReadOnly Property Content As Control
            Get
                Return If(Controls.Count > 0, Controls(0), Nothing)
            End Get
        End Property
    End Class

    Public Class ToolWindow
        Inherits DockWindow
    End Class

    Public Class DocumentWindow
        Inherits DockWindow
    End Class

    ''' <summary>A tab strip of dock windows; it hides itself while it holds none.</summary>
    Public Class DockTabStrip
        Inherits TabControl
        Implements ISupportInitialize
        Private ReadOnly closeMenu As New ContextMenuStrip()
        Public ReadOnly Property SizeInfo As New SplitPanelSizeInfo() With {.Owner = Me}
        Public Property ThemeName As String
        Public Property CanUpdateChildIndex As Boolean
        Public ReadOnly Property RootElement As New RootRadElement()

        Public Sub New()
            closeMenu.Items.Add("Close", Nothing, Sub() TryCast(SelectedTab, DockWindow)?.Close())
            ' The menu is the tabs': a right-click on a window's content (the navigator's tree) bubbles up to here and gets none.
            AddHandler closeMenu.Opening, Sub(s, e) e.Cancel = DisplayRectangle.Contains(PointToClient(MousePosition))
            ContextMenuStrip = closeMenu
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Visible = True
            ShowContainers()
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            If TabPages.Count = 0 Then
                Visible = False
                If TypeOf Parent Is FloatingWindow Then CType(Parent, Form).Close()
            End If
            ShowContainers()
        End Sub

        ''' <summary>The split containers around this strip (up to the dock) are shown only while they hold a window.</summary>
        Private Sub ShowContainers()
            Dim c = TryCast(Parent, RadSplitContainer)
            While c IsNot Nothing AndAlso Not TypeOf c Is RadDock
                c.Visible = Holds(c)
                c = TryCast(c.Parent, RadSplitContainer)
            End While
        End Sub

        Private Shared Function Holds(c As Control) As Boolean
            Return c.Controls.OfType(Of DockTabStrip)().Any(Function(s) s.TabPages.Count > 0) OrElse c.Controls.OfType(Of RadSplitContainer)().Any(AddressOf Holds)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ToolTabStrip
        Inherits DockTabStrip
        Public Property AutoHidePosition As AutoHidePosition = AutoHidePosition.Auto
        Public Property CaptionVisible As Boolean = True
    End Class

    Public Class DocumentTabStrip
        Inherits DockTabStrip
    End Class

    ''' <summary>The area of a RadDock kept for documents.</summary>
    Public Class DocumentContainer
        Inherits RadSplitContainer
    End Class

    ''' <summary>The form that holds a floating dock window.</summary>
    Public Class FloatingWindow
        Inherits Form
        Public ReadOnly Property DockManager As RadDock
        Public ReadOnly Property Strip As New ToolTabStrip() With {.Dock = DockStyle.Fill}
        Public Sub New(dock As RadDock)
            DockManager = dock
            ShowInTaskbar = False
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            StartPosition = FormStartPosition.Manual
            Controls.Add(Strip)
        End Sub
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            For Each w In Strip.TabPages.OfType(Of DockWindow)().ToList()
                w.Close()
            Next
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>The popup that shows an auto-hidden window.</summary>
    Public Class AutoHidePopup
        Inherits Form
    End Class

    ''' <summary>The docking manager: lays out its strips and containers, floats, hides and restores windows.</summary>
    Public Class RadDock
        Inherits RadSplitContainer
        Private _docVisible As Boolean = True
        Public Event DockWindowClosed As DockWindowEventHandler
        Public Property MainDocumentContainer As DocumentContainer

        Public Sub New()
            Orientation = Orientation.Horizontal
        End Sub

        Public Property MainDocumentContainerVisible As Boolean
            Get
                Return _docVisible
            End Get
            Set(value As Boolean)
                _docVisible = value
                If MainDocumentContainer IsNot Nothing Then MainDocumentContainer.Visible = value
            End Set
        End Property

        Public Property ActiveWindow As DockWindow
            Get
                Return DockWindows.FirstOrDefault(Function(w) w.Parent IsNot Nothing AndAlso CType(w.Parent, TabControl).SelectedTab Is w)
            End Get
            Set(value As DockWindow)
                value?.Select()
            End Set
        End Property

        ''' <summary>Every dock window now shown in this dock or in one of its floating windows.</summary>
        Public ReadOnly Property DockWindows As List(Of DockWindow)
            Get
                Dim list As New List(Of DockWindow)
                Collect(Me, list)
                For Each f In Application.OpenForms.OfType(Of FloatingWindow)().Where(Function(x) x.DockManager Is Me)
                    Collect(f, list)
                Next
                Return list
            End Get
        End Property

        Private Shared Sub Collect(c As Control, list As List(Of DockWindow))
            For Each child As Control In c.Controls
                If TypeOf child Is DockWindow Then list.Add(CType(child, DockWindow)) Else Collect(child, list)
            Next
        End Sub

        Friend Sub RaiseDockWindowClosed(w As DockWindow)
            RaiseEvent DockWindowClosed(Me, New DockWindowEventArgs(w))
        End Sub

        Friend Shared Function SideOf(position As DockPosition) As DockStyle
            Select Case position
                Case DockPosition.Left : Return DockStyle.Left
                Case DockPosition.Right : Return DockStyle.Right
                Case DockPosition.Top : Return DockStyle.Top
                Case DockPosition.Bottom : Return DockStyle.Bottom
                Case Else : Return DockStyle.Fill
            End Select
        End Function

        ''' <summary>A new strip in the stack of panes: first for Left and Top, last otherwise.</summary>
        Friend Function NewStrip(side As DockStyle) As ToolTabStrip
            Dim s As New ToolTabStrip()
            Controls.Add(s)
            If side = DockStyle.Left OrElse side = DockStyle.Top Then Controls.SetChildIndex(s, 0)
            Return s
        End Function

        Friend Sub PutFloating(w As DockWindow, bounds As Rectangle)
            Dim f As New FloatingWindow(Me) With {.Bounds = bounds, .Text = w.Text}
            f.Strip.Controls.Add(w)
            f.Show(FindForm())
        End Sub

        Public Sub FloatWindow(window As DockWindow, bounds As Rectangle)
            window.Detach()
            window.SetFloating()
            PutFloating(window, bounds)
        End Sub

        Public Function DockControl(control As Control, position As DockPosition) As HostWindow
            Dim host As New HostWindow(control)
            NewStrip(SideOf(position)).Controls.Add(host)
            Return host
        End Function

        Public Function DockControl(control As Control, target As DockWindow, position As DockPosition) As HostWindow
            Dim host As New HostWindow(control)
            If target Is Nothing Then
                NewStrip(SideOf(position)).Controls.Add(host)
            Else
                host.DockTo(target, position)
            End If
            Return host
        End Function

        ''' <summary>Writes each named window's state, strip and tab order.</summary>
        Public Sub SaveToXml(path As String)
            Dim root As New XElement("RadDock")
            For Each w In AllWindows()
                root.Add(New XElement("Window", New XAttribute("Name", w.Name), New XAttribute("State", w.DockState.ToString()),
                                      New XAttribute("Strip", If(w.DockTabStrip?.Name, ""))))
            Next
            root.Save(path)
        End Sub

        ''' <summary>Gives each named window back the state and strip that SaveToXml wrote.</summary>
        Public Sub LoadFromXml(path As String)
            Dim root = XElement.Load(path)
            Dim byName = AllWindows().Where(Function(w) Not String.IsNullOrEmpty(w.Name)).GroupBy(Function(w) w.Name).ToDictionary(Function(g) g.Key, Function(g) g.First())
            Dim strips As New Dictionary(Of String, DockTabStrip)
            CollectStrips(Me, strips)
            Dim loaded As New List(Of DockWindow)
            For Each x In root.Elements("Window")
                Dim w As DockWindow = Nothing
                If Not byName.TryGetValue(CStr(x.Attribute("Name")), w) Then Continue For
                loaded.Add(w)
                Dim state = CType([Enum].Parse(GetType(DockState), CStr(x.Attribute("State"))), DockState)
                Dim strip As DockTabStrip = Nothing
                If state <> DockState.Floating AndAlso strips.TryGetValue(CStr(x.Attribute("Strip")), strip) AndAlso w.Parent IsNot strip Then
                    w.Detach()
                    strip.Controls.Add(w)
                End If
                If state = DockState.Hidden Then w.Hide() Else w.DockState = state
            Next
            ' The layout takes the place of the one shown: a window it doesn't hold, left in a strip it doesn't name, is closed.
            Dim others As New List(Of DockWindow)
            Collect(Me, others)
            For Each w In others.Where(Function(o) Not loaded.Contains(o) AndAlso Not strips.ContainsValue(o.DockTabStrip))
                w.Close()
            Next
        End Sub

        Private ReadOnly known As New List(Of DockWindow)
        Private Function AllWindows() As List(Of DockWindow)
            For Each w In DockWindows
                If Not known.Contains(w) Then known.Add(w)
            Next
            known.RemoveAll(Function(w) w.IsDisposed)
            Return known.ToList()
        End Function

        Private Shared Sub CollectStrips(c As Control, d As Dictionary(Of String, DockTabStrip))
            For Each child As Control In c.Controls
                If TypeOf child Is DockTabStrip AndAlso Not String.IsNullOrEmpty(child.Name) Then d(child.Name) = CType(child, DockTabStrip)
                CollectStrips(child, d)
            Next
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AllWindows()
        End Sub

    End Class

End Namespace
