' Stand-in for Telerik UI for WinForms: the element tree behind each control that the designer
' files walk (RootElement, GetChildAt, ElementTree), one tree a control, made at its first use.
Imports System.Runtime.CompilerServices

Namespace Telerik.WinControls

    Public Module ControlElementTree
        Private ReadOnly trees As New ConditionalWeakTable(Of Control, ComponentThemableElementTree)

        <Extension>
        Public Function ElementTree(control As Control) As ComponentThemableElementTree
            Return trees.GetValue(control, Function(c) New ComponentThemableElementTree(c))
        End Function

        <Extension>
        Public Function RootElement(control As Control) As RootRadElement
            Return control.ElementTree().RootElement
        End Function

        <Extension>
        Public Function GetChildAt(control As Control, index As Integer) As RadElement
            Return control.RootElement().GetChildAt(index)
        End Function
    End Module

End Namespace
