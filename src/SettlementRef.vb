''' <summary>
''' Holds a current index and total size, a phase string, a token and a list of user ids under fixed
''' JSON keys. Dispose only guards against repeat calls.
''' </summary>
Public Class SettlementRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("currentIndex")>
    Public Property CurrentIndex As Int64

    <Newtonsoft.Json.JsonProperty("totalSize")>
    Public Property TotalSize As Int64

    <Newtonsoft.Json.JsonProperty("phase")>
    Public Property Phase As String

    <Newtonsoft.Json.JsonProperty("token")>
    Public Property Token As String

    ''' <summary>
    ''' There is no initializer, so the list is Nothing rather than empty when the userIds key is
    ''' missing. Callers should check for Nothing before iterating.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("userIds")>
    Public Property UserIds As List(Of Int64)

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
