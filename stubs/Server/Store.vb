' Stand-in for the apigateway server: the in-memory store, seeded from seed.json.
Imports Newtonsoft.Json

''' <summary>
''' Load parses seed.json with dates kept as text and floats as decimals. From the Collections table
''' it reads each collection's key field and the names each program field is stored under. It also
''' starts each currency's open, high, low and close at its bid, and each user's userId at its id.
''' Coll creates a missing collection as an empty array in the seed, so callers can add to it in
''' place. G, N and S read a field whatever its case, and null reads as absent. Merge writes a row
''' into a record under those names and merges lists of objects by currencyId or id. Ticks keeps the
''' last 20000 prices of each currency. Under repeats its pass over the users until the set stops
''' growing.
''' </summary>
Public Module Store
    Public ReadOnly Lock As New Object
    Public Seed As JObject
    Private nextId As Long = 1000
    Private ReadOnly tickLog As New Dictionary(Of Long, List(Of KeyValuePair(Of Date, Decimal)))

    ''' <summary>Each collection's key field and the names under which a field sent by the program is stored (a=b+c stores a as b and c).</summary>
    Private ReadOnly Collections As String = "
users id username=userName;isDemo=demo;isLocked=locked;isWhiteLabel=whiteLabel;currenciesPolicyID=currencyPolicyId+currenciesPolicyId;forceChangePassword=forceChangePW;isAllowMultiSession=allowMultiSession;clientsTreeUserIDNodes=clientTreeUserIdNode;dealersTreeUserIDNodes=dealerTreeUserIdNode
currencies id currencyName=name;currencyFeederName=feederName;currencyType=currencyTypeId;parentCurrencyID=parentId;amountUnitsUnitId=amountUnitId
cgp id calculateCloseCommissionType=calculateCloseCommissionTypeId;calculateOpenCommissionType=calculateOpenCommissionTypeId;hedgeCalculationType=hedgeCalculationTypeId;liquidationType=liquidationTypeId;marginCallType=marginCallTypeId
dcp id updateDealerCurrencyPolicyDetailForm=getCurrencyPolicyDetailDTOList
ccp id clientCurrencyPolicyDetailFormList=getCurrencyPolicyDetailDTOList
robo id roboDealerPolicyDetailFormList=updateRoboDealerPolicyDetailReflectionDTO
copier id accountMirroringPolicyDetailFormList=updateAccountMirroringPolicyDetailReflectionDTO
agent id updateAgentCommissionPolicyDetailFormList=updateAgentCommissionPolicyDetailReflectionDTO
units unitId
mails mailId isRead=mailRead+isMailRead
money trxId trxAmount=trxAmount+amount;trxType=trxType+transactionTypeId;trxComment=trxComment+comment;trxDate=trxDate+transactionTime
cash requestId amount=amount+requestAmount;comment=comment+requestComment
loans requestId amount=amount+requestAmount;comment=comment+requestComment
orders orderId price=orderPrice;currencyId=orderCurrencyId;comment=orderComment;entryOrderType=orderType;openPositionTicketId=posTicketID
positions ticketID posOpenCommission=openCommission;posAmount=posAmount+openAmount
closed closeTicketId"

    Private ReadOnly keys As New Dictionary(Of String, String)
    Private ReadOnly aliases As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)

    Public Sub Load(path As String)
        Seed = Parse(IO.File.ReadAllText(path))
        For Each line In Collections.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim f = line.Trim().Split(" "c)
            keys(f(0)) = f(1)
            If f.Length > 2 Then
                For Each a In f(2).Split(";"c)
                    aliases(f(0) & "." & a.Split("="c)(0)) = a.Split("="c)(1).Split("+"c)
                Next
            End If
        Next
        For Each c As JObject In Coll("currencies")
            c("open") = c("bid") : c("high") = c("bid") : c("low") = c("bid") : c("close") = c("bid")
        Next
        For Each u As JObject In Coll("users")
            u("userId") = u("id")
        Next
    End Sub

    Public Function Parse(text As String) As JToken
        If String.IsNullOrWhiteSpace(text) Then Return Nothing
        Using r As New JsonTextReader(New IO.StringReader(text)) With {.DateParseHandling = DateParseHandling.None, .FloatParseHandling = FloatParseHandling.Decimal}
            Return JToken.ReadFrom(r)
        End Using
    End Function

    Public Function Coll(name As String) As JArray
        If Seed(name) Is Nothing Then Seed(name) = New JArray
        Return Seed(name)
    End Function

    Public Function Key(coll As String) As String
        Return If(keys.ContainsKey(coll), keys(coll), "id")
    End Function

    Public Function NewId() As Long
        nextId += 1
        Return nextId
    End Function

    Public Function Find(coll As String, id As Long) As JObject
        Return Store.Coll(coll).OfType(Of JObject).FirstOrDefault(Function(x) N(x, Key(coll)) = id)
    End Function

    ''' <summary>A field read without regard to case, as Json.NET reads the program's models.</summary>
    Public Function G(o As JToken, name As String) As JToken
        Dim t = TryCast(o, JObject)?.GetValue(name, StringComparison.OrdinalIgnoreCase)
        Return If(t Is Nothing OrElse t.Type = JTokenType.Null, Nothing, t)
    End Function

    Public Function N(o As JToken, name As String) As Decimal
        Dim t = G(o, name), d As Decimal
        If t IsNot Nothing Then Decimal.TryParse(t.ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d)
        Return d
    End Function

    Public Function S(o As JToken, name As String) As String
        Return If(G(o, name)?.ToString(), "")
    End Function

    ''' <summary>Writes each field of row into item under its stored names; lists of details are merged by currencyId (or id).</summary>
    Public Sub Merge(item As JObject, row As JObject, coll As String, ParamArray skip As String())
        For Each p In row.Properties()
            If p.Value.Type = JTokenType.Null OrElse skip.Contains(p.Name, StringComparer.OrdinalIgnoreCase) Then Continue For
            Dim names = If(aliases.ContainsKey(coll & "." & p.Name), aliases(coll & "." & p.Name), {p.Name})
            For Each name In names
                Dim old = item.Properties().FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If old IsNot Nothing AndAlso TypeOf old.Value Is JArray AndAlso TypeOf p.Value Is JArray AndAlso p.Value.FirstOrDefault()?.Type = JTokenType.Object Then
                    For Each d As JObject In p.Value
                        Dim k = If(G(d, "currencyId") IsNot Nothing, "currencyId", "id")
                        Dim match = old.Value.OfType(Of JObject).FirstOrDefault(Function(x) S(x, k) = S(d, k))
                        If match Is Nothing Then CType(old.Value, JArray).Add(d.DeepClone()) Else Merge(match, d, "")
                    Next
                Else
                    old?.Remove()
                    item(name) = Whole(p.Value)
                End If
            Next
        Next
    End Sub

    ''' <summary>A copy whose numbers without a fraction (0.0) are integers (0), as a server's integer columns give them back.</summary>
    Private Function Whole(v As JToken) As JToken
        Dim c = v.DeepClone()
        For Each f In c.SelectTokens("..*").Concat({c}).OfType(Of JValue).Where(Function(x) x.Type = JTokenType.Float AndAlso CDec(x) = Decimal.Truncate(CDec(x))).ToList()
            f.Value = CLng(CDec(f))
        Next
        Return c
    End Function

    Public Sub Ticks(currencyId As Long, time As Date, price As Decimal)
        If Not tickLog.ContainsKey(currencyId) Then tickLog(currencyId) = New List(Of KeyValuePair(Of Date, Decimal))
        tickLog(currencyId).Add(New KeyValuePair(Of Date, Decimal)(time, price))
        If tickLog(currencyId).Count > 20000 Then tickLog(currencyId).RemoveAt(0)
    End Sub

    Public Function TicksOf(currencyId As Long) As List(Of KeyValuePair(Of Date, Decimal))
        Return If(tickLog.ContainsKey(currencyId), tickLog(currencyId), New List(Of KeyValuePair(Of Date, Decimal)))
    End Function

    ''' <summary>The user and every account under it in the tree, with the account trees (clientTreeUserIdNode) that a dealer sees.</summary>
    Public Function Under(userId As Long) As HashSet(Of Long)
        Dim r As New HashSet(Of Long) From {userId}
        Dim grew = True
        Do While grew
            grew = False
            For Each u As JObject In Coll("users")
                If r.Contains(CLng(N(u, "parentId"))) AndAlso r.Add(CLng(N(u, "id"))) Then grew = True
                If r.Contains(CLng(N(u, "id"))) Then
                    For Each a In If(G(u, "clientTreeUserIdNode"), New JArray)
                        If r.Add(CLng(a)) Then grew = True
                    Next
                End If
            Next
        Loop
        Return r
    End Function
End Module
