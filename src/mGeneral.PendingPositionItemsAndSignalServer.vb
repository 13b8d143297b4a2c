' Turns pending open and close request forms into pending-position items and robo orders, and
' holds small helpers for the logged user, the clipboard, the recent-server list, logging and
' running work in the background. It also starts and stops a signal server that forwards Redis
' messages. StartSignalServer starts signalObj on a port, sets SignalBroadcastingEnabled and
' subscribes to "slOpenPositions:*". Each message goes to BroadcastSignalMessage, which forwards
' it only while IsSignalConnected holds. StopSignalServer undoes these steps starting with the
' subscription. Every generator logs any exception and returns a default-constructed object
' instead of failing.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Reflection
Imports System.Web.UI
Imports CyteTro.ABCModule.AccountBook
Imports ABCModule
Imports CyteTro.AccessoriesModule.Accessories
Imports CyteTro.BoxModule.BoxManagement
Imports CyteTro.CurrenciesModule.Currencies
Imports CyteTro.Dashboard
Imports CyteTro.ExchangeModule.Exchange
Imports CyteTro.GeneralModule.GeneralStrings
Imports CyteTro.GeneralReportsModule.GeneralReports
Imports CyteTro.GroupManagementModule.GroupManagement
Imports CyteTro.HighFrequentlyAccessedData
Imports CyteTro.InvoiceModule.Invoice
Imports CyteTro.LeadManagementModule.LeadManagement
Imports CyteTro.LiquidationRulesModule.LiquidationRules
Imports CyteTro.LiveTransactionsModule.LiveTransactions
Imports CyteTro.MDITools
Imports CyteTro.MetaTrader5Module.MT5
Imports CyteTro.MT4_Servers
Imports CyteTro.NegativeBalanceProtectionModule.NegativeBalanceProtection
Imports CyteTro.NewsModule.News
Imports CyteTro.OpenPositionsModule.OpenPositions
Imports CyteTro.OrdersModule
Imports CyteTro.PendingOrIssuedDeposits.PendingOrIssuedDeposits
Imports CyteTro.Policies_Dealer_Client_Trader_Agent
Imports CyteTro.RewardsModule.Rewards
Imports CyteTro.Watchdog_HistoricalData
Imports CyteTro.ScriptsModule.RoboDealer
Imports CyteTro.ScriptsModule.Scripts
Imports CyteTro.SwapsModule.Swap
Imports CyteTro.Utils_Formatting
Imports ARKUTilities
Imports ExpressionOperators
Imports Newtonsoft.Json
Imports StackExchange.Redis
Imports Telerik.Charting
Imports Telerik.Charting.Styles
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.Primitives
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.UI.Export
Imports System.Net.Mail.Attachment
Imports CyteTro.Watchdog

Partial Module mGeneral

#Region "Signal"


#End Region

#Region "Methods"

