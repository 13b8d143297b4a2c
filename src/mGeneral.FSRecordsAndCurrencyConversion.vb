' Helpers for the main MDI form and the selected account. They show or hide dealer, cash and
' credit panels based on the logged-in user's type and flags, and they keep an open/close/high/low
' snapshot of the selected user's financial standings. They also convert amounts into a base
' currency and net open positions by currency and type. The snapshot flow is this:
' NewComingFSRecord seeds ComingFSRecord with current values, ManageCurrentFSOCHL moves Close and
' widens High/Low while the same user stays selected, and FSDataChanged compares the last stored
' record with the live values. Many helpers catch exceptions, log them through AddLog and return
' an empty or zero value.
Option Strict Off
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data
Imports log4net
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Module mGeneral

    ''' <summary>
    ''' Every dealer-side host panel on frmMDI is hidden. Nothing here shows any of them again.
    ''' </summary>
    Public Sub HideDealerHosts()
        Call frmMDI.reportsHost.Hide()
        Call frmMDI.liveUsersHost.Hide()
        Call frmMDI.closedSummaryHost.Hide()
        Call frmMDI.openedSummaryHost.Hide()
        Call frmMDI.transactionsLogHost.Hide()
        Call frmMDI.marginCallHost.Hide()
        Call frmMDI.pendingCashRequestsHost.Hide()
        Call frmMDI.pendingCreditLoansHost.Hide()
        Call frmMDI.chattingHost.Hide()
        Call frmMDI.pendingRoboOrdersHost.Hide()
    End Sub

    ''' <summary>
    ''' Maps a commission type to the short marker shown beside a commission value. Any other enum
    ''' value yields an empty string, so the result can be appended without a check.
    ''' </summary>
    Public Function GetCommissionCharacter(ByVal commissionType As General.CommissionType_Enum) As String
        If commissionType = General.CommissionType_Enum.Percentage Then
            Return "%"
        ElseIf commissionType = General.CommissionType_Enum.Points Then
            Return "!"
        ElseIf commissionType = General.CommissionType_Enum.ShareFromOpen Then
            Return "O~"
        ElseIf commissionType = General.CommissionType_Enum.ShareFromClose Then
            Return "C~"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' A missing source file is a silent no-op. An existing destination is deleted first because
    ''' the VB runtime Rename throws when the target already exists. Errors such as locked files are
    ''' logged, not rethrown.
    ''' </summary>
    Public Sub RenameFile(ByVal OldPath As String, ByVal NewPath As String)

        Try
            If File.Exists(OldPath) = False Then
                Exit Sub
            End If
            If File.Exists(NewPath) Then
                File.Delete(NewPath)
            End If

            ' If Rename throws here, the destination deleted above is not restored.
            Rename(OldPath, NewPath)

        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the last stored record for the selected user has the same close
    ''' values as that user's live balance, credit, equity, PnL and margin level. Any difference
    ''' returns True.
    ''' </summary>
    Public Function FSDataChanged() As Boolean
        ' LastOrDefault takes the entry appended last for this user, and that entry is treated as
        ' the latest snapshot.
        Dim lastFsDataRecord = FSChartRecordsList.Where(Function(x) x.UserId = vSelectedUser?.UserId).LastOrDefault

        ' Each operand uses ?. so a missing record yields Nothing instead of throwing. A Nothing
        ' condition is not True, so a missing record falls through to return True.
        If lastFsDataRecord?.UserId = vSelectedUser?.UserId AndAlso
           lastFsDataRecord?.Balance.Close = vSelectedUser?.FinancialStandings.Balance AndAlso
           lastFsDataRecord?.Credit.Close = vSelectedUser?.FinancialStandings.Credit AndAlso
           lastFsDataRecord?.Equity.Close = vSelectedUser?.FinancialStandings.Equity AndAlso
           lastFsDataRecord?.PnL.Close = vSelectedUser?.FinancialStandings.TotalPnL AndAlso
           lastFsDataRecord?.MarginLevel.Close = vSelectedUser?.FinancialStandings.MarginLevel Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Starts a fresh snapshot for the selected user, with open, close, high and low of each of the
    ''' five metrics set to its current value. A missing user or missing standings gives UserId 0
    ''' and zero metrics through GetValueOrDefault. For example, a balance of 1500 gives
    ''' Open=Close=High=Low=1500.
    ''' </summary>
    Public Sub NewComingFSRecord()
        ComingFSRecord = New FSChartRecord With {
            .UserId = (vSelectedUser?.UserId).GetValueOrDefault(),
            .Balance = SetOCHLDefaults((vSelectedUser?.FinancialStandings?.Balance).GetValueOrDefault()),
            .Credit = SetOCHLDefaults((vSelectedUser?.FinancialStandings?.Credit).GetValueOrDefault()),
            .Equity = SetOCHLDefaults((vSelectedUser?.FinancialStandings?.Equity).GetValueOrDefault()),
            .MarginLevel = SetOCHLDefaults((vSelectedUser?.FinancialStandings?.MarginLevel).GetValueOrDefault()),
            .PnL = SetOCHLDefaults((vSelectedUser?.FinancialStandings?.TotalPnL).GetValueOrDefault())
        }
    End Sub

    ''' <summary>
    ''' Builds a single-value bar that ManageCurrentFSOCHL later widens by raising High, lowering
    ''' Low and moving Close.
    ''' </summary>
    Public Function SetOCHLDefaults(value As Decimal) As OCHL
        Return New OCHL With {
                .Open = value,
                .Close = value,
                .High = value,
                .Low = value
            }
    End Function

    ''' <summary>
    ''' In VB a Nothing string compares equal to "", so both a null and an empty message are
    ''' skipped.
    ''' </summary>
    Public Sub ShowAfterLoginMessage()
        If SelectedBroker IsNot Nothing Then
            Dim msg As String = SelectedBroker.AfterLoginMessage
            If msg <> "" Then
                Call ShowPopupMessage(msg, "Welcome!", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only dealer and department users see this warning, and only when the settings hold a
    ''' non-empty systemexpirationdate. That value is inserted as text into the localized sentence
    ''' without being parsed. If SpacestationSettingsDic is Nothing, ?.ContainsKey yields Nothing,
    ''' which the If treats as False.
    ''' </summary>
    Public Sub ShowSystemExpirationMessage()
        Try
            If loggedUserTypeID = General.UsersTypes_Enum.Dealer OrElse loggedUserTypeID = General.UsersTypes_Enum.Department Then
                If SpacestationSettingsDic?.ContainsKey(SpaceStationProperties.systemexpirationdate) Then
                    Dim systemExpDateMessage As String = SpacestationSettingsDic(SpaceStationProperties.systemexpirationdate).value
                    If Not String.IsNullOrEmpty(systemExpDateMessage) Then
                        Dim message As String = $"{My.Resources.GeneralStrings.YourSystemWillExpireOn} {systemExpDateMessage}, {My.Resources.GeneralStrings.ContactAccManager}"
                        Call ShowPopupMessage(message, "", True)
                    End If
                End If
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' For client and office users, the cash-request host is hidden and its button collapsed unless
    ''' loggedUserEnableCashDelivery is set. Every other user type always gets a visible button.
    ''' </summary>
    Public Sub ManageLoggedUserCashDeliveryUI()
        If loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office Then
            If Not loggedUserEnableCashDelivery Then
                Call frmMDI.cashrequestsHost.Hide()
                frmMDI.btnElementCashRequestsShowHide.Visibility = ElementVisibility.Collapsed
            Else
                frmMDI.btnElementCashRequestsShowHide.Visibility = ElementVisibility.Visible
            End If
        Else
            frmMDI.btnElementCashRequestsShowHide.Visibility = ElementVisibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Same rule keyed on the credit-loan percentage. Exactly 0 hides the feature, and any other
    ''' value, including a negative one, shows the button.
    ''' </summary>
    Public Sub ManageLoggedUserCreditLoanUI()
        If loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office Then
            If loggedUserCreditLoanPercentage = 0 Then
                Call frmMDI.creditLoansHost.Hide()
                frmMDI.btnElementCreditLoansShowHide.Visibility = ElementVisibility.Collapsed
            Else
                frmMDI.btnElementCreditLoansShowHide.Visibility = ElementVisibility.Visible
            End If
        Else
            frmMDI.btnElementCreditLoansShowHide.Visibility = ElementVisibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Returns value unchanged when there is no base currency or the user's currency is
    ''' SuperRootCurrencyID. The default -1 selects the live SourceBid. With RefDirectCalculation
    ''' the amount is multiplied by the rate, otherwise divided. For example, 100 at rate 4 gives
    ''' 400 or 25.
    ''' </summary>
    Public Function convertToUserBaseCurrency(value As Decimal, Optional historyBaseCurrencyPrice As Decimal = -1) As Decimal
        If loggedUserBaseCurrency Is Nothing OrElse loggedUserCurrencyId = SuperRootCurrencyID Then
            Return value
        End If

        Dim baseCurrencyBidPrice As Decimal
        If historyBaseCurrencyPrice = -1 Then
            baseCurrencyBidPrice = loggedUserBaseCurrency.SourceBid
        Else
            ' A supplied historical price is used only when the selected user's currency matches
            ' the logged-in user's. With no selected user the comparison is Nothing, so the
            ' historical price is used.
            If vSelectedUser?.UserCurrencyId <> loggedUserCurrencyId Then
                baseCurrencyBidPrice = loggedUserBaseCurrency.SourceBid
            Else
                baseCurrencyBidPrice = historyBaseCurrencyPrice
            End If
        End If
        ' A zero rate returns the amount unconverted rather than dividing by zero.
        If baseCurrencyBidPrice = 0 Then Return value

        Dim result As Decimal
        If loggedUserBaseCurrency.RefDirectCalculation Then
            result = value * baseCurrencyBidPrice
        Else
            result = value / baseCurrencyBidPrice
        End If
        Return result
    End Function

    ''' <summary>
    ''' For money transfers the currency's SourceBid is applied in the reverse direction:
    ''' RefDirectCalculation divides and otherwise multiplies. Other calls apply refScriptPrice in
    ''' the forward direction. For example, 200 with bid 4 on a direct transfer gives 50, and 200
    ''' with refScriptPrice 2 on a direct non-transfer gives 400.
    ''' </summary>
    Public Function convertToSpecificBaseCurrency(value As Decimal, currency As Currency, isMoneyTrasnfer As Boolean, refScriptPrice As Decimal) As Decimal
        If currency Is Nothing OrElse currency.CurrencyId = SuperRootCurrencyID Then
            Return value
        End If

        Dim CurrencyBidPrice As Decimal = currency.SourceBid
        ' This zero-bid exit also applies to non-transfer calls, even though they use
        ' refScriptPrice rather than the bid.
        If CurrencyBidPrice = 0 Then Return value

        Dim result As Decimal
        If isMoneyTrasnfer Then
            If Not currency.RefDirectCalculation Then
                result = value * CurrencyBidPrice
            Else
                result = value / CurrencyBidPrice
            End If
        Else
            ' A zero script price is treated as 1, leaving the amount unchanged instead of
            ' dividing by zero.
            If refScriptPrice = 0 Then refScriptPrice = 1
            If currency.RefDirectCalculation Then
                result = value * refScriptPrice
            Else
                result = value / refScriptPrice
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Updates the current snapshot with live standings inside callerForm.InvokeIfRequired. Close
    ''' always takes the latest value, while High and Low only ever widen. For example, a balance
    ''' bar seeded at 1000 that then receives 1200 and 900 ends with High 1200, Low 900 and Close
    ''' 900.
    ''' </summary>
    Public Sub ManageCurrentFSOCHL(callerForm As Form)
        Try
            callerForm.InvokeIfRequired(Sub()
                                            ' Skips the update when there is no snapshot or
                                            ' standings, or when the selection has moved to a user
                                            ' other than the one the snapshot was seeded for. This
                                            ' keeps one user's values out of another user's bar.
                                            If ComingFSRecord Is Nothing OrElse vSelectedUser Is Nothing OrElse vSelectedUser.FinancialStandings Is Nothing OrElse vSelectedUser.UserId <> ComingFSRecord.UserId Then Exit Sub
                                            ComingFSRecord.Balance.Close = vSelectedUser.FinancialStandings.Balance
                                            ComingFSRecord.Credit.Close = vSelectedUser.FinancialStandings.Credit
                                            ComingFSRecord.Equity.Close = vSelectedUser.FinancialStandings.Equity
                                            ComingFSRecord.MarginLevel.Close = vSelectedUser.FinancialStandings.MarginLevel
                                            ComingFSRecord.PnL.Close = vSelectedUser.FinancialStandings.TotalPnL

                                            If vSelectedUser.FinancialStandings.Balance > ComingFSRecord.Balance.High Then
                                                ComingFSRecord.Balance.High = vSelectedUser.FinancialStandings.Balance
                                            End If
                                            If vSelectedUser.FinancialStandings.Balance < ComingFSRecord.Balance.Low Then
                                                ComingFSRecord.Balance.Low = vSelectedUser.FinancialStandings.Balance
                                            End If
                                            If vSelectedUser.FinancialStandings.Credit > ComingFSRecord.Credit.High Then
                                                ComingFSRecord.Credit.High = vSelectedUser.FinancialStandings.Credit
                                            End If
                                            If vSelectedUser.FinancialStandings.Credit < ComingFSRecord.Credit.Low Then
                                                ComingFSRecord.Credit.Low = vSelectedUser.FinancialStandings.Credit
                                            End If
                                            If vSelectedUser.FinancialStandings.Equity > ComingFSRecord.Equity.High Then
                                                ComingFSRecord.Equity.High = vSelectedUser.FinancialStandings.Equity
                                            End If
                                            If vSelectedUser.FinancialStandings.Equity < ComingFSRecord.Equity.Low Then
                                                ComingFSRecord.Equity.Low = vSelectedUser.FinancialStandings.Equity
                                            End If
                                            If vSelectedUser.FinancialStandings.MarginLevel > ComingFSRecord.MarginLevel.High Then
                                                ComingFSRecord.MarginLevel.High = vSelectedUser.FinancialStandings.MarginLevel
                                            End If
                                            If vSelectedUser.FinancialStandings.MarginLevel < ComingFSRecord.MarginLevel.Low Then
                                                ComingFSRecord.MarginLevel.Low = vSelectedUser.FinancialStandings.MarginLevel
                                            End If
                                            If vSelectedUser.FinancialStandings.TotalPnL > ComingFSRecord.PnL.High Then
                                                ComingFSRecord.PnL.High = vSelectedUser.FinancialStandings.TotalPnL
                                            End If
                                            If vSelectedUser.FinancialStandings.TotalPnL < ComingFSRecord.PnL.Low Then
                                                ComingFSRecord.PnL.Low = vSelectedUser.FinancialStandings.TotalPnL
                                            End If
                                        End Sub)
        Catch ex As Exception
            ' Unlike the other handlers in this module, this one logs only the exception message,
            ' without the method name.
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any value other than Buy maps to Buy, so this is a true opposite only for Buy and Sell.
    ''' </summary>
    Public Function GetOppositeDirection(direction As General.NewPosition_Enum) As General.NewPosition_Enum
        Return If(direction = General.NewPosition_Enum.Buy,
                  General.NewPosition_Enum.Sell,
                  General.NewPosition_Enum.Buy)
    End Function

    Public Function LoggedUserHasTransferPermission() As Boolean
        Return loggedUserCanTransferMoney OrElse loggedUserCanTransferPosition
    End Function

    ''' <summary>
    ''' When both permissions are set, or neither is, the combined money-and-position label is
    ''' returned.
    ''' </summary>
    Public Function GetTransferMenuItemText() As String
        If loggedUserCanTransferMoney AndAlso Not loggedUserCanTransferPosition Then
            Return My.Resources.GeneralStrings.TransferMoney
        ElseIf Not loggedUserCanTransferMoney AndAlso loggedUserCanTransferPosition Then
            Return My.Resources.GeneralStrings.TransferPosition
        Else
            Return My.Resources.GeneralStrings.TransferMoneyPosition
        End If
    End Function

    ''' <summary>
    ''' Nets positions into one record per currency id and position type, keyed
    ''' "currencyId_posType". The price is the amount-weighted average. For example, 10 at 1.2
    ''' followed by 30 at 1.4 gives (12+42)/40 = 1.35. Any exception, including a Nothing input,
    ''' discards the partial result and returns an empty dictionary.
    ''' </summary>
    Public Function GiveMeNetTradeOf(openPositions As Dictionary(Of Long, GetOpenPositionsResult)) As Dictionary(Of String, NetOpenPositionRecord)
        Try
            Dim openPositionsRecord As New Dictionary(Of String, NetOpenPositionRecord)
            For Each position In openPositions.Values
                ' The open amount is PosAmount minus PosClosedAmount, floored at 0 so that fully
                ' closed positions add nothing. IIf evaluates both branches and returns Object,
                ' and Option Strict Off lets that Object convert back to Decimal.
                Dim openPosAmount As Decimal = IIf(position.PosAmount - position.PosClosedAmount > 0, FormatAmount(position.PosAmount - position.PosClosedAmount), 0)
                If openPositionsRecord.ContainsKey($"{position.PosCurrencyId}_{position.PosType}") Then
                    ' The weights use the running total before this position is added. When the
                    ' combined amount is 0, the price becomes 0 instead of dividing by zero.
                    Dim newPrice As Decimal =
                        If((
                            openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Amount + openPosAmount) = 0,
                               0,
                               ((openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Amount * openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Price) + (openPosAmount * position.PosPrice)) / (openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Amount + openPosAmount)
                           )

                    ' Amount must be increased only after newPrice is computed. Otherwise the old
                    ' price would be weighted by the new total.
                    openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Amount += openPosAmount
                    ' The running price is rounded at every step, so later averages build on the
                    ' rounded value.
                    openPositionsRecord($"{position.PosCurrencyId}_{position.PosType}").Price = FormatPriceToDynamicDigits(newPrice, 6)
                Else
                    openPositionsRecord.Add($"{position.PosCurrencyId}_{position.PosType}", New NetOpenPositionRecord With {.Price = FormatPriceToDynamicDigits(position.PosPrice, 6), .Amount = openPosAmount, .CurrencyId = position.PosCurrencyId, .PosType = position.PosType})
                End If
            Next
            Return openPositionsRecord
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return New Dictionary(Of String, NetOpenPositionRecord)
    End Function

    ''' <summary>
    ''' Sums PosOpenAmount directly, unlike GiveMeNetTradeOf, which derives the amount. The result
    ''' is 0 when there is no user, no dictionary or no matching position.
    ''' </summary>
    Public Function GetScriptPositionsAmount(currencyId As Long) As Decimal
        Try
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic IsNot Nothing Then
                Return FormatAmount(vSelectedUser.OpenPositionsDic.Values.Where(Function(x) x.PosCurrencyId = currencyId).Sum(Function(x) x.PosOpenAmount))
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' A return value of 0 means the ticket was not found, or that there was no selected user or no
    ''' position dictionary.
    ''' </summary>
    Public Function GetOpenPositionCurrencyId(openTicketId As String) As Long
        Try
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic IsNot Nothing Then
                If vSelectedUser.OpenPositionsDic.ContainsKey(openTicketId) Then
                    Return vSelectedUser.OpenPositionsDic(openTicketId).PosCurrencyId
                End If
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the ScriptId of the souqItemsDic entry, or 0 when the dictionary is missing or the
    ''' item is absent.
    ''' </summary>
    Public Function GetGaldarixItemCurrencyId(itemId As Long) As Long
        Try
            If souqItemsDic IsNot Nothing Then
                If souqItemsDic.ContainsKey(itemId) Then
                    Return souqItemsDic(itemId).ScriptId
                End If
            End If
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Collects the ids of checked nodes under ClientsNode, excluding that root node itself. Each
    ''' node's Name is parsed with CLng, so one non-numeric name throws, is logged and makes the
    ''' whole result an empty list.
    ''' </summary>
    Public Function GetCheckedClientsNodes() As List(Of Long)
        Try
            Return frmNavigator.TreeViewAccounts.CheckedNodes.
                Where(Function(checkedNode) checkedNode IsNot frmNavigator.ClientsNode AndAlso checkedNode.RootNode Is frmNavigator.ClientsNode).
                Select(Function(x) CLng(x.Name)).ToList
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return New List(Of Long)
    End Function
    ''' <summary>
    ''' Same rule as for clients, applied to nodes whose root is DealersNode.
    ''' </summary>
    Public Function GetCheckedDealersNodes() As List(Of Long)
        Try
            Return frmNavigator.TreeViewAccounts.CheckedNodes.
                Where(Function(checkedNode) checkedNode IsNot frmNavigator.DealersNode AndAlso checkedNode.RootNode Is frmNavigator.DealersNode).
                Select(Function(x) CLng(x.Name)).ToList
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodInfo.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return New List(Of Long)
    End Function
End Module
