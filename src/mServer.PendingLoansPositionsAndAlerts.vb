' Loads pending credit loan requests, pending positions and frequent price alerts from remote
' admin and trading services, and sends price-alert deletions, then applies each result on the
' calling form's UI thread. Each method awaits one service call, then passes a lambda to
' InvokeIfRequired that checks the response for Nothing and Success, stores or reports the data,
' disposes the response and, except for deletion, rebinds a grid view. In this file the shared
' state (pendingCreditLoansDic, pendingRoboOrdersDic, chattingDic and mGeneral.vSelectedUser) is
' changed only inside those marshalled lambdas. Failures are logged through AddLog, and errors
' inside the lambda also show a general message.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.NetworkInformation
Imports Newtonsoft.Json
Imports System.Windows

Partial Module mServer

#Region "Credit/Loans"

    ''' <summary>
    ''' Async Sub, so callers cannot await it or observe its exceptions. The outer Catch covers only
    ''' the await and the InvokeIfRequired call, and the inner Catch handles errors raised while the
    ''' response is applied.
    ''' </summary>
    Public Async Sub CallGetPendingCreditLoansAsync(UserId As Long, CallerForm As Form)
        Try
            Dim rows = Await mGeneral._LannoVia.AdminService.GetPendingCreditLoansAsync(UserId)
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        ' The dictionary is cleared before the response is checked. A failed or
                        ' empty response therefore binds no stale requests. The ?. skips the clear
                        ' when the dictionary is still Nothing.
                        pendingCreditLoansDic?.Clear()
                        If rows IsNot Nothing Then
                            If rows.Success Then
                                If rows.Data IsNot Nothing Then
                                    ' The dictionary is keyed by RequestId, so a response with
                                    ' duplicate RequestIds makes ToDictionary throw. Any .Value on
                                    ' a null nullable field also throws. Both cases reach the
                                    ' inner Catch and leave the cleared dictionary in place.
                                    pendingCreditLoansDic = (From x In rows.Data
                                                             Select New CreditLoan With {
                                                                 .RequestId = x.RequestId.Value,
                                                                 .Amount = x.Amount.Value,
                                                                 .Comment = x.Comment,
                                                                 .BranchId = x.BranchId,
                                                                 .RequestDate = x.RequestDate,
                                                                 .Status = x.Status.Value,
                                                                 .UserId = x.UserId.Value
                                                            }).ToDictionary(Function(x) x.RequestId, Function(x) x)
                                End If
                            Else
                                ShowGeneralMessage(rows.Message)
                            End If
                            ' Disposal is safe only after the query above has copied every row
                            ' into CreditLoan objects. The response is not used after this.
                            rows.Dispose()
                            rows = Nothing
                        Else
                            ShowGeneralMessage("Unable To Get Pending Loan Requests, Please Try Again Later.")
                        End If

                        ' The grid is rebound on every path that does not throw, including service
                        ' failure and a null response, so it always reflects the cleared or
                        ' refreshed dictionary.
                        BindPendingCreditLoansGridView()
                    Catch ex As Exception
                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                        ShowGeneralMessage("Unable To Get Pending Loan Requests, Please Try Again Later.")
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Open Positions"
    ''' <summary>
    ''' Same flow as the loan loader. handlingModeType chooses which dictionary and grid receive the
    ''' positions, while posType and withDemo are only passed through to the service.
    ''' </summary>
    Public Async Sub CallGetPendingPositionsAsync(handlingModeType As RoboHandling_Enum, posType As NewOrClose_Enum, withDemo As Boolean, CallerForm As Form)
        Try
            Dim rows = Await mGeneral._LannoVia.AdminService.GetPendingPositionsAsync(handlingModeType, posType, withDemo)
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        ' Comparing an enum to Nothing tests for its default (zero) value. The
                        ' zero value routes to pendingRoboOrdersDic and
                        ' BindPendingRoboOrdersGridView, and any other value routes to chattingDic
                        ' and BindChattingGridView. The same test is repeated for the fill and the
                        ' bind so that all three steps use the same pair.
                        If handlingModeType = Nothing Then
                            pendingRoboOrdersDic?.Clear()
                        Else
                            chattingDic?.Clear()
                        End If
                        If rows IsNot Nothing Then
                            If rows.Success Then
                                If rows.Data IsNot Nothing Then
                                    If handlingModeType = Nothing Then
                                        pendingRoboOrdersDic = mGeneral.GeneratePendingPositionsDictionary(rows.Data)
                                    Else
                                        chattingDic = mGeneral.GeneratePendingPositionsDictionary(rows.Data)
                                    End If
                                End If
                            Else
                                ShowGeneralMessage(rows.Message)
                            End If
                            ' The data has already been turned into a new dictionary by
                            ' GeneratePendingPositionsDictionary before this disposal.
                            rows.Dispose()
                            rows = Nothing
                        Else
                            ShowGeneralMessage("Unable To Get Pending Positions, Please Try Again Later.")
                        End If

                        If handlingModeType = Nothing Then
                            BindPendingRoboOrdersGridView()
                        Else
                            BindChattingGridView()
                        End If

                    Catch ex As Exception
                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                        ShowGeneralMessage("Unable To Get Pending Positions, Please Try Again Later.")
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Price Alert Requests"
    ''' <summary>
    ''' Unlike the other methods, this returns Task, so a caller can await it and sequence work
    ''' after the service call and the InvokeIfRequired call.
    ''' </summary>
    Public Async Function CallGetFrequentPriceAlertsAsync(UserId As Long, CallerForm As Form) As Task
        Try
            Dim rows = Await mGeneral._LannoVia.TradingService.GetFrequentPriceAlertsAsync(UserId)
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        If rows IsNot Nothing Then
                            If rows.Success Then
                                ' The response may arrive after a different user has been
                                ' selected. Alerts are added only while the selected user still
                                ' has the requested UserId, otherwise they are dropped, but the
                                ' grid is still rebound.
                                If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.UserId = UserId Then
                                    If rows.Data IsNot Nothing Then
                                        ' Alerts are appended through AddPriceAlert. Nothing in
                                        ' this method clears the user's existing alerts first.
                                        rows.Data.ForEach(
                                            Sub(x)
                                                ' Each row becomes an Alert of type
                                                ' FrequentPriceAlert. Each .Value throws if that
                                                ' field came back null, which ends the loop in the
                                                ' inner Catch and leaves earlier rows added.
                                                mGeneral.vSelectedUser.AddPriceAlert(New Alert() With {
                                                                                        .AlertType = PriceAlertType_Enum.FrequentPriceAlert,
                                                                                        .ID = x.Id.Value,
                                                                                        .CurrencyId = x.CurrencyId.Value,
                                                                                        .Enable = x.Enable.Value,
                                                                                        .UserId = x.UserId.Value,
                                                                                        .Frequency = x.Frequency.Value
                                                                                    })
                                            End Sub)
                                    End If
                                End If
                            Else
                                ShowGeneralMessage(rows.Message)
                            End If
                            rows.Dispose()
                            rows = Nothing
                        Else
                            ShowGeneralMessage("Unable To Get Frequent Price Alerts, Please Try Again Later.")
                        End If

                        BindPriceAlertsGridView()

                    Catch ex As Exception
                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                        ShowGeneralMessage("Unable To Get Frequent Price Alerts, Please Try Again Later.")
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Function

    ''' <summary>
    ''' On success, rows.Data lists only the alerts that could not be deleted, each with an Id and a
    ''' reason Message.
    ''' </summary>
    Public Async Sub CallDeletePriceAlertAsync(model As DeletePriceAlertModel, CallerForm As Form)
        Try
            Dim rows = Await mGeneral._LannoVia.TradingService.DeletePriceAlertAsync(model)
            CallerForm.InvokeIfRequired(
                Sub()
                    Try
                        If rows IsNot Nothing Then
                            If rows.Success Then
                                Dim msg As String = ""
                                If rows.Data IsNot Nothing Then
                                    ' The per-alert failures are joined with a blank line between
                                    ' them. For example, failures for ids 5 and 9 give "Alert 5
                                    ' was not deleted successfully due to X." then a blank line,
                                    ' then "Alert 9 was not deleted successfully due to Y.". Null
                                    ' or empty Data leaves msg as "".
                                    For Each a In rows.Data
                                        Dim id = a.Id
                                        Dim message = a.Message
                                        If msg = "" Then
                                            msg = "Alert " & id & " was not deleted successfully due to " & message & "."
                                        Else
                                            msg = msg & vbNewLine & vbNewLine & "Alert " & id & " was not deleted successfully due to " & message & "."
                                        End If
                                    Next
                                End If

                                ' A single failed alert is enough to show the popup and play the
                                ' Failed sound. The DeleteEntry sound plays only when no failures
                                ' are listed.
                                If msg <> "" Then
                                    ShowPopupMessage(msg)
                                    PlaySound(Sounds_Enum.Failed)
                                Else
                                    PlaySound(Sounds_Enum.DeleteEntry)
                                End If
                            Else
                                ShowGeneralMessage(rows.Message)
                            End If
                            rows.Dispose()
                            rows = Nothing
                        Else
                            ShowGeneralMessage("Unable To Delete Alerts, Please Try Again Later.")
                        End If

                    Catch ex As Exception
                        ' This method rebinds no grid on any path, so refreshing the alert list
                        ' after a deletion is left to other code.
                        ShowGeneralMessage("Unable To Delete Alerts, Please Try Again Later.")
                        AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
                    End Try
                End Sub)
        Catch ex As Exception
            AddLog(String.Format("{0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Withdraw Requests"
#End Region

End Module
