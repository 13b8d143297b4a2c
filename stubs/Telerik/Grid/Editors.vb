' Stand-in for Telerik UI for WinForms: the editors a grid cell opens.
Namespace Telerik.WinControls.UI

    ''' <summary>An editor: its element holds the edited value; the grid reads Value back.</summary>
    Public MustInherit Class BaseInputEditor
        Private _element As RadElement
        Public Property OwnerElement As RadElement
        Public ReadOnly Property EditorElement As RadElement
            Get
                If _element Is Nothing Then _element = CreateEditorElement()
                Return _element
            End Get
        End Property
        Protected MustOverride Function CreateEditorElement() As RadElement
        Public Overridable Property Value As Object
            Get
                Return EditorElement.Text
            End Get
            Set(value As Object)
                EditorElement.Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Public Overridable Sub BeginEdit()
        End Sub
        Public Overridable Function EndEdit() As Boolean
            Return True
        End Function
    End Class

    Public MustInherit Class BaseGridEditor
        Inherits BaseInputEditor
    End Class

    Public Class RadDropDownListEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New RadDropDownListElement()
        End Function
        ''' <summary>The chosen item's value, else the typed text.</summary>
        Public Overrides Property Value As Object
            Get
                Dim el = DirectCast(EditorElement, RadDropDownListElement)
                If el.SelectedIndex >= 0 AndAlso el.SelectedValue IsNot Nothing Then Return el.SelectedValue
                Return el.Text
            End Get
            Set(value As Object)
                Dim el = DirectCast(EditorElement, RadDropDownListElement)
                el.SelectedValue = value
                If el.SelectedIndex < 0 Then el.Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class RadDateTimeEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New RadDateTimePickerElement()
        End Function
        Public Overrides Property Value As Object
            Get
                Dim v = DirectCast(EditorElement, RadDateTimePickerElement).Value
                Return If(v.HasValue, CObj(v.Value), Nothing)
            End Get
            Set(value As Object)
                Dim d As Date
                DirectCast(EditorElement, RadDateTimePickerElement).Value = If(value IsNot Nothing AndAlso Date.TryParse(value.ToString(), d), d, CType(Nothing, Date?))
            End Set
        End Property
    End Class

    Public Class BaseTextBoxEditorElement
        Inherits LightVisualElement
    End Class

    Public Class BaseTextBoxEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New BaseTextBoxEditorElement()
        End Function
    End Class

    Public Class RadCheckBoxEditorElement
        Inherits LightVisualElement
    End Class

    Public Class RadCheckBoxEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New RadCheckBoxEditorElement()
        End Function
    End Class

    Public Class RadColorDialogForm
        Inherits Form
    End Class

    ''' <summary>The color chooser: a standard color dialog in a form of its own.</summary>
    Public Class RadColorDialog
        ''' <summary>
        ''' The form is an empty Form with no color picker, and nothing in this class shows it or
        ''' sets SelectedColor, unlike Telerik's dialog, which lets the user pick a color.
        ''' </summary>
        Public ReadOnly Property ColorDialogForm As New RadColorDialogForm()
        Public Property SelectedColor As Color
    End Class

    Public Class RadColorBoxElement
        Inherits LightVisualElement
        Public ReadOnly Property TextBoxItem As New LightVisualElement()
        Public ReadOnly Property ColorBox As New LightVisualElement()
        Public ReadOnly Property ColorDialog As New RadColorDialog()
        Public Property Value As Color
    End Class

    Public Class BaseColorEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New RadColorBoxElement()
        End Function
        Public Overrides Property Value As Object
            Get
                Return DirectCast(EditorElement, RadColorBoxElement).Value
            End Get
            Set(value As Object)
                Dim el = DirectCast(EditorElement, RadColorBoxElement)
                el.Value = If(TypeOf value Is Color, DirectCast(value, Color), If(value Is Nothing OrElse value.ToString() = "", Color.Empty, Color.FromName(value.ToString())))
                el.Text = If(el.Value.IsEmpty, "", el.Value.Name)
            End Set
        End Property
    End Class

    Public Enum BrowseEditorDialogType
        OpenFileDialog
        FolderBrowseDialog
    End Enum

    Public Class RadBrowseEditorElement
        Inherits LightVisualElement
        Private _dialog As CommonDialog
        Public Event DialogClosed As EventHandler(Of DialogClosedEventArgs)
        Public Property DialogType As BrowseEditorDialogType
        Public ReadOnly Property BrowseDialog As CommonDialog
            Get
                ' DialogType is never read, so a FolderBrowseDialog setting still gives an
                ' OpenFileDialog here, unlike Telerik, which shows a folder browser for it.
                If _dialog Is Nothing Then _dialog = New OpenFileDialog()
                Return _dialog
            End Get
        End Property
        ''' <summary>Shows the dialog; a chosen file becomes the text.</summary>
        Friend Sub Browse(owner As IWin32Window)
            Dim r = BrowseDialog.ShowDialog(owner)
            If r = DialogResult.OK AndAlso TypeOf BrowseDialog Is FileDialog Then Text = DirectCast(BrowseDialog, FileDialog).FileName
            RaiseEvent DialogClosed(Me, New DialogClosedEventArgs(r))
        End Sub
    End Class

    Public Class GridBrowseEditor
        Inherits BaseGridEditor
        Protected Overrides Function CreateEditorElement() As RadElement
            Return New RadBrowseEditorElement()
        End Function
    End Class

End Namespace
