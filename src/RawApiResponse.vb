' Holds the raw body and failure flags of one HTTP call, and deserializes the body into the
' requested type with Json.NET.
Imports System.Net
Imports Newtonsoft.Json
Public Class RawApiResponse
    Property Body As String
    Property Failed As Boolean
    Property FailedDueEmptyBody As Boolean
    Public Function [Get](Of T As Class)() As T
        If Failed Then
            Return Nothing
        End If

        Dim toreturn As T = Nothing

        ' A skipped empty-body update is replaced by a serialized BaseRow carrying BadRequest and
        ' a message, so the caller receives that instead of Nothing.
        If FailedDueEmptyBody Then
            Body = JsonConvert.SerializeObject(
                New BaseRow With
                    {
                        .HttpStatus = HttpStatusCode.BadRequest,
                        .Message = "Please Change Any Value In Order To Update."
                    })
        End If

        ' A Nothing or empty body returns Nothing, just as Failed does.
        If Not String.IsNullOrEmpty(Body) Then
            toreturn = JsonConvert.DeserializeObject(Of T)(
                Body,
                New JsonSerializerSettings() With
                {
                    .Formatting = Newtonsoft.Json.Formatting.Indented
                })
        End If

        Return toreturn
    End Function
End Class
