' Stand-in for Telerik UI for WinForms: the page view and its pages, on the WinForms tab control.
Namespace Telerik.WinControls.UI

    <Flags>
    Public Enum StripViewButtons
        None = 0
        LeftScroll = 1
        RightScroll = 2
        Scroll = 3
        Close = 4
        ItemList = 8
        All = 15
        Auto = 16
    End Enum

    Public Class RadPageViewStripElement
        Inherits LightVisualElement
        ''' <summary>
        ''' These strip settings are stored but have no effect on the plain WinForms tab strip,
        ''' unlike Telerik, which shows and animates the strip buttons.
        ''' </summary>
        Public Property StripButtons As StripViewButtons = StripViewButtons.Auto
        Public Property StripScrollingAnimation As RadEasingType
        Public Property ShowItemCloseButton As Boolean
    End Class

    ''' <summary>The tab of a page: collapsing it takes the page off the strip.</summary>
    Public Class RadPageViewItem
        Inherits LightVisualElement
        Friend Page As RadPageViewPage
        Protected Overrides Sub OnVisibilityChanged()
            TryCast(Page?.Owner, RadPageView)?.ShowVisiblePages()
        End Sub
    End Class

    Public Class RadPageViewPage
        Inherits TabPage
        Friend Owner As RadPageView
        Public Property ItemSize As SizeF
        Public ReadOnly Property Item As New RadPageViewItem() With {.Page = Me}
    End Class

    ''' <summary>A tab control of pages; Pages keeps every page, the strip shows those whose item is visible.</summary>
    Public Class RadPageView
        Inherits TabControl
        Implements ISupportInitialize
        Private ReadOnly viewElement As New RadPageViewStripElement()
        Private showing As Boolean
        Public ReadOnly Property Pages As New List(Of RadPageViewPage)
        Public Property DefaultPage As RadPageViewPage
        Public Property ThemeName As String
        Public Event SelectedPageChanged As EventHandler

        ''' <summary>
        ''' The index is ignored and the strip element always comes back, whereas Telerik returns
        ''' the child element at that index.
        ''' </summary>
        Public Function GetChildAt(index As Integer) As RadElement
            Return viewElement
        End Function

        Public Property SelectedPage As RadPageViewPage
            Get
                Return TryCast(SelectedTab, RadPageViewPage)
            End Get
            Set(value As RadPageViewPage)
                SelectedTab = value
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p = TryCast(e.Control, RadPageViewPage)
            If p IsNot Nothing AndAlso Not Pages.Contains(p) Then
                p.Owner = Me
                Pages.Add(p)
            End If
        End Sub

        Friend Sub ShowVisiblePages()
            showing = True
            Dim selected = SelectedTab
            TabPages.Clear()
            For Each p In Pages.Where(Function(x) x.Item.Visibility = ElementVisibility.Visible)
                TabPages.Add(p)
            Next
            If selected IsNot Nothing AndAlso TabPages.Contains(selected) Then SelectedTab = selected
            showing = False
            OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        Private last As TabPage
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If showing OrElse SelectedTab Is last Then Return
            last = SelectedTab
            RaiseEvent SelectedPageChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
