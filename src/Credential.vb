''' <summary>
''' Serializable pair of login strings, both starting out empty.
''' </summary>
<Serializable()>
Public Class Credential
    Public Sub New()
        un = ""
        pw = ""
    End Sub
    Public Property un As String

    Public Property pw As String
End Class
