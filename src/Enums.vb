''' <summary>
''' Holds the string keys for grid columns and data fields, grouped into one class per screen or
''' record shape, so that code can read a named field instead of repeating a literal. Every member
''' is a Public Shared String field rather than a Const. Its value is set when the type initializes,
''' and any code can reassign it, which changes the key for every later reader. Field names often
''' differ from their values (Pos, Order, c and String prefixes, or changed case), so the value is
''' the key, not the field name. Several classes repeat the same text, and each copy is separate, so
''' editing one class leaves the others unchanged.
''' </summary>
Public Class frmOpenedSummaryColumns
    ''' <summary>
    ''' The value "Script" also appears in frmAlertsColumns.Script, but the two are independent
    ''' fields.
    ''' </summary>
    Public Shared Script As String = "Script"
    Public Shared Deals As String = "Deals"
    Public Shared BuyAmount As String = "BuyAmount"
    Public Shared BuyPrice As String = "BuyPrice"
    ''' <summary>
    ''' Bid and Ask carry the same text as frmMarketWatchColumns.Bid and Ask, so either field
    ''' produces the same key.
    ''' </summary>
    Public Shared Bid As String = "Bid"
    Public Shared BuyPnL As String = "BuyPnL"
    Public Shared SellAmount As String = "SellAmount"
    Public Shared SellPrice As String = "SellPrice"
    Public Shared Ask As String = "Ask"
    Public Shared SellPnL As String = "SellPnL"
    Public Shared NetAmount As String = "NetAmount"
    Public Shared NetPL As String = "NetPL"
    ''' <summary>
    ''' The lower-case "currencyId" differs from frmClosedSummaryColumns.CurrencyId ("CurrencyId")
    ''' only by case, so a case-sensitive comparison treats them as two different keys.
    ''' </summary>
    Public Shared currencyId As String = "currencyId"
    ''' <summary>
    ''' The BR and SB variants of NetAmount and NetPL are repeated with the same values in
    ''' frmClosedSummaryColumns, while NetValueBR exists only in this class.
    ''' </summary>
    Public Shared NetAmountBR As String = "NetAmountBR"
    Public Shared NetAmountSB As String = "NetAmountSB"
    Public Shared NetPLBR As String = "NetPLBR"
    Public Shared NetPLSB As String = "NetPLSB"
    Public Shared NetValueBR As String = "NetValueBR"
End Class
''' <summary>
''' The closed summary names its profit total NetPnL, where the opened summary uses NetPL, so the
''' two totals never share a key.
''' </summary>
Public Class frmClosedSummaryColumns
    Public Shared CurrencyId As String = "CurrencyId"

    Public Shared NetPnL As String = "NetPnL"
    Public Shared NetAmount As String = "NetAmount"

    Public Shared SellPnL As String = "SellPnL"
    ''' <summary>
    ''' Each side has an Open key, a Close key and a Ref-prefixed Close key, and all three are
    ''' distinct strings.
    ''' </summary>
    Public Shared RefSellClose As String = "RefSellClose"
    Public Shared SellClose As String = "SellClose"
    Public Shared SellOpen As String = "SellOpen"
    Public Shared SellAmount As String = "SellAmount"

    Public Shared BuyPnL As String = "BuyPnL"
    Public Shared RefBuyClose As String = "RefBuyClose"
    Public Shared BuyClose As String = "BuyClose"
    Public Shared BuyOpen As String = "BuyOpen"
    Public Shared BuyAmount As String = "BuyAmount"

    Public Shared Deals As String = "Deals"
    ''' <summary>
    ''' Symbol takes the place that Script has in the opened summary, and the two strings are not
    ''' interchangeable.
    ''' </summary>
    Public Shared Symbol As String = "Symbol"

    Public Shared NetAmountBR As String = "NetAmountBR"
    Public Shared NetAmountSB As String = "NetAmountSB"
    Public Shared NetPLBR As String = "NetPLBR"
    Public Shared NetPLSB As String = "NetPLSB"
End Class
''' <summary>
''' The field names are plain, but every value except CurrencyId carries a Pos prefix. For example,
''' TicketID yields "PosId".
''' </summary>
Public Class frmTradeColumns
    Public Shared TicketID As String = "PosId"
    Public Shared Amount As String = "PosOpenAmount"
    Public Shared Comment As String = "PosComment"
    Public Shared OpenCommission As String = "PosOpenCommission"
    ''' <summary>
    ''' CurrencyName yields "PosCurrencyId", an id-style key, while CurrencyId below yields the
    ''' unprefixed "CurrencyId", so the two are different keys.
    ''' </summary>
    Public Shared CurrencyName As String = "PosCurrencyId"
    Public Shared DateTime As String = "PosDate"
    Public Shared Price As String = "PosPrice"
    ''' <summary>
    ''' BuySell maps to "PosType", not to any text containing Buy or Sell.
    ''' </summary>
    Public Shared BuySell As String = "PosType"
    Public Shared Value As String = "PosValue"
    Public Shared PnL As String = "PosPnL"
    Public Shared RequiredMargin As String = "PosRequiredMargin"
    Public Shared CurrentPrice As String = "PosCurrentPrice"
    ''' <summary>
    ''' The selection key here is "PosSelected", not the plain "Selected" held by SharedColumns.
    ''' </summary>
    Public Shared IsSelected As String = "PosSelected"
    Public Shared CurrencyId As String = "CurrencyId"
    Public Shared PosSl As String = "PosSl"
    Public Shared PosTp As String = "PosTp"
End Class
''' <summary>
''' Every value carries a lower-case c prefix, so none equals a frmTradeColumns value even where the
''' field names match (Amount, CurrentPrice, OpenCommission, CurrencyId).
''' </summary>
Public Class frmNetTradeColumns
    Public Shared SymbolName As String = "cSymbol"
    Public Shared BuySell As String = "cBuySell"
    Public Shared Amount As String = "cAmount"
    Public Shared NetHedge As String = "cNetHedge"
    Public Shared AvgOpenPrice As String = "cAvgOpenPrice"
    Public Shared CurrentPrice As String = "cCurrentPrice"
    Public Shared OpenCommission As String = "cOpenCommission"
    Public Shared NetUsedMargin As String = "cNetUsedMargin"
    Public Shared PL As String = "cPL"
    Public Shared NetValue As String = "cNetValue"
    Public Shared CurrencyId As String = "cCurrencyId"
End Class
Public Class frmLiveUsersColumns
    Public Shared UserId As String = "UserId"
    Public Shared LoginTime As String = "LoginTime"
    ''' <summary>
    ''' The field IPAddress yields "IpAddress", which differs in case from
    ''' frmLiveTransactionsColumns.ipAddress ("ipAddress").
    ''' </summary>
    Public Shared IPAddress As String = "IpAddress"
    Public Shared UserType As String = "UserType"
    Public Shared Username As String = "Username"
    Public Shared NameAcc As String = "NameAcc"
End Class
Public Class PoliciesColumns
    Public Shared PolicyId As String = "PolicyId"
    Public Shared PolicyName As String = "PolicyName"
    ''' <summary>
    ''' This text equals SharedColumns.Selected and frmHistoryColumns.IsSelected, but not the
    ''' "cSelected" key used by the request, alert and mailbox classes.
    ''' </summary>
    Public Shared Selected As String = "Selected"
End Class
Public Class frmLiquidationCockpitColumns
    Public Shared Parameter As String = "Parameter"
    Public Shared Operation As String = "Operation"
    ''' <summary>
    ''' StringParameter and StringOperation are separate keys alongside Parameter and Operation, and
    ''' are not aliases for them.
    ''' </summary>
    Public Shared StringParameter As String = "StringParameter"
    Public Shared StringOperation As String = "StringOperation"
    Public Shared Point As String = "Point"
    Public Shared Enabled As String = "Enabled"
End Class
''' <summary>
''' Every value adds a String prefix that the field name lacks, so Enabled here yields
''' "StringEnabled", while frmLiquidationCockpitColumns.Enabled yields "Enabled".
''' </summary>
Public Class FrmSessionMonitorCockpitColumns
    Public Shared Address As String = "StringAddress"
    Public Shared Action As String = "StringAction"
    Public Shared Enabled As String = "StringEnabled"
End Class
Public Class frmMarketWatchColumns
    Public Shared CurrencyId As String = "CurrencyId"
    Public Shared CurrencyName As String = "CurrencyName"
    Public Shared Bid As String = "Bid"
    Public Shared Ask As String = "Ask"
    Public Shared High As String = "High"
    Public Shared Low As String = "Low"
    Public Shared Time As String = "Time"
    Public Shared Expiry As String = "Expiry"
    Public Shared LastPrice As String = "LastPrice"
    ''' <summary>
    ''' Spread, commission, amount limits, contract size and initial margin exist here only in their
    ''' String-prefixed forms, so a lookup on an unprefixed name such as "Spread" matches none of
    ''' these fields.
    ''' </summary>
    Public Shared StringSpread As String = "StringSpread"
    Public Shared StringOpenCommission As String = "StringOpenCommission"
    Public Shared StringCloseCommission As String = "StringCloseCommission"
    Public Shared StringMinimumAmount As String = "StringMinimumAmount"
    Public Shared StringMaximumAmount As String = "StringMaximumAmount"
    Public Shared StringMaximumQuantity As String = "StringMaximumQuantity"
    Public Shared StringContractSize As String = "StringContractSize"
    Public Shared StringInitialMargin As String = "StringInitialMargin"
    ''' <summary>
    ''' Open, Close, NetChange and PercentageChange are plain keys, and no value is computed from
    ''' another in this class.
    ''' </summary>
    Public Shared Open As String = "Open"
    Public Shared Close As String = "Close"
    Public Shared NetChange As String = "NetChange"
    Public Shared PercentageChange As String = "PercentageChange"
    Public Shared CurrencyFeederName As String = "CurrencyFeederName"
