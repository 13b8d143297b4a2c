' Stand-in for the apigateway server: the paths the services call, one generic handler per kind of job.
Imports System.Collections.Specialized

Public Class ApiRequest
    Public Verb, Act, Coll, Shape, Token As String
    Public Opt As New Dictionary(Of String, String)
    Public Ids As New List(Of Long), Users As New List(Of Long)
    Public Query As NameValueCollection
    Public Body As JToken
    Public User As JObject
    Public Function O(name As String) As String
        Return If(Opt.ContainsKey(name), Opt(name), "")
    End Function
End Class

Public Class Fail
    Inherits Exception
    Public Status As Integer
    Public Sub New(message As String, Optional status As Integer = 400)
        MyBase.New(message)
        Me.Status = status
    End Sub
End Class

Public Module Api
    ' VERB path action collection shape(r: Row, m: MultiRows) options. Path prefixes: A admin, T trading, L login, C chart, F financial standings.
    ' {id}: ids of the collection; {u}: user ids (an account and all under it); *: any segment, kept as the option * (a report's type).
    ' Options: t=reflection token (client:dealer by userType),|c|t channel, by=field holding the ids in the body, to=new parent field,
    ' as=name of the new id in the reply, w=field:value|value (or :!value) filter, s=field:value set on each row, m=money type booked per row, pub=no login needed.
    Private Const Table As String = "
