''' <summary>
''' Pairs a mail id with a read flag under the keys mailId and isMailRead. A missing isMailRead
''' leaves False, so an absent key and an explicit unread look the same.
''' </summary>
Public Class UpdateMailRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("mailId")>
    Public Property MailId As Int64

    <Newtonsoft.Json.JsonProperty("isMailRead")>
    Public Property IsMailRead As Boolean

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
