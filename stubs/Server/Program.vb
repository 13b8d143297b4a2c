' Stand-in for the apigateway server, the brokers list and the Redis feeds that the program talks to.
' Usage: mono Server.exe [port] [seed.json] [path of CyteTro.exe, whose file version is served as DesktopVersion]
Imports System.Net
Imports StackExchange.Redis

''' <summary>
''' Main reads a numeric argument as the port, one ending in .exe as the file whose version becomes
''' DesktopVersion, and any other as the seed path. It loads the store, connects to Redis even when
''' Redis is down, starts the one-second Tick timer and serves each request on a pool thread. Serve
''' lets Feeds answer news paths and otherwise replies with JSON from /brokers.json or Api.Handle.
''' Tick moves prices and runs the trading checks under Store.Lock, then publishes the quotes.
''' </summary>
Module Program
    Public Port As Integer = 5080
    Private mux As ConnectionMultiplexer
    Private ReadOnly rnd As New Random

    Sub Main(args As String())
        Dim seedPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json"), exe = ""
        For Each a In args
            If IsNumeric(a) Then Port = CInt(a) Else If a.EndsWith(".exe") Then exe = a Else seedPath = a
        Next
        Store.Load(seedPath)
        If exe <> "" Then Store.Seed("broker")("DesktopVersion") = Diagnostics.FileVersionInfo.GetVersionInfo(exe).FileVersion
        Dim b As JObject = Store.Seed("broker")
        Dim options = ConfigurationOptions.Parse(b.Value(Of String)("RedisURL"))
        options.Password = b.Value(Of String)("redisPassword") : options.AbortOnConnectFail = False
        mux = ConnectionMultiplexer.Connect(options)
        Dim ticker As New Threading.Timer(AddressOf Tick, Nothing, 1000, 1000)
        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{Port}/")
        listener.Start()
        Console.WriteLine($"Server stand-in on http://127.0.0.1:{Port}/ (brokers list at /brokers.json), Redis {b("RedisURL")} connected: {mux.IsConnected}")
        Do
            Dim ctx = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(ctx))
        Loop
    End Sub

    Private Sub Serve(ctx As HttpListenerContext)
        Dim status = 200, reply As JToken
        If Feeds.Serve(ctx) Then Return
        Try
            Dim body = New IO.StreamReader(ctx.Request.InputStream).ReadToEnd()
            Dim path = ctx.Request.Url.AbsolutePath
            If path = "/brokers.json" Then
                reply = New JArray(Brokers())
            Else
                Dim auth = If(ctx.Request.Headers("Authorization"), "").Replace("Bearer ", "")
                reply = Api.Handle(ctx.Request.HttpMethod, path.Replace("/apigateway", ""), ctx.Request.QueryString, body, auth, status)
            End If
            Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.PathAndQuery} -> {status}")
        Catch ex As Exception
            status = 500 : reply = New JObject From {{"success", False}, {"httpStatus", 500}, {"message", ex.Message}}
            Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.PathAndQuery} -> {ex}")
        End Try
        Try
            Dim bytes = Text.Encoding.UTF8.GetBytes(reply.ToString(Newtonsoft.Json.Formatting.None))
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "application/json"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Catch ex As Exception
            Console.WriteLine("Reply not sent: " & ex.Message)
        End Try
    End Sub

    ''' <summary>The one broker: this stand-in as the server, the local redis-server, the password encrypted as the program decrypts it.</summary>
    Private Function Brokers() As JObject
        Dim b = DirectCast(Store.Seed("broker").DeepClone(), JObject)
        b("ServerURL") = $"http://127.0.0.1:{Port}/"
        b("RedisPW") = Encryption.encryptString(b.Value(Of String)("redisPassword"))
        b.Remove("redisPassword")
        Return b
    End Function

    Public Sub Publish(channel As String, message As JToken)
        If mux IsNot Nothing AndAlso mux.IsConnected Then mux.GetSubscriber().Publish(RedisChannel.Literal(channel), message.ToString(Newtonsoft.Json.Formatting.None))
    End Sub

    ''' <summary>Moves each symbol's price by a few ticks, keeps the ticks for the charts and publishes the quotes.</summary>
    Private Sub Tick(state As Object)
        Dim quotes As New JArray
        SyncLock Store.Lock
            For Each c As JObject In Store.Coll("currencies").Where(Function(x) x.Value(Of Integer)("currencyTypeId") = 1 AndAlso x.Value(Of Long)("parentId") <> 0)
                Dim pip = CDec(10 ^ -c.Value(Of Integer)("decimalDigits")), bid = c.Value(Of Decimal)("bid"), spread = c.Value(Of Decimal)("ask") - bid
                bid = Math.Max(pip, bid + rnd.Next(-3, 4) * pip)
                c("bid") = bid : c("ask") = bid + spread : c("lastPrice") = bid.ToString(Globalization.CultureInfo.InvariantCulture)
                c("high") = Math.Max(c.Value(Of Decimal)("high"), bid) : c("low") = If(c.Value(Of Decimal)("low") = 0, bid, Math.Min(c.Value(Of Decimal)("low"), bid))
                c("time") = Now.ToString("s")
                Store.Ticks(c.Value(Of Long)("id"), Now, bid)
                quotes.Add(New JObject(From n In {"id", "bid", "ask", "high", "low", "open", "close", "time", "lastPrice"} Select New JProperty(n, c(n))))
            Next
            Trading.Watch()
            Feeds.PublishOpenPositions()
            Trading.HandleDue()
        End SyncLock
        Publish("messageQueue", quotes)
    End Sub
End Module
