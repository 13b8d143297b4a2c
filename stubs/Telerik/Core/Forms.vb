' Stand-in for Telerik UI for WinForms: the forms (RadForm, RadRibbonForm, RadTabbedForm) and the tab strip of a tabbed form.
Imports System.ComponentModel
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum TabItemDragMode
        None
        Preview
        Immediate
    End Enum

    Partial Public Class RadForm
        Inherits Form
        Implements ISupportInitialize
        ''' <summary>
        ''' ThemeName is only stored in this stub, unlike Telerik, where setting it applies the
        ''' named theme to the form.
        ''' </summary>
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' AllowAero is only stored in this stub and changes nothing on the form, unlike Telerik,
        ''' where it controls whether the form uses the system's Aero look.
        ''' </summary>
        Public Property AllowAero As Boolean
    End Class

    ''' <summary>The ribbon form; the ribbon part adds RibbonBar.</summary>
    Partial Public Class RadRibbonForm
        Inherits RadForm
    End Class

    ''' <summary>A form whose RadTabbedFormControl (added by the designer to Controls) holds its tabs.</summary>
    Partial Public Class RadTabbedForm
        Inherits RadForm
        Public ReadOnly Property TabbedFormControl As RadTabbedFormControl
            Get
                Return Controls.OfType(Of RadTabbedFormControl)().FirstOrDefault()
            End Get
        End Property
    End Class

    ''' <summary>The header item of a tab: collapsing it takes the tab off the strip.</summary>
    Partial Public Class RadTabbedFormControlItem
        Inherits LightVisualElement
        Friend Tab As RadTabbedFormControlTab
        Protected Overrides Sub OnVisibilityChanged()
            Dim strip = TryCast(Tab?.OwnerStrip, RadTabbedFormControl)
            If strip IsNot Nothing Then strip.ShowVisibleTabs()
        End Sub
    End Class

    Partial Public Class RadTabbedFormControlTab
        Inherits TabPage
        Friend OwnerStrip As RadTabbedFormControl
        Public ReadOnly Property Item As New RadTabbedFormControlItem() With {.Tab = Me}
        Public Property TextAlignment As ContentAlignment
    End Class

    Public Class RadTabbedFormControlCancelEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Tab As RadTabbedFormControlTab
        Public Sub New(tab As RadTabbedFormControlTab)
            Me.Tab = tab
        End Sub
    End Class

    Public Class RadTabbedFormControlItemConextMenuOpeningEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Item As RadTabbedFormControlItem
        Public Property ContextMenu As RadDropDownMenu
        Public Sub New(item As RadTabbedFormControlItem, menu As RadDropDownMenu)
            Me.Item = item
            ContextMenu = menu
        End Sub
    End Class

    ''' <summary>The tab strip of a tabbed form, as a TabControl; Tabs keeps every tab, shown or collapsed.</summary>
    Partial Public Class RadTabbedFormControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Private Sub SupportInit() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
        Private ReadOnly allTabs As New List(Of RadTabbedFormControlTab)
        Private rebuilding As Boolean
        Public Event SelectedTabChanged As EventHandler
        Public Event TabRemoving(sender As Object, e As RadTabbedFormControlCancelEventArgs)
        Public Event ContextMenuOpening(sender As Object, e As RadTabbedFormControlItemConextMenuOpeningEventArgs)
        Public Property ItemDragMode As TabItemDragMode
        Public Property ShowNewTabButton As Boolean
        Public Property ShowTabCloseButton As Boolean
        Public Property TabHeight As Integer
        Public Property TabSpacing As Integer
        Public ReadOnly Property Tabs As IList(Of RadTabbedFormControlTab)
            Get
                Return allTabs.AsReadOnly()
            End Get
        End Property
        Public Shadows Property SelectedTab As RadTabbedFormControlTab
            Get
                Return TryCast(MyBase.SelectedTab, RadTabbedFormControlTab)
            End Get
            Set(value As RadTabbedFormControlTab)
                If value IsNot Nothing AndAlso TabPages.Contains(value) Then MyBase.SelectedTab = value
            End Set
        End Property
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim tab = TryCast(e.Control, RadTabbedFormControlTab)
            If tab IsNot Nothing AndAlso Not allTabs.Contains(tab) Then
                allTabs.Add(tab)
                tab.OwnerStrip = Me
                If tab.Item.Visibility <> ElementVisibility.Visible Then ShowVisibleTabs()
            End If
        End Sub
        ''' <summary>Puts on the strip, in their order, the tabs whose item is visible.</summary>
        Friend Sub ShowVisibleTabs()
            If rebuilding Then Return
            rebuilding = True
            Dim selected = MyBase.SelectedTab
            SuspendLayout()
            Dim visibleTabs = allTabs.Where(Function(t) t.Item.Visibility = ElementVisibility.Visible).ToList()
            ' Mono paints the strip from the index of a removed selected tab: a shown tab is selected first.
            If selected IsNot Nothing AndAlso Not visibleTabs.Contains(selected) Then MyBase.SelectedTab = visibleTabs.FirstOrDefault(Function(t) TabPages.Contains(t))
            For Each t In allTabs
                If Not visibleTabs.Contains(t) AndAlso TabPages.Contains(t) Then TabPages.Remove(t)
            Next
            For i = 0 To visibleTabs.Count - 1
                If TabPages.IndexOf(visibleTabs(i)) <> i Then
                    If TabPages.Contains(visibleTabs(i)) Then TabPages.Remove(visibleTabs(i))
                    TabPages.Insert(i, visibleTabs(i))
                End If
            Next
            If selected IsNot Nothing AndAlso TabPages.Contains(selected) Then MyBase.SelectedTab = selected
            ResumeLayout()
            rebuilding = False
        End Sub
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not rebuilding Then RaiseEvent SelectedTabChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
