' Holds the application's process-wide shared state as module-level fields: per-install file and
' folder paths under the user's roaming ApplicationData folder, feature switches, cached lookup
' dictionaries, binding sources, Redis channel names and the logged-in user's details. Within this
' file, field initializers run top to bottom when the module is first used, so each path built
' from commonAppDataFolder or ConfigPath relies on that field being declared above it.
' EnableDDEServer and EnableSignalServer start or stop their services only when the assigned value
' differs from the current one. systemIsReady and GaldarixIsReady combine the load flags, and
' finalizingSystem combines the two shutdown flags.
Imports System.IO
Imports System.Threading
Imports NDde.Server
Imports NewsTicker
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports log4net
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Media
Imports System.Security.Cryptography
Imports Telerik.WinControls.Data
Imports TelerikExport.Common.Data
Imports CyteTro.LiveTransaction
Imports CyteTro.General
Imports System.ComponentModel
Imports Telerik.WinControls.Themes
Imports CyteTro.My.Resources
Imports StackExchange.Redis

Partial Module mGeneral    

    Public ECKey As String = "YOUR_EC_KEY"

    ''' <summary>
    ''' BindingList raises ListChanged on each Add or Remove, so bound controls see new branches and
    ''' items; both lists exist from startup, unlike most collections here.
    ''' </summary>
    Public BranchesBindingList As New BindingList(Of GaldaRixBranch)
    Public ItemsBindingList As New BindingList(Of GaldaRixItem)
    ''' <summary>
    ''' These are defaults only; PricesChartLink and FSChartLink below start as Nothing, and nothing
    ''' in this module copies these values into them.
    ''' </summary>
    Public DefaultPricesChartLink As String = "http://203.0.113.10/"
    Public DefaultFSChartLink As String = "https://web.vendor.example:441/chart_files/fs_charting_library/index.html"
    ''' <summary>
    ''' InStrRev returns the position of the last separator, and Mid starts there, so the separator
    ''' is kept. For example, with a StartupPath of "C:\Apps\Dealer", InStrRev gives 8 and Mid gives
    ''' "\Dealer". Mid needs a start of at least 1, so a StartupPath with no separator at all would
    ''' throw while the module initializes.
    ''' </summary>
    Public registryAppName As String = Mid(Application.StartupPath, InStrRev(Application.StartupPath, IO.Path.DirectorySeparatorChar))
    ''' <summary>
    ''' ApplicationData is the per-user roaming folder, not a machine-wide one. Because the install
    ''' folder's last name is appended, two installs in folders with the same last name share these
    ''' settings. For example, "...\SyveLor\Dealer".
    ''' </summary>
    Public commonAppDataFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\SyveLor" + registryAppName
    ''' Path of heaven player
    Public morningHeavenPath As String = commonAppDataFolder + "\Media\Heaven\Morning.wav"
    ''' <summary>
    ''' Both sound paths are plain strings. heavenPlayer below is declared without New, so it stays
    ''' Nothing until code assigns a player.
    ''' </summary>
    Public nightHeavenPath As String = commonAppDataFolder + "\Media\Heaven\Night.wav"
    ''' <summary>
    ''' Ends with a separator, so a file name can be appended directly. FSRecordsPath and
    ''' settledPositionsPath follow the same rule.
    ''' </summary>
    Public generalSoundsPath As String = commonAppDataFolder + "\Media\Sounds\"
    Public generalMediaPath1 As String = commonAppDataFolder + "\Media\CompanyDetails\StartMenu1.png"
    Public generalMediaPath2 As String = commonAppDataFolder + "\Media\CompanyDetails\StartMenu2.png"
    Public priroVelIconPath As String = commonAppDataFolder + "\Media\CompanyDetails\PriroVel.png"
    Public loginLogoPath As String = commonAppDataFolder + "\Media\CompanyDetails\Login.png"
    Public aboutLogoPath As String = commonAppDataFolder + "\Media\CompanyDetails\About.png"
    Public splashLogoPath As String = commonAppDataFolder + "\Media\CompanyDetails\Splash.png"
    ''' <summary>
    ''' Auto together with the LPWStr marshaling passes lParam as a pointer to a null-terminated
    ''' UTF-16 string. This overload therefore only fits messages whose lParam is text.
    ''' </summary>
    Public Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer

    ''' <summary>
    ''' Unlike the paths built from commonAppDataFolder, these two omit the install-folder suffix.
    ''' Every install under the same Windows user therefore resolves to the same Chart.dll and
    ''' LiveDataAPI.dll.
    ''' </summary>
    Public ChartDllPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\SyveLor\Chart.dll"
    Public SignalDllPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\SyveLor\LiveDataAPI.dll"
    ''' <summary>
    ''' No initializer, so it is Nothing until assigned. FakeSetupPath and FakeNewExePath below
    ''' behave the same way.
    ''' </summary>
    Public FakeChartDllPath As String
    ''' <summary>
    ''' These folder paths have no trailing separator, unlike generalSoundsPath and
    ''' settledPositionsPath, so callers must add one before a file name.
    ''' </summary>
    Public LayoutsPath As String = commonAppDataFolder + "\Layouts"
    Public StatesDirectoryPath As String = commonAppDataFolder + "\States"
    Public ConfigPath As String = commonAppDataFolder + "\Config"
    Public ChartBrowserPath As String = commonAppDataFolder + "\Chart"
    ''' <summary>
    ''' Built from ConfigPath, so it must stay declared after it. If it were moved above, ConfigPath
    ''' would still be Nothing, and String concatenation treats Nothing as empty, so the result
    ''' would silently be just "\Settlements\".
    ''' </summary>
    Public settledPositionsPath As String = ConfigPath + "\Settlements\"
    Public requestedSettledPositionsPath As String
    ''' <summary>
    ''' Like the other CompanyDetails entries, this sits inside the install-specific folder, so each
    ''' install keeps its own copy of the file.
    ''' </summary>
    Public BrokersPath As String = commonAppDataFolder + "\Media\CompanyDetails\brokers.dll"
    Public LocalDataPath As String = commonAppDataFolder + "\Media\CompanyDetails\localData.dll"
    Public StatementFilePath As String = commonAppDataFolder + "\Media\CompanyDetails\statement.html"
    Public CredentialsPath As String = commonAppDataFolder + "\Media\CompanyDetails\credentials.dll"
    Public LiquidationRulesPath As String = commonAppDataFolder + "\Media\CompanyDetails\liquidationRules.dll"
    Public LiquidationLogsPath As String = commonAppDataFolder + "\Media\CompanyDetails\liquidationLogs.dll"
    Public FSRecordsPath As String = commonAppDataFolder + "\Media\CompanyDetails\FSRecords\"
    Public SessionMonitorCockpitAddressesPath As String = commonAppDataFolder + "\Media\CompanyDetails\SessionMonitorCockpitAddresses.dll"

    ''' <summary>
    ''' Both executables are placed in the same install-specific CompanyDetails folder as the data
    ''' files above.
    ''' </summary>
    Public SetupPath As String = commonAppDataFolder + "\Media\CompanyDetails\ixvatia.exe"
    Public NewExePath As String = commonAppDataFolder + "\Media\CompanyDetails\prisatec.exe"

    Public FakeSetupPath As String
    Public FakeNewExePath As String

    Public desktopIcon As String = commonAppDataFolder + "\Media\CompanyDetails\desktop.ico"
    Public ChartDownloadLink As String = "https://www.vendor.example/setup/Chart.dll"
    Public vEnablePricesAlert As Boolean
    Public checkedBOWhatsNew As Boolean
    Public checkedClientWhatsNew As Boolean
    Public vLiveUsersShown As Boolean
    Public PricesChartLink As String
    Public FSChartLink As String
    Public OnlineDepositURL As String
    ''' <summary>
    ''' Declared without New; both players stay Nothing until assigned.
    ''' </summary>
    Public heavenPlayer As SoundPlayer
    Public generalSoundsPlayer As SoundPlayer
    Public showMilliseconds As Boolean
    Public EnableRobo As Boolean
    ''' <summary>
    ''' Starts at DateTime.MaxValue instead of the default DateTime.MinValue, so it compares later
    ''' than any real timestamp until a price time is stored.
    ''' </summary>
    Public lastPriceDate As DateTime = DateTime.MaxValue
    ''' <summary>
    ''' Typed As Object, so member calls on these bind late at run time, and no compile-time
    ''' reference to an Excel type is needed.
    ''' </summary>
    Public oExcel As Object = Nothing
    Public oBook As Object = Nothing
    Public oSheet As Object = Nothing
    Public settlementPackageSize As Integer = 100
    Public hedgePackageSize As Integer = 50
    Public mothershipDeviceType As String = "Mothership"
    Public UiStateLoaded As Boolean
    Public NumberOfConnectionTries As Integer = 3
    Public langugeChanged2 As Boolean
    Public languageChanged As Boolean
    Public IsGaldarixAllScriptsTheSame As Boolean
    Public isSelectingUser As Boolean
    Private _selectedBroker As Broker

    'enable and customize 
    Public SettlementLockerEnabled As Boolean
    ''' <summary>
    ''' Created empty at startup, so it is never Nothing unless something replaces it.
    ''' </summary>
    Public SettlementLockerUserIds As New List(Of Long)


    Public EnableAccountCopier As Boolean
    Public EnableAgentCommission As Boolean
    ''' <summary>
    ''' Parameter to enable/disable delete hard delete feature.
    ''' </summary>
    Public EnableHardDelete As Boolean
    Public CommissionAsPremium As Boolean
    Public ReverseCloseSummary As Boolean
    Public CloseMarketTradingOnSuccess As Boolean
    Public EnablePercentageFeature As Boolean
    Public HideTotalCommissions As Boolean
    Public Const GeneralSection As String = "GeneralSection"
    Public Const CurrentLanguageKey As String = "CurrentLanguage"
    Public Const ClientLastVersionKey As String = "ClientLastVersion"
    Public Const BOLastVersionKey As String = "BOLastVersion"
    Public Const statementDepositeKey As String = "Deposit"
    Public Const statementWithdrawaleKey As String = "Withdrawal"
    Public Const statementAdjustmenteKey As String = "Adjustment"
    Public Const statementCreditInKey As String = "CreditIn"
    Public Const statementCreditOutKey As String = "CreditOut"
    Public AmountScale As Integer = 2
    ''' Defines if some parts of the Client will be viewed
    Public isForceUpdate As Boolean
    Public isCreditTransferOnly As Boolean
    Public isForceAccountGeneration As Boolean
    Public isEnableLocalSettlement As Boolean
    Public isExternalDeposit As Boolean
    Public isFullSetup As Boolean

    Public Const cPrivilege As String = "Privilege"
    Public Const cEnabled As String = "Enabled?"
    Public Const cPrivilegeID As String = "Privilege ID"
    Public Const cSelected As String = "✓"
    Public Const cProperty As String = "Property"
    Public Const cValue As String = "Value"
    Public Const cCategory As String = "Category"
    Public Const cPropertyID As String = "Privilege ID"

    ''' <summary>
    ''' Statement records 
    ''' </summary>
    Public StatementCount As Integer
    Public StatementUserId As Long
    Public CurrentStatementIndex As Integer
    Public StatementHTML As String
    Public StatementFSHTML As String
    Public IsNetFinancialStanding As Boolean
    Public IsNetOpenPositions As Boolean
    Public IsNetClosedPositions As Boolean
    Public IsNetOpenHistory As Boolean
    ''' <summary>
    ''' An Enum field with no initializer holds the value 0 until assigned.
    ''' </summary>
    Public LastRequestedClosedSummaryPeriod As Periods_Enum
    Public LastRequestedClosedSummaryUserId As Long
    Public LastRequestedOpenedSummaryUserId As Long

    ''' <summary>
    ''' DateTime fields without initializers start at DateTime.MinValue. The same applies to
    ''' lastFSRecordsSavedDate.
    ''' </summary>
    Public lastHistoryRequestedFromDate As DateTime
    Public lastHistoryRequestedToDate As DateTime
    ''' <summary>
    ''' Determines to allow the DDE server or not
    ''' </summary>
    ''' <remarks></remarks>
    Public DDEServerObj As DdeServer

    Public lastFSRecordsSavedDate As DateTime
    ''' <summary>
    ''' Backing field for EnableDDEServer. Assigning it directly skips RegisterDDEServer or
    ''' UnRegisterDDEServer, and the property would then treat a later set to that same value as no
    ''' change.
    ''' </summary>
    Private _enableDDEServer As Boolean
    ''' <summary>
    ''' Backing field for EnableSignalServer, under the same rule as _enableDDEServer: write it only
    ''' through the property, or the load and stop calls are skipped.
    ''' </summary>
    Private _enableSignalServer As Boolean

    Public openSummaryTotalsObject As OpenSummaryRecord
    Public SelectedUserScriptSign As String
    Public ShowFormClientCurrenciesFormInProccess As Boolean
    Public ShowFormDealerCurrenciesFormInProccess As Boolean
    Public ShowFormNewEditClientFormInProccess As Boolean
    Public ShowFormNewEditDealerFormInProccess As Boolean
    Public ShowFormAdvancePolicyAssignmentFormInProccess As Boolean
    Private _EnableDDEServerUserIds As String
    Private _EnableSignalServerUserIds As String
    ''' <summary>
    ''' Created at module initialization, so the cockpit manager exists before any form uses it.
    ''' </summary>
    Public SessionMonitorCockpitManager As New SessionMonitorCockpit
    ''' <summary>
    ''' The reflection types, assemblies and objects start as Nothing until code assigns them.
    ''' </summary>
    Public chartClassType As System.Type
    Public signalClassType As System.Type
    Public chartAssembly As System.Reflection.Assembly = Nothing
    Public signalAssembly As System.Reflection.Assembly = Nothing
    Public chObj As Object
    Public signalObj As Object
    Public globalMoneySettlementBase As MoneySettlementBase_Enum
    ''' <summary>
    ''' A plain pass-through. The string is stored as given, and nothing in this module splits or
    ''' validates it.
    ''' </summary>
    Public Property EnableDDEServerUserIds As String
        Get
            Return _EnableDDEServerUserIds

        End Get
        Set(value As String)
            _EnableDDEServerUserIds = value
        End Set
    End Property
    ''' <summary>
    ''' Acts only on a real change. False to True calls RegisterDDEServer, True to False calls
    ''' UnRegisterDDEServer, and setting the current value does nothing.
    ''' </summary>
    Public Property EnableDDEServer As Boolean
        Get
            Return _enableDDEServer
        End Get
        Set(ByVal value As Boolean)
            ' The field is updated before the register or unregister call. If that call throws,
            ' the property already reports the new value, and setting the same value again will
            ' not retry.
            If value <> _enableDDEServer Then
                _enableDDEServer = value
                If _enableDDEServer = True Then
                    RegisterDDEServer()
                Else
                    UnRegisterDDEServer()
                End If
            End If
        End Set
    End Property

    Public Property EnableSignalServerUserIds As String
        Get
            Return _EnableSignalServerUserIds
        End Get
        Set(value As String)
            _EnableSignalServerUserIds = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same change-only pattern as EnableDDEServer, calling LoadSignalObjects on False
    ''' to True and StopSignalObjects on True to False. For example, setting True twice loads only
    ''' once.
    ''' </summary>
    Public Property EnableSignalServer As Boolean
        Get
            Return _enableSignalServer
        End Get
        Set(ByVal value As Boolean)
            If value <> _enableSignalServer Then
                _enableSignalServer = value
                If _enableSignalServer = True Then
                    LoadSignalObjects()
                Else
                    StopSignalObjects()
                End If
            End If
        End Set
    End Property
    ''' Defines if the MS is ready and syncronized with the server to start the trading
    Public ReadOnly Property systemIsReady() As Boolean
        Get
            ' And does not short-circuit, so all four flags are read every time. For example, with
            ' the first three True and clientGenericPoliciesIsReady False, the result is False.
            Return currenciesIsReady And usersIsReady And clientCurrneiesPoliciesIsReady And clientGenericPoliciesIsReady
        End Get
    End Property
    Public ReadOnly Property GaldarixIsReady() As Boolean
        Get
            ' True only after both the branch load and the item load have set their flags.
            Return BranchIsReady And SouqItemIsReady
        End Get
    End Property

    Public ReadOnly Property finalizingSystem() As Boolean
        Get
            ' Or does not short-circuit. The result is True as soon as either shutdown flag is
            ' set, and it stays True while either remains set.
            Return IsClosing Or IsFinalizing
        End Get
    End Property
    Public lastMwSortOrder As System.Windows.Forms.SortOrder

    ''' <summary>
    ''' The values 0 to 2 match the Windows PROCESS_DPI_AWARENESS constants, and the enum is
    ''' marshaled as an Integer.
    ''' </summary>
    Enum Process_DPI_Awareness As Integer
        Process_DPI_Unaware = 0
        Process_System_DPI_Aware = 1
        Process_Per_Monitor_DPI_Aware = 2
    End Enum

    ''' <summary>
    ''' Declare binds on the first call, so a missing shcore.dll only fails when the function is
    ''' invoked. The Integer result is an HRESULT: 0 means success, and a failure code comes back as
    ''' a negative number rather than an exception.
    ''' </summary>
    Private Declare Function SetProcessDpiAwareness Lib "shcore.dll" (ByVal value As Process_DPI_Awareness) As Integer

    Public DummyChartHost As HostWindow
    Public PriroVelTooglesEnabled As Boolean = False

    ''' <summary>
    ''' The SafeBindingSource fields are declared without New and stay Nothing until assigned.
    ''' </summary>
    Public reportsBindingSource As SafeBindingSource
    Public openedSummaryBindingSource As SafeBindingSource
    Public AppIsRightToLeft As Boolean
    Public closedSummaryBindingSource As SafeBindingSource
    Public pendingCashRequestsBindingSource As SafeBindingSource
    Public pendingCreditLoansBindingSource As SafeBindingSource
    Public ChattingBindingSource As SafeBindingSource
    Public PendingRoboOrdersBindingSource As SafeBindingSource
    Public LiveTransactionsBindingSource As SafeBindingSource
    Public MarginCallBindingSource As SafeBindingSource
    Public LiquidationCockpitLogsBindingSource As SafeBindingSource
    Public LiveUsersBindingSource As SafeBindingSource
    Public MarketWatchBindingSource As SafeBindingSource
    Public NewsBindingSource As SafeBindingSource
    Public SessionMonitorAddressesBindingSource As SafeBindingSource

    Public LastRequestedReport As ReportType_Enum
    Public monitoredLiveTransactionsId As Long
    Public monitoredClientsLiveUsersId As Long
    Public monitoredDealersLiveUsersId As Long
    ''' <summary>
    ''' Created empty at startup, unlike the other last-report fields, which start at their type
    ''' defaults.
    ''' </summary>
    Public lastReportedIds As New List(Of Long)
    Public lastReportedWithDemo As Boolean
    Public lastReportedWithTotals As Boolean
    Public lastOpenPositionsReportCurrencyId As String
    Public lastOpenPositionsReportType As String
    Public lastSettlementType As NewPosition_Enum
    Public lastSettlementCurrencyId As Long
    Public lastSettlementBase As SettlementType_Enum
    Public lastClosedPositionsReportCurrencyId As String
    Public lastOrdersReportCurrencyId As String
    Public NoneNextRuleKey As String = "N/A"
    Public lastOrdersReportType As String
    Public lastReportedFromDate As Date
    Public lastReportedToDate As Date
    Public ComingFSRecord As FSChartRecord
    Public vDealerGenericSelectedPolicyTable As DataTable
    Public vClientGenericSelectedPolicyTable As DataTable
    Public vSelectedSymbolTable As DataTable
    ''' <summary>
    ''' The visible lists start as Nothing, not empty, until assigned.
    ''' </summary>
    Public visibleMWCurrencies As List(Of Long)
    Public visibleDeals As List(Of String)
    Public visibleOrders As List(Of String)
    Public visibleOpenSummaries As List(Of String)
    Public SignalBroadcastingEnabled As Boolean

    ''' <summary>
    ''' Both keys and values are strings, so an offset read from it needs parsing before any
    ''' arithmetic.
    ''' </summary>
    Public GMTOffsetDict As New Dictionary(Of String, String)
    ''' <summary>
    ''' These start False. systemIsReady and GaldarixIsReady read them directly, so each load must set
    ''' its own flag.
    ''' </summary>
    Public BranchIsReady As Boolean
    Public SouqItemIsReady As Boolean
    Public usersIsReady As Boolean
    Public currenciesIsReady As Boolean
    Public clientCurrneiesPoliciesIsReady As Boolean
    Public clientGenericPoliciesIsReady As Boolean
    ''' Defines if the application is closing or not.
    Public IsClosing As Boolean = False
    ''' <summary>
    ''' Read together with IsClosing by finalizingSystem.
    ''' </summary>
    Public IsFinalizing As Boolean = False

    ''' <summary>
    ''' Despite its name this is a List, so lookups scan it in order and the same chart object can
    ''' appear twice.
    ''' </summary>
    Public ChartsDic As New List(Of ChartObject)
    ''' <summary>
    ''' Declared without New, so it is Nothing until a load assigns it, and reading it earlier
    ''' throws NullReferenceException. The same holds for the other dictionaries here that lack New.
    ''' </summary>
    Public NewsDic As System.Collections.Generic.Dictionary(Of String, News)
    Public usersDictionary As System.Collections.Generic.Dictionary(Of Long, User)
    Public liveUsersDictionary As System.Collections.Generic.Dictionary(Of String, LiveUser)
    ''' <summary>
    ''' Created empty at startup. A String-keyed Dictionary built without a comparer compares keys
    ''' ordinally and case-sensitively, so "A1" and "a1" are different keys.
    ''' </summary>
    Public brokersDictionary As New Dictionary(Of String, Broker)
    Public dealerGenericPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, DealerGenericPolicy)
    Public dealerCurrenciesPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, DealerCurrenciesPolicy)
    Public clientGenericPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, ClientGenericPolicy)
    Public clientCurrenciesPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, ClientCurrenciesPolicy)
    Public roboDealerPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, RoboDealerPolicy)
    Public AccountCopierPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, AccountCopierPolicy)
    Public AgentCommissionPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, AgentCommissionPolicy)
    ''' <summary>
    ''' Created empty at startup, like brokersDictionary, and uses the same case-sensitive String
    ''' keys.
    ''' </summary>
    Public credentialsDic As Dictionary(Of String, Credential) = New Dictionary(Of String, Credential)
    ''' <summary>
    ''' These have the same key and value types as the dictionaries above and are held as a separate
    ''' set, which starts as Nothing.
    ''' </summary>
    Public permessionedDealerGenericPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, DealerGenericPolicy)
    Public permessionedDealerCurrenciesPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, DealerCurrenciesPolicy)
    Public permessionedClientGenericPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, ClientGenericPolicy)
    Public permessionedClientCurrenciesPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, ClientCurrenciesPolicy)
    Public permessionedRoboDealerPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, RoboDealerPolicy)
    Public permessionedAccountCopierPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, AccountCopierPolicy)
    Public permessionedAgentCommissionPoliciesDicc As System.Collections.Generic.Dictionary(Of Long, AgentCommissionPolicy)
    ''' <summary>
    ''' Keyed by Long id; a duplicate Add on any of these Long-keyed dictionaries throws
    ''' ArgumentException.
    ''' </summary>
    Public symbolsDic As System.Collections.Generic.Dictionary(Of Long, Currency)

    Public amountUnitsDic As System.Collections.Generic.Dictionary(Of Long, AmountUnit)

    Public souqItemsDic As System.Collections.Generic.Dictionary(Of Long, GaldaRixItem)
    Public souqBranchesDic As System.Collections.Generic.Dictionary(Of Long, GaldaRixBranch)

    Public mailsDic As System.Collections.Generic.Dictionary(Of Long, Mail)

    Public SpacestationSettingsDic As System.Collections.Generic.Dictionary(Of String, SpacestationSetting)

    ''' <summary>
    ''' Despite the Dic suffix, this and several report fields below are Lists, so they keep
    ''' insertion order and allow duplicates.
    ''' </summary>
    Public financialStandingsReportDic As System.Collections.Generic.List(Of FinancialStandingsReportItem)
    Public financialStandingsHistoryReportDic As System.Collections.Generic.List(Of FinancialStandingsHistoryReportItem)

    ''' <summary>
    ''' The three rule dictionaries share the LiquidationRule type, are created empty at startup and
    ''' use case-sensitive String keys.
    ''' </summary>
    Public EquityRules As New Dictionary(Of String, LiquidationRule)
    Public PnlRules As New Dictionary(Of String, LiquidationRule)
    Public MarginLevelRules As New Dictionary(Of String, LiquidationRule)

    Public netFinancialStandingsReportDic As System.Collections.Generic.Dictionary(Of Long, NetFinancialStandingsReportItem)
    Public moneyTransactionsReportDic As System.Collections.Generic.List(Of MoneyTransactionsReportItem)
    Public cashRequestsReportDic As System.Collections.Generic.List(Of CashRequestReportItem)
    Public JournalReportDic As System.Collections.Generic.List(Of JournalReportItem)
    Public creditLoansReportDic As System.Collections.Generic.List(Of CreditLoanReportItem)
    ''' <summary>
    ''' String-keyed, unlike the Long-keyed policy dictionaries, and Nothing until assigned.
    ''' </summary>
    Public openedSummaryDic As System.Collections.Generic.Dictionary(Of String, OpenSummaryRecord)
    Public HistoryTotals As MoneyTotals
    Public MoneyReportTotals As MoneyTotals
    Public liveTransactionsTotals As LiveTransactionsTotals
    Public closedSummaryDic As System.Collections.Generic.Dictionary(Of String, CloseSummaryRecord)
    Public pendingCashRequestsDic As System.Collections.Generic.Dictionary(Of Long, CashRequest)
    Public pendingCreditLoansDic As System.Collections.Generic.Dictionary(Of Long, CreditLoan)

    Public chattingDic As Dictionary(Of String, PendingPositionItem)

    Public pendingRoboOrdersDic As System.Collections.Generic.Dictionary(Of String, PendingPositionItem)

    Public liveTransactionsDic As System.Collections.Generic.Dictionary(Of String, LiveTransaction)
    Public marginCallDic As Dictionary(Of Long, MarginCall)

    ''' <summary>
    ''' Created at startup, so adding to it works before any load has run, unlike
    ''' liveTransactionsDic above.
    ''' </summary>
    Public LiquidationCockpitLogsDic As New Dictionary(Of String, LiquidationCockpitLog)
    Public FSChartRecordsList As New List(Of FSChartRecord)

    ''' <summary>
    ''' The report lists are Nothing until a report result assigns them.
    ''' </summary>
    Public liveTransactionsReportDic As System.Collections.Generic.List(Of LiveTransaction)
    Public openPositionsReportDic As System.Collections.Generic.List(Of OpenPositionsReportItem)
    Public openHistoryReportDic As System.Collections.Generic.List(Of OpenHistoryReportItem)
    Public netOpenPositionsReportDic As System.Collections.Generic.Dictionary(Of String, NetOpenPositionsReportItem)
    Public netOpenHistoryReportDic As System.Collections.Generic.Dictionary(Of String, NetOpenHistoryReportItem)
    Public closedPositionsReportDic As System.Collections.Generic.List(Of ClosedPositionsReportItem)
    Public netClosedPositionsReportDic As System.Collections.Generic.Dictionary(Of String, NetClosedPositionsReportItem)

    Public tradeBookReportDic As System.Collections.Generic.List(Of TradeBookReportItem)
    Public ordersReportDic As System.Collections.Generic.List(Of OrdersReportItem)
    Public OpenMarketHistoryReportDic As System.Collections.Generic.List(Of OpenMarketHistoryReportItem)
    Public CloseMarketHistoryReportDic As System.Collections.Generic.List(Of CloseMarketHistoryReportItem)

    ''' <summary>
    ''' String-keyed and Nothing until assigned, like the other net and settled report dictionaries.
    ''' </summary>
    Public settledReportDic As System.Collections.Generic.Dictionary(Of String, Settlement)
    Public loginHistoryReportDic As System.Collections.Generic.List(Of LoginHistoryReportItem)

    Public usersDetailsReportDic As System.Collections.Generic.List(Of UsersDetailsReportItem)
    Public lastSelectedUserId As Long
    Public lastLiquidationCockpitUserId As Long
    Public lastSelectedUserName As String
    Public vSelectedUser As SelectedUser
    Public systemSettings As SystemSettings
    ''' <summary>
    ''' Both offsets are held as text, starting at "0".
    ''' </summary>
    Public globalGMTOffset As String = "0"
    Public serverGMTOffset As String = "0"

    ''' <summary>
    ''' Initial text that stays in place until code assigns another value.
    ''' </summary>
    Public loggedUserNews As String = "Welcome to the best trading platform you will ever see!"
    Public loggedDealerGenericPolicy As DealerGenericPolicy
    Public loggedClientGenericPolicy As ClientGenericPolicy
    Public spreadsPolicy As ClientCurrenciesPolicy
    Public dontChangeParameterTag As String = "#OldParameter#"
    Friend PositionNotifyEnabled As Boolean
    Public sysShortcuts As SystemShortcuts
    ''' <summary>
    ''' Starts at 0, as do the other channel-try counters below.
    ''' </summary>
    Public TransactionsChannelTries As Integer
    'used to control the Change Password Form from being closed through View()
    Public closeFromViewFlag As Boolean
    ''' <summary>
    ''' Holds the enum value 0 until a state is loaded.
    ''' </summary>
    Public lastUserTypeStateLoaded As UsersTypes_Enum

    Public _LannoVia As LannoVia
    Public AutoArrangeGridViews As AutoArrangeGridViews
    ''' tracking the prices comming from the server
    Public PricesAlertSeconds As Integer = 30
    Public IsDownloadingChart As Boolean
    ''' Defines if the lock thread was initailzed or not
    Public lockTimerInitialized As Boolean
    Public systemIsLocked As Boolean
    Public lockDialogResult As System.Windows.Forms.DialogResult
    Public settlementDialogResult As System.Windows.Forms.DialogResult

    'Basic info
    Public SuperRootUserID As Long = 1
    ''' <summary>
    ''' SuperRootUserID and this field both start at 1.
    ''' </summary>
    Public SuperRootCurrencyID As Long = 1
    Public RootUsername As String = "root"
    ''' <summary>
    ''' Starts at 0 until a login sets it.
    ''' </summary>
    Public loggedUserID As Long
    Public loggedUserFirstName As String
    Public loggedUserLastName As String
    Public loggedUserTypeID As UsersTypes_Enum
    Public loggedUserForceChangePassword As Boolean
    Public loggedUserIsDemo As Boolean
    Public loggedUserTermsAccepted As Boolean
    Public loggedUserRedisKey As String
    Public loggedUserCanTransferMoney As Boolean
    Public loggedUserCanTransferPosition As Boolean
    Public loggedUserEnableCashDelivery As Boolean
    Public loggedUserCreditLoanPercentage As Decimal
    Public loggedUserBaseCurrency As Currency
    Public loggedUserCurrencyId As Long
    Public loggedUserIsMultiSession As Boolean
    Public loggedUser2FAEnabled As Boolean
    Public loggedUserUsername As String
    Public loggedUserGeneicPolicyId As Long
    ''' <summary>
    ''' The policy id lists start as Nothing, not empty, until the login data assigns them.
    ''' </summary>
    Public loggedUserDealerGenericPoliciesIds As List(Of Long)
    Public loggedUserDealerCurrenciesPoliciesIds As List(Of Long)
    Public loggedUserClientGenericPoliciesIds As List(Of Long)
    Public loggedUserClientCurrenciesPoliciesIds As List(Of Long)
    Public loggedUserPassword As String

    Public loggedUserRoboDealerPoliciesIds As List(Of Long)

    Public loggedUserAccountCopierPoliciesIds As List(Of Long)

    Public loggedUserAgentCommissionPoliciesIds As List(Of Long)

    Public clientGenericPoliciesBindingSource As SafeBindingSource
    Public dealerGenericPoliciesBindingSource As SafeBindingSource
    Public amountUnitsBindingSource As SafeBindingSource
    Public mailsBindingSource As SafeBindingSource
    Public LiquidationRulesBindingSource As SafeBindingSource

    ''' <summary>
    ''' StackExchange.Redis converts each String to a RedisChannel implicitly. Pub/sub matches
    ''' channel names exactly, so each must equal the name its publisher uses.
    ''' </summary>
    Private ReadOnly pricesChannel As RedisChannel = "messageQueue"
    Private ReadOnly dealersChannel As RedisChannel = "dealers_reflection"
    Private ReadOnly clientsChannel As RedisChannel = "clients_reflection"
    Private ReadOnly trxLogChannel As RedisChannel = "transactions_log_reflection"
    ''' <summary>
    ''' Module-level WithEvents lets handlers elsewhere in this partial module use Handles clauses
    ''' on these menu objects.
    ''' </summary>
    Public WithEvents ImportExportContextMenu As New RadContextMenu
    ''' <summary>
    ''' The resource text is read once, when the module initializes. A later language change does
    ''' not update these captions unless code sets Text again.
    ''' </summary>
    Public WithEvents ImportMenuItem As New RadMenuItem With {.Text = GeneralStrings.ImportSettings}
    Public WithEvents ExportMenuItem As New RadMenuItem With {.Text = GeneralStrings.ExportSettings}
    Public ImportExportGridView As RadGridView
    Public ImportExportGroupingButton As LinkLabel
    ''' <summary>
    ''' Both dialogs are created once at module initialization and reused, so options set on one use
    ''' carry over to the next.
    ''' </summary>
    Public ImportExportOpenFileDialog As New OpenFileDialog
    Public ImportExportSaveFileDialog As New SaveFileDialog
    Public lastCanSeeClientsNames As Boolean
    Friend ReOpenSettlementInProcess As Boolean
    Friend CloseSettlementInProcess As Boolean
    Public PricesChannelTries As Integer
    Public ClientsChannelTries As Integer
    Public DealersChannelTries As Integer
    Public FirstChartAdded As Boolean
    ''' <summary>
    ''' Set explicitly to False, which matches the default value of a Boolean field.
    ''' </summary>
    Public currenciesFirstTimeLoaded As Boolean = False
    Public tokenID As String = ""
End Module
