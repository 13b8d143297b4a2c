''' <summary>
''' Holds per-broker settings that Newtonsoft.Json fills from a JSON document. Each property binds
''' to the key named in its JsonProperty attribute, and any key missing from the JSON leaves the
''' property at its initializer value. Strings default to empty. Most Enable and Show flags default
''' to True, while every Hide flag defaults to False, so a sparse document yields a mostly enabled
''' setup. The Redis password is kept as received and turned into plain text only through
''' GetRedisPW.
''' </summary>
Public Class Broker
    <Newtonsoft.Json.JsonProperty("ServerURL")>
    Public Property ServerURL As String = ""

    <Newtonsoft.Json.JsonProperty("RedisURL")>
    Public Property RedisURL As String = ""

    ''' <summary>
    ''' Kept in its stored form; callers read the usable password through GetRedisPW rather than
    ''' this property.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("RedisPW")>
    Public Property RedisPW As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyName")>
    Public Property CompanyName As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyWebsite")>
    Public Property CompanyWebsite As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyEmail")>
    Public Property CompanyEmail As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyAddress")>
    Public Property CompanyAddress As String = ""

    <Newtonsoft.Json.JsonProperty("PricesChartURL")>
    Public Property PricesChartURL As String = ""

    <Newtonsoft.Json.JsonProperty("FSChartURL")>
    Public Property FSChartURL As String = ""

    <Newtonsoft.Json.JsonProperty("ChartScript")>
    Public Property ChartScript As String = ""

    ''' <summary>
    ''' The JSON key is realAccountURL, not the property name, so renaming the key in the attribute
    ''' or in the JSON breaks the binding while the property name can change freely.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("realAccountURL")>
    Public Property LiveAccountURL As String = ""

    <Newtonsoft.Json.JsonProperty("OnlineDepositURL")>
    Public Property OnlineDepositURL As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyPhone")>
    Public Property CompanyPhone As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyLogo")>
    Public Property CompanyLogo As String = ""

    <Newtonsoft.Json.JsonProperty("DemoParentUserID")>
    Public Property DemoParentUserID As String = ""

    <Newtonsoft.Json.JsonProperty("DesktopVersion")>
    Public Property DesktopVersion As String = ""

    ''' <summary>
    ''' Starts as an empty list, so a document without Keywords still gives a non-Nothing list to
    ''' iterate.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("Keywords")>
    Public Property Keywords As New List(Of String)

    <Newtonsoft.Json.JsonProperty("CompanyFacebook")>
    Public Property CompanyFacebook As String = ""

    <Newtonsoft.Json.JsonProperty("AfterLoginMessage")>
    Public Property AfterLoginMessage As String = ""

    <Newtonsoft.Json.JsonProperty("CompanyTwitter")>
    Public Property CompanyTwitter As String = ""

    ''' <summary>
    ''' Unlike Keywords, this and the next property are a single string rather than a list of IDs.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("EnableDDEServerUserIds")>
    Public Property EnableDDEServerUserIds As String = ""

    <Newtonsoft.Json.JsonProperty("EnableSignalServerUserIds")>
    Public Property EnableSignalServerUserIds As String = ""

    ''' <summary>
    ''' A missing key keeps the True initializer here instead of the Boolean default of False, so
    ''' leaving a flag out of the JSON keeps that feature on.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("ShowDuplicateItems")>
    Public Property ShowDuplicateItems As Boolean = True

    <Newtonsoft.Json.JsonProperty("EnableEditProfile")>
    Public Property EnableEditProfile As Boolean = True

    <Newtonsoft.Json.JsonProperty("EnableEditEmailTelePass")>
    Public Property EnableEditEmailTelePass As Boolean = True

    <Newtonsoft.Json.JsonProperty("EnableCockpit")>
    Public Property EnableCockpit As Boolean = True

    <Newtonsoft.Json.JsonProperty("ShowHedgeItems")>
    Public Property ShowHedgeItems As Boolean = True

    <Newtonsoft.Json.JsonProperty("ShowNetDealsHedgeItems")>
    Public Property ShowNetDealsHedgeItems As Boolean = True

    <Newtonsoft.Json.JsonProperty("ShowCloseItems")>
    Public Property ShowCloseItems As Boolean = True

    <Newtonsoft.Json.JsonProperty("ShowNetDealsCloseItems")>
    Public Property ShowNetDealsCloseItems As Boolean = True

    <Newtonsoft.Json.JsonProperty("IsFullSetup")>
    Public Property IsFullSetup As Boolean = True

    ''' <summary>
    ''' The Hide flags default to False, so nothing is hidden unless the JSON sets the key to true.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("HideBuyStopSellStop")>
    Public Property HideBuyStopSellStop As Boolean = False

    <Newtonsoft.Json.JsonProperty("HideMarketTradingCloseTab")>
    Public Property HideMarketTradingCloseTab As Boolean = False

    <Newtonsoft.Json.JsonProperty("HideSLTP")>
    Public Property HideSLTP As Boolean = False

    <Newtonsoft.Json.JsonProperty("HideClosedSummaryNetAmount")>
    Public Property HideClosedSummaryNetAmount As Boolean = False

    <Newtonsoft.Json.JsonProperty("HideMilliseconds")>
    Public Property HideMilliseconds As Boolean = False

    <Newtonsoft.Json.JsonProperty("HideTotalCommissions")>
    Public Property HideTotalCommissions As Boolean = False

    <Newtonsoft.Json.JsonProperty("EnableRobo")>
    Public Property EnableRobo As Boolean = True

    ''' <summary>
    ''' Decrypts on every call with no caching, so a RedisPW replaced after deserializing is picked
    ''' up on the next call.
    ''' </summary>
    Public Function GetRedisPW() As String
        Return Encryption.decryptString(RedisPW)
    End Function

    ''' <summary>
    ''' The most agent users the server allows (CheckServerMaxUsersLimitation); without the key
    ''' there is no limit.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("MaxUsersAllowed")>
    Public Property MaxUsersAllowed As Long = Long.MaxValue

    <Newtonsoft.Json.JsonProperty("EnableAccountCopier")>
    Public Property EnableAccountCopier As Boolean = True

    <Newtonsoft.Json.JsonProperty("EnableAgentCommission")>
    Public Property EnableAgentCommission As Boolean = True

    ''' <summary>
    ''' Bound to the key EnableHardDeleteForRoot even though the property name drops ForRoot. It
    ''' defaults to False, so hard delete stays off unless the JSON enables it.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("EnableHardDeleteForRoot")>
    Public Property EnableHardDelete As Boolean = False

    <Newtonsoft.Json.JsonProperty("CommissionAsPremium")>
    Public Property CommissionAsPremium As Boolean = False

    <Newtonsoft.Json.JsonProperty("ReverseCloseSummary")>
    Public Property ReverseCloseSummary As Boolean = False

    <Newtonsoft.Json.JsonProperty("CloseMarketTradingOnSuccess")>
    Public Property CloseMarketTradingOnSuccess As Boolean = False

    <Newtonsoft.Json.JsonProperty("EnablePercentageFeature")>
    Public Property EnablePercentageFeature As Boolean = True

    <Newtonsoft.Json.JsonProperty("ForceUpdate")>
    Public Property ForceUpdate As Boolean = False

    <Newtonsoft.Json.JsonProperty("CreditTransferOnly")>
    Public Property CreditTransferOnly As Boolean = False

    <Newtonsoft.Json.JsonProperty("ForceAccountGeneration")>
    Public Property ForceAccountGeneration As Boolean = False

    ''' <summary>
    ''' Like hard delete, local settlement is one of the few Enable flags that default to False.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("EnableLocalSettlement")>
    Public Property EnableLocalSettlement As Boolean = False

    ''' <summary>
    ''' Bound to the lower-camel key externalDeposit, unlike most keys here. It defaults to False
    ''' when that key is absent.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("externalDeposit")>
    Public Property ExternalDeposit As Boolean = False
End Class
