' Stand-in for Telerik UI for WinForms: the step progress bar and the waiting bar element.
Namespace Telerik.WinControls.Enumerations

    Public Enum WaitingBarStyles
        Indeterminate
        Throbber
        Dash
        LineRing
        SegmentedRing
        DotsRing
        DotsLine
        DotsSpinner
        DotsStripe
        FadingRing
        RotatingRings
    End Enum

End Namespace

Namespace Telerik.WinControls.UI

    Public Enum StepProgressMode
        Linear
        Independent
    End Enum

    ''' <summary>One step of a step progress bar: a numbered mark with its descriptions and its percent done.</summary>
    Public Class StepProgressItem
        Inherits LightVisualElement
        Friend Owner As RadStepProgressBar
        Private _progress As Single
        Private _enabled As Boolean = True
        Private _first As String
        Private _second As String

        Public Property Progress As Single
            Get
                Return _progress
            End Get
            Set(value As Single)
                _progress = Math.Max(0, Math.Min(100, value))
                Owner?.Invalidate()
            End Set
        End Property

        Public Shadows Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                MyBase.Enabled = value
                Owner?.Invalidate()
            End Set
        End Property

        Public Property FirstDescription As String
            Get
                Return _first
            End Get
            Set(value As String)
                _first = value
                Owner?.Invalidate()
            End Set
        End Property

        Public Property SecondDescription As String
            Get
                Return _second
            End Get
            Set(value As String)
                _second = value
                Owner?.Invalidate()
            End Set
        End Property
    End Class

    Public Class StepProgressItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of StepProgressItem)
        Private ReadOnly owner As RadStepProgressBar
        Friend Sub New(owner As RadStepProgressBar)
            Me.owner = owner
        End Sub
        Public Sub AddRange(items As IEnumerable(Of StepProgressItem))
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As StepProgressItem)
            item.Owner = owner
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub
    End Class

    ''' <summary>Draws its steps in a row: a circle filled by each step's progress, joined by a line, with the descriptions under it.</summary>
    Public Class RadStepProgressBar
        Inherits Control
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private _mode As StepProgressMode = StepProgressMode.Linear
        Public ReadOnly Property Steps As StepProgressItemCollection
        ''' <summary>
        ''' This is stored only, and painting below uses fixed system colours whatever theme is
        ''' named.
        ''' </summary>
        Public Property ThemeName As String

        Public Sub New()
            Steps = New StepProgressItemCollection(Me)
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property ProgressMode As StepProgressMode
            Get
                Return _mode
            End Get
            Set(value As StepProgressMode)
                _mode = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Steps.Count = 0 Then Return
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim cell = ClientSize.Width / Steps.Count
            Dim d = Math.Min(28, ClientSize.Height \ 2)
            Dim top = 4
            Using accent As New SolidBrush(Color.FromArgb(0, 120, 215)), grey As New SolidBrush(SystemColors.ControlDark), back As New SolidBrush(SystemColors.ControlLight), pen As New Pen(SystemColors.ControlDark, 2)
                For i = 0 To Steps.Count - 1
                    Dim s = Steps(i)
                    Dim cx = CSng(cell * i + cell / 2)
                    If i < Steps.Count - 1 Then g.DrawLine(pen, cx + d / 2.0F, top + d / 2.0F, CSng(cx + cell - d / 2.0F), top + d / 2.0F)
                    Dim r As New RectangleF(cx - d / 2.0F, top, d, d)
                    g.FillEllipse(back, r)
                    If s.Progress > 0 Then g.FillPie(If(s.Enabled, accent, grey), r.X, r.Y, r.Width, r.Height, -90, 360 * s.Progress / 100)
                    g.DrawEllipse(pen, r)
                    Dim text = (i + 1).ToString() & vbCrLf & s.FirstDescription & If(String.IsNullOrEmpty(s.SecondDescription), "", vbCrLf & s.SecondDescription) & vbCrLf & CInt(s.Progress) & "%"
                    TextRenderer.DrawText(g, text, Font, New Rectangle(CInt(cell * i), top + d + 2, CInt(cell), ClientSize.Height - d - top), If(s.Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Class WaitingBarContentElement
        Inherits LightVisualElement
    End Class

    Public Class WaitingBarSeparatorElement
        Inherits LightVisualElement
    End Class

    ''' <summary>A waiting indicator item: StartWaiting / StopWaiting turn it on and off.</summary>
    Public Class RadWaitingBarElement
        Inherits LightVisualElement
        Private _separator As WaitingBarSeparatorElement
        Public Property Bounds As Rectangle
        Public Property WaitingIndicatorSize As Size = New Size(50, 10)
        ''' <summary>
        ''' WaitingStyle and WaitingIndicatorSize are stored but never read, so every style looks
        ''' the same here. Telerik's element draws a different indicator for each style.
        ''' </summary>
        Public Property WaitingStyle As Enumerations.WaitingBarStyles = Enumerations.WaitingBarStyles.Indeterminate
        Public ReadOnly Property IsWaiting As Boolean
        Public Event WaitingStarted As EventHandler
        Public Event WaitingStopped As EventHandler

        Protected Overrides Sub CreateChildElements()
            MyBase.CreateChildElements()
            Dim content As New WaitingBarContentElement()
            _separator = New WaitingBarSeparatorElement()
            content.Children.Add(_separator)
            Children.Add(content)
        End Sub

        Public ReadOnly Property SeparatorElement As WaitingBarSeparatorElement
            Get
                Return _separator
            End Get
        End Property

        ''' <summary>While waiting, the text is a line of dots whose filled dot moves on every half second.</summary>
        Public Overrides Property Text As String
            Get
                ' The dots only move when Text happens to be read again, because no timer
                ' invalidates anything. Telerik's waiting bar animates its indicator on its own
                ' while waiting.
                If Not _IsWaiting Then Return MyBase.Text
                Dim n = (Environment.TickCount And Integer.MaxValue) \ 500 Mod 5
                Return String.Join(" ", Enumerable.Range(0, 5).Select(Function(i) If(i = n, "●", "○")))
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Sub StartWaiting()
            If _IsWaiting Then Return
            _IsWaiting = True
            RaiseEvent WaitingStarted(Me, EventArgs.Empty)
        End Sub

        Public Sub StopWaiting()
            If Not _IsWaiting Then Return
            _IsWaiting = False
            RaiseEvent WaitingStopped(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
