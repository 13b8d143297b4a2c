''' <summary>
''' Holds one new parent id under the JSON key newParentId, which stays zero if the key is missing.
''' Dispose only sets a flag against repeat calls.
''' </summary>
Public Class TransferRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("newParentId")>
    Public Property NewParentId As Int64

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