End Class
Public Class frmNewsColumns
    Public Shared DateTime As String = "DateTime"
    Public Shared Title As String = "Title"
    Public Shared Link As String = "Link"
    Public Shared Brief As String = "Brief"
End Class
Public Class frmAmountUnitsColumns
    Public Shared UnitId As String = "UnitId"
    Public Shared UnitName As String = "UnitName"
    ''' <summary>
    ''' UnitFactor is only the key name for the factor, and no factor value is stored here.
    ''' </summary>
    Public Shared UnitFactor As String = "UnitFactor"
End Class
Public Class frmAgentPolicyManagerColumns
    ''' <summary>
    ''' PolicyName shares its text with PoliciesColumns.PolicyName, while the two id keys are
    ''' specific to this class.
    ''' </summary>
    Public Shared AgentCommissionPolicyId As String = "AgentCommissionPolicyId"
    Public Shared PolicyName As String = "PolicyName"
    Public Shared AgentCommissionAccountId As String = "AgentCommissionAccountId"
End Class
Public Class OneClickColumns
    ''' <summary>
    ''' Price is the single shared key, and each side adds an Orders key and a Trade key, with the
    ''' sell pair declared before the buy pair.
    ''' </summary>
    Public Shared Price As String = "Price"
    Public Shared SellOrders As String = "SellOrders"
    Public Shared SellTrade As String = "SellTrade"

    Public Shared BuyOrders As String = "BuyOrders"
    Public Shared BuyTrade As String = "BuyTrade"
End Class
Public Class frmMailboxColumns
    ''' <summary>
    ''' Values carry a c prefix except Id, and Time yields "cNewTime" rather than "cTime".
    ''' </summary>
    Public Shared From As String = "cFrom"
    Public Shared HeadLine As String = "cHeadLine"
    Public Shared Time As String = "cNewTime"
    Public Shared Id As String = "Id"
    Public Shared Selected As String = "cSelected"
