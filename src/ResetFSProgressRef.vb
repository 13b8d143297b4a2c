''' <summary>
''' Reports progress as a current index against an account total, along with a tag and a token
''' string. Nothing here relates the two counts, so no check is made that the index falls within the
''' total.
''' </summary>
Public Class ResetFSProgressRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("currentIndex")>
    Public Property CurrentIndex As Int64

    <Newtonsoft.Json.JsonProperty("totalAccounts")>
    Public Property TotalAccounts As Int64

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
