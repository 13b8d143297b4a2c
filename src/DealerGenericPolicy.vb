' Holds one dealer permission policy: a flat set of Boolean grants plus a name, id, creator id,
' GMT offset and news text. Newtonsoft JsonProperty attributes map each of these to a JSON key, so
' a payload can fill the object or be written from it. Construction sets canUpdateAllFields to
' True, and every other grant starts False, so after deserialization a grant whose key is missing
' from the payload stays False. Only PolicyName and PolicyId raise PropertyChanged, and only when
' their value actually changes; all other setters store silently. Two read-only properties derive
' values from stored flags and from mGeneral, and they are excluded from JSON.
Imports Newtonsoft.Json
Imports System.ComponentModel

''' <summary>
''' Change notification covers only PolicyName and PolicyId. Dispose only sets a flag, so wrapping
''' an instance in a Using block releases nothing else, and the object stays readable and writable
''' afterwards.
''' </summary>
Public Class DealerGenericPolicy
    Implements INotifyPropertyChanged, IDisposable

    ''' <summary>
    ''' Raised only through NotifyPropertyChanged, which passes the property name as a string
    ''' literal. If a notifying property is renamed, its literal must change too, or listeners keep
    ''' receiving the old name.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Json.NET calls this parameterless constructor before it assigns any property during
    ''' deserialization. As a result, canUpdateAllFields is True unless the payload carries that key
    ''' with false. The assignment goes through the property setter, which only stores the value and
    ''' raises nothing.
    ''' </summary>
    Sub New()
        canUpdateAllFields = True
    End Sub

    ''' <summary>
    ''' The info argument goes straight into PropertyChangedEventArgs, and callers pass the exact
    ''' property name. RaiseEvent does nothing when no handler is attached, so setting a property on
    ''' an unbound instance costs only the comparison in its setter.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        Try
            ' Any exception thrown by a handler is caught and discarded here, so a failing
            ' listener never aborts the setter that triggered it. Handlers later in the invocation
            ' list are still skipped for that raise, because the multicast call stops at the
            ' throwing handler.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts at 0 and changes only through PolicyId, which raises a notification when the value
    ''' differs.
    ''' </summary>
    Private _policyId As Long = 0
    ''' <summary>
    ''' Unlike _GmtOffset, this field and _slideNews start as empty strings. In VB, Nothing &lt;&gt;
    ''' "" evaluates to False, so assigning Nothing to PolicyName or SlideNews while the field holds
    ''' "" leaves "" stored and raises nothing.
    ''' </summary>
    Private _policyName As String = ""
    Private _slideNews As String = ""
    ''' <summary>
    ''' Grant flags have no initializer, so each is False until set. A grant therefore counts as
    ''' given only when a payload or caller sets it explicitly.
    ''' </summary>
    Private _CanAdjustment As Boolean
    Private _CanControlPercentage1 As Boolean
    Private _CanControlPercentage2 As Boolean
    Private _CanControlPercentage3 As Boolean
    Private _CanControlPercentage4 As Boolean
    Private _CanCreateClient As Boolean
    Private _CanCreateClientCurrencyPolicy As Boolean
    Private _CanCreateRoboDealerPolicy As Boolean
    Private _CanCreateAccountCopierPolicy As Boolean
    Private _CanCreateAgentCommissionPolicy As Boolean
    Private _CanUpdateDeleteAccountCopierPolicy As Boolean
    Private _CanUpdateDeleteAgentCommissionPolicy As Boolean
    Private _CanCreateClientGenericPolicy As Boolean
    Private _CanCreateDealer As Boolean
    Private _CanCreateDealerCurrencyPolicy As Boolean
    Private _CanCreateDealerGenericPolicy As Boolean
    Private _CanCreditIn As Boolean
    Private _CanCreditOut As Boolean
    Private _CanDeposit As Boolean
    Private _CanDisconnectClient As Boolean
    Private _CanDisconnectDealer As Boolean
    Private _CanManageCurrencySetting As Boolean
    Private _CanDoSettlement As Boolean
    Private _CanControlSoukItems As Boolean
    Private _CanControlBranches As Boolean
    Private _CanManagePosition As Boolean
    Private _CanOpenCloseMannualPosition As Boolean
    Private _CanOpenCloseMarketPosition As Boolean
    Private _CanOpenEntryOrder As Boolean
    Private _CanSeeClientNames As Boolean
    Private _CanSeeFloatingScreen As Boolean
    Private _CanSeeManualHandlingScreen As Boolean
    Private _CanSeeLiveUsersScreen As Boolean
    Private _canSeeReportTransactionsLog As Boolean
    Private _canSeeReportUserDetails As Boolean
    Private _canSeeReportMoneyTransactions As Boolean
    Private _canSeeReportOpenPositions As Boolean
    Private _canSeeReportOpenHistory As Boolean
    Private _canSeeReportCloseHistory As Boolean
    Private _canSeeReportOrders As Boolean
    Private _canSeeReportFinancialStandings As Boolean
    Private _canSeeReportLoginHistory As Boolean
    Private _canSeeReportOpenRoboOrders As Boolean
    Private _canSeeReportCloseRoboOrders As Boolean
    Private _CanSeeSettledScreen As Boolean
    Private _CanSeeTransactionLogScreen As Boolean
    Private _CanSeeMarginCallScreen As Boolean
    Private _CanSeeReportJournal As Boolean
    Private _CanSeeReportCreditLoans As Boolean
    Private _CanChangeCreditLoanStatus As Boolean
    Private _CanSeeReportCashRequest As Boolean
    Private _CanChangeCashDeliveryStatus As Boolean
    Private _CanShowHideHistoryTransactions As Boolean
    Private _CanTransferClients As Boolean
    Private _CanUpdateClient As Boolean
    Private _CanDeleteClient As Boolean
    Private _CanUpdateDeleteClientCurrencyPolicy As Boolean
    Private _CanUpdateDeleteRoboDealerPolicy As Boolean
    Private _CanUpdateDeleteClientGenericPolicy As Boolean
    Private _CanUpdateDeleteDealer As Boolean
    Private _CanUpdateDeleteDealerCurrencyPolicy As Boolean
    Private _CanUpdateDeleteDealerGenericPolicy As Boolean
    Private _CanUpdateDeleteEntryOrder As Boolean
    Private _CanUpdateDeleteMoneyTransaction As Boolean
    Private _CanUpdateDeletePosition As Boolean
    ''' <summary>
    ''' The _canUpdate fields from here on back grants for individual editable settings. They
    ''' default to False like the grants above, except _canUpdateAllFields, which the constructor
    ''' sets.
    ''' </summary>
    Private _canUpdateVisible As Boolean
    Private _canUpdateBuyOnly As Boolean
    Private _canUpdateSellOnly As Boolean
    Private _canUpdateCloseCommissionType As Boolean
    Private _canUpdateIntradayCommissionType As Boolean
    Private _canUpdateLimitOffsetType As Boolean
    Private _canUpdateStopOffsetType As Boolean
    Private _canUpdatecloseCommissionValue As Boolean
    Private _canUpdateIntradayCommissionValue As Boolean
    Private _canUpdateopenCommissionType As Boolean
    Private _canUpdateopenedCommissionValue As Boolean
    Private _canUpdateAutoOrder As Boolean
    Private _canUpdateAutoMarket As Boolean
    Private _canUpdateLimitOffset As Boolean
    Private _canUpdateMaxDeals As Boolean
    Private _canUpdateMaxQuantity As Boolean
    Private _canUpdateMaxValue As Boolean
    Private _canUpdatePercentage As Boolean
    Private _canUpdateMinDeals As Boolean
    Private _canUpdateRequiredMarginType As Boolean
    Private _canUpdateRequiredMarginValue As Boolean
    Private _canUpdateSpreadValue As Boolean
    Private _canUpdateSpreadBalance As Boolean
    Private _canUpdateSpreadType As Boolean
    Private _canUpdateStopOffset As Boolean
    Private _canRestartServices As Boolean
    Private _canAssignRoboPolicy As Boolean
    Private _canAssignAccountCopierPolicy As Boolean
    Private _canAssignAgentCommissionPolicy As Boolean
    Private _canControlServerSettings As Boolean
    Private _CanUpdateCanTransferMoney As Boolean
    ''' <summary>
    ''' The only Boolean field whose value on a new instance is True, because New assigns it through
    ''' the canUpdateAllFields property.
    ''' </summary>
    Private _canUpdateAllFields As Boolean
    Private _canCreateOffice As Boolean
    Private _canCreateUpdateDemo As Boolean
    Private _canCreateUpdateMultisession As Boolean
    Private _canUpdateClientPriceExecution As Boolean
    Private _canCreateManualPositionOutsideHighLow As Boolean
    Private _CanWithdraw As Boolean
    ''' <summary>
    ''' Has no initializer, so GmtOffset returns Nothing until it is assigned.
    ''' </summary>
    Private _GmtOffset As String
    ''' <summary>
    ''' Written only through CreatedBy, which stores every value without comparing or notifying.
    ''' </summary>
    Private _CreatedBy As Long

#Region "Access granted data"

    ''' <summary>
    ''' Each property in this region wraps one private field with a plain get and set, with no
    ''' validation and no change notification. The JsonProperty attribute fixes the key used for
    ''' serialization and matching, independent of the VB property name.
    ''' </summary>
    <JsonProperty("canAdjustment")>
    Public Property CanAdjustment() As Boolean
        Get
            Return _CanAdjustment
        End Get
        Set(ByVal _data As Boolean)
            _CanAdjustment = _data
        End Set
    End Property

    ''' <summary>
    ''' Four numbered percentage grants are stored in four separate fields. The code sets no
    ''' relation between them, so any combination of True and False values can be held.
    ''' </summary>
    <JsonProperty("canControlPercentage1")>
    Public Property CanControlPercentage1() As Boolean
        Get
            Return _CanControlPercentage1
        End Get
        Set(ByVal _data As Boolean)
            _CanControlPercentage1 = _data
        End Set
    End Property

    <JsonProperty("canControlPercentage2")>
    Public Property CanControlPercentage2() As Boolean
        Get
            Return _CanControlPercentage2
        End Get
        Set(ByVal _data As Boolean)
            _CanControlPercentage2 = _data
        End Set
    End Property

    <JsonProperty("canControlPercentage3")>
    Public Property CanControlPercentage3() As Boolean
        Get
            Return _CanControlPercentage3
        End Get
        Set(ByVal _data As Boolean)
            _CanControlPercentage3 = _data
        End Set
    End Property

    <JsonProperty("canControlPercentage4")>
    Public Property CanControlPercentage4() As Boolean
        Get
            Return _CanControlPercentage4
        End Get
        Set(ByVal _data As Boolean)
            _CanControlPercentage4 = _data
        End Set
    End Property

    ''' <summary>
    ''' Creating a client and updating or deleting one are separate grants. CanUpdateClient and
    ''' CanDeleteClient further down are also independent of each other.
    ''' </summary>
    <JsonProperty("canCreateClient")>
    Public Property CanCreateClient() As Boolean
        Get
            Return _CanCreateClient
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateClient = _data
        End Set
    End Property

    ''' <summary>
    ''' Create grants for the client and dealer currency and generic policies each have a matching
    ''' CanUpdateDelete grant further down. The two fields of each pair are stored independently.
    ''' </summary>
    <JsonProperty("canCreateClientCurrencyPolicy")>
    Public Property CanCreateClientCurrencyPolicy() As Boolean
        Get
            Return _CanCreateClientCurrencyPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateClientCurrencyPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' The JSON key matches the property name in camelCase. Its counterpart for update and delete
    ''' is CanUpdateDeleteRoboDealerPolicy.
    ''' </summary>
    <JsonProperty("canCreateRoboDealerPolicy")>
    Public Property CanCreateRoboDealerPolicy() As Boolean
        Get
            Return _CanCreateRoboDealerPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateRoboDealerPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' The JSON key reads canCreateAccountMirroringPolicy while the property and field say
    ''' AccountCopier. Renaming the property leaves the key unchanged, and code that builds or reads
    ''' raw JSON must use the key as written here.
    ''' </summary>
    <JsonProperty("canCreateAccountMirroringPolicy")>
    Public Property CanCreateAccountCopierPolicy() As Boolean
        Get
            Return _CanCreateAccountCopierPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateAccountCopierPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' The create grant for agent commission policies. Assigning one is a separate grant,
    ''' canAssignAgentCommissionPolicy, near the end of the region.
    ''' </summary>
    <JsonProperty("canCreateAgentCommissionPolicy")>
    Public Property CanCreateAgentCommissionPolicy() As Boolean
        Get
            Return _CanCreateAgentCommissionPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateAgentCommissionPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' Like the create grant above, this one is serialized under an AccountMirroring key rather
    ''' than the AccountCopier wording of the property name.
    ''' </summary>
    <JsonProperty("canUpdateDeleteAccountMirroringPolicy")>
    Public Property CanUpdateDeleteAccountCopierPolicy() As Boolean
        Get
            Return _CanUpdateDeleteAccountCopierPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteAccountCopierPolicy = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteAgentCommissionPolicy")>
    Public Property CanUpdateDeleteAgentCommissionPolicy() As Boolean
        Get
            Return _CanUpdateDeleteAgentCommissionPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteAgentCommissionPolicy = _data
        End Set
    End Property

    <JsonProperty("canCreateClientGenericPolicy")>
    Public Property CanCreateClientGenericPolicy() As Boolean
        Get
            Return _CanCreateClientGenericPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateClientGenericPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' Creating dealers and updating or deleting them are split across this property and
    ''' CanUpdateDeleteDealer.
    ''' </summary>
    <JsonProperty("canCreateDealer")>
    Public Property CanCreateDealer() As Boolean
        Get
            Return _CanCreateDealer
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateDealer = _data
        End Set
    End Property

    <JsonProperty("canCreateDealerCurrencyPolicy")>
    Public Property CanCreateDealerCurrencyPolicy() As Boolean
        Get
            Return _CanCreateDealerCurrencyPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateDealerCurrencyPolicy = _data
        End Set
    End Property

    <JsonProperty("canCreateDealerGenericPolicy")>
    Public Property CanCreateDealerGenericPolicy() As Boolean
        Get
            Return _CanCreateDealerGenericPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanCreateDealerGenericPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' Credit in and credit out are two independent fields, so holding one grant implies nothing
    ''' about the other.
    ''' </summary>
    <JsonProperty("canCreditIn")>
    Public Property CanCreditIn() As Boolean
        Get
            Return _CanCreditIn
        End Get
        Set(ByVal _data As Boolean)
            _CanCreditIn = _data
        End Set
    End Property

    <JsonProperty("canCreditOut")>
    Public Property CanCreditOut() As Boolean
        Get
            Return _CanCreditOut
        End Get
        Set(ByVal _data As Boolean)
            _CanCreditOut = _data
        End Set
    End Property

    ''' <summary>
    ''' CanDeposit and CanWithdraw, which is declared last in this region, are separate fields with
    ''' separate keys.
    ''' </summary>
    <JsonProperty("canDeposit")>
    Public Property CanDeposit() As Boolean
        Get
            Return _CanDeposit
        End Get
        Set(ByVal _data As Boolean)
            _CanDeposit = _data
        End Set
    End Property

    ''' <summary>
    ''' Disconnecting clients and disconnecting dealers are separate grants with separate keys.
    ''' </summary>
    <JsonProperty("canDisconnectClient")>
    Public Property CanDisconnectClient() As Boolean
        Get
            Return _CanDisconnectClient
        End Get
        Set(ByVal _data As Boolean)
            _CanDisconnectClient = _data
        End Set
    End Property

    <JsonProperty("canDisconnectDealer")>
    Public Property CanDisconnectDealer() As Boolean
        Get
            Return _CanDisconnectDealer
        End Get
        Set(ByVal _data As Boolean)
            _CanDisconnectDealer = _data
        End Set
    End Property

    <JsonProperty("canManageCurrencySetting")>
    Public Property CanManageCurrencySetting() As Boolean
        Get
            Return _CanManageCurrencySetting
        End Get
        Set(ByVal _data As Boolean)
            _CanManageCurrencySetting = _data
        End Set
    End Property

    ''' <summary>
    ''' The key matches the property name in camelCase, and the value is stored without any check
    ''' against other grants.
    ''' </summary>
    <JsonProperty("canDoSettlement")>
    Public Property CanDoSettlement() As Boolean
        Get
            Return _CanDoSettlement
        End Get
        Set(ByVal _data As Boolean)
            _CanDoSettlement = _data
        End Set
    End Property

    <JsonProperty("canControlSoukItems")>
    Public Property CanControlSoukItems() As Boolean
        Get
            Return _CanControlSoukItems
        End Get
        Set(ByVal _data As Boolean)
            _CanControlSoukItems = _data
        End Set
    End Property

    <JsonProperty("canControlBranches")>
    Public Property CanControlBranches() As Boolean
        Get
            Return _CanControlBranches
        End Get
        Set(ByVal _data As Boolean)
            _CanControlBranches = _data
        End Set
    End Property

    <JsonProperty("canManagePosition")>
    Public Property CanManagePosition() As Boolean
        Get
            Return _CanManagePosition
        End Get
        Set(ByVal _data As Boolean)
            _CanManagePosition = _data
        End Set
    End Property

    ''' <summary>
    ''' The property, field and JSON key all share the spelling shown, so a payload must send
    ''' exactly canOpenCloseMannualPosition for this grant to be set.
    ''' </summary>
    <JsonProperty("canOpenCloseMannualPosition")>
    Public Property CanOpenCloseMannualPosition() As Boolean
        Get
            Return _CanOpenCloseMannualPosition
        End Get
        Set(ByVal _data As Boolean)
            _CanOpenCloseMannualPosition = _data
        End Set
    End Property

    ''' <summary>
    ''' Market and manual position handling are separate grants, and neither implies the other.
    ''' </summary>
    <JsonProperty("canOpenCloseMarketPosition")>
    Public Property CanOpenCloseMarketPosition() As Boolean
        Get
            Return _CanOpenCloseMarketPosition
        End Get
        Set(ByVal _data As Boolean)
            _CanOpenCloseMarketPosition = _data
        End Set
    End Property

    <JsonProperty("canOpenEntryOrder")>
    Public Property CanOpenEntryOrder() As Boolean
        Get
            Return _CanOpenEntryOrder
        End Get
        Set(ByVal _data As Boolean)
            _CanOpenEntryOrder = _data
        End Set
    End Property

    <JsonProperty("canSeeClientNames")>
    Public Property CanSeeClientNames() As Boolean
        Get
            Return _CanSeeClientNames
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeClientNames = _data
        End Set
    End Property

    <JsonProperty("canSeeFloatingScreen")>
    Public Property CanSeeFloatingScreen() As Boolean
        Get
            Return _CanSeeFloatingScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeFloatingScreen = _data
        End Set
    End Property

    <JsonProperty("canSeeManualHandlingScreen")>
    Public Property CanSeeManualHandlingScreen() As Boolean
        Get
            Return _CanSeeManualHandlingScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeManualHandlingScreen = _data
        End Set
    End Property

    ''' <summary>
    ''' Serialized under canSeeOnlineSessionScreen rather than a key derived from the property name
    ''' CanSeeLiveUsersScreen.
    ''' </summary>
    <JsonProperty("canSeeOnlineSessionScreen")>
    Public Property CanSeeLiveUsersScreen() As Boolean
        Get
            Return _CanSeeLiveUsersScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeLiveUsersScreen = _data
        End Set
    End Property

    ''' <summary>
    ''' The canSeeReport properties are declared in lower camel case. VB names are case-insensitive,
    ''' so callers can write CanSeeReportTransactionsLog and still reach this property.
    ''' </summary>
    <JsonProperty("canSeeReportTransactionsLog")>
    Public Property canSeeReportTransactionsLog() As Boolean
        Get
            Return _canSeeReportTransactionsLog
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportTransactionsLog = _data
        End Set
    End Property

    <JsonProperty("canSeeReportUserDetails")>
    Public Property canSeeReportUserDetails() As Boolean
        Get
            Return _canSeeReportUserDetails
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportUserDetails = _data
        End Set
    End Property

    <JsonProperty("canSeeReportMoneyTransactions")>
    Public Property canSeeReportMoneyTransactions() As Boolean
        Get
            Return _canSeeReportMoneyTransactions
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportMoneyTransactions = _data
        End Set
    End Property

    <JsonProperty("canSeeReportOpenPositions")>
    Public Property canSeeReportOpenPositions() As Boolean
        Get
            Return _canSeeReportOpenPositions
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportOpenPositions = _data
        End Set
    End Property

    <JsonProperty("canSeeReportOpenHistory")>
    Public Property canSeeReportOpenHistory() As Boolean
        Get
            Return _canSeeReportOpenHistory
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportOpenHistory = _data
        End Set
    End Property

    <JsonProperty("canSeeReportCloseHistory")>
    Public Property canSeeReportCloseHistory() As Boolean
        Get
            Return _canSeeReportCloseHistory
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportCloseHistory = _data
        End Set
    End Property

    <JsonProperty("canSeeReportOrders")>
    Public Property canSeeReportOrders() As Boolean
        Get
            Return _canSeeReportOrders
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportOrders = _data
        End Set
    End Property

    <JsonProperty("canSeeReportFinancialStandings")>
    Public Property canSeeReportFinancialStandings() As Boolean
        Get
            Return _canSeeReportFinancialStandings
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportFinancialStandings = _data
        End Set
    End Property

    <JsonProperty("canSeeReportLoginHistory")>
    Public Property canSeeReportLoginHistory() As Boolean
        Get
            Return _canSeeReportLoginHistory
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportLoginHistory = _data
        End Set
    End Property

    ''' <summary>
    ''' CanSeePendingRoboOrdersScreen reads this flag together with canSeeReportCloseRoboOrders.
    ''' Changing either one changes that derived value, but no notification announces the change.
    ''' </summary>
    <JsonProperty("canSeeReportOpenRoboOrders")>
    Public Property canSeeReportOpenRoboOrders() As Boolean
        Get
            Return _canSeeReportOpenRoboOrders
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportOpenRoboOrders = _data
        End Set
    End Property

    ''' <summary>
    ''' The second flag required by CanSeePendingRoboOrdersScreen. With this one False, the derived
    ''' value is False whatever the open-orders flag holds.
    ''' </summary>
    <JsonProperty("canSeeReportCloseRoboOrders")>
    Public Property canSeeReportCloseRoboOrders() As Boolean
        Get
            Return _canSeeReportCloseRoboOrders
        End Get
        Set(ByVal _data As Boolean)
            _canSeeReportCloseRoboOrders = _data
        End Set
    End Property

    ''' <summary>
    ''' The screen grants from here to CanSeeMarginCallScreen are stored in separate fields from the
    ''' report grants above, even where the names overlap.
    ''' </summary>
    <JsonProperty("canSeeSettledScreen")>
    Public Property CanSeeSettledScreen() As Boolean
        Get
            Return _CanSeeSettledScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeSettledScreen = _data
        End Set
    End Property

    <JsonProperty("canSeeTransactionLogScreen")>
    Public Property CanSeeTransactionLogScreen() As Boolean
        Get
            Return _CanSeeTransactionLogScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeTransactionLogScreen = _data
        End Set
    End Property

    <JsonProperty("canSeeMarginCallScreen")>
    Public Property CanSeeMarginCallScreen() As Boolean
        Get
            Return _CanSeeMarginCallScreen
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeMarginCallScreen = _data
        End Set
    End Property

    <JsonProperty("canSeeReportJournal")>
    Public Property CanSeeReportJournal() As Boolean
        Get
            Return _CanSeeReportJournal
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeReportJournal = _data
        End Set
    End Property

    ''' <summary>
    ''' Seeing the credit loans report and changing a loan's status are separate grants. One can be
    ''' True while the other is False.
    ''' </summary>
    <JsonProperty("canSeeReportCreditLoans")>
    Public Property CanSeeReportCreditLoans() As Boolean
        Get
            Return _CanSeeReportCreditLoans
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeReportCreditLoans = _data
        End Set
    End Property

    <JsonProperty("canChangeCreditLoanStatus")>
    Public Property CanChangeCreditLoanStatus() As Boolean
        Get
            Return _CanChangeCreditLoanStatus
        End Get
        Set(ByVal _data As Boolean)
            _CanChangeCreditLoanStatus = _data
        End Set
    End Property

    ''' <summary>
    ''' Seeing the cash request report and changing cash delivery status are likewise two
    ''' independent fields.
    ''' </summary>
    <JsonProperty("canSeeReportCashRequest")>
    Public Property CanSeeReportCashRequest() As Boolean
        Get
            Return _CanSeeReportCashRequest
        End Get
        Set(ByVal _data As Boolean)
            _CanSeeReportCashRequest = _data
        End Set
    End Property

    <JsonProperty("canChangeCashDeliveryStatus")>
    Public Property CanChangeCashDeliveryStatus() As Boolean
        Get
            Return _CanChangeCashDeliveryStatus
        End Get
        Set(ByVal _data As Boolean)
            _CanChangeCashDeliveryStatus = _data
        End Set
    End Property

    <JsonProperty("canShowHideHistoryTransactions")>
    Public Property CanShowHideHistoryTransactions() As Boolean
        Get
            Return _CanShowHideHistoryTransactions
        End Get
        Set(ByVal _data As Boolean)
            _CanShowHideHistoryTransactions = _data
        End Set
    End Property

    <JsonProperty("canTransferClients")>
    Public Property CanTransferClients() As Boolean
        Get
            Return _CanTransferClients
        End Get
        Set(ByVal _data As Boolean)
            _CanTransferClients = _data
        End Set
    End Property

    <JsonProperty("canUpdateClient")>
    Public Property CanUpdateClient() As Boolean
        Get
            Return _CanUpdateClient
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateClient = _data
        End Set
    End Property

    <JsonProperty("canDeleteClient")>
    Public Property CanDeleteClient() As Boolean
        Get
            Return _CanDeleteClient
        End Get
        Set(ByVal _data As Boolean)
            _CanDeleteClient = _data
        End Set
    End Property

    ''' <summary>
    ''' Update and delete share a single grant here, unlike clients, where CanUpdateClient and
    ''' CanDeleteClient are separate.
    ''' </summary>
    <JsonProperty("canUpdateDeleteClientCurrencyPolicy")>
    Public Property CanUpdateDeleteClientCurrencyPolicy() As Boolean
        Get
            Return _CanUpdateDeleteClientCurrencyPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteClientCurrencyPolicy = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteRoboDealerPolicy")>
    Public Property CanUpdateDeleteRoboDealerPolicy() As Boolean
        Get
            Return _CanUpdateDeleteRoboDealerPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteRoboDealerPolicy = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteClientGenericPolicy")>
    Public Property CanUpdateDeleteClientGenericPolicy() As Boolean
        Get
            Return _CanUpdateDeleteClientGenericPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteClientGenericPolicy = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteDealer")>
    Public Property CanUpdateDeleteDealer() As Boolean
        Get
            Return _CanUpdateDeleteDealer
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteDealer = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteDealerCurrencyPolicy")>
    Public Property CanUpdateDeleteDealerCurrencyPolicy() As Boolean
        Get
            Return _CanUpdateDeleteDealerCurrencyPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteDealerCurrencyPolicy = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteDealerGenericPolicy")>
    Public Property CanUpdateDeleteDealerGenericPolicy() As Boolean
        Get
            Return _CanUpdateDeleteDealerGenericPolicy
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteDealerGenericPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' This grant pairs with CanOpenEntryOrder for creation. The two are stored independently.
    ''' </summary>
    <JsonProperty("canUpdateDeleteEntryOrder")>
    Public Property CanUpdateDeleteEntryOrder() As Boolean
        Get
            Return _CanUpdateDeleteEntryOrder
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteEntryOrder = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeleteMoneyTransaction")>
    Public Property CanUpdateDeleteMoneyTransaction() As Boolean
        Get
            Return _CanUpdateDeleteMoneyTransaction
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeleteMoneyTransaction = _data
        End Set
    End Property

    <JsonProperty("canUpdateDeletePosition")>
    Public Property CanUpdateDeletePosition() As Boolean
        Get
            Return _CanUpdateDeletePosition
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateDeletePosition = _data
        End Set
    End Property

    ''' <summary>
    ''' The canUpdate properties from here to canUpdateStopOffset each gate one editable setting.
    ''' They all start False, and only canUpdateAllFields defaults to True.
    ''' </summary>
    <JsonProperty("canUpdateVisible")>
    Public Property canUpdateVisible() As Boolean
        Get
            Return _canUpdateVisible
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateVisible = _data
        End Set
    End Property

    ''' <summary>
    ''' canUpdateBuyOnly and canUpdateSellOnly are independent fields, so both may be True at once.
    ''' </summary>
    <JsonProperty("canUpdateBuyOnly")>
    Public Property canUpdateBuyOnly() As Boolean
        Get
            Return _canUpdateBuyOnly
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateBuyOnly = _data
        End Set
    End Property

    <JsonProperty("canUpdateSellOnly")>
    Public Property canUpdateSellOnly() As Boolean
        Get
            Return _canUpdateSellOnly
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateSellOnly = _data
        End Set
    End Property

    ''' <summary>
    ''' Commission type grants for close, intraday and open are separate from the matching value
    ''' grants further down.
    ''' </summary>
    <JsonProperty("canUpdateCloseCommissionType")>
    Public Property canUpdateCloseCommissionType() As Boolean
        Get
            Return _canUpdateCloseCommissionType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateCloseCommissionType = _data
        End Set
    End Property

    <JsonProperty("canUpdateIntradayCommissionType")>
    Public Property canUpdateIntradayCommissionType() As Boolean
        Get
            Return _canUpdateIntradayCommissionType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateIntradayCommissionType = _data
        End Set
    End Property

    <JsonProperty("canUpdateLimitOffsetType")>
    Public Property canUpdateLimitOffsetType() As Boolean
        Get
            Return _canUpdateLimitOffsetType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateLimitOffsetType = _data
        End Set
    End Property

    <JsonProperty("canUpdateStopOffsetType")>
    Public Property canUpdateStopOffsetType() As Boolean
        Get
            Return _canUpdateStopOffsetType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateStopOffsetType = _data
        End Set
    End Property

    ''' <summary>
    ''' The key is closeCommissionValue, without the canUpdate prefix that the property carries. A
    ''' payload that sends canUpdateCloseCommissionValue therefore leaves this grant at False.
    ''' </summary>
    <JsonProperty("closeCommissionValue")>
    Public Property canUpdatecloseCommissionValue() As Boolean
        Get
            Return _canUpdatecloseCommissionValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdatecloseCommissionValue = _data
        End Set
    End Property

    ''' <summary>
    ''' The key spells IntraDay with a capital D, which differs in case from the property name.
    ''' </summary>
    <JsonProperty("canUpdateIntraDayCommissionValue")>
    Public Property canUpdateIntradayCommissionValue() As Boolean
        Get
            Return _canUpdateIntradayCommissionValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateIntradayCommissionValue = _data
        End Set
    End Property

    ''' <summary>
    ''' The key is openCommissionType, without the canUpdate prefix of the property.
    ''' </summary>
    <JsonProperty("openCommissionType")>
    Public Property canUpdateopenCommissionType() As Boolean
        Get
            Return _canUpdateopenCommissionType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateopenCommissionType = _data
        End Set
    End Property

    ''' <summary>
    ''' The key is openedCommissionValue, without the canUpdate prefix of the property.
    ''' </summary>
    <JsonProperty("openedCommissionValue")>
    Public Property canUpdateopenedCommissionValue() As Boolean
        Get
            Return _canUpdateopenedCommissionValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateopenedCommissionValue = _data
        End Set
    End Property

    <JsonProperty("canUpdateAutoOrder")>
    Public Property canUpdateAutoOrder() As Boolean
        Get
            Return _canUpdateAutoOrder
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateAutoOrder = _data
        End Set
    End Property

    <JsonProperty("canUpdateAutoMarket")>
    Public Property canUpdateAutoMarket() As Boolean
        Get
            Return _canUpdateAutoMarket
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateAutoMarket = _data
        End Set
    End Property

    <JsonProperty("canUpdateLimitOffset")>
    Public Property canUpdateLimitOffset() As Boolean
        Get
            Return _canUpdateLimitOffset
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateLimitOffset = _data
        End Set
    End Property

    ''' <summary>
    ''' The maximum and minimum deal grants are separate fields, and nothing ties one to the other.
    ''' </summary>
    <JsonProperty("canUpdateMaxDeals")>
    Public Property canUpdateMaxDeals() As Boolean
        Get
            Return _canUpdateMaxDeals
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateMaxDeals = _data
        End Set
    End Property

    <JsonProperty("canUpdateMaxQuantity")>
    Public Property canUpdateMaxQuantity() As Boolean
        Get
            Return _canUpdateMaxQuantity
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateMaxQuantity = _data
        End Set
    End Property

    <JsonProperty("canUpdateMaxValue")>
    Public Property canUpdateMaxValue() As Boolean
        Get
            Return _canUpdateMaxValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateMaxValue = _data
        End Set
    End Property

    ''' <summary>
    ''' The property canUpdatePercentage is serialized as canUpdatePercentageOffset.
    ''' </summary>
    <JsonProperty("canUpdatePercentageOffset")>
    Public Property canUpdatePercentage() As Boolean
        Get
            Return _canUpdatePercentage
        End Get
        Set(ByVal _data As Boolean)
            _canUpdatePercentage = _data
        End Set
    End Property

    <JsonProperty("canUpdateMinDeals")>
    Public Property canUpdateMinDeals() As Boolean
        Get
            Return _canUpdateMinDeals
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateMinDeals = _data
        End Set
    End Property

    ''' <summary>
    ''' The type and value grants for required margin are stored separately, so either can be
    ''' granted alone.
    ''' </summary>
    <JsonProperty("canUpdateRequiredMarginType")>
    Public Property canUpdateRequiredMarginType() As Boolean
        Get
            Return _canUpdateRequiredMarginType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateRequiredMarginType = _data
        End Set
    End Property

    <JsonProperty("canUpdateRequiredMarginValue")>
    Public Property canUpdateRequiredMarginValue() As Boolean
        Get
            Return _canUpdateRequiredMarginValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateRequiredMarginValue = _data
        End Set
    End Property

    ''' <summary>
    ''' The spread grants for value, balance and type are three independent fields.
    ''' </summary>
    <JsonProperty("canUpdateSpreadValue")>
    Public Property canUpdateSpreadValue() As Boolean
        Get
            Return _canUpdateSpreadValue
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateSpreadValue = _data
        End Set
    End Property

    <JsonProperty("canUpdateSpreadBalance")>
    Public Property canUpdateSpreadBalance() As Boolean
        Get
            Return _canUpdateSpreadBalance
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateSpreadBalance = _data
        End Set
    End Property

    <JsonProperty("canUpdateSpreadType")>
    Public Property canUpdateSpreadType() As Boolean
        Get
            Return _canUpdateSpreadType
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateSpreadType = _data
        End Set
    End Property

    <JsonProperty("canUpdateStopOffset")>
    Public Property canUpdateStopOffset() As Boolean
        Get
            Return _canUpdateStopOffset
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateStopOffset = _data
        End Set
    End Property

    <JsonProperty("canRestartServices")>
    Public Property canRestartServices() As Boolean
        Get
            Return _canRestartServices
        End Get
        Set(ByVal _data As Boolean)
            _canRestartServices = _data
        End Set
    End Property

    ''' <summary>
    ''' The assignment grants for robo, account copier and agent commission policies are separate
    ''' from the create and update-delete grants for those same policies.
    ''' </summary>
    <JsonProperty("canAssignRoboPolicy")>
    Public Property canAssignRoboPolicy() As Boolean
        Get
            Return _canAssignRoboPolicy
        End Get
        Set(ByVal _data As Boolean)
            _canAssignRoboPolicy = _data
        End Set
    End Property

    ''' <summary>
    ''' Like the other account copier grants, this one is serialized under an AccountMirroring key.
    ''' </summary>
    <JsonProperty("canAssignAccountMirroringPolicy")>
    Public Property canAssignAccountCopierPolicy() As Boolean
        Get
            Return _canAssignAccountCopierPolicy
        End Get
        Set(ByVal _data As Boolean)
            _canAssignAccountCopierPolicy = _data
        End Set
    End Property

    <JsonProperty("canAssignAgentCommissionPolicy")>
    Public Property canAssignAgentCommissionPolicy() As Boolean
        Get
            Return _canAssignAgentCommissionPolicy
        End Get
        Set(ByVal _data As Boolean)
            _canAssignAgentCommissionPolicy = _data
        End Set
    End Property

    <JsonProperty("canControlServerSettings")>
    Public Property canControlServerSettings() As Boolean
        Get
            Return _canControlServerSettings
        End Get
        Set(ByVal _data As Boolean)
            _canControlServerSettings = _data
        End Set
    End Property

    ''' <summary>
    ''' The JSON key matches the property name in camelCase.
    ''' </summary>
    <JsonProperty("canUpdateCanTransferMoney")>
    Public Property CanUpdateCanTransferMoney() As Boolean
        Get
            Return _CanUpdateCanTransferMoney
        End Get
        Set(ByVal _data As Boolean)
            _CanUpdateCanTransferMoney = _data
        End Set
    End Property

    ''' <summary>
    ''' The only grant that starts True. The constructor sets it, so a payload must send false
    ''' explicitly to turn it off.
    ''' </summary>
    <JsonProperty("canUpdateAllFields")>
    Public Property canUpdateAllFields() As Boolean
        Get
            Return _canUpdateAllFields
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateAllFields = _data
        End Set
    End Property

    <JsonProperty("canCreateOffice")>
    Public Property canCreateOffice() As Boolean
        Get
            Return _canCreateOffice
        End Get
        Set(ByVal _data As Boolean)
            _canCreateOffice = _data
        End Set
    End Property

    ''' <summary>
    ''' Demo and multisession grants each combine create and update into a single flag.
    ''' </summary>
    <JsonProperty("canCreateUpdateDemo")>
    Public Property canCreateUpdateDemo() As Boolean
        Get
            Return _canCreateUpdateDemo
        End Get
        Set(ByVal _data As Boolean)
            _canCreateUpdateDemo = _data
        End Set
    End Property

    <JsonProperty("canCreateUpdateMultisession")>
    Public Property canCreateUpdateMultisession() As Boolean
        Get
            Return _canCreateUpdateMultisession
        End Get
        Set(ByVal _data As Boolean)
            _canCreateUpdateMultisession = _data
        End Set
    End Property

    <JsonProperty("canUpdateClientPriceExecution")>
    Public Property canUpdateClientPriceExecution() As Boolean
        Get
            Return _canUpdateClientPriceExecution
        End Get
        Set(ByVal _data As Boolean)
            _canUpdateClientPriceExecution = _data
        End Set
    End Property

    <JsonProperty("canCreateManualPositionOutsideHighLow")>
    Public Property canCreateManualPositionOutsideHighLow() As Boolean
        Get
            Return _canCreateManualPositionOutsideHighLow
        End Get
        Set(ByVal _data As Boolean)
            _canCreateManualPositionOutsideHighLow = _data
        End Set
    End Property

    ''' <summary>
    ''' The last grant in the region. Like every flag above except canUpdateAllFields, it starts
    ''' False.
    ''' </summary>
    <JsonProperty("canWithdraw")>
    Public Property CanWithdraw() As Boolean
        Get
            Return _CanWithdraw
        End Get
        Set(ByVal _data As Boolean)
            _CanWithdraw = _data
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Stored as free text with no parsing or validation. Callers get back exactly what was
    ''' assigned, or Nothing if it was never set.
    ''' </summary>
    <JsonProperty("gmtOffset")>
    Public Property GmtOffset() As String
        Get
            Return _GmtOffset
        End Get
        Set(ByVal _data As String)
            _GmtOffset = _data
        End Set
    End Property

    ''' <summary>
    ''' Serialized as policyName. PolicyNameWithId reads this value, but no notification is raised
    ''' for that derived property when the name changes.
    ''' </summary>
    <JsonProperty("policyName")>
    Public Property PolicyName() As String
        Get
            Return _policyName
        End Get
        Set(ByVal _data As String)
            ' Reassigning the current value skips both the store and the event. Under Option
            ' Compare Binary, the VB default, the comparison is case-sensitive: with "Gold"
            ' stored, assigning "Gold" does nothing, while assigning "gold" stores the new value
            ' and raises PropertyChanged.
            If _data <> _policyName Then
                _policyName = _data
                NotifyPropertyChanged("PolicyName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Serialized as slideNews.
    ''' </summary>
    <JsonProperty("slideNews")>
    Public Property SlideNews() As String
        Get
            Return _slideNews
        End Get
        Set(ByVal _data As String)
            ' Compares the values before storing, like PolicyName, but raises no notification, so
            ' the check only avoids a redundant assignment.
            If _data <> _slideNews Then
                _slideNews = _data
            End If
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the key id rather than policyId.
    ''' </summary>
    <JsonProperty("id")>
    Public Property PolicyId() As Long
        Get
            Return _policyId
        End Get
        Set(ByVal value As Long)
            ' Setting 0 on a fresh instance raises nothing, because the field already holds 0.
            ' Only a differing value stores and notifies.
            If value <> _policyId Then
                _policyId = value
                NotifyPropertyChanged("PolicyId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Serialized as createdBy. It always assigns and never notifies.
    ''' </summary>
    <JsonProperty("createdBy")>
    Public Property CreatedBy() As Long
        Get
            Return _CreatedBy
        End Get
        Set(ByVal value As Long)
            _CreatedBy = value
        End Set
    End Property

    ''' <summary>
    ''' JsonIgnore keeps this derived value out of serialized output and stops deserialization from
    ''' trying to set it. The value is recomputed on every read.
    ''' </summary>
    <JsonIgnore>
    Public ReadOnly Property CanSeePendingRoboOrdersScreen As Boolean
        Get
            ' AndAlso stops at the first False, so when canSeeReportOpenRoboOrders is False,
            ' neither the close flag nor mGeneral is read. Example: open True, close True and
            ' EnableRobo False gives False, while all three True gives True.
            Return canSeeReportOpenRoboOrders AndAlso canSeeReportCloseRoboOrders AndAlso mGeneral.EnableRobo
        End Get
    End Property

    ''' <summary>
    ''' JsonIgnore keeps this display text out of JSON. It is rebuilt on every read and nothing
    ''' caches it.
    ''' </summary>
    <JsonIgnore>
    Public ReadOnly Property PolicyNameWithId As String
        Get
            ' IIf is a function, so both branch values are built before the choice is made, and it
            ' returns Object, which the interpolation turns into text. Example: with PolicyName
            ' "Gold" and PolicyId 12, the result is "Gold ~ PID: (12)" when
            ' mGeneral.IsSuperRootUser() returns True, and "Gold" otherwise.
            Return $"{PolicyName}{IIf(mGeneral.IsSuperRootUser(), $" ~ PID: ({PolicyId})", "")}"
        End Get
    End Property

#Region "IDisposable Support"
    ''' <summary>
    ''' Set once by Dispose(Boolean) and never reset.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Runs the Boolean overload with True, then tells the garbage collector not to finalize this
    ''' instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Declared Protected and not Overridable. It only flips _disposed and clears no fields or
    ''' event handlers, so property reads and writes keep working after disposal.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        ' Makes repeated Dispose calls harmless: every call after the first returns here without
        ' doing anything.
        If _disposed Then
            Return
        End If

        _disposed = True
    End Sub

#End Region
End Class
