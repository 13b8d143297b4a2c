' Applies change notifications pushed from the server to this client's in-memory state. Each
' handler parses the message into a typed Row, updates module-level dictionaries, the selected
' user's data and any open forms, then disposes the parsed row. Every handler does nothing while
' finalizingSystem is set, and most ignore users that are not in usersDictionary. Dealer and
' Department sessions also keep pending cash-request and credit-loan lists, while the selected
' user's own copies change only when that user is the affected one. The two settlement handlers
' share SettlementLockerEnabled and SettlementLockerUserIds: progress messages switch the lock on,
' and the completion message with the same user list switches it off and rebinds the grids.
Imports CyteTro.General

Partial Module mReflections

    ''' <summary>
    ''' A hedge close settles two positions in one message, so every payload field comes in a
    ''' suffix-1 and a suffix-2 form, one per leg. The two legs are handled with the same steps in
    ''' the same order: summary grids first, then balance, history and position for the selected
    ''' user.
    ''' </summary>
    Public Sub MarketCloseByHedgePositionReflection(affectedUserId As Long, message As String)
        ' While the application is shutting down, no shared state or form is touched.
        If finalizingSystem Then Return

        ' Messages about users not loaded in this session are ignored completely, including the
        ' summary grid updates below.
        If usersDictionary.ContainsKey(affectedUserId) Then
            AddLog("ClosePositionByHedge Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            ' Data holds the open, close, amount, price, profit and commission values for both
            ' legs.
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CloseMarketByHedgeRef))(message)
            'Live Trx Summary
            'Delete open transaction line
            AddUpdateOpenSummaryRecord(Val(affectedUserId), mdto.Data.PosType1, mdto.Data.CurrencyId, mdto.Data.CloseAmountTicketId1, mdto.Data.OpenPrice1, TrxLogAction_Enum._Delete, False)
            ' Each leg takes its own position type, close amount and open price out of the open
            ' summary. Every call here passes False as the last argument.
            AddUpdateOpenSummaryRecord(Val(affectedUserId), mdto.Data.PosType2, mdto.Data.CurrencyId, mdto.Data.CloseAmountTicketId2, mdto.Data.OpenPrice2, TrxLogAction_Enum._Delete, False)
            'Add new transaction line
            AddUpdateClosedSummaryRecord(Val(affectedUserId), mdto.Data.PosType1, mdto.Data.CurrencyId, mdto.Data.CloseAmountTicketId1, mdto.Data.OpenPrice1, mdto.Data.ClosePriceTicketId1, mdto.Data.RefCurrencyClosePriceTicketId1, TrxLogAction_Enum._New, False)
            ' The closed summary gets one new line per leg, which also carries that leg's close
            ' price and reference-currency close price.
            AddUpdateClosedSummaryRecord(Val(affectedUserId), mdto.Data.PosType2, mdto.Data.CurrencyId, mdto.Data.CloseAmountTicketId2, mdto.Data.OpenPrice2, mdto.Data.ClosePriceTicketId2, mdto.Data.RefCurrencyClosePriceTicketId2, TrxLogAction_Enum._New, False)

            ' Balance, positions and history are held only for the user shown in the UI, so the
            ' rest applies only when that user is the affected one.
            If vSelectedUser.UserId = affectedUserId Then
                'Update selected user balance
                vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - mdto.Data.CloseCommissionTicketId1 + mdto.Data.CloseProfitTicketId1
                ' Each leg subtracts its commission and adds its profit. Example: balance 1000,
                ' leg 1 commission 2 and profit 50, leg 2 commission 2 and profit -45 gives
                ' 1000-2+50=1048, then 1048-2-45=1001.
                vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - mdto.Data.CloseCommissionTicketId2 + mdto.Data.CloseProfitTicketId2

                'Update selected user positions
                If vSelectedUser.OpenPositionsDic.ContainsKey(mdto.Data.OpenTicketId1) Then
                    Dim pos As OpenPosition = vSelectedUser.OpenPositionsDic(mdto.Data.OpenTicketId1)

                    ' A close record is added only when the loaded history has Date.MaxValue as
                    ' its end date. With any other end date, no close entry is created here.
                    If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then
                        Dim newHistory As New History
                        newHistory.CloseAmount = mdto.Data.CloseAmountTicketId1
                        newHistory.ClosePrice = mdto.Data.ClosePriceTicketId1
                        newHistory.CloseProfit = mdto.Data.CloseProfitTicketId1
                        newHistory.CloseTicketId = mdto.Data.CloseTicketId1
                        newHistory.Comment = mdto.Data.CloseCommentTicketId1
                        newHistory.Commission = mdto.Data.CloseCommissionTicketId1
                        ' Currency, open price, type, open commission and original amount come
                        ' from the local position, not from the message. They must be read before
                        ' DeleteOpenPosition removes it below.
                        newHistory.CurrencyId = pos.PosCurrencyId
                        newHistory.DateTime = mdto.Data.CloseDateTicketId1
                        newHistory.HistoryType = History_Enum.Close
                        ' Both id and CloseTicketId take the close ticket id, so the close record
                        ' is identified by the closing ticket.
                        newHistory.id = mdto.Data.CloseTicketId1
                        newHistory.OpenPositionId = mdto.Data.OpenTicketId1
                        newHistory.OpenPositionCreatedDate = mdto.Data.OpenPositionCreatedDate1
                        newHistory.OpenPrice = pos.PosPrice
                        newHistory.RefCurrencyPrice = mdto.Data.RefCurrencyClosePriceTicketId1
                        newHistory.UserCurrencyBidPrice = mdto.Data.UserCurrencyBidPrice
                        newHistory.Type = pos.PosType.ToString
                        newHistory.OpenCommission = pos.PosOpenCommission
                        newHistory.ClosePositionOpenAmount = pos.PosAmount
                        vSelectedUser.AddHistory(newHistory)
                    End If

                    'Update history bookCloseAmount
                    If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(mdto.Data.OpenTicketId1, History_Enum.Open)) Then
                        Dim selHistory As History = vSelectedUser.HistoryDic(GetHistoryKey(mdto.Data.OpenTicketId1, History_Enum.Open))
                        selHistory.CloseAmount += mdto.Data.CloseAmountTicketId1
                        HandleHistoryShouldAddOrRemove(selHistory, False)
                    End If

                    ' This is the amount left open after this close, computed before
                    ' PosClosedAmount changes. Example: PosOpenAmount 10000 and close 4000 leaves
                    ' 6000, so the position stays. A close of 10000 leaves 0, so it is deleted.
                    Dim l_PrevOpenAmount As Decimal = pos.PosOpenAmount - mdto.Data.CloseAmountTicketId1

                    'Update position in dic
                    pos.PosClosedAmount += mdto.Data.CloseAmountTicketId1

                    ' A zero or negative remainder removes the position. If the manual close form
                    ' is showing this position, the form is closed so it does not keep working on
                    ' a position that no longer exists.
                    If l_PrevOpenAmount <= 0 Then
                        vSelectedUser.DeleteOpenPosition(pos.PosId)
                        If frmManualClosePosition.RequiredOpenPositionId = pos.PosId Then
                            frmManualClosePosition.Close()
                        End If
                    End If

                End If

                ' Same steps as leg 1, using the OpenTicketId2 position and the suffix-2 fields.
                If vSelectedUser.OpenPositionsDic.ContainsKey(mdto.Data.OpenTicketId2) Then
                    Dim pos As OpenPosition = vSelectedUser.OpenPositionsDic(mdto.Data.OpenTicketId2)

                    If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then
                        Dim newHistory As New History
                        newHistory.CloseAmount = mdto.Data.CloseAmountTicketId2
                        newHistory.ClosePrice = mdto.Data.ClosePriceTicketId2
                        newHistory.CloseProfit = mdto.Data.CloseProfitTicketId2
                        newHistory.CloseTicketId = mdto.Data.CloseTicketId2
                        newHistory.Comment = mdto.Data.CloseCommentTicketId2
                        newHistory.Commission = mdto.Data.CloseCommissionTicketId2
                        newHistory.CurrencyId = pos.PosCurrencyId
                        newHistory.DateTime = mdto.Data.CloseDateTicketId2
                        newHistory.HistoryType = History_Enum.Close
                        newHistory.id = mdto.Data.CloseTicketId2
                        newHistory.OpenPositionId = mdto.Data.OpenTicketId2
                        newHistory.OpenPositionCreatedDate = mdto.Data.OpenPositionCreatedDate2
                        newHistory.OpenPrice = pos.PosPrice
                        newHistory.RefCurrencyPrice = mdto.Data.RefCurrencyClosePriceTicketId2
                        newHistory.UserCurrencyBidPrice = mdto.Data.UserCurrencyBidPrice
                        newHistory.Type = pos.PosType.ToString
                        newHistory.OpenCommission = pos.PosOpenCommission
                        newHistory.ClosePositionOpenAmount = pos.PosAmount
                        vSelectedUser.AddHistory(newHistory)
                    End If

                    'Update history bookCloseAmount
                    If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(mdto.Data.OpenTicketId2, History_Enum.Open)) Then
                        Dim selHistory As History = vSelectedUser.HistoryDic(GetHistoryKey(mdto.Data.OpenTicketId2, History_Enum.Open))
                        selHistory.CloseAmount += mdto.Data.CloseAmountTicketId2
                        HandleHistoryShouldAddOrRemove(selHistory, False)
                    End If

                    ' Remaining open amount for leg 2 after its close amount is taken off.
                    Dim l_PrevOpenAmount As Decimal = pos.PosOpenAmount - mdto.Data.CloseAmountTicketId2

                    'Update position in dic
                    pos.PosClosedAmount += mdto.Data.CloseAmountTicketId2

                    ' Leg 2 is deleted on the same zero-or-below rule as leg 1.
                    If l_PrevOpenAmount <= 0 Then
                        vSelectedUser.DeleteOpenPosition(pos.PosId)
                        If frmManualClosePosition.RequiredOpenPositionId = pos.PosId Then
                            frmManualClosePosition.Close()
                        End If
                    End If
                End If
            End If

            ' The row is disposed only on this path; an unknown user skips both the parse and the
            ' dispose.
            mdto.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Settings apply to the whole session, so there is no per-user check. Only keys already in
    ''' SpacestationSettingsDic are updated; a message with an unknown key is parsed, ignored and
    ''' disposed.
    ''' </summary>
    Public Sub UpdateSpaceStationSettingReflection(message As String)

        If finalizingSystem Then Return

        Dim mdto = _LannoVia.ExctractReflection(Of Row(Of SpacestationSetting))(message)
        If SpacestationSettingsDic.ContainsKey(mdto.Data.key) Then
            SpacestationSettingsDic.Item(mdto.Data.key).value = mdto.Data.value
            ' The settings form is reopened only if it is already visible, so it shows the new
            ' value.
            If frmSpacestationSettings.Visible Then
                frmSpacestationSettings.ShowForm(frmMDI)
            End If
            ' Either public-news key rebuilds the news ticker. The amount-scale key also changes
            ' the AmountScale global.
            If mdto.Data.key = SpaceStationProperties.dealerpublicnews Or
                mdto.Data.key = SpaceStationProperties.clientpublicnews Then
                FillPublicNewsTicker()
            ElseIf mdto.Data.key = SpaceStationProperties.amountscalevalue Then
                ' A non-numeric value is still stored in the dictionary above, but AmountScale
                ' keeps its previous value.
                If IsNumeric(mdto.Data.value) Then
                    AmountScale = mdto.Data.value
                End If
            End If
        End If
        mdto.Dispose()

    End Sub

    ''' <summary>
    ''' Any exception in the handler is logged under the method's name and not passed to the caller.
    ''' The same pattern is used in each handler below.
    ''' </summary>
    Public Sub NewCashRequestReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("NewCashRequestReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CashRequestForm))(message)

            ' Dealer and Department sessions track pending requests across users. The pending copy
            ' leaves AdminComment unset, unlike the selected user's copy below.
            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                AddPendingCashRequest(New CashRequest With {.RequestId = mdto.Data.RequestId,
                                                                                    .Amount = mdto.Data.Amount,
                                                                                    .Comment = mdto.Data.Comment,
                                                                                    .BranchId = mdto.Data.BranchId,
                                                                                    .RequestDate = mdto.Data.RequestDate,
                                                                                    .Status = mdto.Data.Status,
                                                                                    .UserId = mdto.Data.UserId
                                                                                        })
            End If

            ' A separate CashRequest instance is created for the selected user, so later edits to
            ' one copy do not affect the other.
            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.AddCashRequest(New CashRequest With {
                                                               .RequestId = mdto.Data.RequestId,
                                                                                .Amount = mdto.Data.Amount,
                                                                                .Comment = mdto.Data.Comment,
                                                                                .AdminComment = mdto.Data.AdminComment,
                                                                                .BranchId = mdto.Data.BranchId,
                                                                                .RequestDate = mdto.Data.RequestDate,
                                                                                .Status = mdto.Data.Status,
                                                                                .UserId = mdto.Data.UserId
                                                                                    })
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates copy only RequestDate, Amount, Comment and BranchId. Status and AdminComment stay as
    ''' they were, and a RequestId missing from either dictionary is skipped.
    ''' </summary>
    Public Sub UpdateCashRequestReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("UpdateCashRequestReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CashRequestForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                If pendingCashRequestsDic.ContainsKey(mdto.Data.RequestId) Then
                    pendingCashRequestsDic(mdto.Data.RequestId).RequestDate = mdto.Data.RequestDate
                    pendingCashRequestsDic(mdto.Data.RequestId).Amount = mdto.Data.Amount
                    pendingCashRequestsDic(mdto.Data.RequestId).Comment = mdto.Data.Comment
                    pendingCashRequestsDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.CashRequestsDic.ContainsKey(mdto.Data.RequestId) Then
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).RequestDate = mdto.Data.RequestDate
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).Amount = mdto.Data.Amount
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).Comment = mdto.Data.Comment
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A deleted request is removed from both the pending list and the selected user's own list.
    ''' </summary>
    Public Sub DeleteCashRequestReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("DeleteCashRequestReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CashRequestForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                DeletePendingCashRequest(mdto.Data.RequestId)
            End If

            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.DeleteCashRequest(mdto.Data.RequestId)
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Once a request is accepted or rejected, it is no longer pending, so Dealer and Department
    ''' sessions drop it. The selected user's copy is kept and only gets the decision fields.
    ''' </summary>
    Public Sub AcceptRejectCashRequestReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("AcceptRejectCashRequestReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CashRequestForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                DeletePendingCashRequest(mdto.Data.RequestId)
            End If

            If vSelectedUser.UserId = affectedUserId Then
                ' Status, AdminComment and BranchId are written only when the request already
                ' exists for the selected user.
                If vSelectedUser.CashRequestsDic.ContainsKey(mdto.Data.RequestId) Then
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).Status = mdto.Data.Status
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).AdminComment = mdto.Data.AdminComment
                    vSelectedUser.CashRequestsDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Credit loans follow the same flow as cash requests, using the pending credit-loan list and
    ''' the user's CreditLoansDic.
    ''' </summary>
    Public Sub NewCreditLoanReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("NewCreditLoanReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CreditLoanForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                ' As with cash requests, the pending loan entry is built without AdminComment.
                AddPendingCreditLoan(New CreditLoan With {.RequestId = mdto.Data.RequestId,
                                                                                    .Amount = mdto.Data.Amount,
                                                                                    .Comment = mdto.Data.Comment,
                                                                                    .BranchId = mdto.Data.BranchId,
                                                                                    .RequestDate = mdto.Data.RequestDate,
                                                                                    .Status = mdto.Data.Status,
                                                                                    .UserId = mdto.Data.UserId
                                                                                        })
            End If

            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.AddCreditLoan(New CreditLoan With {
                                                               .RequestId = mdto.Data.RequestId,
                                                                                .Amount = mdto.Data.Amount,
                                                                                .Comment = mdto.Data.Comment,
                                                                                .AdminComment = mdto.Data.AdminComment,
                                                                                .BranchId = mdto.Data.BranchId,
                                                                                .RequestDate = mdto.Data.RequestDate,
                                                                                .Status = mdto.Data.Status,
                                                                                .UserId = mdto.Data.UserId
                                                                                    })
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only the request's date, amount, comment and branch are refreshed; the status is left alone.
    ''' </summary>
    Public Sub UpdateCreditLoanReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("UpdateCreditLoanReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CreditLoanForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                If pendingCreditLoansDic.ContainsKey(mdto.Data.RequestId) Then
                    pendingCreditLoansDic(mdto.Data.RequestId).RequestDate = mdto.Data.RequestDate
                    pendingCreditLoansDic(mdto.Data.RequestId).Amount = mdto.Data.Amount
                    pendingCreditLoansDic(mdto.Data.RequestId).Comment = mdto.Data.Comment
                    pendingCreditLoansDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.CreditLoansDic.ContainsKey(mdto.Data.RequestId) Then
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).RequestDate = mdto.Data.RequestDate
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).Amount = mdto.Data.Amount
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).Comment = mdto.Data.Comment
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A deleted loan is removed from the pending list and from the selected user's loans.
    ''' </summary>
    Public Sub DeleteCreditLoanReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("DeleteCreditLoanReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CreditLoanForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                DeletePendingCreditLoans(mdto.Data.RequestId)
            End If

            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.DeleteCreditLoan(mdto.Data.RequestId)
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A decided loan leaves the pending list, while the selected user's copy keeps the new status,
    ''' admin comment and branch.
    ''' </summary>
    Public Sub AcceptRejectCreditLoanReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            If usersDictionary.ContainsKey(affectedUserId) = False Then Return

            AddLog("AcceptRejectCreditLoanReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of CreditLoanForm))(message)

            If loggedUserTypeID = UsersTypes_Enum.Dealer OrElse
            loggedUserTypeID = UsersTypes_Enum.Department Then
                DeletePendingCreditLoans(mdto.Data.RequestId)
            End If

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.CreditLoansDic.ContainsKey(mdto.Data.RequestId) Then
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).Status = mdto.Data.Status
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).AdminComment = mdto.Data.AdminComment
                    vSelectedUser.CreditLoansDic(mdto.Data.RequestId).BranchId = mdto.Data.BranchId
                End If
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' There is no usersDictionary check here, because the lock decision looks at every user in the
    ''' settlement, not only affectedUserId.
    ''' </summary>
    Public Sub SettlementProgressReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            AddLog("SettlementProgressReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of SettlementRef))(message)

            ' The lock is set at most once per settlement. The first message listing any user
            ' known to this session stores the whole UserIds list for the completion handler to
            ' compare against.
            If SettlementLockerEnabled = False Then
                'Verify that at least one of the users is known to this session
                For Each uId In mdto.Data.UserIds
                    ' With a null usersDictionary the condition evaluates to Nothing, which If
                    ' treats as False, so the lock stays off.
                    If usersDictionary?.ContainsKey(uId) Then
                        SettlementLockerEnabled = True
                        SettlementLockerUserIds = mdto.Data.UserIds
                        Exit For
                    End If
                Next
            End If


            ' The progress form is updated only in the session whose tokenID equals the message
            ' Token. Other sessions only record the lock state.
            If mdto.Data.Token.Equals(tokenID) Then
                If frmSettlement.Visible Then
                    Dim l_Percent As Integer = 0
                    ' TotalSize 0 leaves the percentage at 0 instead of dividing by zero. Example:
                    ' CurrentIndex 3 of TotalSize 8 gives 37.5, which CInt rounds to the even
                    ' value 38.
                    If Not mdto.Data.TotalSize = 0 Then l_Percent = CInt(mdto.Data.CurrentIndex / mdto.Data.TotalSize * 100)

                    ' Each known phase drives its own step item and note. A phase string not
                    ' listed here leaves the form unchanged.
                    If mdto.Data.Phase = "CLOSE_POSITION" Then
                        frmSettlement.StepProgressItemClose.Progress = l_Percent
                        SetNote(frmSettlement.lblNote, $"Positions Closing: {l_Percent}%", True)
                    ElseIf mdto.Data.Phase = "REOPEN_POSITION" Then
                        frmSettlement.StepProgressItemOpen.Progress = l_Percent
                        SetNote(frmSettlement.lblNote, $"Positions Re-Opening: {l_Percent}%", True)
                    ElseIf mdto.Data.Phase = "MONEY_SETTLEMENT" Then
                        frmSettlement.StepProgressItemMoney.Progress = l_Percent
                        SetNote(frmSettlement.lblNote, $"Money Settlement: {l_Percent}%", True)
                    End If
                End If

            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Like the progress handler, this does not check affectedUserId against usersDictionary.
    ''' </summary>
    Public Sub SettlementCompletedReflection(affectedUserId As Long, message As String)

        Try
            If finalizingSystem Then Return

            AddLog("SettlementCompletedReflection Reflection: " & vbNewLine & message, General.LogType_Enum._Info, Nothing)
            Dim mdto = _LannoVia.ExctractReflection(Of Row(Of SettlementRef))(message)

            ' AndAlso skips SequenceEqual when the lock is off, so the stored list is read only
            ' while the lock is on. SequenceEqual is order-sensitive: the same ids in a different
            ' order do not release the lock.
            If SettlementLockerEnabled AndAlso
                SettlementLockerUserIds.SequenceEqual(mdto.Data.UserIds) Then
                SettlementLockerEnabled = False
                ' The null-conditional Count gives Nothing for a null dictionary, which fails the
                ' test, so only existing, non-empty dictionaries are rebound to their grids.
                If liveTransactionsDic?.Count > 0 Then
                    BindLiveTransactionsGridView()
                End If
                If openedSummaryDic?.Count > 0 Then
                    BindOpenedSummaryGridView()
                End If
                If closedSummaryDic?.Count > 0 Then
                    BindClosedSummaryGridView()
                End If
            End If

            ' Only the session with the matching token shows the completion popup and closes the
            ' settlement form if it is still open.
            If mdto.Data.Token.Equals(tokenID) Then
                ShowPopupMessage($"{My.Resources.GeneralStrings.SettlementFinishedSuccessfully}", "", True)
                If frmSettlement.Visible Then frmSettlement.Close()
            End If

            mdto.Dispose()
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

End Module
