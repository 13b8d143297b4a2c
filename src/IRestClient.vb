Imports System.Net.Http
Imports System.Runtime.CompilerServices

''' <summary>
''' Low-level HTTP contract behind the services. Every verb returns RawApiResponse, and Post, Put
''' and Delete all send a JSON string body. CheckEmptyBody defaults to False. propertyName is filled
''' with the calling member's name at compile time through CallerMemberName, so callers should
''' normally omit it, because passing a value replaces that name. In VB, optional defaults are taken
''' from the declaration the call binds to. Changing a default here therefore affects callers typed
''' as IRestClient, and only once they are recompiled.
''' </summary>
Public Interface IRestClient
    ''' <summary>
    ''' will handle GET request
    ''' </summary>
    ''' <param name="url">endpoint</param>
    ''' <returns></returns>
    Function [Get](url As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional ByVal propertyName As String = "") As Task(Of RawApiResponse)

    ''' <summary>
    ''' will handle POST request
    ''' </summary>
    ''' <param name="url">endpoint</param>
    ''' <param name="data">JSON data</param>
    ''' <returns></returns>
    Function Post(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional ByVal propertyName As String = "") As Task(Of RawApiResponse)

    ''' <summary>
    ''' will handle PUT request
    ''' </summary>
    ''' <param name="url">endpoint</param>
    ''' <param name="data">JSON data</param>
    ''' <returns></returns>
    Function Put(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional ByVal propertyName As String = "") As Task(Of RawApiResponse)

    ''' <summary>
    ''' will handle DELETE request
    ''' </summary>
    ''' <param name="url">endpoint</param>
    ''' <param name="data">JSON data</param>
    ''' <returns></returns>
    Function Delete(url As String, data As String, Optional CheckEmptyBody As Boolean = False, <CallerMemberName> Optional ByVal propertyName As String = "") As Task(Of RawApiResponse)

    ''' <summary>
    ''' Disposes the http client
    ''' </summary>
    Sub Dispose()

    ''' <summary>
    ''' Will update the access token to be send to server
    ''' </summary>
    ''' <param name="value"></param>
    Sub UpdateToken(value As String)
End Interface