#Region "Generate"

    ''' <summary>
    ''' Copies an open-request form into a pending item marked _New, with OpenPositionId empty,
    ''' Profit 0 and Commission taken from OpenCommission. If anything throws while reading x,
    ''' including when x is Nothing, the error is logged and a blank item is returned.
    ''' </summary>
    Public Function GeneratePendingPositionItemFromOpenForm(x As PendingOpenPositionForm) As PendingPositionItem
        Dim Result As PendingPositionItem

        Try

            Result = New PendingPositionItem With {
                .NewOrClose = General.NewOrClose_Enum._New,
                .Id = x.Id,
                .UserId = x.UserId,
                .CurrencyId = x.CurrencyId,
                .CurrencyName = x.CurrencyName,
                .Amount = x.Amount,
                .ClosedAmount = x.ClosedAmount,
                .Commission = x.OpenCommission,
                .Comment = x.Comment,
                .HandlingModeType = x.HandlingModeType,
                .HandlingMarkup = x.HandlingMarkup,
                .HandlingValue = x.HandlingValue,
                .IpAddress = x.IpAddress,
                .MarketOrderTypeId = x.MarketOrderTypeId,
                .MethodType = x.MethodType,
                .OpenPositionId = String.Empty,
                .PolicyCommissionType = x.PolicyCommissionType,
                .PolicyCommissionValue = x.PolicyCommissionValue,
                .Profit = 0,
                .RequestDate = x.RequestedCreatedDate,
                .RequestedPrice = x.RequestedPrice,
                .RoboDealerParameterType = x.RoboDealerParameterType
                                }

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            ' Jumping past Return Result means a failure returns a fresh blank item rather than
            ' Nothing. Callers can only spot the failure by its empty fields.
            GoTo NewObject
        End Try

        Return Result

NewObject:
        Result = New PendingPositionItem
        Return Result

    End Function

    ''' <summary>
    ''' Close-request counterpart: Amount comes from CloseAmount, ClosedAmount is 0, Profit is
    ''' CloseProfit, and OpenPositionPrice is filled, which the open variant leaves unset.
    ''' </summary>
    Public Function GeneratePendingPositionItemFromCloseForm(x As PendingClosePositionForm) As PendingPositionItem

        Dim Result As PendingPositionItem

        Try

            Result = New PendingPositionItem With {
                .NewOrClose = General.NewOrClose_Enum._Close,
                .Id = x.Id,
                .UserId = x.UserId,
                .CurrencyId = x.CurrencyId,
                .CurrencyName = x.CurrencyName,
                .Amount = x.CloseAmount,
                .ClosedAmount = 0,
                .Commission = x.CloseCommission,
                .Comment = x.CloseComment,
                .HandlingModeType = x.HandlingModeType,
                .HandlingMarkup = x.HandlingMarkup,
                .HandlingValue = x.HandlingValue,
                .IpAddress = x.IpAddress,
                .MarketOrderTypeId = x.MarketOrderTypeId,
                .MethodType = x.MethodType,
                .OpenPositionId = CStr(x.OpenPositionId.Value),
                .PolicyCommissionType = x.PolicyCommissionType,
                .PolicyCommissionValue = x.PolicyCommissionValue,
                .Profit = x.CloseProfit,
                .RequestDate = x.RequestedCreatedDate,
                .RequestedPrice = x.RequestedClosePrice,
                .OpenPositionPrice = x.OpenPositionPrice,
                .RoboDealerParameterType = x.RoboDealerParameterType
                                }

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            GoTo NewObject
        End Try

        Return Result

NewObject:
        Result = New PendingPositionItem
        Return Result

    End Function

    ''' <summary>
    ''' Builds a robo close order whose OrderId comes from GeneratePendingPositionKey with _Close
    ''' and the request Id. OpenTicketId ties the order to the position being closed. Any exception,
    ''' for example from RequestedClosePrice.Value, yields a blank Order.
    ''' </summary>
    Public Function GenerateOrderFromCloseForm(x As PendingClosePositionForm) As Order

        Dim Result As Order
        Try

            Result = New Order() With {
                .OrderId = GeneratePendingPositionKey(General.NewOrClose_Enum._Close, x.Id),
                .OrderCurrencyId = x.CurrencyId,
                .OrderDate = x.RequestedCreatedDate,
                .OrderAmount = x.CloseAmount,
                .OrderPrice = CStr(x.RequestedClosePrice.Value),
                .OrderComment = x.CloseComment,
                .RoboOrderNewOrClose = General.NewOrClose_Enum._Close,
                .RoboOrderType = x.MarketOrderTypeId,
                .OpenTicketId = CStr(x.OpenPositionId.Value),
                .OrderType = General.OrderType_Enum.Robo
                                        }

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            GoTo NewObject
        End Try

        Return Result

