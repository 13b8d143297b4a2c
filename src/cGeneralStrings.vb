''' <summary>
''' Holds shared string values read throughout the program: captions, menu texts with access keys,
''' message phrases, lower-case property names, weekday and currency-type names, decimal step texts,
''' and XML layout and state file paths. Every value is a Public Shared field rather than a Const,
''' so it is read through its class name. Any code may reassign a value at run time, after which
''' every later reader sees the new text. The paths in cLayoutsURLS are built once, by the time a
''' field of that class is first read, by joining StatesDirectoryPath or LayoutsPath with a file
''' name, so a later change to those directories does not reach them.
''' </summary>
Public Class cGeneralStrings
    ''' <summary>
    ''' Chart captions are kept in upper case, while most other entries here are mixed case.
    ''' </summary>
    Public Shared ChartPnL As String = "PNL"
    Public Shared ChartEquity As String = "EQUITY"
    Public Shared ChartMarginLevel As String = "MARGIN LEVEL"

    Public Shared AutoBrokerAlwaysOn As String = "Always On"
    Public Shared AutoBrokerAlwaysOff As String = "Always Off"

    Public Shared Add As String = "Add"
    Public Shared Update As String = "Update"
    Public Shared MultiUpdate As String = "Multi Update"

    Public Shared Dealers As String = "Dealers"
    Public Shared Accounts As String = "Accounts"

    Public Shared Server As String = "SERVER"

    Public Shared Empty As String = "Empty"

    ''' <summary>
    ''' Four asterisks, which User.GetUsername returns in place of a client or office user's name
    ''' when names are masked.
    ''' </summary>
    Public Shared Stars As String = "****"

    ''' <summary>
    ''' In Windows Forms text an ampersand marks the next letter as the access key, so "&amp;Ok"
    ''' shows as "Ok" with the O underlined and reachable by Alt+O.
    ''' </summary>
    Public Shared CloseAll As String = "&Close All"
    Public Shared Ok As String = "&Ok"

    ''' <summary>
    ''' Spelled in camelCase like identifiers rather than as display text.
    ''' </summary>
    Public Shared SettledPositions As String = "settledPositions"
    Public Shared ExpiredPositions As String = "expiredPositions"

    Public Shared roboSuccessMessage As String = "your deal has been placed"
    Public Shared CloseByHedgeSuccessMessage As String = "closed position by hedge"
    Public Shared PhysicalCloseMarketSuccessMessage As String = "close market done successfully"

    ''' <summary>
    ''' A single space, not an empty string, so a length or empty-string check sees one character.
    ''' </summary>
    Public Shared SessionChangedMessage As String = " "
    Public Shared NoPositionsToBeHedged As String = "No Positions To Be Hedged"
End Class

''' <summary>
''' Each value is spelled exactly like its field name, all in lower case; for example, emergencystop
''' holds "emergencystop". Renaming a field leaves its string unchanged, and editing a string breaks
''' that match.
''' </summary>
Public Class SpaceStationProperties
    Public Shared hitorderswithhighlowprices As String = "hitorderswithhighlowprices"
    Public Shared hitorderswithlastprice As String = "hitorderswithlastprice"
    Public Shared emergencystop As String = "emergencystop"
    Public Shared systemexpirationdate As String = "systemexpirationdate"
    Public Shared stopentryorders As String = "stopentryorders"
    Public Shared stopsltporders As String = "stopsltporders"
    Public Shared keepdemoaccounts As String = "keepdemoaccounts"
    Public Shared hideordersfromstatement As String = "hideordersfromstatement"
    Public Shared lockaccountwhenliquidated As String = "lockaccountwhenliquidated"
    Public Shared publicdisableaccountmirroring As String = "publicdisableaccountmirroring"
    Public Shared publicdisableagentcommission As String = "publicdisableagentcommission"
    Public Shared ignoreliquidationwhenliquidated As String = "ignoreliquidationwhenliquidated"
    Public Shared dealerpublicnews As String = "dealerpublicnews"
    Public Shared clientpublicnews As String = "clientpublicnews"
    Public Shared brokeremailstatementcopy As String = "brokeremailstatementcopy"
    Public Shared democlientsexpirydays As String = "democlientsexpirydays"
    Public Shared lockclient As String = "lockclient"
    Public Shared amountscalevalue As String = "amountscalevalue"
    Public Shared dailyfsstorehour As String = "dailyfsstorehour"
End Class

''' <summary>
''' The names and their order match the System.DayOfWeek members, which also start at Sunday.
''' </summary>
Public Class cWeekDaysStrings
    Public Shared Sunday As String = "Sunday"
    Public Shared Monday As String = "Monday"
    Public Shared Tuesday As String = "Tuesday"
    Public Shared Wednesday As String = "Wednesday"
    Public Shared Thursday As String = "Thursday"
    Public Shared Friday As String = "Friday"
    Public Shared Saturday As String = "Saturday"
