''' <summary>
''' Pairs a tag string with a token string under the JSON keys tag and token. Both stay Nothing when
''' their key is absent, and Dispose only sets a flag against repeat calls.
''' </summary>
Public Class ResetFSCompletedRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("tag")>
    Public Property Tag As String

    <Newtonsoft.Json.JsonProperty("token")>
    Public Property Token As String

#Region " DISPOSE PATTERN "

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)

        If Me._disposed Then
            Return
        End If

        Me._disposed = True
    End Sub

#End Region

End Class