POST L/login login - r pub
POST L/verifyOTP login - r pub
DELETE L/logout logout - r
PUT L/verify/email verify users r pub
POST L/signup add users r t=1 pub
PUT L/resend/verify/email/* ok - r pub
GET A/currencyType list currencyTypes m
POST A/client/generic/policy add cgp r t=23
PUT A/client/generic/policy set cgp r t=24
DELETE A/client/generic/policy/{id}/1 del cgp r t=25 s=userTypeId:1
DELETE A/client/generic/policy/{id}/3 del dgp r t=25 s=userTypeId:3
PUT A/client/generic/policy/override/{id} override users r by=genericPolicyId w=userType:1|2 t=3:4
POST A/dealer/generic/policy add dgp r t=28
PUT A/dealer/generic/policy set dgp r t=29
PUT A/dealer/generic/policy/override/{id} override users r by=genericPolicyId w=userType:3|4 t=3:4
GET A/dealer/policy/1 list cgp m
GET A/dealer/policy/3 list dgp m
GET A/dealer/policy/1/{id} get cgp r
GET A/dealer/policy/3/{id} get dgp r
GET A/currency list currencies m
POST A/currency add currencies r t=30
PUT A/currency set currencies r t=31 by=currencyId
DELETE A/currency del currencies r t=32 by=currencyId
POST A/currency/copy/{id} copy currencies r t=53
PUT A/currency/transfer move currencies r t=33 by=currencyId to=toTarentCurrencyID
GET A/currency/policy/3 list dcp m
GET A/currency/policy/1 list ccp m
GET A/currency/policy/{id}/3 sub dcp m
GET A/currency/policy/{id}/1 sub ccp m
POST A/dealer/currency/policy add dcp r t=26 as=DealerCurrencyPolicyId
PUT A/dealer/currency/policy set dcp r t=27 by=policyIds
PUT A/dealer/currency/policy/transfer move dcp r t=75 by=policyId to=toParentID
PUT A/dealer/currency/policy/override/{id} override users r by=currencyPolicyId w=userType:3|4 t=3:4
POST A/client/currency/policy add ccp r t=20 as=ClientCurrecnyPolicyId
PUT A/client/currency/policy set ccp r t=21 by=policyIds
PUT A/client/currency/policy/transfer move ccp r t=74 by=policyId to=toParentID
PUT A/client/currency/policy/override/{id} override users r by=currencyPolicyId w=userType:1|2 t=3:4
DELETE A/client/currency/policy/{id}/1 del ccp r t=22 s=userTypeId:1
DELETE A/client/currency/policy/{id}/3 del dcp r t=22 s=userTypeId:3
GET A/roboDealerPolicy list robo m
GET A/roboDealerPolicy/{id} sub robo m
POST A/roboDealerPolicy add robo r t=54 as=RoboDealerPolicyId
PUT A/roboDealerPolicy set robo r t=55 by=policyIds
DELETE A/roboDealerPolicy/{id} del robo r t=56
PUT A/roboDealerPolicy/transfer move robo r t=76 by=policyId to=toParentID
PUT A/roboDealerPolicy/override/{id} override users r by=roboDealerPolicyId t=3:4
GET A/accountMirroringPolicy list copier m
GET A/accountMirroringPolicy/{id} sub copier m
POST A/accountMirroringPolicy add copier r t=64 as=AccountMirroringPolicyId
PUT A/accountMirroringPolicy set copier r t=65 by=policyIds
DELETE A/accountMirroringPolicy/{id} del copier r t=66
PUT A/accountMirroringPolicy/transfer move copier r t=77 by=policyId to=toParentID
PUT A/accountMirroringPolicy/override/{id} override users r by=accountMirroringPolicyId t=3:4
GET A/agentCommissionPolicy list agent m
GET A/agentCommissionPolicy/{id} sub agent m
POST A/agentCommissionPolicy add agent r t=67 as=AgentCommissionPolicyId
PUT A/agentCommissionPolicy set agent r t=68 by=policyIds
DELETE A/agentCommissionPolicy/{id} del agent r t=69
PUT A/agentCommissionPolicy/transfer move agent r t=78 by=policyId to=toParentID
PUT A/agentCommissionPolicy/override/{id} override users r by=userAgentCommissionPolicyAccountDTOS t=3:4
GET A/user list users m
GET A/user/get/live/users live - m
GET A/user/profileInfo profile - r
GET A/user/forgotPassword forgot - r pub
GET A/user/{id} get users r
GET A/user/{u}/transactionLogs list trx m
POST A/user add users r t=1:2 as=userId
PUT A/user/updateUsers set users m t=3:4 by=userId
PUT A/user/{id} set users r t=3:4
PUT A/user move users r t=18:19 by=userId to=toParentNodeUserId
PUT A/user/profile profileset users r t=3:4
PUT A/user/acceptTerms terms users r
PUT A/user/update2FA twofa users r
POST A/user/api/v1/enabled2FA twofaok users r
PUT A/user/resetPassword pwreset users r pub
DELETE A/user/delete/users del users m t=5:6
DELETE A/user/disconnect/users kick - m t=14:15
DELETE A/user/disconnect/user/inside/{id} kick - r t=16:17
DELETE A/user/{id} del users r t=5:6
DELETE A/user del users r t=5:6
POST A/announceNote announce notes m t=34
POST A/money/transaction money money m t=11
PUT A/money/transaction/{id} set money r t=12
PUT A/money/transaction transfer money r t=11
DELETE A/money/transaction del money m t=13
POST A/cashDelivery set cash m t=97
PUT A/cashDelivery/accept set cash m t=97 s=status:2 m=2
GET A/cashDelivery/pending/{u} list cash m w=status:1
GET A/creditLoan/pending/{u} list loans m w=status:1
GET A/creditLoan/{u} list loans m
POST A/creditLoan add loans m t=98 s=status:1
PUT A/creditLoan set loans m t=99
DELETE A/creditLoan del loans m t=100
PUT A/creditLoan/accept set loans m t=101 s=status:2 m=3
PUT A/creditLoan/accept/partially set loans m t=103 s=status:4 m=3
PUT A/creditLoan/reject set loans m t=102 s=status:3
GET A/pendingPositions/getAllPendingOrders pending - r
PUT A/pendingPositions/handlePendingOrders handle - m
POST A/email mail mails r t=60
GET A/email list mails m me=toUserId
GET A/email/{id} get mails r
DELETE A/email del mails r t=61 by=mailIds
PUT A/email set mails r t=62 by=mailIds
GET A/publicSettings list settings m
PUT A/publicSettings set settings r t=63
GET A/amountUnit list units m
POST A/amountUnit add units r t=44
PUT A/amountUnit/{id} set units r t=45
DELETE A/amountUnit/{id} del units r t=46
GET A/report/users/details/{u} details users m
GET A/report/money/transaction/{u} list money m
GET A/report/cashRequest/report/{u} list cash m
GET A/report/journal/report/{u} list journal m f=createdById
GET A/report/creditLoan/{u} list loans m
GET A/report/login/history/{u} list logins m
GET A/report/open/history/report/{u}/* list positions m
GET A/report/closed/positions/{u} list closed m
GET A/report/orders/{u}/* list orders m
GET A/report/pending/open/positions/{u} list pendOpen m
GET A/report/pending/closed/positions/{u} list pendClose m
GET A/branch list branches m
POST A/branch add branches r t=83
PUT A/branch set branches m t=85
DELETE A/branch del branches m t=84
GET A/SoukItem list items m
POST A/SoukItem add items r t=86
PUT A/SoukItem set items m t=88
DELETE A/SoukItem del items m t=87
POST A/checkout checkout checkouts m t=11
GET T/report/finance fsreport - m
GET T/user/{u}/history list history m w=hidden:!True
PUT T/user/{u}/history histvis history r
GET T/user/{u}/closedSummary closesum - m
GET T/user/{u}/openedSummary opensum - m
GET T/report/open/positions/{u}/* openpos - m
GET T/trading/{u} openpos - m
GET T/entryOrder/{u} list orders m w=orderType:1|2|3|4
GET T/sltp/{u} list orders m w=orderType:5
GET T/client/trading/getClientPendingOrders/{u} pending - r
POST T/trading/manual/new/market open positions m t=35
POST T/client/trading/new/market open positions m t=41
POST T/trading/manual/close/market close positions m t=38
POST T/client/trading/close/market close positions m t=42
POST T/client/trading/close/market/hedge hedge positions m t=43
DELETE T/trading/deleteCloseMarket delclosed closed m t=40 by=ticketIDs
DELETE T/trading del positions m t=37 by=ticketIDs
PUT T/trading/update/new/market posset positions r t=36
PUT T/trading/update/close/market closeset closed r t=39
PUT T/trading/transfer/position transpos positions m t=36
POST T/entryOrder add orders m t=47
PUT T/entryOrder/{id} set orders r t=48
DELETE T/entryOrder del orders m t=49
POST T/sltp add orders m t=50 s=orderType:5
PUT T/sltp set orders r t=51
DELETE T/sltp del orders m t=52
GET T/userFinancials/{u} fin - r
POST T/userFinancials/resetFinance reset - r t=71
POST T/settlements/settlement settle positions r t=109
GET T/priceAlerts/{u} list alerts m
POST T/priceAlerts add alerts m t=79
PUT T/priceAlerts set alerts m t=80
DELETE T/priceAlerts del alerts m t=81
GET T/frequentAlerts/{u} list falerts m
POST T/frequentAlerts add falerts m t=89
PUT T/frequentAlerts set falerts m t=90
DELETE T/frequentAlerts del falerts m t=91
GET T/cashRequest/{u} list cash m
POST T/cashRequest add cash m t=94 s=status:1
PUT T/cashRequest set cash m t=95
DELETE T/cashRequest del cash m t=96
GET C/chart/chartData/{id} chart - m
GET F/report/fs/history/{u} fshist - m
GET F/report/finance/margin/call margin - m"

    Private ReadOnly Routes As String()() = Table.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim().
        Replace(" A/", " /admin/api/v1/").Replace(" T/", " /trading/api/v1/").Replace(" L/", " /login/api/v1/").Replace(" C/", " /chart/api/v1/").Replace(" F/", " /financialStandings/api/v1/").Split(" "c)).ToArray()
    Public ReadOnly Sessions As New Dictionary(Of String, JObject)

    Public Function Handle(verb As String, path As String, query As NameValueCollection, body As String, token As String, ByRef status As Integer) As JToken
        SyncLock Store.Lock
            Try
                Dim q = Match(verb, path)
                If q Is Nothing Then Throw New Fail("No such path: " & verb & " " & path, 404)
                q.Query = query : q.Body = Store.Parse(body) : q.Token = token
                If Sessions.ContainsKey(token) Then q.User = Store.Find("users", Sessions(token).Value(Of Long)("userId"))
                If q.User Is Nothing AndAlso q.O("pub") = "" Then Throw New Fail("Unauthorized, please login again.", 401)
                Dim data = Clean(Run(q)?.DeepClone())
                Return New JObject From {{"success", True}, {"httpStatus", 200}, {"message", "Done successfully"}, {"timestamp", Now.ToString("s")}, {"data", data}}
            Catch f As Fail
                status = f.Status
                Return New JObject From {{"success", False}, {"httpStatus", f.Status}, {"message", f.Message}, {"timestamp", Now.ToString("s")}}
            End Try
        End SyncLock
    End Function

    Private Function Match(verb As String, path As String) As ApiRequest
        Dim segs = path.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each r In Routes
            Dim rs = r(1).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            If r(0) <> verb OrElse rs.Length <> segs.Length Then Continue For
            Dim q As New ApiRequest With {.Verb = verb, .Act = r(2), .Coll = r(3), .Shape = r(4)}
            Dim ok = True
            For i = 0 To rs.Length - 1
                If rs(i) = "*" Then q.Opt("*") = segs(i) : Continue For
                If rs(i).StartsWith("{") Then
                    If Not Text.RegularExpressions.Regex.IsMatch(segs(i), "^\d+(,\d+)*$") Then ok = False : Exit For
                    If rs(i) = "{id}" Then q.Ids.AddRange(Nums(segs(i))) Else q.Users.AddRange(Nums(segs(i)))
                ElseIf rs(i) <> segs(i) Then
                    ok = False : Exit For
                End If
            Next
            If Not ok Then Continue For
            For Each o In r.Skip(5)
                q.Opt(o.Split("="c)(0)) = If(o.Contains("="), o.Split("="c)(1), "1")
            Next
            Return q
        Next
        Return Nothing
    End Function

    Private Function Run(q As ApiRequest) As JToken
        Select Case q.Act
            Case "list" : Return New JArray(Filter(q, Store.Coll(q.Coll)).Select(Function(x) x.DeepClone()))
            Case "details" : Return New JArray(Filter(q, Store.Coll(q.Coll)).Select(Function(x) New JObject(x) From {{"currenciesPoliciesID", Store.G(x, "currencyPolicyId")}, {"genericPoliciesID", Store.G(x, "genericPolicyId")}, {"openDate", x("createdDate")}}))
            Case "get"
                Dim x = Item(q.Coll, q.Ids.FirstOrDefault()).DeepClone()
                If q.Coll = "users" Then x("currenciesPolicyId") = x("currencyPolicyId")
                If q.Coll = "users" AndAlso Store.N(x, "userType") >= 3 Then x("dealerCurrencyPolicy") = x("currencyPolicyId") : x("dealerGenericPolicy") = x("genericPolicyId")
                Return x
            Case "sub" : Return If(Item(q.Coll, q.Ids.FirstOrDefault()).Properties().FirstOrDefault(Function(p) TypeOf p.Value Is JArray)?.Value.DeepClone(), New JArray)
            Case "add" : Return Add(q, Rows(q.Body))
            Case "set" : Return [Set](q)
            Case "del" : Return Del(q)
            Case "move", "copy", "override" : Return Tree(q)
            Case "ok" : Return Nothing
            Case Else : Return Trading.Run(q)
        End Select
    End Function

    ''' <summary>The rows a body carries: its first list of objects, or the body itself.</summary>
    Public Function Rows(body As JToken) As List(Of JObject)
        If TypeOf body Is JArray Then Return body.OfType(Of JObject).ToList()
        Dim o = TryCast(body, JObject)
        If o Is Nothing Then Return New List(Of JObject)
        Dim list = o.Properties().FirstOrDefault(Function(p) TypeOf p.Value Is JArray AndAlso TypeOf p.Value.FirstOrDefault() Is JObject)
        Return If(list IsNot Nothing, list.Value.OfType(Of JObject).ToList(), New List(Of JObject) From {o})
    End Function

    Public Function Nums(t As JToken) As List(Of Long)
        If t Is Nothing Then Return New List(Of Long)
        If TypeOf t Is JArray Then Return t.SelectMany(Function(x) Nums(x)).ToList()
        Return t.ToString().Split({","c}, StringSplitOptions.RemoveEmptyEntries).Where(Function(x) IsNumeric(x)).Select(Function(x) CLng(x)).ToList()
    End Function

    ''' <summary>The ids a request names: in its path, its query, or its body (the by field, the key, a field ending in ids, the rows' keys).</summary>
    Public Function IdsOf(q As ApiRequest, body As JToken) As List(Of Long)
        Dim r As New List(Of Long)(q.Ids)
        If q.O("by") <> "" AndAlso q.Query(q.O("by")) IsNot Nothing Then r.AddRange(Nums(q.Query(q.O("by"))))
        For Each k In q.Query.AllKeys.Where(Function(x) x IsNot Nothing AndAlso x.EndsWith("Ids", StringComparison.OrdinalIgnoreCase) AndAlso x <> q.O("by"))
            r.AddRange(Nums(q.Query(k)))
        Next
        If r.Count > 0 OrElse body Is Nothing Then Return r
        If TypeOf body Is JArray AndAlso TypeOf body.FirstOrDefault() IsNot JObject Then Return Nums(body)
        For Each name In {q.O("by"), Store.Key(q.Coll)}
            If Store.G(body, name) IsNot Nothing Then Return Nums(Store.G(body, name))
        Next
        Dim ids = CType(body, JObject).Properties().FirstOrDefault(Function(p) p.Name.EndsWith("ids", StringComparison.OrdinalIgnoreCase))
        If ids IsNot Nothing Then Return Nums(ids.Value)
        Dim rs = Rows(body)
        If rs.Count = 1 AndAlso rs(0) Is body Then Return r
        Return rs.SelectMany(Function(x) IdsOf(New ApiRequest With {.Coll = q.Coll, .Opt = q.Opt, .Query = New NameValueCollection}, x)).ToList()
    End Function

    Public Function Item(coll As String, id As Long) As JObject
        Dim x = Store.Find(coll, id)
        If x Is Nothing Then Throw New Fail($"No {coll} record with id {id}.", 404)
        Return x
    End Function

    Private Function Filter(q As ApiRequest, items As JArray) As IEnumerable(Of JObject)
        Dim r = items.OfType(Of JObject)
        If q.Users.Count > 0 Then
            Dim under = q.Users.SelectMany(Function(u) Store.Under(u)).ToList()
            Dim f = If(q.O("f") <> "", q.O("f"), If(q.Coll = "users", "id", "userId"))
            r = r.Where(Function(x) under.Contains(CLng(Store.N(x, f))))
        ElseIf q.Coll = "users" Then
            Dim under = Store.Under(q.User.Value(Of Long)("id"))
            r = r.Where(Function(x) under.Contains(x.Value(Of Long)("id")))
        End If
        If q.O("me") <> "" Then r = r.Where(Function(x) CLng(Store.N(x, q.O("me"))) = q.User.Value(Of Long)("id"))
        If q.O("w") <> "" Then
            Dim f = q.O("w").Split(":"c), neg = f(1).StartsWith("!"), vals = f(1).TrimStart("!"c).Split("|"c)
            r = r.Where(Function(x) vals.Contains(Store.S(x, f(0))) <> neg)
        End If
        ' The reports' filters (the Transactions report's action, type and sub-type; the Journal's action and action type): none or 0 is all.
        Dim picks = {"trxLogActionTypeId", "trxLogTransTypeId", "trxSubTypeId", "journalActionType:journalActionTypeId", "apiNameId"}.Select(Function(p) p.Split(":"c)).Where(Function(p) Val(q.Query?(p(0))) <> 0).ToList()
        r = r.Where(Function(x) picks.All(Function(p) Store.N(x, p.Last()) = Val(q.Query(p(0)))))
        Return r.Where(Function(x) InRange(q, x) AndAlso Picked(q, x)).ToList()
    End Function

    ''' <summary>A report's row of the symbols it asks for (currencyIds; none is all) and of the type in its path (posType, an order's orderType; 0 is all).</summary>
    Public Function Picked(q As ApiRequest, x As JObject) As Boolean
        Dim ids = Nums(q.Query?("currencyIds")), field = {"posCurrencyId", "orderCurrencyId", "currencyId"}.FirstOrDefault(Function(f) Store.G(x, f) IsNot Nothing)
        If ids.Count > 0 AndAlso Not ids.Contains(CLng(Store.N(x, field))) Then Return False
        Return Val(q.O("*")) = 0 OrElse Store.N(x, If(q.Coll = "orders", "orderType", "posType")) = Val(q.O("*"))
    End Function

    ''' <summary>A report's rows between its fromDate and toDate, by the row's own date.</summary>
    Public Function InRange(q As ApiRequest, x As JObject) As Boolean
        Dim field = {"trxDate", "requestDate", "closeDate", "posDate", "orderDate", "loginDate", "dateTime", "createdDate"}.FirstOrDefault(Function(f) Store.G(x, f) IsNot Nothing)
        Dim d, bound As Date
        If q.Query Is Nothing OrElse field Is Nothing OrElse Not Date.TryParse(Store.S(x, field), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return True
        If Date.TryParse(q.Query("fromDate"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, bound) AndAlso d < bound Then Return False
        Return Not (Date.TryParse(q.Query("toDate"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, bound) AndAlso d > bound)
    End Function

    ''' <summary>A change, as the program's reflection handlers read it, on both the dealers' and the clients' channels.</summary>
    Public Sub Reflect(q As ApiRequest, item As JObject, Optional token As String = Nothing, Optional affected As JToken = Nothing)
        token = If(token, q.O("t"))
        If token = "" Then Return
        Dim t = token.Split(":"c)
        affected = If(affected, If(q.Coll <> "users" AndAlso Store.G(item, "userId") IsNot Nothing, Store.G(item, "userId"), If(Store.G(item, Store.Key(q.Coll)), Store.G(item, "userId"))))
        ' A new account is announced to the account it was created under (the creating dealer for a root account), which the program already knows.
        If q.Coll = "users" AndAlso q.Act = "add" Then affected = If(Store.N(item, "parentId") = Store.N(item, "id"), If(q.User?("id"), affected), item("parentId"))
        Dim message As New JObject From {{"FUNCTION_TOKEN", CInt(If(t.Length > 1 AndAlso Store.N(item, "userType") >= 3, t(1), t(0)))}, {"AFFECTED_ID", affected}, {"success", True}, {"timestamp", Now.ToString("s")}, {"data", Clean(item.DeepClone())}}
        Program.Publish("dealers_reflection", message)
        Program.Publish("clients_reflection", message)
    End Sub

    ''' <summary>Drops null fields, which the program's models (Decimal, Long) could not take: a missing field keeps its default.</summary>
    Public Function Clean(t As JToken) As JToken
        If t IsNot Nothing Then
            For Each p In t.SelectTokens("..*").OfType(Of JValue).Where(Function(v) v.Type = JTokenType.Null AndAlso TypeOf v.Parent Is JProperty).Select(Function(v) v.Parent).ToList()
                p.Remove()
            Next
        End If
        Return t
    End Function

    ''' <summary>The journal's action type (apiNameId) of each collection's new, update, delete, copy (or override) and transfer; 0 where it has none, which is not journalled.</summary>
    Private Const ApiNames As String = "units 1 2 3 currencies 4 5 6 7 8 branches 9 10 11 items 13 14 15 notes 16 copier 17 18 19 20 21 agent 22 23 24 25 26 ccp 27 28 29 30 31 " &
        "cgp 32 33 34 35 dcp 36 37 0 38 39 dgp 40 41 0 42 robo 43 44 45 46 47 users 72 73 74 0 76 mails 82 83 84 settings 93 94 95 falerts 97 98 99 alerts 100 101 102"

    Private Sub Journal(q As ApiRequest, action As Integer, item As JObject)
        Dim ids = Text.RegularExpressions.Regex.Match(ApiNames, "\b" & q.Coll & " ([\d ]+)").Groups(1).Value.Split({" "c}, StringSplitOptions.RemoveEmptyEntries), i = If(q.Act = "copy", 3, If(q.Act = "move", 4, action - 1))
        If i >= ids.Length OrElse ids(i) = "0" Then Return
        Store.Coll("journal").Add(New JObject From {{"id", Store.NewId()}, {"createdById", If(q.User?("id"), 0)}, {"createdDate", Now.ToString("s")}, {"apiNameId", CInt(ids(i))}, {"journalActionTypeId", action}, {"ipAddress", "127.0.0.1"}, {"affectedName", q.Coll & " " & Store.S(item, Store.Key(q.Coll))}})
    End Sub

    Private Function Reply(q As ApiRequest, item As JObject) As JToken
        If q.Shape <> "r" Then Return New JArray
        If q.O("as") = "" OrElse item Is Nothing Then Return item
        Dim r = DirectCast(item.DeepClone(), JObject)
        r(q.O("as")) = item(Store.Key(q.Coll))
        Return r
    End Function

    ''' <summary>Stores each row as a new record under a new id, stamped with its creator and date.</summary>
    Public Function Add(q As ApiRequest, rows As List(Of JObject)) As JToken
        Dim last As JObject = Nothing
        For Each row In rows
            Dim x As New JObject From {{Store.Key(q.Coll), Store.NewId()}, {"createdBy", If(q.User?("id"), 0)}, {"createdDate", Now.ToString("s")}}
            Store.Merge(x, row, q.Coll, Store.Key(q.Coll))
            If q.Coll = "cash" OrElse q.Coll = "loans" Then x("requestDate") = x("createdDate")
            Trading.Hook(q, x, row)
            Stamp(q, x)
            Store.Coll(q.Coll).Add(x)
            Journal(q, 1, x)
            Reflect(q, x)
            ' A sign-up's deposit is booked as the new account's opening deposit, as the seeded clients have theirs.
            If q.O("pub") <> "" AndAlso Store.N(x, "deposit") > 0 Then Trading.Book(q, CLng(x("id")), 1, Store.N(x, "deposit"), "Opening deposit")
            last = x
        Next
        Return Reply(q, last)
    End Function

    Private Function [Set](q As ApiRequest) As JToken
        Dim last As JObject = Nothing
        For Each row In If(Store.G(q.Body, q.O("by")) IsNot Nothing, New List(Of JObject) From {q.Body}, Rows(q.Body))
            Dim ids = If(q.Ids.Count > 0, q.Ids, IdsOf(q, row))
            If ids.Count = 0 Then Throw New Fail("No id given.")
            For Each id In ids
                Dim x = Item(q.Coll, id)
                Store.Merge(x, row, q.Coll, q.O("by"), Store.Key(q.Coll))
                Trading.Hook(q, x, row)
                Stamp(q, x)
                Journal(q, 2, x)
                Reflect(q, x)
                last = x
            Next
        Next
        Return Reply(q, last)
    End Function

    Private Sub Stamp(q As ApiRequest, x As JObject)
        ' The field set goes first: a row's later fields may be read against it (an order's ticket against its type).
        If q.O("s") <> "" Then x.Remove(q.O("s").Split(":"c)(0)) : x.AddFirst(New JProperty(q.O("s").Split(":"c)(0), CInt(q.O("s").Split(":"c)(1))))
        If q.O("m") <> "" Then Trading.Book(q, CLng(Store.N(x, "userId")), CInt(q.O("m")), Store.N(x, "amount"), $"{q.Coll} {x(Store.Key(q.Coll))}")
    End Sub

    Private Function Del(q As ApiRequest) As JToken
        Dim ids = IdsOf(q, q.Body)
        If ids.Count = 0 Then Throw New Fail("No id given.")
        Dim failed As New JArray
        For Each id In ids
            Dim x = Store.Find(q.Coll, id)
            If x Is Nothing Then
                If q.Shape = "r" Then Throw New Fail($"No {q.Coll} record with id {id}.", 404)
                failed.Add(New JObject From {{Store.Key(q.Coll), id}, {"userId", id}, {"message", "no such record"}})
                Continue For
            End If
            x.Remove()
            Trading.Hook(q, x, Nothing)
            Journal(q, 3, x)
            Stamp(q, x)
            Reflect(q, x)
        Next
        Return If(q.Shape = "r", Nothing, failed)
    End Function

    ''' <summary>move: a new parent; copy: a record copied under a new id; override: the account's policy given to every account under it.</summary>
    Private Function Tree(q As ApiRequest) As JToken
        Dim x As JObject
        If q.Act = "move" Then
            x = Item(q.Coll, CLng(Store.N(q.Body, q.O("by"))))
            x("parentId") = CLng(Store.N(q.Body, q.O("to")))
        ElseIf q.Act = "copy" Then
            x = Item(q.Coll, q.Ids(0)).DeepClone()
            x(Store.Key(q.Coll)) = Store.NewId()
            x("copiedCurrencyId") = q.Ids(0)
            Store.Coll(q.Coll).Add(x)
            Journal(q, 1, x)
            Reflect(q, x, affected:=q.Ids(0))
            Return Reply(q, x)
        Else
            x = Item("users", q.Ids(0))
            Dim under = Store.Under(q.Ids(0))
            For Each u In Filter(New ApiRequest With {.Coll = "users", .User = q.User, .Opt = New Dictionary(Of String, String) From {{"w", If(q.O("w") = "", "userType:1|2|3|4", q.O("w"))}}}, Store.Coll("users")).Where(Function(y) under.Contains(y.Value(Of Long)("id")) AndAlso y IsNot x)
                u(q.O("by")) = If(x(q.O("by"))?.DeepClone(), JValue.CreateNull())
                Reflect(q, u)
            Next
            Return Reply(q, x)
        End If
        Journal(q, 2, x)
        Reflect(q, If(q.Act = "move", New JObject(x) From {{"newParentId", x("parentId")}}, x))
        Return Reply(q, x)
    End Function
End Module
