Imports Newtonsoft.Json

Public Class LoginResult
    Implements IDisposable
    <JsonProperty("id")>
    Public Property Id() As Long
    <JsonProperty("firstName")>
    Public Property FirstName() As String
    <JsonProperty("lastName")>
    Public Property LastName() As String
    <JsonProperty("userTypeId")>
    Public Property UserTypeId() As General.UsersTypes_Enum
    <JsonProperty("parentId")>
    Public Property ParentId() As Long
    ''' <summary>
    ''' The key is written as "forceChangePW", which differs in casing from the property name.
    ''' </summary>
    <JsonProperty("forceChangePW")>
    Public Property ForceChangePw() As Boolean
    <JsonProperty("canTransferMoney")>
    Public Property CanTransferMoney() As Boolean
    <JsonProperty("canTransferPosition")>
    Public Property CanTransferPosition() As Boolean
    <JsonProperty("enableCashDelivery")>
    Public Property EnableCashDelivery() As Boolean
    <JsonProperty("creditLoanPercentage")>
    Public Property CreditLoanPercentage() As Decimal
    <JsonProperty("demo")>
    Public Property Demo() As Boolean
    <JsonProperty("termsAccepted")>
    Public Property TermsAccepted() As Boolean
    <JsonProperty("redisKey")>
    Public Property RedisKey() As String
    <JsonProperty("userName")>
    Public Property UserName() As String
    ''' <summary>
    ''' Both offsets are Double, so fractional values such as 5.5 keep their fraction.
    ''' </summary>
    <JsonProperty("gmtOffset")>
    Public Property GmtOffset() As Double
    <JsonProperty("serverGmtOffset")>
    Public Property ServerGmtOffset() As Double
    <JsonProperty("token")>
    Public Property Token() As String
    ''' <summary>
    ''' With NullValueHandling.Ignore, a JSON null leaves this list as Nothing on reading, and a
    ''' list that is Nothing is omitted on writing. Callers must check for Nothing before iterating.
    ''' The same holds for the six lists that follow.
    ''' </summary>
    <JsonProperty("clientCurrencyPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientCurrencyPolicyIdNodes() As List(Of Long)
    <JsonProperty("clientGenericPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientGenericPolicyIdNodes() As List(Of Long)
    <JsonProperty("dealerCurrencyPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerCurrencyPolicyIdNodes() As List(Of Long)
    <JsonProperty("dealerGenericPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerGenericPolicyIdNodes() As List(Of Long)
    <JsonProperty("roboDealerPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RoboDealerPolicyIdNodes() As List(Of Long)
    <JsonProperty("accountMirroringPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountMirroringPolicyIdNodes() As List(Of Long)
    <JsonProperty("agentCommissionPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AgentCommissionPolicyIdNodes() As List(Of Long)
    ''' <summary>
    ''' For value types like this Boolean, Ignore matters on reading: a JSON null is skipped and the
    ''' value stays False instead of Json.NET failing. On writing, the value is never null, so it is
    ''' always emitted.
    ''' </summary>
    <JsonProperty("isMultiSession", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsMultiSession() As Boolean
    <JsonProperty("twoFactorAuthenticationEnabled", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TwoFactorAuthenticationEnabled() As Boolean
    ''' <summary>
    ''' A null or missing "userCurrencyId" leaves this at 0.
    ''' </summary>
    <JsonProperty("userCurrencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserCurrencyId() As Long
    ''' <summary>
    ''' The initializer runs when Json.NET constructs the object, so a payload without
    ''' "amountScaleValue" keeps 2. Unlike the properties above, this one has no Ignore setting for
    ''' nulls.
    ''' </summary>
    <JsonProperty("amountScaleValue")>
    Public Property AmountScaleValue() As Int32 = 2

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
