Imports Newtonsoft.Json

''' <summary>
''' Request body for an internal mail (POST email) to the listed usernames.
''' </summary>
Public Class SendMailModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("mailSubject")>
    Public Property MailSubject As String

    <JsonProperty("mailBody")>
    Public Property MailBody As String

    <JsonProperty("usernames")>
    Public Property Usernames As List(Of String)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
