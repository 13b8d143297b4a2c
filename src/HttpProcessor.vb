' Sends one HTTP request through the shared HttpClient on mGeneral._LannoVia and wraps the body in
' a RawApiResponse. A Bearer header is added when a token has been set through UpdateToken.
' Exceptions other than cancellation are retried by the function calling itself with Attempt + 1,
' up to three attempts. Each attempt logs the method, caller name, elapsed time and status code.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text

Public Class HttpProcessor
    Implements IDisposable

#Region "Properties"
    Private Property Token As String

    Private _disposed As Boolean = False
#End Region

#Region "Methods"
    ''' <summary>
    ''' Every later request reads this token, and Dispose clears it.
    ''' </summary>
    Friend Sub UpdateToken(value As String)
        Me.Token = value
    End Sub
#End Region

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Private Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                Me.Token = Nothing
            End If
            Me._disposed = True
        End If
    End Sub
#End Region


    Public Async Function HttpRequestAsync(url As String, method As HttpMethod, data As String, Optional CheckEmptyBody As Boolean = False, Optional Attempt As Long = 1, <Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = "") As Task(Of RawApiResponse)
        Dim responseCustom As New RawApiResponse

        Dim stopwatch As New System.Diagnostics.Stopwatch
        Dim exHappened As Exception = Nothing
        Dim statusCode As HttpStatusCode
        stopwatch.Start()
        Try
            'when sending an update from kendo, if no change was made of value sending an empty {},
            'so if request contain empty body there is no reason to send request becauae no change was done.
            If CheckEmptyBody AndAlso (String.IsNullOrEmpty(data) OrElse data = "{}") Then
                responseCustom.FailedDueEmptyBody = True
                ' Nothing is sent. The result is not marked Failed, so RawApiResponse.Get later
                ' turns this flag into a bad-request message.
                Exit Try
            End If

            Using request As New HttpRequestMessage() With {.Method = method, .RequestUri = New Uri(url)}

                ' Both Nothing and empty tokens skip the header, so requests made before
                ' UpdateToken go without authorization.
                If Token IsNot Nothing AndAlso Not String.IsNullOrEmpty(Token) Then
                    request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", Token)
                End If

                ' Content is attached only for non-empty data. For example, Get passes Nothing, so
                ' its request has no body.
                If Not String.IsNullOrEmpty(data) Then
                    request.Content = New StringContent(data, Encoding.UTF8, "application/json")
                End If

                Using AwailableResponse = Await mGeneral._LannoVia.HttpClient.SendAsync(request)
                    responseCustom.Body = Await AwailableResponse.Content.ReadAsStringAsync()
                    ' Any status code is stored as is. Non-success responses are not treated as
                    ' failures here; only exceptions are.
                    statusCode = AwailableResponse.StatusCode
                End Using
            End Using
        Catch ex As TaskCanceledException
            ' Cancellation, such as an HttpClient timeout, is marked Failed without a retry.
            responseCustom.Failed = True
        Catch ex As Exception
            exHappened = ex
        End Try

        If exHappened IsNot Nothing Then
            ' RestClient starts Attempt at 1, so exceptions on attempts 1 and 2 retry. On attempt
            ' 3, the error is logged and Failed is returned, giving three tries in total.
            If Attempt < 3 Then
                stopwatch.Stop()
                mGeneral.AddLog(String.Format("Request({0}) {1} {2} Took {3} By {4} Result:{5}", Attempt, method, propertyName, stopwatch.Elapsed, mGeneral.loggedUserRedisKey, statusCode), General.LogType_Enum._Info, Nothing)
                ' Each recursive call has its own stopwatch. statusCode stays at its default of 0
                ' when the exception came before any response.
                Return Await HttpRequestAsync(url, method, data, CheckEmptyBody, Attempt + 1, propertyName)
            Else
                mGeneral.AddLog(exHappened.Message, General.LogType_Enum._Error, exHappened)
                responseCustom.Failed = True
            End If
        End If
        stopwatch.Stop()
        mGeneral.AddLog(String.Format("Request({0}) {1} {2} Took {3} By {4} Result:{5}", Attempt, method, propertyName, stopwatch.Elapsed, mGeneral.loggedUserRedisKey, statusCode), General.LogType_Enum._Info, Nothing)
        Return responseCustom
    End Function
End Class
