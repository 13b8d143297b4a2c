''' <summary>
''' Holds optional dealer permission flags plus policy name, ids, GMT offset and slide news text,
''' each mapped to a camelCase JSON key by its JsonProperty attribute. Every member drops out of the
''' serialized output when it is Nothing.
''' </summary>
Public Class DealerGenericPolicyModel : Implements IDisposable

    ''' <summary>
    ''' Every flag is Boolean? with NullValueHandling.Ignore, so it has three states: Nothing leaves
    ''' the key out entirely, while False is written as false. Setting only CanDeposit = True on a
    ''' new instance yields {"canDeposit":true}. When reading into a fresh instance, a missing key
    ''' or a JSON null leaves the property Nothing, and reading .Value on it then throws
    ''' InvalidOperationException, so test HasValue or compare with True.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canAdjustment", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanAdjustment As Boolean?
    ''' <summary>
    ''' When JSON is read into an instance that already holds values, as with
    ''' JsonConvert.PopulateObject, NullValueHandling.Ignore also skips a JSON null. A key sent as
    ''' null, or left out, then keeps the earlier value instead of resetting it to Nothing, so to
    ''' clear a flag set it to Nothing in code. The canAssign flags are read and written on their
    ''' own and are not tied to the canCreate or canUpdateDelete flags for the same policy kinds
    ''' further down.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canAssignAccountMirroringPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanAssignAccountMirroringPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canAssignAgentCommissionPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanAssignAgentCommissionPolicy As Boolean?
    ''' <summary>
    ''' canAssignRoboPolicy says RoboPolicy, while the create and update-delete keys below say
    ''' RoboDealerPolicy. Each key is matched only by its own attribute text, so a lookup by one
    ''' name will not find the other.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canAssignRoboPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanAssignRoboPolicy As Boolean?
    ''' <summary>
    ''' The four percentage flags are separate keys: setting one does not set or imply the others.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canControlPercentage1", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlPercentage1 As Boolean?
    ''' <summary>
    ''' Like the other flags, these hold only true, false or Nothing, and no percentage number
    ''' travels in this class.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canControlPercentage2", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlPercentage2 As Boolean?
    <Newtonsoft.Json.JsonProperty("canControlPercentage3", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlPercentage3 As Boolean?
    <Newtonsoft.Json.JsonProperty("canControlPercentage4", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlPercentage4 As Boolean?
    ''' <summary>
    ''' canControlServerSettings and canRestartServices further down are two keys, and True on one
    ''' leaves the other as it is.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canControlServerSettings", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlServerSettings As Boolean?
    ''' <summary>
    ''' The doubled Can is part of the key text, and serialization writes exactly that text. This
    ''' flag is separate from canTransferClients further down, and neither sets the other.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateCanTransferMoney", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateCanTransferMoney As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateAccountMirroringPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateAccountMirroringPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateAgentCommissionPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateAgentCommissionPolicy As Boolean?
    ''' <summary>
    ''' Client actions are split over canCreateClient, canUpdateClient and canDeleteClient, which
    ''' are three independent keys. The canUpdateDelete keys further down instead cover update and
    ''' delete with one value.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreateClient", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateClient As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateClientCurrencyPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateClientCurrencyPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateClientGenericPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateClientGenericPolicy As Boolean?
    ''' <summary>
    ''' Dealer actions are split differently: canCreateDealer stands alone, update and delete share
    ''' canUpdateDeleteDealer, and canDisconnectDealer is yet another key.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreateDealer", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateDealer As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateDealerCurrencyPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateDealerCurrencyPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateDealerGenericPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateDealerGenericPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateOffice", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateOffice As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateRoboDealerPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateRoboDealerPolicy As Boolean?
    ''' <summary>
    ''' canCreateUpdateDemo and canCreateUpdateMultisession each carry create and update under a
    ''' single key, so the model cannot express one of them without the other.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreateUpdateDemo", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateUpdateDemo As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreateUpdateMultisession", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateUpdateMultisession As Boolean?
    ''' <summary>
    ''' Credit in and credit out are independent keys, as are canDeposit and canWithdraw, so a
    ''' payload may grant one direction and not the other.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreditIn", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreditIn As Boolean?
    <Newtonsoft.Json.JsonProperty("canCreditOut", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreditOut As Boolean?
    <Newtonsoft.Json.JsonProperty("canDeleteClient", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanDeleteClient As Boolean?
    <Newtonsoft.Json.JsonProperty("canDeposit", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanDeposit As Boolean?
    <Newtonsoft.Json.JsonProperty("canDisconnectClient", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanDisconnectClient As Boolean?
    <Newtonsoft.Json.JsonProperty("canDisconnectDealer", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanDisconnectDealer As Boolean?
    <Newtonsoft.Json.JsonProperty("canManageCurrencySetting", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanManageCurrencySetting As Boolean?
    ''' <summary>
    ''' canDoSettlement and canSeeSettledScreen are separate, so in this model seeing the settled
    ''' screen does not follow from this flag.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canDoSettlement", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanDoSettlement As Boolean?
    <Newtonsoft.Json.JsonProperty("canControlSoukItems", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlSoukItems As Boolean?
    <Newtonsoft.Json.JsonProperty("canControlBranches", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanControlBranches As Boolean?

    <Newtonsoft.Json.JsonProperty("canManagePosition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanManagePosition As Boolean?
    ''' <summary>
    ''' The key and the property both spell Mannual with two n's, while
    ''' canCreateManualPositionOutsideHighLow uses one. JSON names come only from the attribute
    ''' text, so this spelling must stay exactly as it is for the key to match on either side.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canOpenCloseMannualPosition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanOpenCloseMannualPosition As Boolean?
    <Newtonsoft.Json.JsonProperty("canOpenCloseMarketPosition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanOpenCloseMarketPosition As Boolean?
    <Newtonsoft.Json.JsonProperty("canOpenEntryOrder", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanOpenEntryOrder As Boolean?
    <Newtonsoft.Json.JsonProperty("canRestartServices", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanRestartServices As Boolean?
    ''' <summary>
    ''' canSeeClientNames is its own key and is not implied by report flags such as
    ''' canSeeReportUserDetails.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canSeeClientNames", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeClientNames As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeFloatingScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeFloatingScreen As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeManualHandlingScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeManualHandlingScreen As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeOnlineSessionScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeOnlineSessionScreen As Boolean?
    ''' <summary>
    ''' Each report has its own canSeeReport key, from here through canSeeReportUserDetails, plus
    ''' CreditLoans, CashRequest and Journal further on. Nothing in the class groups them, so
    ''' granting every report means setting each property.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canSeeReportCloseHistory", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportCloseHistory As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportCloseRoboOrders", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportCloseRoboOrders As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportFinancialStandings", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportFinancialStandings As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportLoginHistory", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportLoginHistory As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportMoneyTransactions", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportMoneyTransactions As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportOpenHistory", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportOpenHistory As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportOpenPositions", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportOpenPositions As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportOpenRoboOrders", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportOpenRoboOrders As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportOrders", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportOrders As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportTransactionsLog", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportTransactionsLog As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportUserDetails", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportUserDetails As Boolean?
    ''' <summary>
    ''' The screen flags here and the floating, manual handling and online session ones above are
    ''' independent of report flags with similar names. For example, canSeeTransactionLogScreen and
    ''' canSeeReportTransactionsLog are unrelated keys.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canSeeSettledScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeSettledScreen As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeTransactionLogScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeTransactionLogScreen As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeMarginCallScreen", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeMarginCallScreen As Boolean?
    ''' <summary>
    ''' Seeing a report and changing a status are split. canSeeReportCreditLoans pairs with
    ''' canChangeCreditLoanStatus, and canSeeReportCashRequest with canChangeCashDeliveryStatus, and
    ''' each pair is two unrelated keys.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canSeeReportCreditLoans", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportCreditLoans As Boolean?
    <Newtonsoft.Json.JsonProperty("canChangeCreditLoanStatus", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanChangeCreditLoanStatus As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportCashRequest", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportCashRequest As Boolean?
    <Newtonsoft.Json.JsonProperty("canChangeCashDeliveryStatus", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanChangeCashDeliveryStatus As Boolean?
    <Newtonsoft.Json.JsonProperty("canSeeReportJournal", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanSeeReportJournal As Boolean?
    ''' <summary>
    ''' A single key covers both showing and hiding history transactions.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canShowHideHistoryTransactions", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanShowHideHistoryTransactions As Boolean?
    <Newtonsoft.Json.JsonProperty("canTransferClients", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanTransferClients As Boolean?
    ''' <summary>
    ''' canUpdateAllFields is one more key. Setting it True does not set any individual canUpdate
    ''' property in this object, and each of those still serializes or drops out on its own value.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateAllFields", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateAllFields As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateAutoMarket", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateAutoMarket As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateAutoOrder", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateAutoOrder As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateClient", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateClient As Boolean?
    ''' <summary>
    ''' This is apart from canUpdateClient, so the broader update flag does not imply this narrower
    ''' one here, or the reverse.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateClientPriceExecution", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateClientPriceExecution As Boolean?
    ''' <summary>
    ''' This key is separate from canOpenCloseMannualPosition, so a flag for opening manual
    ''' positions does not cover the outside-high-low case in this model.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canCreateManualPositionOutsideHighLow", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanCreateManualPositionOutsideHighLow As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateCloseCommissionType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateCloseCommissionType As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateIntradayCommissionType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateIntradayCommissionType As Boolean?
    ''' <summary>
    ''' The limit and stop Type flags cover only the type. Their value counterparts are
    ''' canUpdateLimitOffset and canUpdateStopOffset below, which are independent keys.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateLimitOffsetType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateLimitOffsetType As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateStopOffsetType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateStopOffsetType As Boolean?
    ''' <summary>
    ''' The JSON key here is canUpdatePercentageOffset while the property is CanUpdatePercentage.
    ''' Output uses the attribute text, not the member name, so payload searches and renames must
    ''' follow the attribute.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdatePercentageOffset", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdatePercentage As Boolean?
    ''' <summary>
    ''' Each canUpdateDelete key, from here to canUpdateDeleteRoboDealerPolicy, carries update and
    ''' delete together in one Boolean?. A payload therefore cannot allow updating such an item
    ''' while denying its deletion.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteAccountMirroringPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteAccountMirroringPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteAgentCommissionPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteAgentCommissionPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteClientCurrencyPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteClientCurrencyPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteClientGenericPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteClientGenericPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteDealer", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteDealer As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteDealerCurrencyPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteDealerCurrencyPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteDealerGenericPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteDealerGenericPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteEntryOrder", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteEntryOrder As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteMoneyTransaction", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteMoneyTransaction As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeletePosition", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeletePosition As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateDeleteRoboDealerPolicy", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateDeleteRoboDealerPolicy As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateLimitOffset", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateLimitOffset As Boolean?
    ''' <summary>
    ''' Maximum and minimum deals are two keys, and nothing here checks that they are set together
    ''' or consistently; the same holds for max quantity and max value.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateMaxDeals", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateMaxDeals As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateMaxQuantity", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateMaxQuantity As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateMaxValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateMaxValue As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateMinDeals", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateMinDeals As Boolean?
    ''' <summary>
    ''' Required margin type and value, and spread type and value below, follow the same split as
    ''' the offset flags, with a separate key for each part.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateRequiredMarginType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateRequiredMarginType As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateRequiredMarginValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateRequiredMarginValue As Boolean?
    ''' <summary>
    ''' canUpdateSpreadBalance is a third spread key beside type and value, and it is independent of
    ''' both.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateSpreadBalance", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateSpreadBalance As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateSpreadType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateSpreadType As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateSpreadValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateSpreadValue As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateStopOffset", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateStopOffset As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateVisible", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateVisible As Boolean?
    ''' <summary>
    ''' BuyOnly and SellOnly are independent keys. This class lets both be True at once, and no
    ''' check here rejects that.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateBuyOnly", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateBuyOnly As Boolean?
    <Newtonsoft.Json.JsonProperty("canUpdateSellOnly", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanUpdateSellOnly As Boolean?
    <Newtonsoft.Json.JsonProperty("canWithdraw", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CanWithdraw As Boolean?

    ''' <summary>
    ''' Though named as a value, this is Boolean? like the flags, so it can only be written as true
    ''' or false, or be left out. It also lacks the can prefix the other flags share.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("closeCommissionValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property CloseCommissionValue As Boolean?
    ''' <summary>
    ''' The key has a capital D in IntraDay, unlike canUpdateIntradayCommissionType. Output keeps
    ''' this exact casing, though Newtonsoft matches keys case-insensitively by default when
    ''' reading.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("canUpdateIntraDayCommissionValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property canUpdateIntraDayCommissionValue As Boolean?
    ''' <summary>
    ''' Kept as text and passed through unparsed, with no range or format check here, so whatever
    ''' string is set is sent as is.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("gmtOffset", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property GmtOffset As String
    ''' <summary>
    ''' openCommissionType is Boolean? as well. Its partner key below uses the stem opened rather
    ''' than open, and each key must be written exactly as its attribute gives it.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("openCommissionType", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property OpenCommissionType As Boolean?
    ''' <summary>
    ''' Like closeCommissionValue, this holds only true, false or Nothing. The JSON shows the
    ''' attribute text openedCommissionValue, whatever the property is named.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("openedCommissionValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property OpenedCommissionValue As Boolean?
    ''' <summary>
    ''' Only Nothing is left out. An empty list is still written as [], so Nothing and an empty list
    ''' send different payloads. Ids are Int64, so a value past the Int32 range such as 3000000000
    ''' round-trips unchanged.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("policyIds", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property PolicyIds As List(Of Int64)
    ''' <summary>
    ''' An empty string is not Nothing, so PolicyName = "" is sent as "policyName":"" rather than
    ''' omitted.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("policyName", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property PolicyName As String
    ''' <summary>
    ''' Same rule as PolicyName: only Nothing drops the key, and "" is written out.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("slideNews", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)> Public Property SlideNews As String

#Region "IDisposable Support"
    ''' <summary>
    ''' Private and without a JsonProperty attribute, so Newtonsoft's default member selection
    ''' leaves it out of the JSON.
    ''' </summary>
    Private _disposed As Boolean

    ' IDisposable
    Protected Sub Dispose(disposing As Boolean)
        ' The flag makes repeated Dispose calls harmless: only the first call changes state.
        If _disposed = False Then
            ' Only this line sets the flag, and nothing clears it. The disposing argument does not
            ' change the outcome, since True and False both mark the instance. No property checks
            ' the flag, so a disposed instance can still be read, set and serialized as before.
            _disposed = True
        End If
    End Sub

    ''' <summary>
    ''' The object holds no resources of its own, so Dispose only marks it. A Using block around it
    ''' is allowed but releases nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' SuppressFinalize tells the garbage collector not to run a finalizer for this instance.
        ' The class declares none, so the call only matters for a subclass that adds one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
