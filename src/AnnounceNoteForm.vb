' Request body for an announcement note with a subject, a body and an optional target user. Every
' member uses NullValueHandling.Ignore, so a Nothing value is left out of the JSON rather than
' written as null. Dispose only records that it ran.
Imports CyteTro.General
Imports Newtonsoft.Json

Public Class AnnounceNoteForm : Implements IDisposable

    Private _NoteBody As String
    <JsonProperty("noteBody", NullValueHandling:=NullValueHandling.Ignore)> Public Property NoteBody As String
        Get
            Return _NoteBody
        End Get
        Set(value As String)
            _NoteBody = value
        End Set
    End Property

    Private _NoteSubject As String
    <JsonProperty("noteSubject", NullValueHandling:=NullValueHandling.Ignore)> Public Property NoteSubject As String
        Get
            Return _NoteSubject
        End Get
        Set(value As String)
            _NoteSubject = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so leaving it unset drops "userId" from the payload entirely.
    ''' </summary>
    Private _UserId As Long?
    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)> Public Property UserId As Long?
        Get
            Return _UserId
        End Get
        Set(value As Long?)
            _UserId = value
        End Set
    End Property

#Region "Implement Disposable"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