NewObject:
        Result = New Order
        Return Result

    End Function

    ''' <summary>
    ''' Builds a robo open order keyed by GeneratePendingPositionKey with _New. No OpenTicketId is
    ''' set, because no position exists yet.
    ''' </summary>
    Public Function GenerateOrderFromOpenForm(x As PendingOpenPositionForm) As Order

        Dim Result As Order

        Try

            Result = New Order() With {
                .OrderId = GeneratePendingPositionKey(General.NewOrClose_Enum._New, x.Id),
                .OrderCurrencyId = x.CurrencyId,
                .OrderDate = x.RequestedCreatedDate,
                .OrderAmount = x.Amount - x.ClosedAmount,
                .OrderPrice = CStr(x.RequestedPrice.Value),
                .OrderComment = x.Comment,
                .RoboOrderNewOrClose = General.NewOrClose_Enum._New,
                .RoboOrderType = x.MarketOrderTypeId,
                .OrderType = General.OrderType_Enum.Robo
                                        }

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            GoTo NewObject
        End Try

        Return Result

NewObject:
        Result = New Order
        Return Result

    End Function

#End Region

    ''' <summary>
    ''' True for exactly the four limit and stop types. Every other type, market orders included,
    ''' returns False.
    ''' </summary>
    Public Function IsEntryOrder(orderType As General.OrderType_Enum) As Boolean
        If orderType = General.OrderType_Enum.BuyLimit OrElse orderType = General.OrderType_Enum.BuyStop OrElse orderType = General.OrderType_Enum.SellLimit OrElse orderType = General.OrderType_Enum.SellStop Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lowercases the logged username before comparing, so the check ignores the username's case.
    ''' RootUsername itself is compared as it stands, so it must be lowercase to match.
    ''' </summary>
    Public Function IsRootUser() As Boolean

        ' An empty or Nothing username returns False before ToLower could be called on Nothing.
        If Not String.IsNullOrEmpty(loggedUserUsername) Then
            Return loggedUserUsername.ToLower = RootUsername
        Else
            Return False
        End If

    End Function

    Public Function IsSuperRootUser() As Boolean
        ' Compares by ID rather than by name, unlike IsRootUser.
        Return loggedUserID = SuperRootUserID
    End Function

    ''' <summary>
    ''' The confirmation message is shown only after SetText succeeds. Clipboard.SetText throws for
    ''' a null or empty string, and that case is only logged. The message words the text as an
    ''' account.
    ''' </summary>
    Public Sub CopyTextIntoTheClipboard(text As String)

        Try
            My.Computer.Clipboard.SetText(text)
            ShowGeneralMessage($"{My.Resources.GeneralStrings.Account} {text} {My.Resources.GeneralStrings.CopiedToTheClipboard}")
        Catch ex As Exception
            AddLog($"Error in {Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps a most-recent list of at most three broker names. Nothing happens if the broker, the
    ''' settings or the list is Nothing.
    ''' </summary>
    Public Sub AddToRecentServers()

        Try
            If SelectedBroker IsNot Nothing AndAlso systemSettings IsNot Nothing AndAlso systemSettings.RecentServers IsNot Nothing Then
                With systemSettings
                    ' A name already in the list is neither added again nor moved.
                    If Not .RecentServers.Contains(SelectedBroker.CompanyName) Then
                        ' Drops the oldest entry to make room. For example, [A, B, C] plus D gives
                        ' [B, C, D].
                        If .RecentServers.Count >= 3 Then .RecentServers.RemoveAt(0)
                        .RecentServers.Add(SelectedBroker.CompanyName)
                    End If
                End With
            End If
        Catch ex As Exception
            AddLog($"Error in {Reflection.MethodBase.GetCurrentMethod().Name}: " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes to the log first, then puts the text at the top of the box on the box's UI thread.
    ''' Because of this order, the entry is logged even if the UI update fails.
    ''' </summary>
    Public Sub LogTextEvent(ByVal TextEventLog As RichTextBox, ByVal EventText As String, Optional LogType As General.LogType_Enum = General.LogType_Enum._Info, Optional exception As Exception = Nothing)

        Try
            AddLog(EventText, LogType, exception)
            TextEventLog.InvokeIfRequired(Sub() AddTextSubOnTop(TextEventLog, EventText))
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs func on a task scheduled by Task.Factory.StartNew, typed as Object so one lambda serves
    ''' any TResult. If func throws, the lambda returns Nothing, and CType turns that into Nothing
    ''' or the default value of TResult (0 for Integer).
    ''' </summary>
    Friend Async Function Execute(Of TResult)(func As Func(Of TResult)) As Task(Of TResult)
        Return CType(Await Task.Factory.StartNew(Function() As Object
                                                     Try
                                                         Return func.Invoke()
                                                     Catch ex As Exception
                                                         AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                                                     End Try
                                                 End Function), TResult)
    End Function