End Class
Public Class frmAlertsColumns
    Public Shared ID As String = "ID"
    ''' <summary>
    ''' "cSelected" is the selection key shared by the mailbox, alerts, cash request, credit loan
    ''' and pending-position classes, and it is distinct from "Selected".
    ''' </summary>
    Public Shared Selected As String = "cSelected"
    Public Shared Enable As String = "Enable"
    Public Shared Script As String = "Script"
    Public Shared Condition As String = "Condition"
    Public Shared LastHitDate As String = "LastHitDate"
End Class
''' <summary>
''' This class has the same seven field and value pairs as frmCreditLoansColumns, but each class is
''' its own copy.
''' </summary>
Public Class frmCashRequestsColumns
    Public Shared RequestId As String = "RequestId"
    Public Shared Selected As String = "cSelected"
    Public Shared UserId As String = "UserId"
    Public Shared Amount As String = "Amount"
    Public Shared Status As String = "Status"
    Public Shared Comment As String = "Comment"
    Public Shared RequestDate As String = "RequestDate"
End Class
Partial Public Class frmPendingCashRequestsColumns
    ''' <summary>
    ''' The value matches frmCashRequestsColumns.Status exactly.
    ''' </summary>
    Public Shared Status As String = "Status"
End Class

Public Class frmCreditLoansColumns
    Public Shared RequestId As String = "RequestId"
    Public Shared Selected As String = "cSelected"
    Public Shared UserId As String = "UserId"
    Public Shared Amount As String = "Amount"
    Public Shared Status As String = "Status"
    Public Shared Comment As String = "Comment"
    Public Shared RequestDate As String = "RequestDate"
End Class
''' <summary>
''' It repeats the credit loan keys and adds StringAccount, AdminComment and BranchId.
''' </summary>
Public Class frmPendingCreditLoansColumns
    Public Shared RequestId As String = "RequestId"
    Public Shared Selected As String = "cSelected"
    Public Shared UserId As String = "UserId"
    Public Shared StringAccount As String = "StringAccount"
    Public Shared Amount As String = "Amount"
    Public Shared Status As String = "Status"
    Public Shared Comment As String = "Comment"
    Public Shared AdminComment As String = "AdminComment"
    Public Shared BranchId As String = "BranchId"
    Public Shared RequestDate As String = "RequestDate"
