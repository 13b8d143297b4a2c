Imports Newtonsoft.Json

''' <summary>
''' Request body for disconnecting users (DELETE user/disconnect/users).
''' </summary>
Public Class DisconnectUsersModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("userIds")>
    Public Property UserIds As List(Of Long)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
