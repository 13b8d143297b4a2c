Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting users (DELETE user/delete/users).
''' </summary>
Public Class DeleteUsersModel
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
