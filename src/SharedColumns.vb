''' <summary>
''' Holds the plain "Selected" key, matching PoliciesColumns.Selected.
''' </summary>
Public Class SharedColumns
    Public Shared Selected As String = "Selected"
End Class
