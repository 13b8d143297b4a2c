' Stand-in for Telerik UI for WinForms: the status strip and its separators, shown as a WinForms status strip.
Namespace Telerik.WinControls.UI

    Public Enum RadStatusBarLayoutStyle
        Stack
        Overflow
    End Enum

    Public Class CommandBarSeparator
        Inherits LightVisualElement
        Public Property VisibleInOverflowMenu As Boolean
        Public Property TextRenderingHint As Drawing.Text.TextRenderingHint
        Public Property DisabledTextRenderingHint As Drawing.Text.TextRenderingHint
        Protected Overrides Function CreateToolStripItem() As ToolStripItem
            Return New ToolStripSeparator()
        End Function
    End Class

    ''' <summary>A status strip whose Items are elements, each shown through its strip item and kept up to date.</summary>
    Public Class RadStatusStrip
        Inherits StatusStrip
        Implements ISupportInitialize
        Private ReadOnly springs As New Dictionary(Of RadItem, Boolean)
        Public Shadows ReadOnly Property Items As New RadItemOwnerCollection()
        Public Shadows Property LayoutStyle As RadStatusBarLayoutStyle
        Public Property ThemeName As String

        Public Sub New()
            AddHandler Items.ItemsChanged, Sub() SyncItems()
            ElementMirror.Watch(Me, AddressOf SyncItems)
        End Sub

        Public Sub SetSpring(item As RadItem, value As Boolean)
            springs(item) = value
        End Sub

        Private Sub SyncItems()
            Dim hosts = Items.Select(Function(i) i.GetToolStripItem()).ToList()
            If Not hosts.SequenceEqual(MyBase.Items.Cast(Of ToolStripItem)()) Then
                MyBase.Items.Clear()
                MyBase.Items.AddRange(hosts.ToArray())
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
