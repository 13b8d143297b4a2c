' Stand-in for Telerik UI for WinForms: the scroll bar element, scroll states and the dialog-closed event.
Namespace Telerik.WinControls.UI

    Public Enum ScrollState
        AutoHide
        AlwaysShow
        AlwaysHide
    End Enum

    Public Class DialogClosedEventArgs
        Inherits EventArgs
        Public ReadOnly Property DialogResult As DialogResult
        Public Sub New(dialogResult As DialogResult)
            Me.DialogResult = dialogResult
        End Sub
    End Class

    Public Delegate Sub DialogClosedEventHandler(sender As Object, e As DialogClosedEventArgs)

    ''' <summary>A scroll bar's state and events; a control that shows a real scroll bar binds it with Bind.</summary>
    Public Class RadScrollBarElement
        Inherits LightVisualElement
        Private _value As Integer
        Private bar As ScrollBar
        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property SmallChange As Integer = 1
        Public Property LargeChange As Integer = 10
        Public Event ValueChanged As EventHandler
        Public Event Scroll As ScrollEventHandler

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                If value = _value Then Return
                _value = value
                If bar IsNot Nothing AndAlso bar.Value <> value AndAlso value >= bar.Minimum AndAlso value <= bar.Maximum Then bar.Value = value
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Mirrors a real scroll bar: its range, its value and its Scroll events.</summary>
        Friend Sub Bind(scrollBar As ScrollBar)
            bar = scrollBar
            AddHandler scrollBar.Scroll, Sub(s, e)
                                             Sync()
                                             RaiseEvent Scroll(Me, e)
                                         End Sub
            AddHandler scrollBar.ValueChanged, Sub() Sync()
            Sync()
        End Sub

        Private Sub Sync()
            Minimum = bar.Minimum
            Maximum = bar.Maximum
            SmallChange = bar.SmallChange
            LargeChange = bar.LargeChange
            Value = bar.Value
        End Sub
    End Class

End Namespace