End Class

Public Class cCurrencyTypesStrings
    Public Shared Currency As String = "Currency"
    Public Shared Group As String = "Group"
End Class

''' <summary>
''' The field name counts decimal places, and the value is the smallest step at that precision: Zero
''' gives "1" and Three gives "0.001", that is ten to the minus three.
''' </summary>
Public Class cDecimalDigitsStrings
    Public Shared Zero As String = "1"
    ''' <summary>
    ''' The text always uses "." as the decimal separator, whatever the current culture's separator
    ''' is.
    ''' </summary>
    Public Shared One As String = "0.1"
    Public Shared Two As String = "0.01"
    Public Shared Three As String = "0.001"
    Public Shared Four As String = "0.0001"
    Public Shared Five As String = "0.00001"
    Public Shared Six As String = "0.000001"
    ''' <summary>
    ''' Seven places, "0.0000001", is the finest step listed.
    ''' </summary>
    Public Shared Seven As String = "0.0000001"
End Class

''' <summary>
''' Each path is a directory value, a backslash and an XML file name; a directory that already ends
''' in a backslash yields a doubled one.
''' </summary>
Public Class cLayoutsURLS
    ''' <summary>
    ''' The default interface and state files sit under StatesDirectoryPath; every other entry below
    ''' uses LayoutsPath.
    ''' </summary>
    Public Shared clientsDefaultInterfacePath As String = StatesDirectoryPath & "\clientsDefaultInterface2289.xml"
    Public Shared dealersDefaultInterfacePath As String = StatesDirectoryPath & "\dealersDefaultInterface2289.xml"

    ''' <summary>
    ''' The digits in each file name belong to the name itself, so entries with different digits
    ''' point to different files, and editing them makes the program use another file.
    ''' </summary>
    Public Shared DealersStatePath As String = StatesDirectoryPath + "\state2289.xml"
    Public Shared ClientsStatePath As String = StatesDirectoryPath + "\clientsState2289.xml"

    Public Shared AlertsLayout As String = LayoutsPath & "\AlertsLayout2289.xml"
    Public Shared CashRequestsLayout As String = LayoutsPath & "\CashRequestsLayout2289.xml"

    Public Shared CSLayout As String = LayoutsPath & "\CSLayout2284.xml"
    Public Shared CreditLoansLayout As String = LayoutsPath & "\CreditLoansLayout2289.xml"

    Public Shared HistoryLayout As String = LayoutsPath & "\HistoryLayout2289.xml"
    Public Shared PositionsHistoryLayout As String = LayoutsPath & "\PositionsHistoryLayout2289.xml"
    Public Shared DealsHistoryLayout As String = LayoutsPath & "\DealsHistoryLayout2289.xml"
    Public Shared OrdersHistoryLayout As String = LayoutsPath & "\OrdersHistoryLayout2289.xml"
    Public Shared OrdersAndDealsHistoryLayout As String = LayoutsPath & "\OrdersAndDealsHistoryLayout2289.xml"
    Public Shared SimpleHistoryLayout As String = LayoutsPath & "\SimpleHistoryLayout2289.xml"

    Public Shared JournalLayout As String = LayoutsPath & "\JournalLayout2284.xml"

    Public Shared LTLayout As String = LayoutsPath & "\LTLayout2284.xml"
    Public Shared LULayout As String = LayoutsPath & "\LULayout2284.xml"

    Public Shared MailboxLayout As String = LayoutsPath & "\MailboxLayout2289.xml"
    Public Shared MCLayout As String = LayoutsPath & "\MCLayout2284.xml"
    Public Shared MWLayout As String = LayoutsPath & "\MWLayout2285.xml"

    Public Shared NTLayout As String = LayoutsPath & "\NTLayout2285.xml"
    Public Shared NewsLayout As String = LayoutsPath & "\NewsLayout2284.xml"

    Public Shared OSLayout As String = LayoutsPath & "\OSLayout2284.xml"
    Public Shared OrdersLayout As String = LayoutsPath & "\OrdersLayout2289.xml"

    Public Shared PendingCashRequestsLayout As String = LayoutsPath & "\PendingCashRequestsLayout2289.xml"
    Public Shared PendingCreditLoansLayout As String = LayoutsPath & "\PendingCreditLoansLayout2289.xml"
    Public Shared ChattingLayout As String = LayoutsPath & "\ChattingLayout2289.xml"

    Public Shared PendingRoboOrdersLayout As String = LayoutsPath & "\PendingRoboOrdersLayout2288.xml"

    Public Shared DealsLayout As String = LayoutsPath & "\DealsLayout2289.xml"

    ''' <summary>
    ''' Report entries share LayoutsPath with the layout entries above, so all of them live in one
    ''' folder.
    ''' </summary>
    Public Shared FSHistoryReport As String = LayoutsPath & "\FSHistoryReport2284.xml"

    Public Shared DetailedFSReport As String = LayoutsPath & "\DetailedFSReport2284.xml"

    Public Shared TransactionsReport As String = LayoutsPath & "\TransactionsReport2289.xml"

    Public Shared LoginHistoryReport As String = LayoutsPath & "\LoginHistoryReport2284.xml"
    Public Shared MoneyTransactionsReport As String = LayoutsPath & "\MoneyTransactionsReport2284.xml"
    Public Shared CashRequestsReport As String = LayoutsPath & "\CashRequestsReport2286.xml"
    Public Shared CreditLoansReport As String = LayoutsPath & "\CreditLoansReport2286.xml"

    Public Shared NetFSReport As String = LayoutsPath & "\NetFSReport2284.xml"
    Public Shared NetOpenPositions As String = LayoutsPath & "\NetOpenPositions2285.xml"
    Public Shared DetailedOpenPositionsReport As String = LayoutsPath & "\DetailedOpenPositionsReport2285.xml"
    Public Shared OpenHistoryReport As String = LayoutsPath & "\OpenHistoryReport2284.xml"
    Public Shared NetOpenHistoryReport As String = LayoutsPath & "\NetOpenHistoryReport2284.xml"
    Public Shared ClosedPositionsReport As String = LayoutsPath & "\ClosedPositionsReport2284.xml"
    Public Shared NetClosedPositionsReport As String = LayoutsPath & "\NetClosedPositionsReport2284.xml"
    Public Shared OrdersReport As String = LayoutsPath & "\OrdersReport2284.xml"

    Public Shared UsersDetailsReport As String = LayoutsPath & "\UsersDetailsReport2284.xml"
    Public Shared SettlementReport As String = LayoutsPath & "\SettlementReport2284.xml"

    Public Shared OpenMarketHistoryReport As String = LayoutsPath & "\OpenMarketHistoryReport2284.xml"
    Public Shared CloseMarketHistoryReport As String = LayoutsPath & "\CloseMarketHistoryReport2284.xml"

    Public Shared TradeBookReport As String = LayoutsPath & "\TradeBookReport2286.xml"

    ''' <summary>
    ''' JournalReport and JournalLayout name different files, so changing one path leaves the other
    ''' untouched.
    ''' </summary>
    Public Shared JournalReport As String = LayoutsPath & "\JournalReport2288.xml"
End Class
