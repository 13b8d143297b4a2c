' Holds the fields of a user create or update request and maps each one to a JSON key through
' Newtonsoft.Json attributes. Every serialized property is a Nullable value, a String or a List,
' and each is marked NullValueHandling.Ignore, so any member left as Nothing is left out of the
' JSON entirely. The five JsonIgnore properties at the end are never written to or read from JSON.
' Dispose only sets a flag and releases nothing.
Imports Newtonsoft.Json

Public Class CreateUpdateUserModel
    Implements IDisposable

    ''' <summary>
    ''' Leaving UserId as Nothing means the "userId" key is absent from the serialized body, not
    ''' sent as null. When deserializing, a missing or null key leaves it Nothing.
    ''' </summary>
    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId As Nullable(Of Long)

    ''' <summary>
    ''' The attribute decides the JSON key, so "accountID" with a capital ID is what gets written.
    ''' Renaming the VB property does not change the key, but editing the attribute string does.
    ''' </summary>
    <JsonProperty("accountID", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountId As Nullable(Of Long)

    ''' <summary>
    ''' Only Nothing is skipped. An empty list is still written as [], so Nothing and an empty list
    ''' produce different JSON for every List property here.
    ''' </summary>
    <JsonProperty("accountMirroringAccountIds", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountMirroringAccountIds As List(Of Long)

    <JsonProperty("accountMirroringPolicyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountMirroringPolicyId As Nullable(Of Long)

    <JsonProperty("accountMirroringPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountMirroringPolicyIdNodes As List(Of Long)

    <JsonProperty("address", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Address As String

    ''' <summary>
    ''' The JSON key is "currencySign" even though the property is ScriptSign. Code that builds or
    ''' reads the JSON must use the attribute name.
    ''' </summary>
    <JsonProperty("currencySign", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ScriptSign As String

    ''' <summary>
    ''' The property is AccountPrefix but the JSON key is "accountIdPrefix".
    ''' </summary>
    <JsonProperty("accountIdPrefix", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AccountPrefix As String

    <JsonProperty("userAgentCommissionPolicyAccountDTOS", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserAgentCommissionPolicyAccountDTOS As List(Of UserAgentCommissionPolicyAccountDTOS)

    <JsonProperty("agentCommissionPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AgentCommissionPolicyIdNodes As List(Of Long)

    ''' <summary>
    ''' Zero is a real value here. With 0 the key is written as 0, and with Nothing the key is
    ''' omitted.
    ''' </summary>
    <JsonProperty("blockFrequentTradesSeconds", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property BlockFrequentTradesSeconds As Nullable(Of Long)

    <JsonProperty("clientCurrencyPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientCurrencyPolicyIdNodes As List(Of Long)

    <JsonProperty("clientGenericPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientGenericPolicyIdNodes As List(Of Long)

    ''' <summary>
    ''' Each Nullable(Of Boolean) has three states. Nothing drops the key, False writes false and
    ''' True writes true, so setting False is not the same as leaving the property unset.
    ''' </summary>
    <JsonProperty("clientPriceExecution", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientPriceExecution As Nullable(Of Boolean)

    <JsonProperty("canTransferMoney", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CanTransferMoney As Nullable(Of Boolean)

    <JsonProperty("canTransferPosition", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CanTransferPosition As Nullable(Of Boolean)

    ''' <summary>
    ''' The key spells "UserID" with a capital ID, unlike the property name ClientsTreeUserIdNodes.
    ''' </summary>
    <JsonProperty("clientsTreeUserIDNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ClientsTreeUserIdNodes As List(Of Long)

    <JsonProperty("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Country As String

    <JsonProperty("currenciesPolicyID", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrenciesPolicyId As Nullable(Of Long)

    <JsonProperty("dealerCurrencyPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerCurrencyPolicyIdNodes As List(Of Long)

    <JsonProperty("dealerGenericPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerGenericPolicyIdNodes As List(Of Long)

    <JsonProperty("dealersTreeUserIDNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealersTreeUserIdNodes As List(Of Long)

    <JsonProperty("email", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Email As String

    <JsonProperty("firstName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property FirstName As String

    <JsonProperty("forceChangePassword", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ForceChangePassword As Nullable(Of Boolean)

    <JsonProperty("genericPolicyID", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property GenericPolicyId As Nullable(Of Long)

    <JsonProperty("ignoreLiquidation", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IgnoreLiquidation As Nullable(Of Boolean)

    <JsonProperty("isAllowMultiSession", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsAllowMultiSession As Nullable(Of Boolean)

    <JsonProperty("isDemo", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsDemo As Nullable(Of Boolean)

    <JsonProperty("isLocked", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsLocked As Nullable(Of Boolean)

    <JsonProperty("isWhiteLabel", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsWhiteLabel As Nullable(Of Boolean)

    <JsonProperty("lastName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LastName As String

    ''' <summary>
    ''' The property is MaxUsers, plural, but the key is the singular "maxUser".
    ''' </summary>
    <JsonProperty("maxUser", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property MaxUsers As Nullable(Of Long)

    <JsonProperty("mobile", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Mobile As String

    <JsonProperty("parentId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ParentId As Nullable(Of Long)

    ''' <summary>
    ''' Password, SecondPassword and InvestorPassword go into the JSON as plain string values
    ''' whenever they are not Nothing. An empty string is still written, as "".
    ''' </summary>
    <JsonProperty("password", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Password As String

    <JsonProperty("secondPassword", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SecondPassword As String

    <JsonProperty("investorPassword", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property InvestorPassword As String

    ''' <summary>
    ''' These Decimal percentages are not range-checked in this class. Whatever is assigned, for
    ''' example 150 or -5, is serialized unchanged.
    ''' </summary>
    <JsonProperty("percentageLevel1", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PercentageLevel1 As Nullable(Of Decimal)

    <JsonProperty("percentageLevel2", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PercentageLevel2 As Nullable(Of Decimal)

    <JsonProperty("percentageLevel3", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PercentageLevel3 As Nullable(Of Decimal)

    <JsonProperty("percentageLevel4", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PercentageLevel4 As Nullable(Of Decimal)

    <JsonProperty("creditLoanPercentage", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CreditLoanPercentage As Nullable(Of Decimal)

    <JsonProperty("roboDealerPolicyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RoboDealerPolicyId As Nullable(Of Long)

    <JsonProperty("roboDealerPolicyIdNodes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property RoboDealerPolicyIdNodes As List(Of Long)

    <JsonProperty("telephonePass", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TelephonePass As String

    ''' <summary>
    ''' No converter attribute is set on either enum property. Newtonsoft's default writes the
    ''' enum's underlying number unless the serializer settings in use add a converter.
    ''' </summary>
    <JsonProperty("tradingType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TradingType As Nullable(Of General.TradingType_Enum)

    <JsonProperty("userCurrencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserCurrencyId As Nullable(Of Long)

    <JsonProperty("userType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserType As Nullable(Of General.UsersTypes_Enum)

    <JsonProperty("username", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Username As String

    <JsonProperty("validateMoneyBeforeClose", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ValidateMoneyBeforeClose As Nullable(Of Boolean)

    <JsonProperty("validateMoneyBeforeEntry", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ValidateMoneyBeforeEntry As Nullable(Of Boolean)

    ''' <summary>
    ''' DealerCurrencyPolicy is a single id with its own key, separate from the
    ''' DealerCurrencyPolicyIdNodes list. Setting one does not set the other.
    ''' </summary>
    <JsonProperty("dealerCurrencyPolicy", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerCurrencyPolicy As Nullable(Of Long)

    <JsonProperty("dealerGenericPolicy", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DealerGenericPolicy As Nullable(Of Long)

    <JsonProperty("closeOnly", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CloseOnly As Nullable(Of Boolean)

    <JsonProperty("noSellAtLoss", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property NoSellAtLoss As Nullable(Of Boolean)

    <JsonProperty("enableCashDelivery", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property EnableCashDelivery As Nullable(Of Boolean)

    ''' <summary>
    ''' The property is EnableEntryOrders but the key is "canCreateOrUpdateEntryOrder".
    ''' </summary>
    <JsonProperty("canCreateOrUpdateEntryOrder", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property EnableEntryOrders As Nullable(Of Boolean)

    ''' <summary>
    ''' The property is SendEmail but the key is "sendCredentialsEmailToUser".
    ''' </summary>
    <JsonProperty("sendCredentialsEmailToUser", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SendEmail As Nullable(Of Boolean)

    <JsonProperty("isVerified", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IsVerified As Nullable(Of Boolean)

    <JsonProperty("ignoreBlockTradeIfInLoss", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property IgnoreBlockTradeIfInLoss As Nullable(Of Boolean)

    <JsonProperty("twoFactorAuthenticationEnabled", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property TwoFactorAuthenticationEnabled As Nullable(Of Boolean)

    ''' <summary>
    ''' This property and the four that follow are excluded from serialization and deserialization.
    ''' Unlike the serialized members they are not Nullable, so unset values read as False, 0 or
    ''' Nothing rather than being absent.
    ''' </summary>
    <JsonIgnore>
    Public Property WithDealer As Boolean
    <JsonIgnore>
    Public Property DealerUn As String
    <JsonIgnore>
    Public Property DealerPw As String
    ''' <summary>
    ''' DealerGenPolicyId and DealerCurPolicyId are plain Long values that only live in memory. They
    ''' are distinct from the serialized DealerGenericPolicy and DealerCurrencyPolicy, and nothing
    ''' in this class copies one into the other.
    ''' </summary>
    <JsonIgnore>
    Public Property DealerGenPolicyId As Long
    <JsonIgnore>
    Public Property DealerCurPolicyId As Long

#Region "IDisposable Support"
    ''' <summary>
    ''' This flag records that Dispose has already run. It starts False.
    ''' </summary>
    Private _disposed As Boolean
    ''' <summary>
    ''' Dispose forwards to Dispose(True) and then calls GC.SuppressFinalize on this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' The first call sets _disposed. Any later call finds it already True and does nothing, so
    ''' calling Dispose more than once causes no error. The disposing argument does not change what
    ''' happens, and no property is cleared, so values stay readable after disposal.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region


End Class
