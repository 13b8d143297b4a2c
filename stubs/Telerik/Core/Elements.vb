' Stand-in for Telerik UI for WinForms: button, toggle, check box and label elements.
' A host that shows one of these elements calls PerformClick when the user clicks it: Click is raised,
' then a toggle element changes its state. Every change of state, by a click or by the code, raises
' ToggleStateChanging first, which can cancel it.
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Partial Public Class RadButtonItem
        Inherits LightVisualElement
    End Class

    Partial Public Class RadButtonElement
        Inherits RadButtonItem
        Public Property ShowBorder As Boolean = True
    End Class

    Partial Public Class RadLabelElement
        Inherits LightVisualElement
        Public Property BorderVisible As Boolean
    End Class

    Partial Public Class RadToggleButtonElement
        Inherits RadButtonElement
        Private _state As ToggleState = ToggleState.Off
        Public Event ToggleStateChanging As StateChangingEventHandler
        Public Event ToggleStateChanged As StateChangedEventHandler
        Public Property [ReadOnly] As Boolean
        Public Property ToggleState As ToggleState
            Get
                Return _state
            End Get
            Set(value As ToggleState)
                If value = _state Then Return
                Dim args As New StateChangingEventArgs(_state, value, False)
                RaiseEvent ToggleStateChanging(Me, args)
                If args.Cancel Then Return
                _state = value
                OnToggleStateChanged()
            End Set
        End Property
        Public Property IsChecked As Boolean
            Get
                Return _state = ToggleState.On
            End Get
            Set(value As Boolean)
                ToggleState = If(value, ToggleState.On, ToggleState.Off)
            End Set
        End Property
        Protected Overridable Sub OnToggleStateChanged()
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(_state))
        End Sub
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If [ReadOnly] OrElse Not Enabled Then Return
            ToggleState = If(_state = ToggleState.On, ToggleState.Off, ToggleState.On)
        End Sub
    End Class

    Partial Public Class RadCheckBoxElement
        Inherits RadToggleButtonElement
        Public Event CheckStateChanged As EventHandler
        Public Property Checked As Boolean
            Get
                Return IsChecked
            End Get
            Set(value As Boolean)
                IsChecked = value
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return ToCheck(ToggleState)
            End Get
            Set(value As CheckState)
                ToggleState = ToToggle(value)
            End Set
        End Property
        Protected Overrides Sub OnToggleStateChanged()
            MyBase.OnToggleStateChanged()
            RaiseEvent CheckStateChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The content of a screen tip: caption, main text and footer.</summary>
    Partial Public Class RadOffice2007ScreenTipElement
        Inherits LightVisualElement
        Public ReadOnly Property CaptionLabel As New LightVisualElement()
        Public ReadOnly Property MainTextLabel As New LightVisualElement()
        Public ReadOnly Property FooterTextLabel As New LightVisualElement()
        Public Property FooterVisible As Boolean
    End Class

End Namespace
