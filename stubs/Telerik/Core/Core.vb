' Stand-in for Telerik UI for WinForms: the element tree and the base of every control.
' Every control of the stand-in holds a ComponentThemableElementTree (ElementTree, RootElement, GetChildAt);
' the elements keep the values set on them and raise their events when a host calls PerformClick / RaiseXxx.
' RadElement's constructor calls CreateChildElements (overridable): an override runs before the
' subclass's own field initializers.
Imports System.Reflection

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

    Public Enum RadDropDownStyle
        DropDown
        DropDownList
    End Enum

    Public Enum DisplayStyle
        None
        Text
        Image
        ImageAndText
    End Enum

    Public Enum GradientStyles
        Solid
        Linear
        Radial
        Glass
        OfficeGlass
        OfficeGlassRect
        Vista
        Gel
    End Enum

    Public Enum RadFitToSizeMode
        FitToParentBounds
        FitToParentContent
        FitToParentPadding
    End Enum

    Public Enum RadEasingType
        Linear
        InQuad
        OutQuad
        InOutQuad
    End Enum

    Public Enum RadServiceState
        Initial
        Working
        Stopped
        Paused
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
        ''' <summary>
        ''' An unset slot gives Nothing here, so the typed properties below (BackColor, ForeColor,
        ''' DrawFill, DrawBorder, GradientStyle) each supply their own fallback; Telerik's RadObject
        ''' instead returns the default value registered with the property.
        ''' </summary>
        Public Overridable Function GetValue(prop As RadProperty) As Object
            Dim v As Object = Nothing
            values.TryGetValue(prop, v)
            Return v
        End Function
        Public Overridable Sub ResetValue(prop As RadProperty)
            values.Remove(prop)
        End Sub
        ''' <summary>
        ''' The flags are ignored and the whole stored value is removed, unlike Telerik, which
        ''' resets only the value sources that the flags name (local, style, animation).
        ''' </summary>
        Public Overridable Sub ResetValue(prop As RadProperty, flags As ValueResetFlags)
            values.Remove(prop)
        End Sub
    End Class

    ''' <summary>A node of the element tree that a control holds.</summary>
    Partial Public Class RadElement
        Inherits RadObject
        Private ReadOnly _children As New RadElementCollection(Me)
        Private _text As String = ""
        Private _tree As ComponentThemableElementTree
        Private _bindings As ElementBindings
        Public Event TextChanged As EventHandler
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event MouseEnter As EventHandler
        Public Event MouseLeave As EventHandler

        Public Sub New()
            CreateChildElements()
        End Sub

        ''' <summary>Builds the child elements; called once by the constructor.</summary>
        Protected Overridable Sub CreateChildElements()
        End Sub

        Protected Overridable ReadOnly Property ThemeEffectiveType As Type
            Get
                Return Me.GetType()
            End Get
        End Property

        Public Property Name As String
        Public Property Tag As Object
        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = _text Then Return
                _text = value
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property
        Private _visibility As ElementVisibility = ElementVisibility.Visible
        Public Property Visibility As ElementVisibility
            Get
                Return _visibility
            End Get
            Set(value As ElementVisibility)
                If value = _visibility Then Return
                _visibility = value
                OnVisibilityChanged()
            End Set
        End Property
        Protected Overridable Sub OnVisibilityChanged()
        End Sub
        Public Property Enabled As Boolean = True
        Public Property Parent As RadElement
        Public Property Image As Image
        Public Property Font As Font
        Public Property Margin As Padding
        Public Property Padding As Padding
        Public Property Size As Size
        Public Property MaxSize As Size
        Public Property MinSize As Size
        Public Property AutoSize As Boolean = True
        Public Property StretchHorizontally As Boolean = True
        Public Property StretchVertically As Boolean = True
        Public Property TextAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property ImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property TextImageRelation As TextImageRelation = TextImageRelation.Overlay
        Public Property TextWrap As Boolean
        Public Property Alignment As ContentAlignment
        Public Property TextOrientation As Orientation
        Public Property FlipText As Boolean
        Public Property AngleTransform As Single
        Public Property RightToLeft As Boolean
        Public Property ShouldHandleMouseInput As Boolean = True
        Public Property NotifyParentOnMouseInput As Boolean
        Public Property UseCompatibleTextRendering As Boolean
        Public Property CanFocus As Boolean = True
        Public Property ToolTipText As String
        Public Property AccessibleRole As AccessibleRole
        Public Property FitToSizeMode As RadFitToSizeMode

        Public Property ElementTree As ComponentThemableElementTree
            Get
                If _tree Is Nothing AndAlso Parent IsNot Nothing Then Return Parent.ElementTree
                Return _tree
            End Get
            Set(value As ComponentThemableElementTree)
                _tree = value
            End Set
        End Property

        Public ReadOnly Property Children As RadElementCollection
            Get
                Return _children
            End Get
        End Property

        ''' <summary>The child at index; missing children are made as LightVisualElement.</summary>
        Public Function GetChildAt(index As Integer) As RadElement
            ' Missing children are created on demand, so any non-negative index succeeds, for
            ' example GetChildAt(2) on an element with no children adds three LightVisualElements;
            ' Telerik's GetChildAt only reads the existing Children and fails for an index past
            ' the end.
            While _children.Count <= index
                _children.Add(New UI.LightVisualElement())
            End While
            Return _children(index)
        End Function

        ''' <summary>Bindings of element properties to a source's properties (the source's PropertyChanged updates them).</summary>
        Public ReadOnly Property DataBindings As ElementBindings
            Get
                If _bindings Is Nothing Then _bindings = New ElementBindings(Me)
                Return _bindings
            End Get
        End Property

        Protected Overridable Sub OnTextChanged(e As EventArgs)
            RaiseEvent TextChanged(Me, e)
        End Sub
        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub
        Protected Overridable Sub OnDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub
        Public Sub RaiseMouseEnter()
            RaiseEvent MouseEnter(Me, EventArgs.Empty)
        End Sub
        Public Sub RaiseMouseLeave()
            RaiseEvent MouseLeave(Me, EventArgs.Empty)
        End Sub
        Public Sub RaiseDoubleClick()
            OnDoubleClick(EventArgs.Empty)
        End Sub
        ''' <summary>Acts as the user's click: hosts that show an element call it.</summary>
        Public Overridable Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    Public Class RadElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadElement)
        Private ReadOnly owner As RadElement
        Public Sub New(owner As RadElement)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadElement)
            item.Parent = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>Element DataBindings: Add(property, source, member) copies the member's value now and on each change.</summary>
    Public Class ElementBindings
        Private ReadOnly owner As RadElement
        Private ReadOnly links As New List(Of Tuple(Of String, Object, String, ComponentModel.PropertyChangedEventHandler))
        Public Sub New(owner As RadElement)
            Me.owner = owner
        End Sub
        Public Sub Add(propertyName As String, dataSource As Object, dataMember As String)
            Dim target As PropertyInfo = owner.GetType().GetProperty(propertyName)
            Dim push As Action = Sub()
                                     Dim src = ComponentModel.TypeDescriptor.GetProperties(dataSource)(dataMember)
                                     Dim v = If(src Is Nothing, Nothing, src.GetValue(dataSource))
                                     If target.PropertyType Is GetType(String) Then v = If(v Is Nothing, "", Convert.ToString(v))
                                     target.SetValue(owner, v)
                                 End Sub
            Dim handler As ComponentModel.PropertyChangedEventHandler =
                Sub(s, e)
                    If String.IsNullOrEmpty(e.PropertyName) OrElse e.PropertyName = dataMember Then push()
                End Sub
            push()
            Dim npc = TryCast(dataSource, ComponentModel.INotifyPropertyChanged)
            If npc IsNot Nothing Then AddHandler npc.PropertyChanged, handler
            links.Add(Tuple.Create(propertyName, dataSource, dataMember, handler))
        End Sub
        Public Sub Clear()
            For Each l In links
                Dim npc = TryCast(l.Item2, ComponentModel.INotifyPropertyChanged)
                If npc IsNot Nothing Then RemoveHandler npc.PropertyChanged, l.Item4
            Next
            links.Clear()
        End Sub
    End Class

    ''' <summary>The tree of elements behind one control.</summary>
    Partial Public Class ComponentThemableElementTree
        Public ReadOnly Property Control As Control
        Public ReadOnly Property RootElement As RootRadElement
        Public Property EnableApplicationThemeName As Boolean = True
        Public Sub New(control As Control)
            Me.Control = control
            RootElement = New RootRadElement()
            RootElement.ElementTree = Me
        End Sub
    End Class

    Partial Public Class RootRadElement
        Inherits VisualElement
        Public Property ApplyShapeToControl As Boolean
    End Class

    Partial Public Class VisualElement
        Inherits RadItem
        Public Shared ReadOnly BackColorProperty As New RadProperty("BackColor")
        Public Shared ReadOnly ForeColorProperty As New RadProperty("ForeColor")
        Public Property BackColor As Color
            Get
                Dim v = GetValue(BackColorProperty)
                Return If(v Is Nothing, Color.Empty, CType(v, Color))
            End Get
            Set(value As Color)
                SetValue(BackColorProperty, value)
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Dim v = GetValue(ForeColorProperty)
                Return If(v Is Nothing, Color.Empty, CType(v, Color))
            End Get
            Set(value As Color)
                SetValue(ForeColorProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>Base of items: buttons, menu items, separators.</summary>
    Partial Public Class RadItem
        Inherits RadElement
        Public Property DisplayStyle As DisplayStyle = DisplayStyle.ImageAndText
        Public Property SmallImage As Image
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Partial Public Class LightVisualElement
        Inherits VisualElement
        Public Shared ReadOnly GradientStyleProperty As New RadProperty("GradientStyle")
        Public Shared ReadOnly DrawFillProperty As New RadProperty("DrawFill")
        Public Shared ReadOnly DrawBorderProperty As New RadProperty("DrawBorder")
        Public Property DrawFill As Boolean
            Get
                Return CBool(If(GetValue(DrawFillProperty), False))
            End Get
            Set(value As Boolean)
                SetValue(DrawFillProperty, value)
            End Set
        End Property
        Public Property DrawBorder As Boolean
            Get
                Return CBool(If(GetValue(DrawBorderProperty), False))
            End Get
            Set(value As Boolean)
                SetValue(DrawBorderProperty, value)
            End Set
        End Property
        Public Property GradientStyle As GradientStyles
            Get
                Return CType(If(GetValue(GradientStyleProperty), GradientStyles.Solid), GradientStyles)
            End Get
            Set(value As GradientStyles)
                SetValue(GradientStyleProperty, value)
            End Set
        End Property
        Public Property DrawText As Boolean = True
        Public Property BorderColor As Color
        Public Property ShadowColor As Color
        Public Property EnableBorderHighlight As Boolean
        Public Property BorderHighlightThickness As Integer
        Public Property EnableElementShadow As Boolean
        Public Property EnableFocusBorder As Boolean
        Public Property EnableHighlight As Boolean
    End Class

    Partial Public Class StackLayoutElement
        Inherits LightVisualElement
        Public Property Orientation As Orientation = Orientation.Horizontal
    End Class

End Namespace
