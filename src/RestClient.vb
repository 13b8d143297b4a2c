' Exposes Get, Post, Put and Delete for IRestClient, each forwarding to a single HttpProcessor
' with attempt 1, so retries always count from the first try. The caller's member name, captured
' by CallerMemberName, is passed through to the processor's log lines. Token updates pass straight
' through to the processor. Dispose disposes the processor and sets the field to Nothing.
Imports System.Net.Http
Imports System.Runtime.CompilerServices

Public Class RestClient
    Implements IDisposable
    Implements IRestClient

    ''' <summary>
    ''' Protected, so derived clients share this processor and the token it holds.
    ''' </summary>
    Protected httpProcessor As New HttpProcessor
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Get passes Nothing as data, so no request body is sent.
    ''' </summary>
    Public Function [Get](url As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse) Implements IRestClient.Get
        Return HttpRequest(url, HttpMethod.Get, Nothing, CheckEmptyBody, propertyName)
    End Function

    Public Function Post(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse) Implements IRestClient.Post
        Return HttpRequest(url, HttpMethod.Post, data, CheckEmptyBody, propertyName)
    End Function

    Public Function Put(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse) Implements IRestClient.Put
        Return HttpRequest(url, HttpMethod.Put, data, CheckEmptyBody, propertyName)
    End Function

    Public Function Delete(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse) Implements IRestClient.Delete
        Return HttpRequest(url, HttpMethod.Delete, data, CheckEmptyBody, propertyName)
    End Function

    Private Function HttpRequest(url As String, requestMethod As HttpMethod, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse)
        ' propertyName is passed on explicitly. Otherwise CallerMemberName would record the
        ' wrapper's own name, such as "Get", instead of the original caller.
        Return httpProcessor.HttpRequestAsync(url, requestMethod, data, CheckEmptyBody, 1, propertyName)
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' A single method satisfies Dispose for both IDisposable and IRestClient.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose, IRestClient.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Private Sub Dispose(disposing As Boolean)
        ' The flag stops a second call from touching a processor that has already been set to
        ' Nothing.
        If Not Me._disposed Then
            If disposing Then
                httpProcessor.Dispose()
                httpProcessor = Nothing
            End If
            Me._disposed = True
        End If
    End Sub
#End Region

    Public Sub UpdateToken(value As String) Implements IRestClient.UpdateToken
        httpProcessor.UpdateToken(value)
    End Sub
End Class
