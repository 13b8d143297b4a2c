' Carries a JSON request that sets the read state of a set of mails. There is nothing to release,
' so disposal only sets a flag.
Imports Newtonsoft.Json

Public Class UpdateMailsReadModel
    Implements IDisposable

    Public Sub New()

    End Sub

#Region "<Properties>"
    ''' <summary>
    ''' IsRead is a plain Boolean, so it is always written; a model left at its default marks mails
    ''' unread with false.
    ''' </summary>
    <JsonProperty("isRead")>
    Public Property IsRead As Boolean

    <JsonProperty("mailIds")>
    Public Property MailIds As List(Of Long)

#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
