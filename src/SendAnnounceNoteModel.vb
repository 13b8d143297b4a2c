Imports Newtonsoft.Json

''' <summary>
''' Request body for announcement notes (POST announceNote), sent as the announceNoteForms list.
''' </summary>
Public Class SendAnnounceNoteModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("announceNoteForms")>
    Public Property AnnounceNoteForms As DisposableList(Of AnnounceNoteForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        AnnounceNoteForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
