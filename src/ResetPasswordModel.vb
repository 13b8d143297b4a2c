Imports Newtonsoft.Json

''' <summary>
''' Request body for resetting a password with the mailed token (PUT user/resetPassword).
''' </summary>
Public Class ResetPasswordModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("username")>
    Public Property Username As String

    <JsonProperty("token")>
    Public Property Token As String

    <JsonProperty("password")>
    Public Property Password As String

    <JsonProperty("confirmPassword")>
    Public Property ConfirmPassword As String

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
