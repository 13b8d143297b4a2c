Imports System.Net.Http

Public Class ServiceTests

    Public Sub New()
        ProgramStart.Ensure()
    End Sub

    <Fact>
    Public Sub QueryParametersSkipNothingValuesAndEncode()
        ' Arguments go in name/value pairs: the q pair with a Nothing value is dropped, the rest
        ' joined with & after ?, and the space in a b becomes +.
        Assert.Equal("?page=2&name=a+b", BaseService.GetQueryParameters("page", 2, "q", Nothing, "name", "a b"))
        ' With every pair dropped the result is an empty string, not a lone ?.
        Assert.Equal("", BaseService.GetQueryParameters("q", Nothing))
        ' Nothing passed alone gives Nothing, not an empty string.
        Assert.Null(BaseService.GetQueryParameters(Nothing))
    End Sub

    <Fact>
    Public Async Function EmptyBodyIsNotSent() As Task
        Using processor As New HttpProcessor()
            ' The address is never reached: an empty body stops the request before it is made.
            Dim response = Await processor.HttpRequestAsync("http://127.0.0.1:9/none", HttpMethod.Put, "{}", True)
            ' An empty body is reported separately: FailedDueEmptyBody is set while Failed stays
            ' false.
            Assert.True(response.FailedDueEmptyBody)
            Assert.False(response.Failed)
        End Using
    End Function

End Class