End Class
Public Class frmPendingPositionsColumns
    Public Shared Selected As String = "cSelected"
    Public Shared Id As String = "Id"
    Public Shared StringAccount As String = "StringAccount"
    ''' <summary>
    ''' Several String-suffixed keys sit beside raw keys. NewOrCloseString and NewOrClose, for
    ''' instance, are two separate keys, and neither is derived from the other here.
    ''' </summary>
    Public Shared RequestDateString As String = "RequestDateString"
    Public Shared CurrencyName As String = "CurrencyName"
    Public Shared OpenAmount As String = "OpenAmount"

    Public Shared HandlingInfo As String = "HandlingInfo"
    Public Shared RequestedPriceString As String = "RequestedPriceString"
    Public Shared NewOrCloseString As String = "NewOrCloseString"
    Public Shared NewOrClose As String = "NewOrClose"
    Public Shared MarketOrderTypeId As String = "MarketOrderTypeId"
    Public Shared RoboDealerParameterTypeString As String = "RoboDealerParameterTypeString"
    Public Shared CommissionString As String = "CommissionString"
    Public Shared MethodType As String = "MethodType"
    Public Shared ProfitString As String = "ProfitString"
    Public Shared OpenPositionId As String = "OpenPositionId"
    Public Shared CurrencyId As String = "CurrencyId"
    Public Shared UserId As String = "UserId"
End Class
Public Class frmOrdersColumns
    ''' <summary>
    ''' Amount, Comment, Currency, CurrencyId, DateTime, Price, CurrentPrice, SL, TP and IsSelected
    ''' all gain an Order prefix, while OpenTicketId, OrderType and StrOrderType are used exactly as
    ''' named.
    ''' </summary>
    Public Shared OrderId As String = "OrderId"
    Public Shared OpenTicketId As String = "OpenTicketId"
    Public Shared Amount As String = "OrderAmount"
    Public Shared Comment As String = "OrderComment"
    ''' <summary>
    ''' Currency yields the name key "OrderCurrencyName", and CurrencyId yields "OrderCurrencyId".
    ''' </summary>
    Public Shared Currency As String = "OrderCurrencyName"
    Public Shared CurrencyId As String = "OrderCurrencyId"
    Public Shared DateTime As String = "OrderDate"
    Public Shared Price As String = "OrderPrice"
    Public Shared CurrentPrice As String = "OrderCurrentPrice"
    Public Shared OrderType As String = "OrderType"
    Public Shared StrOrderType As String = "StrOrderType"
    Public Shared SL As String = "OrderSl"
    Public Shared TP As String = "OrderTp"
    Public Shared IsSelected As String = "OrderSelected"
