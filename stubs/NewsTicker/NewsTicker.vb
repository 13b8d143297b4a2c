' Stand-in for the NewsTicker control library: a strip that scrolls the news text it is given
' from right to left, Speed pixels a tick, placed at the top, middle or bottom of the strip.
Namespace NewsTicker

    Public Class NewsTicker
        Inherits UserControl

        Public Enum TextPlacement
            Top
            Middle
            Bottom
        End Enum

        Private ReadOnly ticker As New Timer With {.Interval = 30}
        Private _news As String = ""
        Private offset As Single

        Public Sub New()
            DoubleBuffered = True
            AddHandler ticker.Tick, Sub()
                                        offset -= CSng(Speed)
                                        Dim w = TextRenderer.MeasureText(_news, Font).Width
                                        If offset < -w Then offset = ClientSize.Width
                                        Invalidate()
                                    End Sub
        End Sub

        Public Property Speed As Double = 1.0R
        Public Property TextPosition As TextPlacement = TextPlacement.Middle

        Public Property News As String
            Get
                Return _news
            End Get
            Set(value As String)
                _news = If(value, "")
                offset = ClientSize.Width
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            ticker.Enabled = Visible AndAlso Not DesignMode
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim h = TextRenderer.MeasureText(e.Graphics, "Ag", Font).Height
            Dim y = If(TextPosition = TextPlacement.Top, 0, If(TextPosition = TextPlacement.Bottom, ClientSize.Height - h, (ClientSize.Height - h) \ 2))
            TextRenderer.DrawText(e.Graphics, _news, Font, New Point(CInt(offset), y), ForeColor, TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then ticker.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>The library's taskbar helper; the program only imports it under the alias mTaskbar.</summary>
    Public Module mTaskBar
    End Module

End Namespace
