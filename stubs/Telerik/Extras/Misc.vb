' Stand-in for Telerik UI for WinForms: the desktop alert.
Namespace Telerik.WinControls.UI

    ''' <summary>A small window at the bottom right of the screen with a caption, a text and an image; it closes on a click or after AutoCloseDelay seconds.</summary>
    Public Class RadDesktopAlert
        Inherits Component
        Private window As Form
        Public Property CaptionText As String
        Public Property ContentText As String
        Public Property ContentImage As Image
        Public Property AutoCloseDelay As Integer = 10

        Public Sub Show()
            Hide()
            Dim f As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .TopMost = True,
                                    .StartPosition = FormStartPosition.Manual, .Size = New Size(320, 110), .Text = CaptionText}
            Dim pic As New PictureBox With {.Image = ContentImage, .Dock = DockStyle.Left, .Width = If(ContentImage Is Nothing, 0, 56), .SizeMode = PictureBoxSizeMode.CenterImage}
            Dim text As New Label With {.Text = ContentText, .Dock = DockStyle.Fill, .Padding = New Padding(6)}
            f.Controls.Add(text)
            f.Controls.Add(pic)
            ' The window always appears at once in the bottom-right corner of the primary screen's
            ' working area, 8 pixels in from the edges. The stub has no screen-position or
            ' animation settings, which Telerik's alert does have.
            Dim area = Screen.PrimaryScreen.WorkingArea
            f.Location = New Point(area.Right - f.Width - 8, area.Bottom - f.Height - 8)
            AddHandler text.Click, Sub() f.Close()
            If AutoCloseDelay > 0 Then
                Dim t As New Timer With {.Interval = AutoCloseDelay * 1000}
                AddHandler t.Tick, Sub() f.Close()
                AddHandler f.FormClosed, Sub() t.Dispose()
                t.Start()
            End If
            window = f
            f.Show()
        End Sub

        Public Sub Hide()
            If window IsNot Nothing AndAlso Not window.IsDisposed Then window.Close()
            window = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Hide()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
