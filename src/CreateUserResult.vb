' Carries the id of a newly created user, bound to the JSON key "userId" when Json.NET reads or
' writes the object.
Imports Newtonsoft.Json

Public Class CreateUserResult
    Implements IDisposable
    <JsonProperty("userId")>
    Public Property UserId() As Long

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' Checking the flag first makes a second Dispose call do nothing.
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
