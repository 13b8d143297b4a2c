' Stand-in for Telerik UI for WinForms: the popup editor, its container and the popup's close events.
Namespace Telerik.WinControls.UI

    Public Enum RadPopupCloseReason
        Mouse
        Keyboard
        AppFocusChange
        CloseCalled
    End Enum

    Public Class RadPopupClosedEventArgs
        Inherits EventArgs
        Public ReadOnly Property CloseReason As RadPopupCloseReason
        Public Sub New(closeReason As RadPopupCloseReason)
            Me.CloseReason = closeReason
        End Sub
    End Class

    Public Delegate Sub RadPopupClosedEventHandler(sender As Object, args As RadPopupClosedEventArgs)

    ''' <summary>A panel whose controls the popup editor shows in its drop-down.</summary>
    Public Class RadPopupContainer
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property PanelContainer As New Panel With {.Dock = DockStyle.Fill}
        Public Sub New()
            Controls.Add(PanelContainer)
        End Sub
    End Class

    ''' <summary>The drop-down of a popup editor: hosts the associated control until it is closed.</summary>
    Public Class RadPopupControlBase
        Inherits ToolStripDropDown
        Private reason As RadPopupCloseReason = RadPopupCloseReason.Mouse
        Friend ReadOnly Property LastReason As RadPopupCloseReason
            Get
                Return reason
            End Get
        End Property
        Public Sub New()
            AutoSize = False
            Padding = Padding.Empty
        End Sub
        Public Sub ClosePopup(reason As RadPopupCloseReason)
            Me.reason = reason
            Close(ToolStripDropDownCloseReason.CloseCalled)
        End Sub
        Protected Overrides Sub OnClosing(e As ToolStripDropDownClosingEventArgs)
            If e.CloseReason = ToolStripDropDownCloseReason.Keyboard Then reason = RadPopupCloseReason.Keyboard
            If e.CloseReason = ToolStripDropDownCloseReason.AppFocusChange OrElse e.CloseReason = ToolStripDropDownCloseReason.AppClicked Then reason = RadPopupCloseReason.AppFocusChange
            MyBase.OnClosing(e)
        End Sub
        Protected Overrides Sub OnOpened(e As EventArgs)
            reason = RadPopupCloseReason.Mouse
            MyBase.OnOpened(e)
        End Sub
    End Class

    ''' <summary>A text box with a drop-down button that opens the associated control in a popup.</summary>
    Public Class RadPopupEditor
        Inherits UserControl
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly box As New TextBox With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        Private ReadOnly arrow As New Button With {.Dock = DockStyle.Right, .Width = 18, .FlatStyle = FlatStyle.Flat, .TabStop = False, .BackColor = SystemColors.Control}
        Private _associated As Control
        Private _showTextBox As Boolean = True

        Public ReadOnly Property Popup As New RadPopupControlBase
        Public Event PopupOpening As CancelEventHandler
        Public Event PopupClosed As RadPopupClosedEventHandler

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            Height = 20
            arrow.FlatAppearance.BorderSize = 0
            AddHandler arrow.Paint, Sub(s, e)
                                        Dim c = New Point(arrow.Width \ 2, arrow.Height \ 2)
                                        e.Graphics.FillPolygon(SystemBrushes.ControlText, {New Point(c.X - 4, c.Y - 2), New Point(c.X + 4, c.Y - 2), New Point(c.X, c.Y + 2)})
                                    End Sub
            Controls.Add(box)
            Controls.Add(arrow)
            AddHandler arrow.Click, Sub() ShowPopup()
            AddHandler box.Click, Sub() If Not _showTextBox Then ShowPopup()
            AddHandler box.TextChanged, Sub() MyBase.Text = box.Text
            AddHandler Popup.Closed, Sub() RaiseEvent PopupClosed(Me, New RadPopupClosedEventArgs(Popup.LastReason))
        End Sub

        ''' <summary>
        ''' ThemeName is only stored and no theme is applied, unlike Telerik controls, which restyle
        ''' themselves by this name.
        ''' </summary>
        Public Property ThemeName As String

        Public Overrides Property Text As String
            Get
                Return If(box Is Nothing, MyBase.Text, box.Text) ' the base constructor asks before the box exists
            End Get
            Set(value As String)
                If box IsNot Nothing Then box.Text = value
                MyBase.Text = value
            End Set
        End Property

        ''' <summary>False shows the text without letting the user type in it.</summary>
        Public Property ShowTextBox As Boolean
            Get
                Return _showTextBox
            End Get
            Set(value As Boolean)
                _showTextBox = value
                box.ReadOnly = Not value
            End Set
        End Property

        Public Property AssociatedControl As Control
            Get
                Return _associated
            End Get
            Set(value As Control)
                _associated = value
                If value IsNot Nothing Then value.Visible = False
            End Set
        End Property

        Public Sub ShowPopup()
            If _associated Is Nothing OrElse Popup.Visible Then Return
            Dim e As New CancelEventArgs()
            RaiseEvent PopupOpening(Me, e)
            If e.Cancel Then Return
            Dim size = _associated.Size
            If _associated.Parent Is Me Then Controls.Remove(_associated)
            _associated.Visible = True
            Popup.Items.Clear()
            Popup.Items.Add(New ToolStripControlHost(_associated) With {.AutoSize = False, .Size = size, .Margin = Padding.Empty, .Padding = Padding.Empty})
            Popup.Size = size
            Popup.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control Is _associated Then e.Control.Visible = False
        End Sub
    End Class

End Namespace
