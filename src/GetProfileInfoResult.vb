Imports System
Imports Newtonsoft.Json

Public Class GetProfileInfoResult
    Implements IDisposable

    ''' <summary>
    ''' A JSON null leaves the property at Nothing on deserialization, and a Nothing value is left
    ''' out when serializing. The same applies to every property in this class.
    ''' </summary>
    <JsonProperty("firstName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property FirstName As String

    <JsonProperty("lastName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LastName As String

    <JsonProperty("email", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Email As String

    <JsonProperty("mobile", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Mobile As String

    <JsonProperty("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Country As String

    <JsonProperty("username", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Username As String

    <JsonProperty("telephonePass", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TelephonePass As String

    <JsonProperty("address", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Address As String

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True) '// as a public API we want to call the implementation with "disposing=1"
        GC.SuppressFinalize(Me) '// instruct the garbage collector we already disposed this object, no need to call the finalizer for it
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' Only sets the flag, because no resources are held, so repeated calls do no harm.
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
End Class
