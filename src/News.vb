''' <summary>
''' Plain holder with no change notification; DateTime is kept as text, not parsed.
''' </summary>
Public Class News
    ''' <summary>
    '''  When was this posted?
    ''' </summary>  
    Public Property DateTime As String

    ''' <summary>
    '''  What is the URL of the webpage to visit?
    ''' </summary>   
    Public Property Link As String

    ''' <summary>
    '''  A brief summary.
    ''' </summary>
    Public Property Brief As String

    ''' <summary>
    '''  Title of the news.
    ''' </summary>
    Public Property Title As String
End Class
