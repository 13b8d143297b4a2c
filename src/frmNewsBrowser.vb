''' <summary>
''' Declares frmNewsBrowser as a public class with no members and no base type given.
''' </summary>
Public Class frmNewsBrowser

End Class
