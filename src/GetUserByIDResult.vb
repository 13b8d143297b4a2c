' Holds one user record as it is read from or written to JSON with Newtonsoft.Json, and carries no
' logic beyond the property mappings and a dispose flag. Each property is bound to a fixed
' camelCase JSON key by its JsonProperty attribute, so the key, not the property name, decides
' what is matched. Value fields are Nullable and the rest are reference types, so a key that is
' absent or null leaves Nothing rather than 0 or False. The IDisposable members only set a private
' flag, so the first Dispose call marks the object and later calls change nothing.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Xml.Serialization

''' <summary>
''' The JSON keys are the contract for this type, so renaming a property is harmless while changing
''' a key string breaks matching with the JSON on the other side.
''' </summary>
Public Class GetUserByIDResult
    Implements IDisposable
    ''' <summary>
    ''' With NullValueHandling.Ignore, serializing skips any property that is Nothing instead of
    ''' writing null, and an explicit null in incoming JSON is skipped, so the property keeps its
    ''' default of Nothing; every property in this class follows the same rule.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("id", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Id As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("firstName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property FirstName As String

    <Newtonsoft.Json.JsonProperty("lastName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property LastName As String

    <Newtonsoft.Json.JsonProperty("country", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Country As String

    <Newtonsoft.Json.JsonProperty("username", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Username As String

    <Newtonsoft.Json.JsonProperty("password", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Password As String

    <Newtonsoft.Json.JsonProperty("telephonePass", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property TelephonePass As String

    ''' <summary>
    ''' Newtonsoft can fill an enum from a JSON number or from a member name, and being Nullable it
    ''' stays Nothing when the key is missing.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("tradingType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property TradingType As Nullable(Of CyteTro.General.TradingType_Enum)

    <Newtonsoft.Json.JsonProperty("userCurrencyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property UserCurrencyId As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("locked", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Locked As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("ignoreLiquidation", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property IgnoreLiquidation As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("forceChangePW", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ForceChangePw As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("allowMultiSession", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AllowMultiSession As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("demo", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Demo As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("dealerCurrencyPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property DealerCurrencyPolicy As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("dealerGenericPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property DealerGenericPolicy As Nullable(Of Int64)

    ''' <summary>
    ''' A missing or null key leaves this list Nothing, not empty, so code that loops over it or
    ''' over the other List properties must check for Nothing first; an empty JSON array gives an
    ''' empty list instead.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("dealerTreeUserIdNode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property DealerTreeUserIdNode As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("clientTreeUserIdNode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ClientTreeUserIdNode As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("clientCurrencyPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ClientCurrencyPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("clientGenericPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ClientGenericPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("dealerCurrencyPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property DealerCurrencyPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("dealerGenericPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property DealerGenericPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("roboDealerPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property RoboDealerPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("accountMirroringPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AccountMirroringPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("agentCommissionPolicyIdNodes", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property agentCommissionPolicyIdNodes As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("whiteLabel", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property WhiteLabel As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("maxUser", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property MaxUser As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("blockFrequentTradesSeconds", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property BlockFrequentTradesSeconds As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("validateMoneyBeforeEntry", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ValidateMoneyBeforeEntry As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("validateMoneyBeforeClose", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ValidateMoneyBeforeClose As Nullable(Of Boolean)

    ''' <summary>
    ''' Decimal keeps JSON numbers such as 12.5 without binary rounding. What scale the percentage
    ''' values use is not fixed here.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("percentageLevel3", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property PercentageLevel3 As Nullable(Of Decimal)

    <Newtonsoft.Json.JsonProperty("percentageLevel4", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property PercentageLevel4 As Nullable(Of Decimal)

    <Newtonsoft.Json.JsonProperty("creditLoanPercentage", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CreditLoanPercentage As Nullable(Of Decimal)

    <Newtonsoft.Json.JsonProperty("clientPriceExecution", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ClientPriceExecution As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("canTransferMoney", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CanTransferMoney As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("canTransferPosition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CanTransferPosition As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("accountId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AccountId As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("percentageLevel1", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property PercentageLevel1 As Nullable(Of Decimal)

    <Newtonsoft.Json.JsonProperty("percentageLevel2", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property PercentageLevel2 As Nullable(Of Decimal)

    <Newtonsoft.Json.JsonProperty("currenciesPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CurrenciesPolicyId As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("email", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Email As String

    <Newtonsoft.Json.JsonProperty("mobile", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Mobile As String

    <Newtonsoft.Json.JsonProperty("address", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property Address As String

    ''' <summary>
    ''' The property name differs from its JSON key: this property reads and writes "currencySign".
    ''' Searches by key must use the attribute string.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("currencySign", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property ScriptSign As String

    ''' <summary>
    ''' Bound to the key "accountIdPrefix", not to a key named after the property.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("accountIdPrefix", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AccountPrefix As String

    <Newtonsoft.Json.JsonProperty("genericPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property GenericPolicyId As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("roboDealerPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property RoboDealerPolicyId As Nullable(Of Int64)

    <Newtonsoft.Json.JsonProperty("accountMirroringPolicyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AccountMirroringPolicyId As Nullable(Of Int64)

    ''' <summary>
    ''' Each array element is built as a UserAgentCommissionPolicyAccountDTOS object by matching
    ''' that type's own JSON mappings. An absent key leaves the list Nothing.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("userAgentCommissionPolicyAccountDTOS", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property UserAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS)

    <Newtonsoft.Json.JsonProperty("accountMirroringAccountIds", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property AccountMirroringAccountIds As List(Of Int64)

    <Newtonsoft.Json.JsonProperty("closeOnly", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CloseOnly As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("noSellAtLoss", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property NoSellAtLoss As Nullable(Of Boolean)

    ''' <summary>
    ''' Bound to "canCreateOrUpdateEntryOrder"; the property name does not match the key.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreateOrUpdateEntryOrder", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property EnableEntryOrders As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("ignoreBlockTradeIfInLoss", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property IgnoreBlockTradeIfInLoss As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("twoFactorAuthenticationEnabled", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property TwoFactorAuthenticationEnabled As Nullable(Of Boolean)

    <Newtonsoft.Json.JsonProperty("enableCashDelivery", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property EnableCashDelivery As Nullable(Of Boolean)

    ''' <summary>
    ''' Parsed from the JSON value into a Date; as a Nullable it stays Nothing when the key is
    ''' missing, rather than taking Date.MinValue.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("createdDate", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> _
    Public Property CreatedDate As Nullable(Of Date)

    ''' <summary>
    ''' Public entry point for callers and Using blocks; it passes True so the disposing branch
    ''' below is taken.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Call Dispose(True)
        ' Tells the runtime not to run a finalizer for this object once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Takes Nullable(Of Boolean), so a caller could pass Nothing; in the If below Nothing counts
    ''' as False, the same as passing False.
    ''' </summary>
    Protected Overloads Sub Dispose(ByVal disposing As Nullable(Of Boolean))
        ' GetValueOrDefault turns the initial Nothing into False, so the first call goes in. After
        ' that the flag is True and every later call returns at once, so repeated Dispose calls
        ' are harmless.
        If Not Me._disposed.GetValueOrDefault() Then
            ' Only reached when called through the public Dispose, which passes True.
            If disposing Then
            End If
            ' Set whether or not disposing was True, so even a call with False or Nothing marks
            ' the object as disposed.
            Me._disposed = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing until the first Dispose call and True from then on. Only Dispose(disposing) reads or
    ''' writes it, and no member checks it before use, so properties can still be read and set after
    ''' disposal.
    ''' </summary>
    Private _disposed As Nullable(Of Boolean)
End Class
