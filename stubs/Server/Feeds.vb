' Stand-in for the apigateway server: the feeds that are not apigateway paths. The news providers' RSS feed of the seeded
' news items (/news/rss) with a page for each item (/news/N), and the open positions of each account published on the
' Redis channel slOpenPositions:<user id> with every tick, for the signal broadcaster.
Imports System.Net
Imports System.Xml.Linq

Public Module Feeds

    ''' <summary>Answers /news/rss and /news/N; False for any other path.</summary>
    Public Function Serve(ctx As HttpListenerContext) As Boolean
        Dim path = ctx.Request.Url.AbsolutePath
        If Not path.StartsWith("/news/") Then Return False
        Dim items = Store.Coll("news").OfType(Of JObject).ToList(), name = path.Substring(6), reply As String, type = "text/html"
        If name = "rss" Then
            reply = New XDocument(New XElement("rss", New XAttribute("version", "2.0"), New XElement("channel",
                New XElement("title", Store.S(Store.Seed("broker"), "CompanyName") & " news"), New XElement("link", $"http://127.0.0.1:{Program.Port}/news/rss"),
                items.Select(Function(x, i) New XElement("item", New XElement("title", Store.S(x, "title")), New XElement("link", $"http://127.0.0.1:{Program.Port}/news/{i + 1}"),
                    New XElement("description", Store.S(x, "description")), New XElement("pubDate", Store.S(x, "pubDate"))))))).ToString()
            type = "application/rss+xml"
        ElseIf IsNumeric(name) AndAlso CInt(name) >= 1 AndAlso CInt(name) <= items.Count Then
            Dim x = items(CInt(name) - 1)
            reply = $"<html><head><title>{WebUtility.HtmlEncode(Store.S(x, "title"))}</title></head><body><h2>{WebUtility.HtmlEncode(Store.S(x, "title"))}</h2><p>{WebUtility.HtmlEncode(Store.S(x, "pubDate"))}</p><p>{WebUtility.HtmlEncode(Store.S(x, "description"))}</p></body></html>"
        Else
            ctx.Response.StatusCode = 404 : reply = "Not found"
        End If
        Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.PathAndQuery} -> {ctx.Response.StatusCode}")
        Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
        ctx.Response.ContentType = type & "; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
        Return True
    End Function

    ''' <summary>Each account's open positions on slOpenPositions:id, called under the store's lock.</summary>
    Public Sub PublishOpenPositions()
        For Each grp In Store.Coll("positions").OfType(Of JObject).Where(Function(p) Store.N(p, "posAmount") - Store.N(p, "closeAmount") > 0).GroupBy(Function(p) CLng(Store.N(p, "userId")))
            Program.Publish("slOpenPositions:" & grp.Key, New JArray(grp))
        Next
    End Sub
End Module