End Class
Public Class frmHistoryColumns
    Public Shared HistoryType As String = "HistoryType"
    Public Shared DateTime As String = "DateTime"

    Public Shared OpenPositionId As String = "OpenPositionId"
    Public Shared OpenPositionCreatedDate As String = "OpenPositionCreatedDate"
    Public Shared Type As String = "Type"
    Public Shared CurrencyName As String = "CurrencyName"
    Public Shared Amount As String = "Amount"
    Public Shared CurrencyId As String = "CurrencyId"

    ' end trade
    Public Shared CloseTicketId As String = "CloseTicketId"
    Public Shared ClosePrice As String = "ClosePrice"

    ' open and end
    Public Shared OpenPrice As String = "OpenPrice"
    Public Shared Commission As String = "Commission"
    Public Shared OpenCommission As String = "OpenCommission"
    Public Shared RefCurrencyPrice As String = "RefCurrencyPrice"
    Public Shared UserCurrencyBidPrice As String = "UserCurrencyBidPrice"
    Public Shared CloseProfit As String = "CloseProfit"
    Public Shared Comment As String = "Comment"
    Public Shared Direction As String = "Direction"
    ''' <summary>
    ''' These keys read "OrderSLPrice" and "OrderTPPrice", which differ from frmOrdersColumns'
    ''' "OrderSl" and "OrderTp" in both wording and case.
    ''' </summary>
    Public Shared SL As String = "OrderSLPrice"
    Public Shared TP As String = "OrderTPPrice"

    ''' <summary>
    ''' Both the field and the value for the row id are lower-case "id", and IsSelected yields the
    ''' shared "Selected".
    ''' </summary>
    Public Shared id As String = "id"
    Public Shared IsSelected As String = "Selected"
End Class
Public Class frmMarginCallColumns
    ''' <summary>
    ''' The field names and values are identical camelCase strings, so the field name spells the key
    ''' exactly.
    ''' </summary>
    Public Shared userId As String = "userId"
    Public Shared StringAccount As String = "StringAccount"
    Public Shared currentPL As String = "currentPL"
    Public Shared credit As String = "credit"
    Public Shared equity As String = "equity"
    Public Shared usedMargin As String = "usedMargin"
    Public Shared freeMargin As String = "freeMargin"
    Public Shared marginLevel As String = "marginLevel"
End Class
Public Class frmLiveTransactionsColumns
    ''' <summary>
    ''' The keys are camelCase except OpenPositionCreatedDate and the String-prefixed ones.
    ''' OpenPositionCreatedDate has exactly the same text as
    ''' frmHistoryColumns.OpenPositionCreatedDate.
    ''' </summary>
    Public Shared id As String = "id"

    Public Shared ticketOrderId As String = "ticketOrderId"
    Public Shared userId As String = "userId"
    Public Shared amount As String = "amount"
    Public Shared trxLogActionTypeId As String = "trxLogActionTypeId"
    Public Shared trxLogTransTypeId As String = "trxLogTransTypeId"
    Public Shared trxSubTypeId As String = "trxSubTypeId"
    Public Shared ipAddress As String = "ipAddress"
    Public Shared comment As String = "comment"
    Public Shared createdById As String = "createdById"
    Public Shared createdDate As String = "createdDate"
    Public Shared price As String = "price"
    Public Shared openCommission As String = "openCommission"
    Public Shared method As String = "method"
    Public Shared currencyId As String = "currencyId"
    Public Shared currencyName As String = "currencyName"
    Public Shared closeCommission As String = "closeCommission"
    Public Shared closePrice As String = "closePrice"
    Public Shared closeProfit As String = "closeProfit"
    Public Shared openPositionId As String = "openPositionId"
    Public Shared OpenPositionCreatedDate As String = "OpenPositionCreatedDate"

    Public Shared closeRefCurrencyPrice As String = "closeRefCurrencyPrice"
    Public Shared slPrice As String = "slPrice"
    Public Shared tpPrice As String = "tpPrice"
    Public Shared StringAccount As String = "StringAccount"
    Public Shared StringCreatedBy As String = "StringCreatedBy"

End Class
'Policies Columns 

Public Class ClientCurrenciesPoliciesColumns
    ''' <summary>
    ''' cSymbolName, cSymbolID and cParentName open every policies class below, with identical
    ''' values in each.
    ''' </summary>
    Public Shared cSymbolName As String = "cSymbolName"
    Public Shared cSymbolID As String = "cSymbolID"
    Public Shared cParentName As String = "cParentName"
    Public Shared cVisible As String = "cVisible"
    Public Shared cCanBuy As String = "cCanBuy"
    Public Shared cCanSell As String = "cCanSell"
    Public Shared cOpenCommissionType As String = "cOpenCommissionType"
    Public Shared cOpenCommissionValue As String = "cOpenCommissionValue"
    Public Shared cIntraDayCommissionType As String = "cIntraDayCommissionType"
    Public Shared cIntraDayCommissionValue As String = "cIntraDayCommissionValue"
    Public Shared cCloseCommissionType As String = "cCloseCommissionType"
    Public Shared cLimitOffsetType As String = "cLimitOffsetType"
    Public Shared cStopOffsetType As String = "cStopOffsetType"
    ''' <summary>
    ''' This value key is spelled with Closed, while its type key on the line above is spelled with
    ''' Close, so each must be matched as written.
    ''' </summary>
    Public Shared cClosedCommissionValue As String = "cClosedCommissionValue"
    Public Shared cAutoOrders As String = "cAutoOrders"
    Public Shared cLimitOffset As String = "cLimitOffset"

    ''' <summary>
    ''' The auto, minimum, maximum, percentage, margin and spread keys each have their own entry,
    ''' and none shares text with frmMarketWatchColumns.
    ''' </summary>
    Public Shared cAutoMarket As String = "cAutoMarket"
    Public Shared cMinimumAmountPerDeal As String = "cMinimumAmountPerDeal"
    Public Shared cMaximumAmountPerDeal As String = "cMaximumAmountPerDeal"
    Public Shared cMaximumQuantity As String = "cMaximumQuantity"
    Public Shared cMaximumValue As String = "cMaximumValue"
    Public Shared cPercentage As String = "cPercentage"
    Public Shared cRequiredMarginType As String = "cRequiredMarginType"
    Public Shared cRequiredMargin As String = "cRequiredMargin"
    Public Shared cSpreadType As String = "cSpreadType"
    Public Shared cSpread As String = "cSpread"
    Public Shared cSpreadBalance As String = "cSpreadBalance"
    Public Shared cStopOffset As String = "cStopOffset"
End Class
Public Class RoboDealerPoliciesColumns
    Public Shared cSymbolName As String = "cSymbolName"
    Public Shared cSymbolID As String = "cSymbolID"
    Public Shared cParentName As String = "cParentName"
    ''' <summary>
    ''' Market, Limit and Stop each get the same Mode, Value and Markup trio of keys.
    ''' </summary>
    Public Shared cMarketMode As String = "cMarketMode"
    Public Shared cMarketValue As String = "cMarketValue"
    Public Shared cMarketMarkup As String = "cMarketMarkup"
    Public Shared cLimitMode As String = "cLimitMode"
    Public Shared cLimitValue As String = "cLimitValue"
    Public Shared cLimitMarkup As String = "cLimitMarkup"
    Public Shared cStopMode As String = "cStopMode"
    Public Shared cStopValue As String = "cStopValue"
    Public Shared cStopMarkup As String = "cStopMarkup"
