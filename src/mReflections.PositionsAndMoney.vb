' Applies server reflection messages about open positions, closed positions and money transactions
' to the client's local data. Each handler stops while finalizingSystem is set or when the user is
' not in usersDictionary, then parses the message into a typed row and reads every value from
' st.Data. Position handlers first adjust the open and closed summary records for any known user,
' usually as a delete of the old values followed by an add of the new ones. Balance, credit, the
' OpenPositionsDic entries and the HistoryDic rows change only when the affected user is
' vSelectedUser. Money handlers skip every user but the selected one.
Partial Module mReflections
    Public Sub UpdateOpenPositionReflection(affectedUserId As Long, message As String, callerForm As Form)
        ' Stops before logging or parsing, so a message that arrives during finalization or for a
        ' user missing from usersDictionary changes nothing.
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub


        AddLog("UpdateOpenPosition Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        ' The message is parsed into a typed row. Every value below comes from st.Data, and the
        ' row is disposed at the end of the method.
        Dim st As Row(Of UpdateNewMarketRef) = _LannoVia.ExctractReflection(Of Row(Of UpdateNewMarketRef))(message)

        ' The summary changes only when the type, amount or price differs, so a change to the
        ' comment, date or commission alone skips it. For example, an amount that goes from 10 to
        ' 15 at one price deletes the record for 10 and adds a record for 15.
        If st.Data.OldPosType <> st.Data.NewPosType Or st.Data.OldPosAmount <> st.Data.NewPosAmount Or st.Data.OldPosPrice <> st.Data.NewPosPrice Then
            'update Open summary!
            AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.OldPosType, st.Data.PosCurrencyId, st.Data.OldPosAmount, st.Data.OldPosPrice, General.TrxLogAction_Enum._Delete, False)
            AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.NewPosType, st.Data.PosCurrencyId, st.Data.NewPosAmount, st.Data.NewPosPrice, General.TrxLogAction_Enum._New, False)
        End If

        ' From here on only the user on screen is touched. Any other known user gets only the
        ' summary update above.
        If vSelectedUser.UserId = affectedUserId Then
            'change open position data (if for some reason the open position commission changes)

            If st.Data.OldPosOpenCommission <> st.Data.NewPosOpenCommission Then
                ' The balance moves by the change in commission. Old 5 and new 8 take 3 off the
                ' balance, while old 5 and new 2 add 3 back.
                vSelectedUser.FinancialStandings.Balance -= (st.Data.NewPosOpenCommission - st.Data.OldPosOpenCommission)

            End If

            ' When price or amount changes, full standings are requested from the server and the
            ' local entry is not patched. Otherwise every field of the local entry is overwritten
            ' in place.
            If st.Data.OldPosPrice <> st.Data.NewPosPrice Or st.Data.OldPosAmount <> st.Data.NewPosAmount Then
                'request to get Financial standings

                server.RequestGetFinancialStandings(affectedUserId, callerForm)
            Else
                'change open positions
                If vSelectedUser.OpenPositionsDic.ContainsKey(st.Data.TicketId) Then
                    ' The entry is found by TicketId, and each field takes the new value from the
                    ' message.
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosAmount = st.Data.NewPosAmount
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosComment = st.Data.NewPosComment
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosCurrencyId = st.Data.PosCurrencyId
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosDate = st.Data.NewPosDate
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosOpenCommission = st.Data.NewPosOpenCommission
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosPrice = st.Data.NewPosPrice
                    vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosType = st.Data.NewPosType

                    ' make sure the position amount isnt 0 (if it is this means the position is deleted)
                    If vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosOpenAmount <= 0 Then
                        ' The removal goes through DeleteOpenPosition and not the dictionary
                        ' itself, so any other work that method does also happens.
                        vSelectedUser.DeleteOpenPosition(st.Data.TicketId)
                    End If

                End If
            End If

            ' The Open history row is found by GetHistoryKey(ticket, Open). It is updated only
            ' when it is already loaded and is never created here.
            If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.TicketId, General.History_Enum.Open)) Then

                With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.TicketId, General.History_Enum.Open))
                    .Amount = st.Data.NewPosAmount
                    .Comment = st.Data.NewPosComment
                    .Commission = st.Data.NewPosOpenCommission
                    .CurrencyId = st.Data.PosCurrencyId
                    .DateTime = st.Data.NewPosDate
                    .OpenPrice = st.Data.NewPosPrice
                    .Type = st.Data.NewPosType.ToString

                    Dim shouldSelectNew As Boolean = False

                    ' After the edit, the row is passed with shouldSelectNew set to False so that
                    ' HandleHistoryShouldAddOrRemove can decide whether it stays listed.
                    HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.TicketId, General.History_Enum.Open)), shouldSelectNew)
                End With
            End If

        End If

        ' Releases the parsed row once all local updates are done.
        st.Dispose()


    End Sub

    ''' <summary>
    ''' Handles a deleted open position. Nested close reflections are replayed first, then the open
    ''' summary record is deleted, and then the selected user's position and history are removed.
    ''' </summary>
    Public Sub DeleteOpenPositionReflection(affectedUserId As Long, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub


        AddLog("DeleteOpenPosition Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        ' Parses the delete message. Its DeleteCloseMarketingReflections list may be Nothing.
        Dim st As Row(Of DeleteNewMarketRef) = _LannoVia.ExctractReflection(Of Row(Of DeleteNewMarketRef))(message)


        ' Each nested close reflection is routed by loggedUserTypeID: Client and Office go to
        ' ClientsReflectionAction, Dealer and Department go to DealersReflectionAction, and other
        ' types skip it. All of them run before the open summary delete that follows.
        If Not st.Data.DeleteCloseMarketingReflections Is Nothing Then
            For Each Refstr In st.Data.DeleteCloseMarketingReflections
                If loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office Then
                    ClientsReflectionAction(Refstr, CallerForm)

                ElseIf loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department Then
                    DealersReflectionAction(Refstr, CallerForm)
                End If

            Next
        End If


        'update Open summary!
        AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.PosOpenAmount, st.Data.OpenPrice, General.TrxLogAction_Enum._Delete, False)


        If vSelectedUser.UserId = affectedUserId Then
            ' Deleting the position refunds its open commission. A commission of 5 adds 5 to the
            ' balance.
            vSelectedUser.FinancialStandings.Balance += st.Data.OpenCommission ' add back the open commission


            'delete 
            If vSelectedUser.OpenPositionsDic.ContainsKey(st.Data.TicketId) Then
                vSelectedUser.OpenPositionsDic.Item(st.Data.TicketId).PosAmount = 0 ' updating the position amount to 0 will remove it from the open positions grid (positions with amount 0 are not showed)
            End If


            ' DeleteOpenPosition is called even when the ticket is not in OpenPositionsDic, and
            ' the Open history row is then removed by ticket.
            vSelectedUser.DeleteOpenPosition(st.Data.TicketId)
            vSelectedUser.DeleteHistory(st.Data.TicketId, General.History_Enum.Open)

        End If

        st.Dispose()
    End Sub

    ''' <summary>
    ''' Handles a manual close. CloseAmount is taken off the open summary at OpenPrice and added to
    ''' the closed summary with ClosePrice and RefCurrencyClosePrice, for any known user.
    ''' </summary>
    Public Sub ManualClosePositionReflection(affectedUserId As Long, message As String)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub


        AddLog("ManualClosePosition Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        ' Parses the close message. The summary updates that follow use the close amount at the
        ' open price.
        Dim st As Row(Of ManualCloseMarketRef) = _LannoVia.ExctractReflection(Of Row(Of ManualCloseMarketRef))(message)

        'update Open summary!
        AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.CloseAmount, st.Data.OpenPrice, General.TrxLogAction_Enum._Delete, False)

        'update closed summary
        AddUpdateClosedSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.CloseAmount, st.Data.OpenPrice, st.Data.ClosePrice, st.Data.RefCurrencyClosePrice, General.TrxLogAction_Enum._New, False)


        ' The balance loses CloseCommission and gains CloseProfit. For example, 1000 - 2 + 50
        ' gives 1048.
        If vSelectedUser.UserId = affectedUserId Then
            'update balance
            vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - st.Data.CloseCommission + st.Data.CloseProfit

            'get gridrow for open position (if exists), calc the update and change GUI
            'close position
            If vSelectedUser.OpenPositionsDic.ContainsKey(st.Data.OpenTicketId) Then
                ' The local open position supplies the open-side history fields. They are read
                ' before PosClosedAmount changes below, so they show the position as it was before
                ' this close.
                Dim theOpenPosition As OpenPosition = vSelectedUser.OpenPositionsDic.Item(st.Data.OpenTicketId)

                'add history
                If vSelectedUser.LatestHistoryToDate = DateTime.MaxValue Then
                    Dim tmpHistory As New History

                    With tmpHistory
                        .CloseAmount = st.Data.CloseAmount
                        .ClosePrice = st.Data.ClosePrice
                        .CloseProfit = st.Data.CloseProfit
                        .CloseTicketId = st.Data.CloseTicketId
                        .Comment = st.Data.CloseComment
                        .Commission = st.Data.CloseCommission
                        .CurrencyId = theOpenPosition.PosCurrencyId
                        .DateTime = st.Data.CloseDate
                        .HistoryType = General.History_Enum.Close
                        ' The close ticket serves as both id and CloseTicketId, and OpenPositionId
                        ' links the row back to its open ticket.
                        .id = st.Data.CloseTicketId
                        .OpenPositionId = st.Data.OpenTicketId
                        .OpenPositionCreatedDate = st.Data.OpenPositionCreatedDate
                        .OpenPrice = theOpenPosition.PosPrice
                        .RefCurrencyPrice = st.Data.RefCurrencyClosePrice
                        .UserCurrencyBidPrice = st.Data.UserCurrencyBidPrice
                        .Type = theOpenPosition.PosType.ToString
                        .OpenCommission = theOpenPosition.PosOpenCommission
                        .ClosePositionOpenAmount = theOpenPosition.PosAmount   ' before this transaction
                    End With

                    ' The new row is added before the Open row's CloseAmount is bumped below.
                    vSelectedUser.AddHistory(tmpHistory)
                End If

                ' The Open history row builds up closed amounts across partial closes, and
                ' HandleHistoryShouldAddOrRemove then re-evaluates it.
                If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)) Then
                    With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open))
                        .CloseAmount += st.Data.CloseAmount
                        HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)), Nothing)
                    End With
                End If


                ' Worked out before PosClosedAmount is increased. With PosOpenAmount 10, a close
                ' of 4 leaves 6 and keeps the position, while a close of 10 leaves 0 and deletes
                ' it.
                Dim remainingAmount As Decimal = theOpenPosition.PosOpenAmount - st.Data.CloseAmount

                With theOpenPosition
                    .PosClosedAmount += st.Data.CloseAmount

                    If remainingAmount <= 0 Then
                        vSelectedUser.DeleteOpenPosition(theOpenPosition.PosId)

                        ' When the manual close form is open on the position just removed, it is
                        ' closed so that it does not act on a missing entry.
                        If frmManualClosePosition.RequiredOpenPositionId = theOpenPosition.PosId Then
                            frmManualClosePosition.Close()
                        End If
                    End If

                End With

            End If

        End If

        ' Releases the parsed row.
        st.Dispose()
    End Sub

    ''' <summary>
    ''' Handles an edited close. Summaries, balance, open position, the Open history row and the
    ''' Close history row are each adjusted by the difference between the old and new values.
    ''' </summary>
    Public Sub UpdateClosePositionReflection(affectedUserId As Long, message As String, callerForm As Form)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub


        AddLog("UpdateClosePosition Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        ' Parses the update message, which carries old and new values for the close amount, price,
        ' commission, profit, comment and date.
        Dim st As Row(Of UpdateCloseMarketRef) = _LannoVia.ExctractReflection(Of Row(Of UpdateCloseMarketRef))(message)

        'update Open summary!
        If st.Data.OldCloseAmount <> st.Data.NewCloseAmount Then
            ' The open summary gets the old close amount back as New and loses the new close
            ' amount as Delete. With old 4 and new 6, it gains 4 and loses 6, a net of 2 more
            ' closed.
            AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.OldCloseAmount, st.Data.OpenPrice, General.TrxLogAction_Enum._New, False)
            AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.NewCloseAmount, st.Data.OpenPrice, General.TrxLogAction_Enum._Delete, False)
        End If

        'update closed summary
        If st.Data.OldCloseAmount <> st.Data.NewCloseAmount Or st.Data.OldClosePrice <> st.Data.NewClosePrice Or st.Data.OldRefCurrencyClosePrice <> st.Data.NewRefCurrencyClosePrice Then
            ' The closed summary drops the old amount and prices and adds the new ones whenever
            ' amount, close price or reference price differs.
            AddUpdateClosedSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.OldCloseAmount, st.Data.OpenPrice, st.Data.OldClosePrice, st.Data.OldRefCurrencyClosePrice, General.TrxLogAction_Enum._Delete, False)
            AddUpdateClosedSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.NewCloseAmount, st.Data.OpenPrice, st.Data.NewClosePrice, st.Data.NewRefCurrencyClosePrice, General.TrxLogAction_Enum._New, False)
        End If

        ' The balance changes by the profit difference minus the commission difference. Commission
        ' going from 2 to 3 and profit from 50 to 40 gives -1 - 10 = -11.
        If vSelectedUser.UserId = affectedUserId Then

            'update balance (including commission and profit)
            vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - (st.Data.NewCloseCommission - st.Data.OldCloseCommission) + (st.Data.NewCloseProfit - st.Data.OldCloseProfit)

            'update amount
            If st.Data.OldCloseAmount <> st.Data.NewCloseAmount Then
                'get gridrow for open position (if exists), calc the update and change GUI
                'close position
                If vSelectedUser.OpenPositionsDic.ContainsKey(st.Data.OpenTicketId) Then

                    ' When the open position is not held locally, the else branch requests the
                    ' financial standings from the server instead.
                    Dim theOpenPosition As OpenPosition = vSelectedUser.OpenPositionsDic.Item(st.Data.OpenTicketId)

                    ' Only the difference counts. PosOpenAmount 6 with old 4 and new 6 leaves 6 -
                    ' 2 = 4.
                    Dim remainingAmount As Decimal = theOpenPosition.PosOpenAmount - (st.Data.NewCloseAmount - st.Data.OldCloseAmount)


                    With theOpenPosition
                        ' PosClosedAmount moves by the same difference, so a smaller new close
                        ' amount reduces it.
                        .PosClosedAmount += (st.Data.NewCloseAmount - st.Data.OldCloseAmount)
                        If remainingAmount <= 0 Then
                            vSelectedUser.DeleteOpenPosition(theOpenPosition.PosId)

                            ' The manual close form is closed when it targets the position just
                            ' removed.
                            If frmManualClosePosition.RequiredOpenPositionId = theOpenPosition.PosId Then
                                frmManualClosePosition.Close()
                            End If
                        End If
                    End With

                Else
                    'request to get Financial standings
                    server.RequestGetFinancialStandings(affectedUserId, callerForm)
                End If

                ' The Open history row's CloseAmount moves by the difference whether or not the
                ' open position was held locally.
                If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)) Then
                    With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open))
                        .CloseAmount += (st.Data.NewCloseAmount - st.Data.OldCloseAmount)

                        Dim shouldSelectNew As Boolean = False

                        HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)), shouldSelectNew)
                    End With

                End If

            End If

            'change close data
            If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.CloseTicketId, General.History_Enum.Close)) Then
                'add or update history row

                With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.CloseTicketId, General.History_Enum.Close))

                    ' An existing Close history row is overwritten with the new values. No row is
                    ' created when none is loaded.
                    .CloseAmount = st.Data.NewCloseAmount
                    .ClosePrice = st.Data.NewClosePrice
                    .CloseProfit = st.Data.NewCloseProfit
                    .Comment = st.Data.NewCloseComment
                    .Commission = st.Data.NewCloseCommission
                    .DateTime = st.Data.NewCloseDate
                    .RefCurrencyPrice = st.Data.NewRefCurrencyClosePrice

                    ' The edited Close row is then re-evaluated by HandleHistoryShouldAddOrRemove.
                    HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.CloseTicketId, General.History_Enum.Close)), Nothing)
                End With

            End If
        End If

        ' Releases the parsed row.
        st.Dispose()
    End Sub


    Public Sub DeleteClosePositionReflection(affectedUserId As Long, message As String, callerForm As Form)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub


        ' Undoes a close. The close amount returns to the open summary as New and is removed from
        ' the closed summary as Delete, the reverse of ManualClosePositionReflection.
        Dim st As Row(Of DeleteCloseMarketRef) = _LannoVia.ExctractReflection(Of Row(Of DeleteCloseMarketRef))(message)

        'update Open summary!
        AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.CloseAmount, st.Data.OpenPrice, General.TrxLogAction_Enum._New, False)

        'update closed summary
        AddUpdateClosedSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.CurrencyId, st.Data.CloseAmount, st.Data.OpenPrice, st.Data.ClosePrice, st.Data.RefCurrencyClosePrice, General.TrxLogAction_Enum._Delete, False)



        ' The close commission is refunded and the profit taken back. For example, 1048 + 2 - 50
        ' gives 1000.
        If vSelectedUser.UserId = affectedUserId Then

            'change balance
            vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance + st.Data.CloseCommission - st.Data.CloseProfit

            If vSelectedUser.OpenPositionsDic.ContainsKey(st.Data.OpenTicketId) Then ' add the amount to the open position (that was reduced)
                ' Lowering PosClosedAmount gives the amount back to the open position.
                vSelectedUser.OpenPositionsDic.Item(st.Data.OpenTicketId).PosClosedAmount -= st.Data.CloseAmount
            Else
                ' When the position is not held locally, the open positions are reloaded from the
                ' server only if the message marks this as the last ticket.
                If st.Data.LastTicket Then
                    server.RequestGetOpenPositions(vSelectedUser.UserId, callerForm)
                End If
            End If

            'delete history item  
            vSelectedUser.DeleteHistory(st.Data.CloseTicketId, General.History_Enum.Close)

            'get gridrow for open position (if exists), calc the update and change GUI
            'close position
            If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)) Then
                ' The Open history row's CloseAmount is reduced by the restored amount after the
                ' Close row has been deleted.
                With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open))
                    .CloseAmount -= st.Data.CloseAmount
                    HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.OpenTicketId, General.History_Enum.Open)), Nothing)
                End With
            End If

            ' The manual close form is compared on UpdatedPositionId against the close ticket, not
            ' the open ticket.
            If frmManualClosePosition.UpdatedPositionId = st.Data.CloseTicketId Then
                frmManualClosePosition.Close()
            End If

        End If

        ' Releases the parsed row.
        st.Dispose()
    End Sub


    ''' <summary>
    ''' Applies a new money transaction to the selected user's balance or credit and may add a Money
    ''' history row.
    ''' </summary>
    Public Sub NewMoneyTransactionReflection(affectedUserId As Long, message As String)
        If finalizingSystem Then Exit Sub
        ' The money handlers stop for any user other than vSelectedUser, because they keep no
        ' summary records.
        If Not usersDictionary.ContainsKey(affectedUserId) Or vSelectedUser.UserId <> affectedUserId Then Exit Sub


        AddLog("NewMoneyTransaction Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        ' Parses the transaction, which gives the type, amount, comment, date and id.
        Dim st As Row(Of MoneyTransactionRef) = _LannoVia.ExctractReflection(Of Row(Of MoneyTransactionRef))(message)

        'change balance
        Select Case st.Data.TrxType
            ' Deposit and Adjustment add to Balance, Withdrawal subtracts from it, and Credit_In
            ' and Credit_Out move Credit. A type not listed changes nothing, and the sign of
            ' TrxAmount is used as given.
            Case General.MoneyTransaction_Enum.Deposit
                vSelectedUser.FinancialStandings.Balance += st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Withdrawal
                vSelectedUser.FinancialStandings.Balance -= st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Adjustment
                vSelectedUser.FinancialStandings.Balance += st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Credit_In
                vSelectedUser.FinancialStandings.Credit += st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Credit_Out
                vSelectedUser.FinancialStandings.Credit -= st.Data.TrxAmount
        End Select

        ' A Money history row is added only when LatestHistoryToDate equals DateTime.MaxValue, and
        ' its Type is set from the enum description text.
        If vSelectedUser.LatestHistoryToDate = DateTime.MaxValue Then
            Dim tmpHistory As New History

            With tmpHistory
                .Amount = st.Data.TrxAmount
                .Comment = st.Data.TrxComment
                .DateTime = st.Data.TrxDate
                .HistoryType = General.History_Enum.Money
                .id = st.Data.TrxId
                .Type = GetEnumDescription(st.Data.TrxType)
                .UserCurrencyBidPrice = st.Data.UserCurrencyBidPrice
                ' AddHistory is called inside the With block once every field is set.
                vSelectedUser.AddHistory(tmpHistory)
            End With
        End If


        ' Releases the parsed row.
        st.Dispose()
    End Sub

    ''' <summary>
    ''' Applies an edited money transaction by the difference between its new and previous amounts.
    ''' </summary>
    Public Sub UpdateMoneyTransactionReflection(affectedUserId As Long, message As String)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Or vSelectedUser.UserId <> affectedUserId Then Exit Sub


        AddLog("UpdateMoneyTransaction Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        Dim st As Row(Of MoneyTransactionRef) = _LannoVia.ExctractReflection(Of Row(Of MoneyTransactionRef))(message)

        'change balance
        Select Case st.Data.TrxType
            Case General.MoneyTransaction_Enum.Deposit
                ' Only the difference is applied. A deposit changed from 100 to 150 adds 50, and a
                ' withdrawal changed the same way takes 50 off.
                vSelectedUser.FinancialStandings.Balance += (st.Data.TrxAmount - st.Data.TrxPreviousAmount)
            Case General.MoneyTransaction_Enum.Withdrawal
                vSelectedUser.FinancialStandings.Balance -= (st.Data.TrxAmount - st.Data.TrxPreviousAmount)
            Case General.MoneyTransaction_Enum.Adjustment
                vSelectedUser.FinancialStandings.Balance += (st.Data.TrxAmount - st.Data.TrxPreviousAmount)
            Case General.MoneyTransaction_Enum.Credit_In
                vSelectedUser.FinancialStandings.Credit += (st.Data.TrxAmount - st.Data.TrxPreviousAmount)
            Case General.MoneyTransaction_Enum.Credit_Out
                vSelectedUser.FinancialStandings.Credit -= (st.Data.TrxAmount - st.Data.TrxPreviousAmount)
        End Select


        ' An existing Money history row is overwritten. None is created when it is not loaded.
        If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(st.Data.TrxId, General.History_Enum.Money)) Then
            With vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.TrxId, General.History_Enum.Money))
                .Amount = st.Data.TrxAmount
                .Comment = st.Data.TrxComment
                .DateTime = st.Data.TrxDate
                .Type = GetEnumDescription(st.Data.TrxType)

                ' The edited row is passed to HandleHistoryShouldAddOrRemove for re-evaluation.
                HandleHistoryShouldAddOrRemove(vSelectedUser.HistoryDic.Item(GetHistoryKey(st.Data.TrxId, General.History_Enum.Money)), Nothing)
            End With
        End If


        ' Releases the parsed row.
        st.Dispose()
    End Sub

    ''' <summary>
    ''' Reverses a deleted money transaction and removes its history row.
    ''' </summary>
    Public Sub DeleteMoneyTransactionReflection(affectedUserId As Long, message As String)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Or vSelectedUser.UserId <> affectedUserId Then Exit Sub


        AddLog("DeleteMoneyTransaction Reflection: " & vbNewLine & message, General.LogType_Enum._Info)

        Dim st As Row(Of MoneyTransactionRef) = _LannoVia.ExctractReflection(Of Row(Of MoneyTransactionRef))(message)

        'change balance & credit
        Select Case st.Data.TrxType
            ' Each case is the inverse of the new-transaction handler. Deleting a deposit of 100
            ' takes 100 off the balance, and deleting a Credit_Out of 30 adds 30 back to credit.
            Case General.MoneyTransaction_Enum.Deposit
                vSelectedUser.FinancialStandings.Balance -= st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Withdrawal
                vSelectedUser.FinancialStandings.Balance += st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Adjustment
                vSelectedUser.FinancialStandings.Balance -= st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Credit_In
                vSelectedUser.FinancialStandings.Credit -= st.Data.TrxAmount
            Case General.MoneyTransaction_Enum.Credit_Out
                vSelectedUser.FinancialStandings.Credit += st.Data.TrxAmount
        End Select

        ' The history row is removed by id and type whether or not it was loaded.
        vSelectedUser.DeleteHistory(st.Data.TrxId, General.History_Enum.Money)

        ' Releases the parsed row.
        st.Dispose()
    End Sub

    ''' <summary>
    ''' Records a newly opened market position for any known user, then adds the position and its
    ''' Open history row for the selected user.
    ''' </summary>
    Public Sub MarketOpenPositionReflection(affectedUserId As Long, message As String)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub

        AddLog("NewMarketPosition Reflection: " & vbNewLine & message, General.LogType_Enum._Info)


        ' Parses the new position. Its amount and price are then added to the open summary as New.
        Dim st As Row(Of NewMarketRef) = _LannoVia.ExctractReflection(Of Row(Of NewMarketRef))(message)

        'update Open summary!
        AddUpdateOpenSummaryRecord(Val(affectedUserId), st.Data.PosType, st.Data.PosCurrencyId, st.Data.PosAmount, st.Data.PosPrice, General.TrxLogAction_Enum._New, False)


        If vSelectedUser.UserId = affectedUserId Then
            ' The parsed data object is passed directly to AddOpenPosition.
            vSelectedUser.AddOpenPosition(st.Data)

            'create new history
            If vSelectedUser.LatestHistoryToDate = DateTime.MaxValue Then
                ' The Open history row is created only when LatestHistoryToDate equals
                ' DateTime.MaxValue, with the ticket as its id.
                Dim tmpHistory As New History

                With tmpHistory
                    .Amount = st.Data.PosAmount
                    .Comment = st.Data.PosComment
                    .Commission = st.Data.OpenCommission
                    .CurrencyId = st.Data.PosCurrencyId
                    .DateTime = st.Data.PosDate
                    .HistoryType = General.History_Enum.Open
                    .id = st.Data.TicketId
                    .OpenPrice = st.Data.PosPrice
                    .Type = st.Data.PosType.ToString
                    .UserCurrencyBidPrice = st.Data.UserCurrencyBidPrice

                    vSelectedUser.AddHistory(tmpHistory)
                End With
            End If

        End If

        ' Releases the parsed row after the position has been added.
        st.Dispose()
    End Sub

End Module
