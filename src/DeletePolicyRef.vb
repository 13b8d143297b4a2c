''' <summary>
''' Carries one user type value under the JSON key userTypeId. Dispose only sets a flag, so any call
''' after the first returns at once and nothing else is released.
''' </summary>
Public Class DeletePolicyRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("userTypeId")>
    Public Property UserTypeId As CyteTro.General.UsersTypes_Enum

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