End Class
Public Class AccountCopierPoliciesColumns
    Public Shared cSymbolName As String = "cSymbolName"
    Public Shared cSymbolID As String = "cSymbolID"
    Public Shared cParentName As String = "cParentName"
    ''' <summary>
    ''' The copier keys describe mirroring behaviour, and cPercentageValue and cSlippage are names
    ''' only, with no values or limits held here.
    ''' </summary>
    Public Shared cEnable As String = "cEnable"
    Public Shared cSameDirection As String = "cSameDirection"
    Public Shared cOppositeMirrorIfCloseNotFound As String = "cOppositeMirrorIfCloseNotFound"
    Public Shared cTypesToMirror As String = "cTypesToMirror"
    Public Shared cOrdersToMirror As String = "cOrdersToMirror"
    Public Shared cPercentageValue As String = "cPercentageValue"
    Public Shared cSlippage As String = "cSlippage"
End Class
Public Class AgentCommissionPoliciesColumns
    Public Shared cSymbolName As String = "cSymbolName"
    Public Shared cSymbolID As String = "cSymbolID"
    Public Shared cParentName As String = "cParentName"
    Public Shared cBrokerCommission As String = "cBrokerCommission"
    Public Shared cOpenCommissionType As String = "cOpenCommissionType"
    ''' <summary>
    ''' The commission amounts are keyed cOpenCommission and cCloseCommission, unlike the
    ''' Value-suffixed keys in ClientCurrenciesPoliciesColumns, so the two policy grids do not share
    ''' these keys.
    ''' </summary>
    Public Shared cOpenCommission As String = "cOpenCommission"
    Public Shared cCloseCommissionType As String = "cCloseCommissionType"
    Public Shared cCloseCommission As String = "cCloseCommission"
End Class
Public Class DealerCurrenciesPoliciesColumns
    Public Shared cSymbolName As String = "cSymbolName"
    Public Shared cSymbolID As String = "cSymbolID"
    Public Shared cParentName As String = "cParentName"
    ''' <summary>
    ''' cVisible has the same text as ClientCurrenciesPoliciesColumns.cVisible.
    ''' </summary>
    Public Shared cVisible As String = "cVisible"
End Class
