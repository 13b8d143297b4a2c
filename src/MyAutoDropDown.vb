''' <summary>
''' Provides a dropdown editor for grid cells whose list is reset to 1000000 and 0 on every value
''' set, and whose value, read inside a grid cell, is the typed text.
''' </summary>
Public Class MyAutoDropDown
    Inherits Telerik.WinControls.UI.RadDropDownListEditor

    Public Sub New()
    End Sub

    Public Overrides Property Value As Object
        Get
            If TypeOf OwnerElement Is Telerik.WinControls.UI.GridCellElement Then
                ' Get access to the common RadDropDownListElement used by all editors.
                Dim element As Telerik.WinControls.UI.RadDropDownListElement = TryCast(EditorElement, Telerik.WinControls.UI.RadDropDownListElement)
                ' Empty or non-numeric text such as "abc" yields Integer 0, while "250" comes back
                ' as the String "250", unconverted.
                If Not IsNumeric(element.Text) Then
                    Return 0
                Else
                    Return element.Text
                End If
            End If

            Return MyBase.Value
        End Get
        Set(value As Object)
            Dim element As Telerik.WinControls.UI.RadDropDownListElement = TryCast(EditorElement, Telerik.WinControls.UI.RadDropDownListElement)
            element.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDown
            ' Clearing first keeps the list at exactly two entries, however often Value is set.
            element.Items.Clear()
            element.Items.Add(1000000)
            element.Items.Add(0)

            MyBase.Value = value
        End Set
    End Property
End Class
