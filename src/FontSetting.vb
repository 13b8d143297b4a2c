''' <summary>
''' Serializable record of the font, size, color and style flags chosen for one named grid on one
''' named form.
''' </summary>
<Serializable()> _
Public Class FontSetting
    
    Public Property FormName As String
    Public Property GridName As String
    Public Property FontName As String
    Public Property FontSize As String
    Public Property FontColor As String
    Public Property FontBold As Boolean
    Public Property FontItalic As Boolean
    Public Property FontUnderlined As Boolean
    Public Property FontStrikeThrough As Boolean
End Class