#Region "Signal Server"

    ''' <summary>
    ''' Only resets the UI by hiding the broadcaster button and setting the status to off. The
    ''' subscription and signalObj are left running; StopSignalServer is what stops them.
    ''' </summary>
    Public Sub StopSignalObjects()

        Try

            frmMDI.btnElementSignalBroadcaster.Visibility = ElementVisibility.Collapsed
            frmMDI.SetSignalStatus(False)

            AddLog("Signal Server Objects Disposed", General.LogType_Enum._Info, Nothing)

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exists only in builds where Debug is not defined; in Debug builds the call does nothing.
    ''' Even when it runs, it does nothing unless EnableSignalServer is set.
    ''' </summary>
    Public Sub StartSignalServer(port As String)

#If Not Debug Then
        If EnableSignalServer Then

            ' The status is shown as on before the start is attempted, and the catch below turns
            ' it off again if the start fails.
            frmMDI.SetSignalStatus(True)
            ' The form reference is captured in a local so the background task works on this same
            ' instance.
            Dim mdi As frmMDI = frmMDI

            Task.Run(Sub()
                         Try
                             ' CInt throws for a non-numeric port. That is caught, so the status
                             ' goes back to off and the error is logged.
                             signalObj.Start(CInt(port))
                             ' The flag is set before subscribing, so that IsSignalConnected
                             ' already returns True when the first Redis message arrives. Messages
                             ' arriving earlier would be dropped.
                             SignalBroadcastingEnabled = True
                             mdi.redisReq = connection.GetSubscriber()
                             ' The wildcard makes this a pattern subscription, so every channel
                             ' starting with "slOpenPositions:" is forwarded under its own channel
                             ' name.
                             mdi.redisReq.Subscribe("slOpenPositions:*", Sub(channel, message) BroadcastSignalMessage(channel, message))
                             AddLog("Signal Server Started on port " & port, General.LogType_Enum._Info, Nothing)
                         Catch ex As Exception
                             mdi.SetSignalStatus(False)
                             AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                         ' Runs whether or not the start succeeded, so an open broadcaster window
                         ' shows the real state. If the window isn't open, OpenForms returns
                         ' Nothing and the null-conditional call is skipped.
                         Dim broadcaster As frmSignalBroadcaster = Application.OpenForms("frmSignalBroadcaster")
                         broadcaster?.InvokeIfRequired(Sub() broadcaster.ManageConnectionUI(IsSignalConnected()))
                     End Sub)

        End If
#End If

    End Sub

    ''' <summary>
    ''' Unsubscribes first so that no further messages reach BroadcastSignalMessage while the server
    ''' stops. The null-conditional calls make this safe to call when the server was never started.
    ''' </summary>
    Public Sub StopSignalServer()

        Try
            frmMDI.redisReq?.Unsubscribe("slOpenPositions:*")
            frmMDI.redisReq = Nothing
            signalObj?.Stop()
            SignalBroadcastingEnabled = False
            frmMDI.SetSignalStatus(False)
            AddLog("Signal Server Stopped", General.LogType_Enum._Info, Nothing)
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A message that arrives while the server is not connected is dropped. Sending runs on the
    ''' thread pool so the Redis callback returns without waiting for the broadcast.
    ''' </summary>
    Public Sub BroadcastSignalMessage(channel As String, message As String)
        If IsSignalConnected() Then
            Task.Run(Sub() signalObj.Broadcast(channel, message))
        End If
    End Sub

    ''' <summary>
    ''' True only when signalObj exists and broadcasting has been turned on by StartSignalServer and
    ''' not yet off by StopSignalServer.
    ''' </summary>
    Public Function IsSignalConnected() As Boolean
        If signalObj IsNot Nothing AndAlso SignalBroadcastingEnabled Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#End Region

End Module
