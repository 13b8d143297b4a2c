' Stand-in for Telerik UI for WinForms: the element tree and the base of every control.
Namespace Telerik.WinControls

    Public Enum ElementVisibility
        Visible
        Hidden
        Collapsed
    End Enum

    Public Enum ValueResetFlags
        None = 0
        Local = 1
        Style = 2
        Animation = 4
        All = 7
    End Enum

    ''' <summary>A named value slot, as the elements' SetValue / ResetValue take it.</summary>
    Public Class RadProperty
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>Holds the values set through RadProperty slots.</summary>
    Partial Public Class RadObject
        Private ReadOnly values As New Dictionary(Of RadProperty, Object)
        Public Overridable Sub SetValue(prop As RadProperty, value As Object)
            values(prop) = value
        End Sub
        Public Overridable Function GetValue(prop As RadProperty) As Object
            Dim v As Object = Nothing
            values.TryGetValue(prop, v)
            Return v
        End Function
        Public Overridable Sub ResetValue(prop As RadProperty)
            values.Remove(prop)
        End Sub
        Public Overridable Sub ResetValue(prop As RadProperty, flags As ValueResetFlags)
            values.Remove(prop)
        End Sub
    End Class

    ''' <summary>A node of the element tree that a control holds.</summary>
    Partial Public Class RadElement
        Inherits RadObject
        Private ReadOnly _children As New RadElementCollection(Me)
        Public Property Name As String
        Public Property Tag As Object
        Public Overridable Property Text As String = ""
        Public Property Visibility As ElementVisibility = ElementVisibility.Visible
        Public Property Enabled As Boolean = True
        Public Property Parent As RadElement
        Public Property ElementTree As ComponentThemableElementTree
        Public ReadOnly Property Children As RadElementCollection
            Get
                Return _children
            End Get
        End Property
        Public Function GetChildAt(index As Integer) As RadElement
            While _children.Count <= index
                _children.Add(New UI.LightVisualElement())
            End While
            Return _children(index)
        End Function
    End Class

    Public Class RadElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadElement)
        Private ReadOnly owner As RadElement
        Public Sub New(owner As RadElement)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadElement)
            item.Parent = owner
            item.ElementTree = owner.ElementTree
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>The tree of elements behind one control.</summary>
    Public Class ComponentThemableElementTree
        Public ReadOnly Property Control As Control
        Public ReadOnly Property RootElement As RootRadElement
        Public Sub New(control As Control)
            Me.Control = control
            RootElement = New RootRadElement()
            RootElement.ElementTree = Me
        End Sub
    End Class

    Public Class RootRadElement
        Inherits VisualElement
    End Class

    Public Class VisualElement
        Inherits RadItem
        Public Shared ReadOnly BackColorProperty As New RadProperty("BackColor")
        Public Shared ReadOnly ForeColorProperty As New RadProperty("ForeColor")
    End Class

    Partial Public Class RadItem
        Inherits RadElement
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Partial Public Class LightVisualElement
        Inherits VisualElement
        Public Shared ReadOnly GradientStyleProperty As New RadProperty("GradientStyle")
        Public Shared ReadOnly DrawFillProperty As New RadProperty("DrawFill")
        Public Shared ReadOnly DrawBorderProperty As New RadProperty("DrawBorder")
    End Class

End Namespace
