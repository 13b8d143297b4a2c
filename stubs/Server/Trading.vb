' Stand-in for the apigateway server: the jobs that need more than storing a record (sessions, positions, money, figures, charts).
Imports CyteTro.Store

''' <summary>
''' Run sends each request's Act to the work beyond storing a record: sessions and passwords, money
''' bookings, and positions opened, closed, hedged, edited or transferred. It also covers pending
''' orders held by a robo dealer policy, settlements, account figures and candles, and Hook adds the
''' side effects of the generic add, set and delete. Changes go into the seed collections, mostly
''' with a History line and a transactions-log entry, and are published through Api.Reflect and
''' Program.Publish. Fin recomputes balance, credit, floating result and margin on every call. Watch
''' and HandleDue run from each price tick, and failures are raised as Fail, with the batch handlers
''' returning the failed rows and their messages.
''' </summary>
Public Module Trading

    Public Function Run(q As ApiRequest) As JToken
        Select Case q.Act
            Case "login" : Return Login(q)
            Case "logout"
                ' The session's own record (its redisKey) goes out: only the program of that session takes it as its end.
                Api.Reflect(New ApiRequest With {.Coll = "users"}, New JObject(Sessions(q.Token)) From {{"userType", q.User("userType")}}, "9:10")
                Sessions.Remove(q.Token)
                Return Nothing
            Case "live" : Return New JArray(Sessions.Values.Select(Function(x) x.DeepClone()))
            Case "kick"
                For Each id In Api.IdsOf(q, q.Body).SelectMany(Function(x) If(q.Ids.Count > 0, Store.Under(x).ToList(), New List(Of Long) From {x}))
                    For Each k In Sessions.Where(Function(x) x.Value.Value(Of Long)("userId") = id AndAlso x.Key <> q.Token).Select(Function(x) x.Key).ToList()
                        Sessions.Remove(k)
                        Api.Reflect(q, Item("users", id))
                    Next
                Next
                Return If(q.Shape = "r", Nothing, New JArray)
            Case "profile" : Return q.User.DeepClone()
            Case "profileset"
                If S(q.Body, "newPassword") <> "" Then
                    If S(q.Body, "oldPassword") <> S(q.User, "password") Then Throw New Fail("Old password is incorrect.")
                    q.User("password") = S(q.Body, "newPassword")
                End If
                Store.Merge(q.User, q.Body, "users", "newPassword", "oldPassword", "confirmPassword", "newSecondPassword", "oldSecondPassword", "confirmSecondPassword", "newInvestorPassword", "oldInvestorPassword", "confirmInvestorPassword")
                Api.Reflect(q, q.User)
                Return Nothing
            Case "terms" : q.User("termsAccepted") = True : Return Nothing
            Case "twofa"
                q.User("secretCode") = New Random().Next(100000, 999999).ToString()
                q.User("pending2FA") = q.Query("twoFactorAuthenticationEnabled")
                ' Turning it off needs no code: only turning it on waits for the enabled2FA check.
                If S(q.User, "pending2FA").ToLower() = "false" Then q.User("twoFactorAuthenticationEnabled") = False
                Return New JObject From {{"secretCode", q.User("secretCode")}, {"qrCodeImage", ""}}
            Case "twofaok"
                If q.Query("code") <> S(q.User, "secretCode") Then Throw New Fail("Invalid code.")
                q.User("twoFactorAuthenticationEnabled") = S(q.User, "pending2FA").ToLower() = "true"
                Return Nothing
            Case "forgot"
                ' The token that the reset asks for, issued to the user of the e-mail address (a server mails it there).
                Dim u = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) S(x, "email").ToLower() = If(q.Query("email"), "").ToLower())
                If u Is Nothing Then Throw New Fail("User not found.", 404)
                u("resetToken") = New Random().Next(100000, 999999).ToString()
                Return Nothing
            Case "pwreset"
                Dim u = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) S(x, "userName").ToLower() = S(q.Body, "username").ToLower())
                If u Is Nothing Then Throw New Fail("User not found.", 404)
                If S(u, "resetToken") = "" OrElse S(u, "resetToken") <> S(q.Body, "token") Then Throw New Fail("Invalid token.")
                u("password") = S(q.Body, "password") : u.Remove("resetToken")
                Return Nothing
            Case "verify"
                ' The token the sign-up issued to the user of the e-mail address (a server mails it there).
                Dim u = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) S(x, "email").ToLower() = S(q.Body, "email").ToLower())
                If u Is Nothing Then Throw New Fail("User not found.", 404)
                If S(u, "verifyToken") = "" OrElse S(u, "verifyToken") <> S(q.Body, "token") Then Throw New Fail("Invalid token.")
                u.Remove("verifyToken")
                Return Nothing
            Case "mail"
                Dim last As JObject = Nothing
                For Each name In If(G(q.Body, "usernames"), New JArray).Select(Function(x) x.ToString())
                    Dim u = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) S(x, "userName").ToLower() = name.ToLower())
                    If u Is Nothing Then Throw New Fail($"User {name} not found.", 404)
                    last = Api.Add(New ApiRequest With {.Coll = q.Coll, .Shape = "r", .User = q.User, .Opt = New Dictionary(Of String, String) From {{"t", "60"}}}, New List(Of JObject) From {
                        New JObject(DirectCast(q.Body, JObject)) From {{"toUserId", u("id")}, {"userId", u("id")}, {"senderUsername", q.User("userName")}, {"mailDate", Now.ToString("s")}, {"mailRead", False}}})
                Next
                Return last
            Case "announce" : Return Api.Add(q, Api.Rows(q.Body))
            Case "money" : Return New JArray(Api.Rows(q.Body).Select(Function(r) Book(q, CLng(N(r, "userId")), CInt(N(r, "trxType")), N(r, "trxAmount"), S(r, "trxComment"))).Where(Function(x) x IsNot Nothing))
            Case "transfer"
                Dim from = Item("users", CLng(N(q.Body, "senderUserId")))
                Dim [to] = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) N(x, "accountId") = N(q.Body, "receiverAccountId"))
                If [to] Is Nothing Then Throw New Fail("Receiver account not found.", 404)
                If S(from, "secondPassword") <> "" AndAlso S(from, "secondPassword") <> S(q.Body, "secondPassword") Then Throw New Fail("Second password is incorrect.")
                Dim credit = N(q.Body, "transferType") = 2, amount = N(q.Body, "trxAmount")
                If amount > If(credit, Fin(from)("credit"), Fin(from)("balance")) Then Throw New Fail("Not enough money.")
                Book(q, from("id"), If(credit, 4, 2), amount, S(q.Body, "trxComment"))
                Book(q, [to]("id"), If(credit, 3, 1), amount, S(q.Body, "trxComment"))
                Return Nothing
            Case "pending"
                ' An account's orders are all of its orders. The dealer's: a handling mode asked for (5: the Chatting panel's) gives its
                ' orders, none (the Pending Robo Orders panel's) the others, as the program's reflections part them.
                Dim f = If(q.Users.Count > 0, Store.Under(q.Users(0)), Nothing), mode = If(q.Query("handlingModeType"), "")
                Dim keep As Func(Of JToken, Boolean) = Function(x) G(x, "handledDate") Is Nothing AndAlso If(f IsNot Nothing, f.Contains(CLng(N(x, "userId"))), If(mode = "", S(x, "handlingModeType") <> "5", S(x, "handlingModeType") = mode))
                Return New JObject From {{"pendingOpenPositions", New JArray(Coll("pendOpen").Where(keep))}, {"pendingClosePositions", New JArray(Coll("pendClose").Where(keep))}}
            Case "handle"
                Dim res As New JArray
                For Each a In Api.Rows(q.Body)
                    Dim open = N(a, "type") = 1, o = Store.Find(If(open, "pendOpen", "pendClose"), CLng(N(a, "pendingPositionId")))
                    Try
                        If o Is Nothing OrElse G(o, "handledDate") IsNot Nothing Then Throw New Fail("No such pending order.", 404)
                        Handled(q, If(open, "pendOpen", "pendClose"), o, S(a, "accept").ToLower() = "true", If(N(a, "reQuote") > 0, N(a, "reQuote"), N(o, If(open, "requestedPrice", "requestedClosePrice"))))
                    Catch fl As Fail
                        res.Add(New JObject From {{"pendingPositionId", a("pendingPositionId")}, {"type", a("type")}, {"accept", a("accept")}, {"message", fl.Message}})
                    End Try
                Next
                Return res
            Case "histvis"
                Dim from = DateOf(q.Query("fromDate"), Date.MinValue), [to] = DateOf(q.Query("toDate"), Date.MaxValue)
                For Each h As JObject In Coll("history").Where(Function(x) N(x, "userId") = q.Users(0) AndAlso DateOf(S(x, "dateTime"), Now) >= from AndAlso DateOf(S(x, "dateTime"), Now) <= [to])
                    h("hidden") = q.Query("visible").ToLower() <> "true"
                Next
                Return Nothing
            Case "opensum"
                Return New JArray(Open(q.Users).Select(Function(p) New JObject From {{"posTypeId", p("posType")}, {"posOpenAmount", Left(p)}, {"posPrice", p("posPrice")},
                    {"openCommission", p("openCommission")}, {"posCurrencyId", p("posCurrencyId")}, {"openForId", p("userId")}}))
            Case "closesum"
                Return New JArray(Mine(q, "closed").Where(Function(c) Api.InRange(q, c)).Select(Function(c) New JObject From {{"posTypeId", c("posType")}, {"closeAmount", c("closeAmount")}, {"posPrice", c("openPrice")},
                    {"closePrice", c("closePrice")}, {"closeCommission", c("closeCommission")}, {"posCurrencyId", c("currencyId")}, {"closeForId", c("userId")}, {"closeProfit", c("closeProfit")}, {"closeRefCurrencyPrice", c("closeRefCurrencyPrice")}}))
            Case "openpos" : Return New JArray(Open(q.Users).Where(Function(p) Api.InRange(q, p) AndAlso Api.Picked(q, p)).Select(Function(p) p.DeepClone()))
            Case "open" : Return OpenPositions(q)
            Case "settle" : Return Settle(q)
            Case "close", "hedge"
                Dim res As New JArray
                For Each r In Api.Rows(q.Body)
                    Try
                        If q.Act = "hedge" Then
                            Dim a = Item("positions", CLng(N(r, "openTicketID1"))), b = Item("positions", CLng(N(r, "openTicketID2")))
                            If N(a, "posType") = N(b, "posType") OrElse N(a, "posCurrencyId") <> N(b, "posCurrencyId") Then Throw New Fail("Positions are not a hedge.")
                            ' Both closes go out as one row, each field once a ticket (closeAmountTicketId1, ...), as the program reads a close by hedge.
                            Dim row As New JObject From {{"userId", a("userId")}, {"currencyId", a("posCurrencyId")}, {"userCurrencyBidPrice", 1}}
                            Dim closes = {Close(q, a, N(r, "closeAmount"), N(b, "posPrice"), S(r, "closeComment"), False), Close(q, b, N(r, "closeAmount"), N(b, "posPrice"), S(r, "closeComment"), False)}
                            For i = 1 To 2
                                Dim x = closes(i - 1), k = CStr(i)
                                row("openTicketId" & k) = x("openTicketId") : row("posType" & k) = x("posType") : row("openPrice" & k) = x("openPrice")
                                row("openPositionCreatedDate" & k) = x("openDate") : row("closeTicketId" & k) = x("closeTicketId")
                                For Each f In {"closeDate", "closeAmount", "closePrice", "refCurrencyClosePrice", "closeComment", "closeCommission", "closeProfit"}
                                    row(f & "TicketId" & k) = x(f)
                                Next
                            Next
                            Api.Reflect(q, row)
                        ElseIf q.O("t") = "42" AndAlso Robo(Item("positions", CLng(N(r, "openTicketID")))) IsNot Nothing Then
                            Dim p = Item("positions", CLng(N(r, "openTicketID"))), c = Item("currencies", CLng(N(p, "posCurrencyId"))), amount = If(N(r, "closeAmount") > 0, N(r, "closeAmount"), Left(p))
                            If amount > Left(p) Then Throw New Fail($"Close amount is more than the open amount of position {p("ticketID")}.")
                            Dim price = If(N(r, "clientPrice") > 0, N(r, "clientPrice"), If(N(p, "posType") = 1, N(c, "bid"), N(c, "ask")))
                            Pend("pendClose", New JObject From {{"userId", p("userId")}, {"currencyId", c("id")}, {"currencyName", c("name")}, {"closeAmount", amount}, {"closeComment", S(r, "closeComment")},
                                {"openPositionId", p("ticketID")}, {"marketOrderTypeId", p("posType")}, {"requestedClosePrice", price}, {"openPositionPrice", p("posPrice")}, {"closeProfit", Profit(p, price, amount)},
                                {"closeCommission", 0}, {"closeRefCurrencyPrice", RefPrice(c, N(p, "posType"))}}, "104", Robo(p))
                            res.Add(New JObject From {{"openTicketID", r("openTicketID")}, {"closeAmount", amount}, {"message", "Your deal has been placed"}})
                        Else
                            Close(q, Item("positions", CLng(N(r, "openTicketID"))), N(r, "closeAmount"), N(r, "closePrice"), S(r, "closeComment"), , N(r, "closeCommission"), N(r, "refCurrencyClosePrice"))
                        End If
                    Catch f As Fail
                        res.Add(New JObject From {{"openTicketID", r("openTicketID")}, {"ticketID", If(r("openTicketID1"), r("openTicketID"))}, {"closeAmount", r("closeAmount")}, {"message", f.Message}})
                    End Try
                Next
                Return res
            Case "delclosed"
                For Each id In Api.IdsOf(q, q.Body)
                    Dim c = Item("closed", id), p = Item("positions", CLng(N(c, "openTicketId")))
                    c.Remove()
                    MoveClosed(p, -N(c, "closeAmount"))
                    HistoryLine(2, N(c, "closeTicketId"))?.Remove()
                    Log(q, c, 3, 2, N(c, "closeAmount"), N(c, "closePrice"))
                    Api.Reflect(q, c)
                Next
                Return New JArray
            Case "posset"
                Dim p = Item("positions", CLng(N(q.Body, "ticketId"))), was = p.DeepClone()
                Store.Merge(p, q.Body, "positions", "ticketId")
                Dim h = HistoryLine(1, N(p, "ticketID"))
                If h IsNot Nothing Then h("amount") = p("posAmount") : h("openAmount") = p("posAmount") : h("openPrice") = p("posPrice") : h("comment") = p("posComment") : h("type") = If(N(p, "posType") = 2, "Sell", "Buy") : h("currencyId") = p("posCurrencyId") : h("openPositionCreatedDate") = p("posDate") : h("dateTime") = p("posDate")
                Log(q, p, 2, 1, Left(p), N(p, "posPrice"))
                Dim r As New JObject From {{"ticketId", p("ticketID")}, {"posCurrencyId", p("posCurrencyId")}, {"userId", p("userId")}}
                For Each f In {"PosDate=posDate", "PosAmount=posAmount", "PosPrice=posPrice", "PosType=posType", "PosComment=posComment", "PosOpenCommission=openCommission"}.Select(Function(x) x.Split("="c))
                    r("old" & f(0)) = was(f(1)) : r("new" & f(0)) = p(f(1))
                Next
                Api.Reflect(q, r)
                Return p
            Case "closeset"
                ' The fields left unchanged come as null and keep their value; the deal, the close line of the history and the profit (and so the balance) follow.
                Dim c = Item("closed", CLng(N(q.Body, "closeTicketId"))), was = c.DeepClone(), p = Item("positions", CLng(N(c, "openTicketId")))
                Store.Merge(c, q.Body, "closed", "closeTicketId")
                MoveClosed(p, N(c, "closeAmount") - N(was, "closeAmount"))
                c("closeProfit") = Profit(p, N(c, "closePrice"), N(c, "closeAmount"), N(c, "refCurrencyClosePrice")) : c("posAmount") = Left(p)
                Dim h = HistoryLine(2, N(c, "closeTicketId"))
                If h IsNot Nothing Then h("amount") = c("closeAmount") : h("closeAmount") = c("closeAmount") : h("closePrice") = c("closePrice") : h("closeProfit") = c("closeProfit") : h("comment") = c("closeComment") : h("dateTime") = c("closeDate")
                Log(q, c, 2, 2, N(c, "closeAmount"), N(c, "closePrice"))
                Dim r As New JObject From {{"openTicketId", c("openTicketId")}, {"closeTicketId", c("closeTicketId")}, {"userId", c("userId")}, {"currencyId", c("currencyId")}, {"posType", c("posType")}, {"openPrice", c("openPrice")}}
                For Each f In {"CloseDate=closeDate", "CloseAmount=closeAmount", "ClosePrice=closePrice", "RefCurrencyClosePrice=refCurrencyClosePrice", "CloseComment=closeComment", "CloseCommission=closeCommission", "CloseProfit=closeProfit"}.Select(Function(x) x.Split("="c))
                    r("old" & f(0)) = was(f(1)) : r("new" & f(0)) = c(f(1))
                Next
                Api.Reflect(q, r)
                Return c
            Case "transpos"
                For Each r In Api.Rows(q.Body)
                    Dim p = Item("positions", CLng(N(r, "ticketId"))), [to] = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) N(x, "accountId") = N(r, "receiverAccountId"))
                    If [to] Is Nothing Then Throw New Fail("Receiver account not found.", 404)
                    Dim amount = If(N(r, "trxAmount") > 0, N(r, "trxAmount"), Left(p))
                    Close(New ApiRequest With {.User = q.User, .Coll = q.Coll, .Opt = New Dictionary(Of String, String) From {{"t", "38"}}}, p, amount, N(p, "posPrice"), S(r, "trxComment"))
                    OpenPositions(New ApiRequest With {.User = q.User, .Coll = q.Coll, .Opt = New Dictionary(Of String, String) From {{"t", "35"}}, .Body = New JArray(New JObject From {{"userId", [to]("id")},
                        {"posCurrencyId", p("posCurrencyId")}, {"posType", p("posType")}, {"posAmount", amount}, {"posPrice", p("posPrice")}, {"posComment", S(r, "trxComment")}})})
                Next
                Return New JArray
            Case "fin" : Return Fin(Item("users", q.Users(0)))
            Case "fsreport" : Return New JArray(Clients(Api.Nums(q.Query("userIds"))).Select(Function(u) Fin(u)))
            Case "fshist" : Return New JArray(Clients(q.Users).Select(Function(u) New JObject(Fin(u)) From {{"id", u("id")}, {"createdDate", Now.ToString("s")}, {"totalPnL", Fin(u)("currentPL")}}).Where(Function(x) Api.InRange(q, x)))
            Case "margin" : Return New JArray(Clients(Api.Nums(q.Query("userIds"))).Select(Function(u) Fin(u)).Where(AddressOf InMarginCall))
            Case "reset"
                ' A reset for a money settlement (tag true) leaves the balance for the program to settle as withdrawal or deposit.
                For Each id In Api.Nums(q.Query("userIds"))
                    Dim f = Fin(Item("users", id))
                    If N(f, "balance") <> 0 AndAlso q.Query("tag").ToLower() <> "true" Then Book(q, id, 5, -N(f, "balance"), "Financial standings reset")
                Next
                ' The reset is a job behind the reply: its finish goes out once the reply has reached the program.
                Dim finished As New JObject From {{"token", q.Token}, {"tag", q.Query("tag")}}
                Threading.Tasks.Task.Delay(500).ContinueWith(Sub(t) Api.Reflect(q, finished, , q.User("id")))
                Return Nothing
            Case "chart" : Return Chart(q)
            Case "checkout" : Return Checkout(q)
        End Select
        Throw New Fail("Not served: " & q.Act, 501)
    End Function

    Private Function Login(q As ApiRequest) As JToken
        Dim u = Coll("users").OfType(Of JObject).FirstOrDefault(Function(x) S(x, "userName").ToLower() = S(q.Body, "userName").ToLower())
        If u Is Nothing OrElse S(u, "password") <> S(q.Body, "password") Then Throw New Fail("Invalid username or password", 401)
        If u.Value(Of Boolean?)("locked") = True Then Throw New Fail("Your account is locked", 401)
        If u.Value(Of Boolean?)("twoFactorAuthenticationEnabled") = True AndAlso q.Query("code") Is Nothing Then Throw New Fail("Required OTP verification.", 401)
        If q.Query("code") IsNot Nothing AndAlso q.Query("code") <> S(u, "secretCode") Then Throw New Fail("Invalid code.", 401)
        Dim token = Guid.NewGuid().ToString("N")
        Dim live As New JObject From {{"userId", u("id")}, {"loginTime", Now.ToString("s")}, {"ipAddress", "127.0.0.1"}, {"deviceType", S(q.Body, "deviceType")}, {"redisKey", "session:" & token}}
        Sessions(token) = live
        Coll("logins").Add(New JObject From {{"id", NewId()}, {"userID", u("id")}, {"loginDate", Now.ToString("s")}, {"userIP", "127.0.0.1"}, {"deviceType", live("deviceType")}})
        Api.Reflect(New ApiRequest With {.Coll = "users"}, New JObject(live) From {{"userType", u("userType")}}, "7:8")
        Dim r = New JObject(u) From {{"token", token}, {"userTypeId", u("userType")}, {"redisKey", live("redisKey")}, {"gmtOffset", 0}, {"serverGmtOffset", 0}, {"amountScaleValue", 2}, {"isMultiSession", u("allowMultiSession")}}
        For Each p In {"clientCurrency=ccp", "clientGeneric=cgp", "dealerCurrency=dcp", "dealerGeneric=dgp", "roboDealer=robo", "accountMirroring=copier", "agentCommission=agent"}
            r(p.Split("="c)(0) & "PolicyIdNodes") = New JArray(Coll(p.Split("="c)(1)).Select(Function(x) x("id")))
        Next
        r.Remove("password")
        Return r
    End Function

    ''' <summary>Work done beside the generic add, set and delete of a record.</summary>
    Public Sub Hook(q As ApiRequest, x As JObject, row As JObject)
        Select Case q.Coll & "." & q.Act
            Case "users.add"
                x("userId") = x("id")
                If N(x, "accountId") <= 0 Then x("accountId") = 100000 + CLng(N(x, "id"))
                If G(x, "userType") Is Nothing Then x("userType") = 1
                If G(x, "genericPolicyId") Is Nothing Then x("genericPolicyId") = Coll(If(N(x, "userType") > 2, "dgp", "cgp")).First()("id")
                If G(x, "currencyPolicyId") Is Nothing Then x("currencyPolicyId") = Coll(If(N(x, "userType") > 2, "dcp", "ccp")).First()("id")
                If N(x, "parentId") = 0 Then x("parentId") = If(q.User?("id"), Seed("broker")("DemoParentUserID"))
                If q.O("pub") <> "" Then x("verifyToken") = New Random().Next(100000, 999999).ToString()
                Dim dealer = Store.Find("users", CLng(N(x, "parentId")))
                If N(x, "userType") <= 2 AndAlso N(dealer, "userType") >= 3 Then
                    x("parentId") = x("id")
                    dealer("clientTreeUserIdNode") = New JArray(If(G(dealer, "clientTreeUserIdNode"), New JArray).Concat({x("id")}))
                End If
            Case "dcp.add", "ccp.add", "robo.add", "copier.add", "agent.add"
                Dim model = If(Store.Find(q.Coll, CLng(N(row, "defaultPolicyId"))), Coll(q.Coll).OfType(Of JObject).FirstOrDefault())
                Dim details = model?.Properties().FirstOrDefault(Function(p) TypeOf p.Value Is JArray)
                If details IsNot Nothing AndAlso Not x.Properties().Any(Function(p) TypeOf p.Value Is JArray) Then x(details.Name) = details.Value.DeepClone()
            Case "orders.add"
                Dim p = Store.Find("positions", CLng(N(x, "posTicketID")))
                If p IsNot Nothing Then x("userId") = p("userId") : x("orderCurrencyId") = p("posCurrencyId") : x("buySell") = p("posType")
                x("orderDate") = Now.ToString("s") : x("orderIsHit") = False : x("orderID") = x("orderId") : x("orderMakerUserID") = x("createdBy")
                OrderHistory(x)
            Case "orders.set" : OrderHistory(x)
            Case "orders.del" : x("orderHitDate") = Now.ToString("s") : OrderHistory(x, "Canceled")
            Case "alerts.add", "falerts.add" : If G(x, "enable") Is Nothing Then x("enable") = True
            Case "cash.add", "loans.add" : x("requestDate") = Now.ToString("s")
            Case "positions.del" : HistoryLine(1, N(x, "ticketID"))?.Remove() : Log(q, x, 3, 1, Left(x), N(x, "posPrice"))
            Case "money.set", "money.del"
                Dim h = HistoryLine(3, N(x, "trxId"))
                If h Is Nothing Then Return
                x("trxPrevousAmount") = h("amount")
                If q.Act = "del" Then h.Remove() : Return
                h("amount") = x("trxAmount") : h("comment") = x("trxComment") : h("type") = TrxName(x)
        End Select
        ' The transactions log of an entry order (kind 3), an SL/TP order (4), a cash request (6) and a credit loan (7).
        If {"orders", "cash", "loans"}.Contains(q.Coll) Then Log(q, x, Array.IndexOf({"add", "set", "del"}, q.Act) + 1, If(q.Coll = "cash", 6, If(q.Coll = "loans", 7, If(G(x, "posTicketID") IsNot Nothing, 4, 3))),
            N(x, If(q.Coll = "orders", "orderAmount", "amount")), N(x, "orderPrice"))
    End Sub

    ''' <summary>One money transaction: 1 deposit, 2 withdrawal, 3 credit in, 4 credit out, 5 adjustment. Returns Nothing when booked.</summary>
    Public Function Book(q As ApiRequest, userId As Long, type As Integer, amount As Decimal, comment As String) As JObject
        Try
            Dim u = Item("users", userId)
            If amount = 0 OrElse type < 1 OrElse type > 5 Then Throw New Fail("Invalid amount or type.")
            Dim f = Fin(u)
            If (type = 2 AndAlso amount > N(f, "balance")) OrElse (type = 4 AndAlso amount > N(f, "credit")) Then Throw New Fail("Not enough money")
            Dim t As New JObject From {{"trxId", NewId()}, {"userId", userId}, {"trxType", type}, {"trxAmount", amount}, {"trxComment", comment}, {"trxDate", Now.ToString("s")}, {"userCurrencyBidPrice", 1}, {"trxPrevousAmount", 0}}
            t("id") = t("trxId") : t("amount") = amount : t("transactionTypeId") = type : t("comment") = comment : t("transactionTime") = t("trxDate")
            Coll("money").Add(t)
            History(t, 3, userId, amount, 0, comment)
            Log(q, t, 1, 5, amount, 0)
            Api.Reflect(New ApiRequest With {.Coll = "money"}, t, "11")
            Return Nothing
        Catch f As Fail
            Return New JObject From {{"userId", userId}, {"trxAmount", amount}, {"trxType", type}, {"message", f.Message}}
        End Try
    End Function

    Private Function OpenPositions(q As ApiRequest) As JToken
        Dim manual = q.O("t") = "35", res As New JArray
        For Each r In Api.Rows(q.Body)
            Dim msg = "Your deal has been placed"
            Try
                Dim u = Item("users", CLng(N(r, "userId"))), c = Item("currencies", CLng(N(r, "posCurrencyId")))
                Dim amount = N(r, "posAmount"), type = CInt(N(r, "posType"))
                If amount <= 0 OrElse (type <> 1 AndAlso type <> 2) Then Throw New Fail("Invalid amount or position type.")
                If N(u, "userType") > 2 Then Throw New Fail("Positions are taken for clients only.")
                Dim handling = If(manual, Nothing, Robo(New JObject From {{"userId", u("id")}, {"posCurrencyId", c("id")}}))
                If handling IsNot Nothing Then
                    Pend("pendOpen", New JObject From {{"userId", u("id")}, {"currencyId", c("id")}, {"currencyName", c("name")}, {"amount", amount}, {"closedAmount", 0}, {"marketOrderTypeId", type},
                        {"requestedPrice", If(N(r, "clientPrice") > 0, N(r, "clientPrice"), If(type = 1, N(c, "ask"), N(c, "bid")))}, {"comment", S(r, "posComment")}, {"openCommission", 0}}, "104", handling)
                    res.Add(New JObject From {{"userId", r("userId")}, {"posCurrencyId", r("posCurrencyId")}, {"posAmount", r("posAmount")}, {"posType", r("posType")}, {"message", msg}})
                    Continue For
                End If
                Dim price = If(manual AndAlso N(r, "posPrice") > 0, N(r, "posPrice"), If(type = 1, N(c, "ask"), N(c, "bid")))
                Dim p As New JObject From {{"ticketID", NewId()}, {"userId", u("id")}, {"posCurrencyId", c("id")}, {"posType", type}, {"posAmount", amount}, {"openAmount", amount},
                    {"posClosedAmount", 0}, {"closeAmount", 0}, {"posPrice", price}, {"posDate", If(manual AndAlso S(r, "posDate") <> "", S(r, "posDate"), Now.ToString("s"))},
                    {"posComment", S(r, "posComment")}, {"openCommission", Math.Max(0, N(r, "posOpenCommission"))}, {"refCurrencyPrice", RefPrice(c, type)}, {"userCurrencyBidPrice", 1},
                    {"currencyName", c("name")}, {"contractSize", c("contractSize")}, {"directCalculation", c("directCalculation")}, {"methodType", If(manual, "Manual", "Market")}}
                Coll("positions").Add(p)
                History(p, 1, u("id"), amount, price, S(r, "posComment"))
                Log(q, p, 1, 1, amount, price)
                Api.Reflect(q, p)
                If N(r, "orderSLPrice") > 0 OrElse N(r, "orderTPPrice") > 0 Then
                    Api.Add(New ApiRequest With {.Coll = "orders", .Act = "add", .User = q.User, .Opt = New Dictionary(Of String, String) From {{"t", "50"}, {"s", "orderType:5"}}},
                            New List(Of JObject) From {New JObject From {{"posTicketID", p("ticketID")}, {"orderAmount", amount}, {"orderSLPrice", G(r, "orderSLPrice")}, {"orderTPPrice", G(r, "orderTPPrice")}}})
                End If
                If manual Then Continue For
            Catch f As Fail
                msg = f.Message
            End Try
            res.Add(New JObject From {{"userId", r("userId")}, {"posCurrencyId", r("posCurrencyId")}, {"posAmount", r("posAmount")}, {"posType", r("posType")}, {"message", msg}})
        Next
        Return res
    End Function

    ''' <summary>
    ''' The market handling that the robo dealer policy of a position's (or an order's) client gives its currency when it holds the
    ''' client's market orders: Time Acceptance (marketHandlingModeType 2) and Tick Acceptance (3) for marketHandlingValue seconds or
    ''' ticks, Manual (5) until the dealer handles them; else Nothing.
    ''' </summary>
    Private Function Robo(p As JObject) As JObject
        Dim policy = Store.Find("robo", CLng(N(Item("users", CLng(N(p, "userId"))), "roboDealerPolicyId")))
        Return policy?("updateRoboDealerPolicyDetailReflectionDTO")?.OfType(Of JObject).FirstOrDefault(Function(d) N(d, "currencyId") = N(p, "posCurrencyId") AndAlso {2D, 3D, 5D}.Contains(N(d, "marketHandlingModeType")))
    End Function

    ''' <summary>
    ''' A pending order handled: accepted, its deal opens (or closes) at the price. Either way it stays with its outcome, which the
    ''' market order history reports show, and is published as handled (105).
    ''' </summary>
    Private Sub Handled(q As ApiRequest, name As String, o As JObject, accept As Boolean, price As Decimal)
        If accept AndAlso name = "pendOpen" Then
            Dim r = OpenPositions(New ApiRequest With {.User = q.User, .Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "35"}}, .Body = New JArray(New JObject From {
                {"userId", o("userId")}, {"posCurrencyId", o("currencyId")}, {"posType", o("marketOrderTypeId")}, {"posAmount", N(o, "amount") - N(o, "closedAmount")}, {"posPrice", price}, {"posComment", o("comment")}})})
            If r.Any() Then Throw New Fail(S(r(0), "message"))
            o("acceptedOpenPositionId") = Coll("positions").Last()("ticketID") : o("acceptedPrice") = price : o("managedAmount") = N(o, "amount") - N(o, "closedAmount")
        ElseIf accept Then
            Close(New ApiRequest With {.User = q.User, .Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "42"}}}, Item("positions", CLng(N(o, "openPositionId"))), N(o, "closeAmount"), price, S(o, "closeComment"))
            o("acceptedClosedPositionId") = Coll("closed").Last()("closeTicketId") : o("acceptedClosePrice") = price
        End If
        o("handledDate") = Now.ToString("s")
        If accept Then o("acceptedCreatedDate") = o("handledDate")
        Pend(name, o, "105")
    End Sub

    ''' <summary>
    ''' Each price tick: the orders that Time Acceptance or Tick Acceptance holds are filled at the market once they have waited
    ''' their handling value (seconds since the request, or ticks); one that can't be filled is rejected.
    ''' </summary>
    Public Sub HandleDue()
        For Each name In {"pendOpen", "pendClose"}
            For Each o As JObject In Coll(name).Where(Function(x) G(x, "handledDate") Is Nothing AndAlso {2D, 3D}.Contains(N(x, "handlingModeType"))).ToList()
                o("ticks") = N(o, "ticks") + 1
                If If(N(o, "handlingModeType") = 2, (Now - DateOf(S(o, "requestedCreatedDate"), Now)).TotalSeconds, N(o, "ticks")) < N(o, "handlingValue") Then Continue For
                ' An open buy (or the close of a sell) takes the ask, the others the bid.
                Dim c = Item("currencies", CLng(N(o, "currencyId"))), atAsk = (N(o, "marketOrderTypeId") = 1) = (name = "pendOpen")
                Try
                    Handled(New ApiRequest, name, o, True, N(c, If(atAsk, "ask", "bid")))
                Catch f As Fail
                    Handled(New ApiRequest, name, o, False, 0)
                End Try
            Next
        Next
    End Sub

    ''' <summary>
    ''' A pending order (pendOpen or pendClose), published as the program's handlers read it: a new one (token 104) is stored
    ''' with its policy's handling; a handled one (105) is published again, so that the program drops it from its panel.
    ''' </summary>
    Private Sub Pend(name As String, o As JObject, token As String, Optional robo As JObject = Nothing)
        If robo IsNot Nothing Then
            o("id") = NewId() : o("requestedCreatedDate") = Now.ToString("s") : o("ipAddress") = "127.0.0.1" : o("methodType") = "Market" : o("roboDealerParameterType") = 1
            o("handlingModeType") = robo("marketHandlingModeType") : o("handlingValue") = robo("marketHandlingValue") : o("handlingMarkup") = robo("marketHandlingMarkup")
            ' The commission that the client's currency policy takes on the open (or the close) of this currency.
            Dim d = Store.Find("ccp", CLng(N(Item("users", CLng(N(o, "userId"))), "currencyPolicyId")))?("getCurrencyPolicyDetailDTOList")?.FirstOrDefault(Function(x) N(x, "currencyId") = N(o, "currencyId"))
            o("policyCommissionType") = CLng(N(d, If(name = "pendOpen", "openCommissionTypeId", "closedCommissionTypeId"))) : o("policyCommissionValue") = N(d, If(name = "pendOpen", "openCommissionValue", "closedCommissionValue"))
            Coll(name).Add(o)
        End If
        Api.Reflect(New ApiRequest With {.Coll = name, .Opt = New Dictionary(Of String, String) From {{"t", token}}},
                    New JObject From {{"userId", o("userId")}, {If(name = "pendOpen", "pendingOpenPositions", "pendingClosePositions"), New JArray(o.DeepClone())}})
    End Sub

    ''' <summary>
    ''' A settlement (processType 1 full, 2 expiry, 3 money, 4 positions) of the clients under the users named, step by step as the Reports panel's
    ''' local settlement goes: the deals that the currencies, type and dates pick closed at market as settlement (or as expiry), opened again at
    ''' their close price, and each client's balance (or assets: the balance with the floating result) settled by a withdrawal or a deposit.
    ''' Published as the program's handlers read it: the progress of each step (which holds back the summaries), each close, open and money
    ''' transaction as the manual ones are, then the completion.
    ''' </summary>
    Private Function Settle(q As ApiRequest) As JToken
        Dim kind = CInt(N(q.Body, "processType")), ids = G(q.Body, "userIds"), currencies = Api.Nums(G(q.Body, "currencyIds"))
        Dim from = DateOf(S(q.Body, "fromDate"), Date.MinValue), [to] = DateOf(S(q.Body, "toDate"), Date.MaxValue)
        Dim users = Api.Nums(ids).SelectMany(Function(i) Store.Under(i)).Distinct().Select(Function(i) Item("users", i)).
            Where(Function(u) N(u, "userType") = 1 AndAlso (S(q.Body, "withDemo").ToLower() = "true" OrElse S(u, "demo").ToLower() <> "true")).ToList()
        Dim deals = Coll("positions").OfType(Of JObject).Where(Function(p) Left(p) > 0 AndAlso users.Any(Function(u) N(u, "id") = N(p, "userId")) AndAlso
            (currencies.Count = 0 OrElse currencies.Contains(CLng(N(p, "posCurrencyId")))) AndAlso (N(q.Body, "posType") = 0 OrElse N(q.Body, "posType") = N(p, "posType")) AndAlso
            DateOf(S(p, "posDate"), Now) >= from AndAlso DateOf(S(p, "posDate"), Now) <= [to]).ToList()
        Dim progress = Sub(phase As String, index As Integer, size As Integer) Api.Reflect(q, New JObject From {{"token", "Bearer " & q.Token}, {"userIds", ids}, {"phase", phase}, {"currentIndex", index}, {"totalSize", size}}, "108", q.User("id"))
        Dim settled As New List(Of JObject)
        For i = 0 To If(kind = 3, -1, deals.Count - 1)
            Dim p = deals(i), c = Item("currencies", CLng(N(p, "posCurrencyId"))), comment = S(p, "posComment")
            comment = If(comment.Contains("Settlement Open - "), comment.Replace("Settlement Open - ", ""), comment.Replace("Settlement Open", ""))
            settled.Add(New JObject From {{"userId", p("userId")}, {"posCurrencyId", p("posCurrencyId")}, {"posType", p("posType")}, {"posAmount", Left(p)},
                {"posPrice", If(N(p, "posType") = 1, N(c, "bid"), N(c, "ask"))}, {"posComment", "Settlement Open" & If(comment = "", "", " - " & comment)}})
            progress("CLOSE_POSITION", i + 1, deals.Count)
            Close(New ApiRequest With {.User = q.User, .Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "38"}}}, p, Left(p), N(settled(i), "posPrice"),
                  If(kind = 2, "Expiry Manual Close", "Settlement Close") & If(comment = "", "", " - " & comment))
        Next
        For i = 0 To If(kind = 1 OrElse kind = 4, settled.Count - 1, -1)
            progress("REOPEN_POSITION", i + 1, settled.Count)
            OpenPositions(New ApiRequest With {.User = q.User, .Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "35"}}, .Body = New JArray(settled(i))})
        Next
        Dim base = If(N(q.Body, "settlementType") = 2, "Assets", "Balance")
        For i = 0 To If(kind = 1 OrElse kind = 3, users.Count - 1, -1)
            Dim f = Fin(users(i)), amount = N(f, "balance") + If(base = "Assets", N(f, "currentPL"), 0)
            progress("MONEY_SETTLEMENT", i + 1, users.Count)
            If amount <> 0 Then Book(New ApiRequest With {.User = q.User, .Coll = "money", .Opt = New Dictionary(Of String, String) From {{"t", "11"}}}, CLng(N(users(i), "id")),
                If(amount > 0, 2, 1), Math.Abs(amount), $"{base} Base Money Settlement ({If(amount > 0, "Withdrawal", "Deposit")})")
        Next
        Api.Reflect(q, New JObject From {{"token", "Bearer " & q.Token}, {"userIds", ids}}, affected:=q.User("id"))
        Return Nothing
    End Function

    ''' <summary>Closes the amount of a deal at the price (the market's when 0): its close line and log; the close is published unless publish is False. Returns the close.</summary>
    Private Function Close(q As ApiRequest, p As JObject, amount As Decimal, price As Decimal, comment As String, Optional publish As Boolean = True, Optional commission As Decimal = 0, Optional ref As Decimal = 0) As JObject
        If amount <= 0 Then amount = Left(p)
        If amount > Left(p) Then Throw New Fail($"Close amount is more than the open amount of position {p("ticketID")}.")
        Dim cur = Item("currencies", CLng(N(p, "posCurrencyId")))
        If price <= 0 Then price = If(N(p, "posType") = 1, N(cur, "bid"), N(cur, "ask"))
        If ref <= 0 Then ref = RefPrice(cur, N(p, "posType"))
        MoveClosed(p, amount)
        Dim c As New JObject From {{"closeTicketId", NewId()}, {"openTicketId", p("ticketID")}, {"userId", p("userId")}, {"currencyId", p("posCurrencyId")}, {"posCurrencyID", p("posCurrencyId")},
            {"currencyName", cur("name")}, {"posType", p("posType")}, {"openPrice", p("posPrice")}, {"closePrice", price}, {"closeAmount", amount}, {"openPosAmount", p("posAmount")}, {"posAmount", Left(p)},
            {"closeProfit", Profit(p, price, amount, ref)}, {"closeCommission", Math.Max(0, commission)}, {"openCommission", p("openCommission")}, {"closeDate", Now.ToString("s")}, {"openDate", p("posDate")},
            {"openPositionCreatedDate", p("posDate")}, {"closeComment", comment}, {"refCurrencyClosePrice", ref}, {"closeRefCurrencyPrice", ref}, {"userCurrencyBidPrice", 1}}
        c("ticketID") = c("closeTicketId")
        Coll("closed").Add(c)
        History(c, 2, p("userId"), amount, price, comment)
        Log(q, c, 1, 2, amount, price)
        If publish Then Api.Reflect(q, c)
        Return c
    End Function

    ''' <summary>An eSouq order of the logged client, stored line by line: the charges (premium, making and delivery, with VAT on them) and, paid from the free margin (1),
    ''' the goods (the item's currency at the ask, times its weight) are taken from the balance; paid from open positions (2), the goods come out of the client's open
    ''' buy deals of that currency, closed at their own price. A line that can't be paid comes back with its message.</summary>
    Private Function Checkout(q As ApiRequest) As JToken
        Dim res As New JArray
        For Each r In Api.Rows(q.Body)
            Try
                Dim it = Item("items", CLng(N(r, "itemId"))), c = Item("currencies", CLng(N(it, "currencyId"))), count = Math.Max(1, N(r, "count")), weight = N(it, "itemWeight") * count
                If Not Api.Nums(G(it, "availableBranchesId")).Contains(CLng(N(r, "branchId"))) Then Throw New Fail("is not available in this branch")
                Dim charges = (N(it, "itemPremium") + N(it, "itemMakingCharges") + N(it, "itemDeliveryCharges")) * (1 + N(it, "itemVAT") / 100) * count
                Dim goods = If(N(r, "paymentType") = 2, 0, N(c, "ask") * weight)
                Dim deals = Open(New List(Of Long) From {CLng(N(q.User, "id"))}).Where(Function(p) N(p, "posCurrencyId") = N(c, "id") AndAlso N(p, "posType") = 1).ToList()
                If N(r, "paymentType") = 2 AndAlso deals.Sum(Function(p) Left(p)) < weight Then Throw New Fail("Insufficient opened deals")
                If goods + charges > N(Fin(q.User), "freeMargin") Then Throw New Fail("Not enough money")
                Dim failed = If(goods + charges > 0, Book(q, CLng(N(q.User, "id")), 2, goods + charges, $"eSouq {S(it, "itemName")} x{count}"), Nothing)
                If failed IsNot Nothing Then Throw New Fail(S(failed, "message"))
                For Each p In If(N(r, "paymentType") = 2, deals, New List(Of JObject))
                    Dim part = Math.Min(Left(p), weight)
                    If part > 0 Then Close(New ApiRequest With {.User = q.User, .Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "38"}}}, p, part, N(p, "posPrice"), "eSouq delivery")
                    weight -= part
                Next
                Coll("checkouts").Add(New JObject(r) From {{"id", NewId()}, {"userId", q.User("id")}, {"amount", goods + charges}, {"createdDate", Now.ToString("s")}})
            Catch f As Fail
                res.Add(New JObject From {{"itemId", r("itemId")}, {"branchId", r("branchId")}, {"count", r("count")}, {"message", f.Message}})
            End Try
        Next
        Return res
    End Function

    Private Function Left(p As JObject) As Decimal
        Return N(p, "posAmount") - N(p, "closeAmount")
    End Function

    ''' <summary>The profit in the account's currency: in the quote currency, converted at the reference price (the current one when 0), as the program converts.</summary>
    Private Function Profit(p As JObject, price As Decimal, amount As Decimal, Optional ref As Decimal = 0) As Decimal
        Dim c = Item("currencies", CLng(N(p, "posCurrencyId")))
        Return Math.Round((price - N(p, "posPrice")) * amount * Math.Max(1, N(p, "contractSize")) * If(N(p, "posType") = 1, 1, -1) * Rate(c, If(ref > 0, ref, RefPrice(c, N(p, "posType")))), 2)
    End Function

    ''' <summary>The price of the currency's reference currency for a buy (its bid) or a sell (its ask); 1 when that is the super root currency (1).</summary>
    Private Function RefPrice(c As JObject, type As Decimal) As Decimal
        If N(c, "referenceCurrencyId") <= 1 Then Return 1
        Dim r = Item("currencies", CLng(N(c, "referenceCurrencyId")))
        Return If(type = 1, N(r, "bid"), N(r, "ask"))
    End Function

    ''' <summary>What an amount in the currency's quote currency is multiplied by at the reference price: the price itself when its reference is direct, else its inverse.</summary>
    Private Function Rate(c As JObject, ref As Decimal) As Decimal
        Return If(ref = 0, 0, If(S(c, "refDirectCalculation").ToLower() = "false", 1 / ref, ref))
    End Function

    Private Function Open(users As List(Of Long)) As IEnumerable(Of JObject)
        Dim under = users.SelectMany(Function(u) Store.Under(u)).ToList()
        Return Coll("positions").OfType(Of JObject).Where(Function(p) Left(p) > 0 AndAlso under.Contains(CLng(N(p, "userId")))).ToList()
    End Function

    Private Function Mine(q As ApiRequest, name As String) As IEnumerable(Of JObject)
        Dim under = q.Users.SelectMany(Function(u) Store.Under(u)).ToList()
        Return Coll(name).OfType(Of JObject).Where(Function(x) under.Contains(CLng(N(x, "userId")))).ToList()
    End Function

    Private Function Clients(ids As List(Of Long)) As IEnumerable(Of JObject)
        Dim under = ids.SelectMany(Function(i) Store.Under(i)).ToList()
        Return Coll("users").OfType(Of JObject).Where(Function(u) N(u, "userType") <= 2 AndAlso (ids.Count = 0 OrElse under.Contains(CLng(N(u, "id"))))).ToList()
    End Function

    ''' <summary>Balance and credit from the money booked and the profits closed; the floating result at the current prices.</summary>
    Public Function Fin(u As JObject) As JObject
        Dim id = CLng(N(u, "id"))
        Dim balance, credit, closed, pl As Decimal
        For Each t In Coll("money").Where(Function(x) N(x, "userId") = id)
            Dim a = N(t, "trxAmount")
            Select Case CInt(N(t, "trxType"))
                Case 1, 5 : balance += a
                Case 2 : balance -= a
                Case 3 : credit += a
                Case 4 : credit -= a
            End Select
        Next
        closed = Coll("closed").Where(Function(x) N(x, "userId") = id).Sum(Function(x) N(x, "closeProfit"))
        Dim details = Store.Find("ccp", CLng(N(u, "currencyPolicyId")))?("getCurrencyPolicyDetailDTOList"), margin As Decimal
        For Each p As JObject In Coll("positions").Where(Function(x) N(x, "userId") = id AndAlso Left(x) > 0)
            Dim c = Item("currencies", CLng(N(p, "posCurrencyId")))
            pl += Profit(p, If(N(p, "posType") = 1, N(c, "bid"), N(c, "ask")), Left(p))
            Dim d = details?.FirstOrDefault(Function(x) N(x, "currencyId") = N(c, "id"))
            margin += If(N(d, "requiredMarginTypeId") = 2, Left(p) * N(p, "posPrice") * Math.Max(1, N(p, "contractSize")) * N(d, "requiredMargin") / 100 * Rate(c, If(N(p, "refCurrencyPrice") = 0, 1, N(p, "refCurrencyPrice"))), Left(p) * N(d, "requiredMargin"))
        Next
        Dim policy = Store.Find("cgp", CLng(N(u, "genericPolicyId"))), equity = balance + closed + credit + pl
        Return New JObject From {{"userId", id}, {"accountId", u("accountId")}, {"clientTelePass", u("telephonePass")}, {"liquidationType", If(policy?("liquidationTypeId"), 1)},
            {"liquidationPoint", If(policy?("liquidationPoint"), 0)}, {"marginCallType", If(policy?("marginCallTypeId"), 2)}, {"marginCallValue", If(policy?("marginCallValue"), 0)}, {"marginCallTime", If(marginCalls.ContainsKey(id), marginCalls(id), JValue.CreateNull())}, {"ignoreLiquidation", If(u("ignoreLiquidation"), False)}, {"autoLiquidation", If(policy?("autoLiquidation"), False)},
            {"liquidated", False}, {"balance", balance + closed}, {"currentPL", pl}, {"credit", credit}, {"equity", equity}, {"usedMargin", margin}, {"freeMargin", equity - margin}, {"marginLevel", If(margin = 0, 0, Math.Round(equity / margin * 100, 2))},
            {"clientCurrencyPolicyId", u("currencyPolicyId")}, {"clientGenericPolicyId", u("genericPolicyId")}, {"totalOpenCommission", 0}, {"totalCloseCommission", 0}, {"totalCloseProfit", closed}}
    End Function

    ''' <summary>An account with margin in use whose equity (margin call type 1) or margin level (2) is below its margin call value.</summary>
    Private Function InMarginCall(f As JObject) As Boolean
        Return N(f, "usedMargin") > 0 AndAlso N(f, If(N(f, "marginCallType") = 1, "equity", "marginLevel")) < N(f, "marginCallValue")
    End Function

    ''' <summary>The time each account in a margin call entered it.</summary>
    Private ReadOnly marginCalls As New Dictionary(Of Long, JToken)

    ''' <summary>
    ''' What the prices just published set off: price alerts reached (disabled once hit) and frequent alerts due (every their minutes), entry orders
    ''' whose price is reached (filled as a market deal with their SL/TP), deals at their SL or TP (closed at the market), margin calls entered and left.
    ''' </summary>
    Public Sub Watch()
        Dim reflect = Sub(coll As String, token As String, x As JObject) Api.Reflect(New ApiRequest With {.Coll = coll, .Opt = New Dictionary(Of String, String) From {{"t", token}}}, x)
        For Each a In Coll("alerts").OfType(Of JObject).Concat(Coll("falerts").OfType(Of JObject)).Where(Function(x) S(x, "enable").ToLower() <> "false").ToList()
            Dim c = Store.Find("currencies", CLng(N(a, "currencyId"))), price = N(c, If(N(a, "symbolType") = 2, "ask", "bid"))
            If If(G(a, "frequency") IsNot Nothing, Now < DateOf(If(G(a, "hitDate"), a("createdDate")).ToString(), Now).AddMinutes(N(a, "frequency")), c Is Nothing OrElse If(N(a, "alertConditionType") = 2, price > N(a, "price"), price < N(a, "price"))) Then Continue For
            If G(a, "frequency") Is Nothing Then a("enable") = False
            a("hitDate") = Now.ToString("s")
            reflect("alerts", "82", a)
        Next
        For Each o In Coll("orders").OfType(Of JObject).ToList()
            Dim p = Store.Find("positions", CLng(N(o, "posTicketID"))), type = CInt(N(o, "orderType"))
            Dim c = Store.Find("currencies", CLng(If(p Is Nothing, N(o, "orderCurrencyId"), N(p, "posCurrencyId"))))
            If c Is Nothing OrElse type < 1 OrElse type > 5 OrElse (type = 5 AndAlso (p Is Nothing OrElse Left(p) <= 0)) Then Continue For
            ' An entry order buys at the ask (1 buy limit, 2 buy stop) or sells at the bid (3 sell limit, 4 sell stop); SL/TP (5) closes a buy at the bid, a sell at the ask.
            Dim buy = If(type = 5, N(p, "posType") = 2, type <= 2), price = N(c, If(buy, "ask", "bid")), sl = N(o, "orderSLPrice"), tp = N(o, "orderTPPrice")
            Dim hit = If(type = 5, (sl > 0 AndAlso If(buy, price >= sl, price <= sl)) OrElse (tp > 0 AndAlso If(buy, price <= tp, price >= tp)),
                         If(type = 1 OrElse type = 4, price <= N(o, "orderPrice"), price >= N(o, "orderPrice")))
            If Not hit Then Continue For
            o.Remove()
            o("orderIsHit") = True : o("orderHitDate") = Now.ToString("s") : o("orderHitPrice") = price : o("orderPosTicketId") = o("posTicketID")
            reflect("orders", If(type = 5, "52", "49"), o)
            If type = 5 Then
                Close(New ApiRequest With {.Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "42"}}}, p, Math.Min(N(o, "orderAmount"), Left(p)), price, S(o, "orderComment"))
            Else
                OpenPositions(New ApiRequest With {.Coll = "positions", .Opt = New Dictionary(Of String, String) From {{"t", "41"}}, .Body = New JArray(New JObject From {{"userId", o("userId")}, {"posCurrencyId", c("id")},
                    {"posType", If(buy, 1, 2)}, {"posAmount", o("orderAmount")}, {"posComment", S(o, "orderComment")}, {"orderSLPrice", o("orderSLPrice")}, {"orderTPPrice", o("orderTPPrice")}})})
            End If
            OrderHistory(o, "Filled")
            reflect("orders", If(type = 5, "58", "57"), o)
        Next
        For Each u In Clients(New List(Of Long))
            Dim id = CLng(N(u, "id")), inCall = InMarginCall(Fin(u))
            If inCall = marginCalls.ContainsKey(id) Then Continue For
            If inCall Then marginCalls(id) = Now.ToString("s") Else marginCalls.Remove(id)
            Api.Reflect(New ApiRequest With {.Coll = "users", .Opt = New Dictionary(Of String, String) From {{"t", If(inCall, "92", "93")}}}, Fin(u), affected:=id)
        Next
    End Sub

    Private Sub History(x As JObject, type As Integer, userId As JToken, amount As Decimal, price As Decimal, comment As String)
        ' A row carries its record's own id (ticket, close ticket or transaction) and type, as the program updates and deletes it by them.
        Coll("history").Add(New JObject From {{"id", If(x("trxId"), If(x("closeTicketId"), x("ticketID")))}, {"userId", userId}, {"historyType", type},
            {"type", If(type = 3, TrxName(x), If(N(x, "posType") = 2, "Sell", "Buy"))}, {"dateTime", If(x("trxDate"), Now.ToString("s"))},
            {"amount", amount}, {"openAmount", x("posAmount")}, {"closeAmount", x("closeAmount")}, {"openPositionId", x("openTicketId")}, {"openPositionCreatedDate", If(x("posDate"), x("openDate"))},
            {"closeTicketId", x("closeTicketId")}, {"currencyId", If(x("posCurrencyId"), x("currencyId"))}, {"currencyName", x("currencyName")}, {"openPrice", If(x("openPrice"), x("posPrice"))},
            {"closePrice", x("closePrice")}, {"closeProfit", x("closeProfit")}, {"refCurrencyPrice", If(x("closeRefCurrencyPrice"), If(x("refCurrencyPrice"), 1))}, {"userCurrencyBidPrice", 1}, {"comment", comment}, {"commission", If(x("closeCommission"), 0)}, {"method", x("methodType")}})
    End Sub

    ''' <summary>The History line of the type (1 open, 2 close, 3 money, 4 entry order, 5 SL/TP) under its record's id, or Nothing.</summary>
    Private Function HistoryLine(type As Integer, id As Decimal) As JObject
        Return Coll("history").OfType(Of JObject).FirstOrDefault(Function(h) N(h, "historyType") = type AndAlso N(h, "id") = id)
    End Function

    ''' <summary>Moves the amount closed of a deal, and its open line's in History, as the History panel's Positions mode reads it.</summary>
    Private Sub MoveClosed(p As JObject, by As Decimal)
        p("closeAmount") = N(p, "closeAmount") + by : p("posClosedAmount") = p("closeAmount")
        Dim line = HistoryLine(1, N(p, "ticketID"))
        If line IsNot Nothing Then line("closeAmount") = p("closeAmount")
    End Sub

    ''' <summary>
    ''' The History line of an entry order (historyType 4) or an SL/TP order (5), one for each order under its id, written from the
    ''' order as it is placed or changed. A state (Canceled, Filled) is added to the order's comment and the line's, as the History
    ''' panel's Orders mode reads them.
    ''' </summary>
    Public Sub OrderHistory(o As JObject, Optional state As String = "")
        Dim type = If(G(o, "posTicketID") IsNot Nothing, 5, 4), h = HistoryLine(type, N(o, "orderId"))
        If h Is Nothing Then
            h = New JObject From {{"id", o("orderId")}, {"historyType", type}, {"dateTime", If(o("orderDate"), Now.ToString("s"))}, {"refCurrencyPrice", 1}, {"userCurrencyBidPrice", 1}, {"commission", 0}}
            Coll("history").Add(h)
        End If
        If state <> "" Then o("orderComment") = Trim(S(o, "orderComment") & " " & state)
        h("userId") = o("userId") : h("currencyId") = o("orderCurrencyId") : h("amount") = o("orderAmount") : h("openPrice") = o("orderPrice") : h("openPositionId") = o("posTicketID")
        h("orderSLPrice") = o("orderSLPrice") : h("orderTPPrice") = o("orderTPPrice") : h("orderHitDate") = o("orderHitDate") : h("comment") = S(o, "orderComment")
        h("type") = If(type = 5, "SL/TP", CStr(Choose(CInt(N(o, "orderType")), "Buy Limit", "Buy Stop", "Sell Limit", "Sell Stop")))
    End Sub

    Private Function TrxName(t As JObject) As String
        Return CStr(Choose(CInt(N(t, "trxType")), "Deposit", "Withdrawal", "CreditIn", "CreditOut", "Adjustment"))
    End Function

    ''' <summary>The transactions log (published on its channel): action 1 new, 2 update, 3 delete; kind 1 new position, 2 close, 3 entry order, 4 SL/TP, 5 money, 6 cash request, 7 credit loan.</summary>
    Private Sub Log(q As ApiRequest, x As JObject, action As Integer, kind As Integer, amount As Decimal, price As Decimal)
        Dim e As New JObject From {{"id", NewId()}, {"ticketOrderId", If(x("closeTicketId"), If(x("ticketID"), If(x("trxId"), x(Key(q.Coll)))))}, {"userId", x("userId")}, {"amount", amount},
            {"trxLogActionTypeId", action}, {"trxLogTransTypeId", kind}, {"trxSubTypeId", If(x("trxType"), If(x("posType"), x("orderType")))}, {"ipAddress", "127.0.0.1"},
            {"comment", If(x("posComment"), If(x("closeComment"), If(x("trxComment"), If(x("orderComment"), x("comment")))))}, {"createdById", If(q.User?("id"), 0)}, {"createdDate", Now.ToString("s")},
            {"price", price}, {"currencyId", If(x("posCurrencyId"), If(x("currencyId"), x("orderCurrencyId")))}, {"currencyName", If(x("currencyName"), Store.Find("currencies", CLng(N(x, "orderCurrencyId")))?("name"))}, {"slPrice", x("orderSLPrice")}, {"tpPrice", x("orderTPPrice")},
            {"closePrice", x("closePrice")}, {"closeProfit", x("closeProfit")}, {"openPositionId", If(x("openTicketId"), x("posTicketID"))}, {"method", If(x("methodType"), "")}}
        Coll("trx").Add(e)
        Program.Publish("transactions_log_reflection", New JObject From {{"FUNCTION_TOKEN", CInt(Val(q.O("t")))}, {"AFFECTED_ID", e("userId")}, {"success", True}, {"data", Api.Clean(e.DeepClone())}})
    End Sub

    Private Function DateOf(text As String, fallback As Date) As Date
        Dim d As Date
        Return If(Date.TryParse(text, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d), d, fallback)
    End Function

    ''' <summary>Candles built from the prices this stand-in has published: period in minutes (type names minute, hour or day).</summary>
    Private Function Chart(q As ApiRequest) As JToken
        Dim minutes = If(IsNumeric(q.Query("period")), CInt(q.Query("period")), 1) * If((q.Query("type") & "").ToLower().StartsWith("h"), 60, If((q.Query("type") & "").ToLower().StartsWith("d"), 1440, 1))
        Dim until = DateOf(q.Query("offsetDate"), Date.MaxValue), limit = If(IsNumeric(q.Query("limit")), CInt(q.Query("limit")), 500)
        Dim candles = Store.TicksOf(q.Ids(0)).Where(Function(t) t.Key <= until).GroupBy(Function(t) t.Key.Date.AddMinutes(Math.Floor(t.Key.TimeOfDay.TotalMinutes / minutes) * minutes)).
            Select(Function(g) New JObject From {{"localDateTime", g.Key.ToString("s")}, {"openPrice", g.First().Value}, {"highPrice", g.Max(Function(t) t.Value)}, {"lowPrice", g.Min(Function(t) t.Value)}, {"closePrice", g.Last().Value}})
        Return New JArray(candles.Reverse().Take(limit).Reverse())
    End Function
End Module
