' Base for the gateway services: the constructor creates the RestClient and builds BaseUrl,
' GetQueryParameters turns name/value pairs into a query string, and the dispose pattern releases
' the client once.
Imports System.Text
Imports System.Web
Public MustInherit Class BaseService
    Implements IBaseService, IDisposable

#Region "Constructor(s)"
    Sub New(baseUrl As String)
        RestClient = New RestClient
        ' baseUrl is joined with no separator, so it needs its own trailing slash; "x/" gives
        ' "x/apigateway".
        Me.BaseUrl = String.Concat(baseUrl, "apigateway")
    End Sub
#End Region

#Region "Method(s)"
    ''' <summary>
    ''' Arguments alternate name, value and are expected in an even count. Pairs whose value is
    ''' Nothing are skipped, so ("a",1,"b",Nothing,"c","x y") gives "?a=1&amp;c=x+y".
    ''' </summary>
    Public Shared Function GetQueryParameters(ParamArray prms() As Object) As String
        Dim qString As String = Nothing

        If prms IsNot Nothing Then
            Dim stringBuilder As New StringBuilder

            For i As Integer = 0 To prms.Length - 1 Step 2
                If prms(i + 1) IsNot Nothing Then

                    If stringBuilder.Length = 0 Then

                        stringBuilder.Append("?")

                    ElseIf stringBuilder.Length > 0 Then

                        stringBuilder.Append("&")

                    End If
                    '......append param-value
                    stringBuilder.AppendFormat("{0}={1}", HttpUtility.UrlEncode(prms(i).ToString()), HttpUtility.UrlEncode(prms(i + 1).ToString()))
                End If

            Next
            ' A call with no arguments or with all values Nothing yields "". Only a Nothing array
            ' leaves qString as Nothing.
            qString = stringBuilder.ToString
        End If

        Return qString
    End Function
#End Region

#Region "Properties"
    Public Overridable Property RestClient As IRestClient Implements IBaseService.RestClient
    Public BaseUrl As String
#End Region

#Region "Dispose"

    Private _disposed As Boolean = False

    Public Overridable Overloads Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Protected Overridable Overloads Sub Dispose(disposing As Boolean)

        ' The flag makes repeated Dispose calls no-ops, so RestClient.Dispose is never reached a
        ' second time on the Nothing it was set to.
        If Me._disposed Then Return

        If disposing Then

            ' Free other owned managed objects

            Me.RestClient.Dispose()
            Me.RestClient = Nothing

            Me.BaseUrl = Nothing

        End If

        Me._disposed = True

    End Sub

#End Region

End Class
