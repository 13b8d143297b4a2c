' Carries a single Redis key as a JSON object under the name redisKey. Disposal only sets a flag.
Imports Newtonsoft.Json

Public Class UserLogoutRef
    Implements IDisposable
#Region "serialize class"
    <JsonProperty("redisKey")>
    Public Property RedisKey As String

#End Region

#Region "Dispose handler"


    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The body runs only once, and the disposing argument is ignored.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region
End Class
