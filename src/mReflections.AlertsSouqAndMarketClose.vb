' Applies server reflection messages to the client's in-memory state: price alerts, souq items and
' branches, closed market positions, amount units, mail, margin calls and financial-standing reset
' progress. Most handlers follow one path: return early while finalizingSystem is set, filter on
' the affected id, log the raw message, deserialize it through _LannoVia.ExctractReflection into a
' Row(Of T), change a shared dictionary or vSelectedUser, refresh a binding list or open form,
' then dispose the row. The alert and souq handlers catch and log their own exceptions; the
' handlers after them have no Try block, so their exceptions reach the caller. Per-user detail is
' applied only when the affected id matches vSelectedUser.UserId or loggedUserID.
Imports System.Reflection

Partial Module mReflections
#Region "User Alerts Reflections"

    ''' <summary>
    ''' Builds an Alert of type PriceAlert from the deserialized form and adds it to the selected
    ''' user. Every field except HitDate is read through .Value, so a missing value in the payload
    ''' throws; the Catch logs it and no alert is added.
    ''' </summary>
    Public Sub NewPriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            ' Returns before logging or parsing anything, so nothing from a message that arrives
            ' while finalizingSystem is set reaches the log or the state.
            If finalizingSystem Then Exit Sub
            ' A message for a user id that is not in usersDictionary is dropped before it is
            ' logged.
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            ' The raw payload is logged before deserialization, so a message that fails to parse
            ' can still be matched to its text in the log.
            AddLog("NewPriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of PriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of PriceAlertForm))(message)

            ' Only vSelectedUser holds alerts on this client. A message for another known user is
            ' logged and parsed, and then only disposed.
            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.AddPriceAlert(New Alert() With {.AlertType = PriceAlertType_Enum.PriceAlert, .ID = reflectionObject.Data.Id.Value, .CurrencyId = reflectionObject.Data.CurrencyId.Value, .Enable = reflectionObject.Data.Enable.Value, .HitDate = reflectionObject.Data.HitDate, .UserId = reflectionObject.Data.UserId.Value, .Price = reflectionObject.Data.Price.Value, .AlertConditionType = reflectionObject.Data.AlertConditionType.Value, .SymbolType = reflectionObject.Data.SymbolType.Value})
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the same path as NewPriceAlertReflection, but the Alert gets type FrequentPriceAlert
    ''' and carries Frequency. It has no Price, condition, symbol or HitDate. Both kinds go through
    ''' AddPriceAlert.
    ''' </summary>
    Public Sub NewFrequentPriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("NewFrequentPriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of FrequentPriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of FrequentPriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then
                vSelectedUser.AddPriceAlert(New Alert() With {.AlertType = PriceAlertType_Enum.FrequentPriceAlert, .ID = reflectionObject.Data.Id.Value, .CurrencyId = reflectionObject.Data.CurrencyId.Value, .Enable = reflectionObject.Data.Enable.Value, .UserId = reflectionObject.Data.UserId.Value, .Frequency = reflectionObject.Data.Frequency.Value})
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes an alert that already exists in place. An id missing from PriceAlertsDic is ignored,
    ''' not added, so an update that arrives before its New message is lost. Id, UserId and HitDate
    ''' keep their stored values.
    ''' </summary>
    Public Sub UpdatePriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("UpdatePriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of PriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of PriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then
                ' Each assignment below looks up the entry again by Data.Id, so all five writes
                ' land on the object found by this ContainsKey check.
                If vSelectedUser.PriceAlertsDic.ContainsKey(reflectionObject.Data.Id.Value) Then
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).AlertConditionType = reflectionObject.Data.AlertConditionType.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).SymbolType = reflectionObject.Data.SymbolType.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).CurrencyId = reflectionObject.Data.CurrencyId.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).Enable = reflectionObject.Data.Enable.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).Price = reflectionObject.Data.Price.Value
                End If
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The frequent-alert counterpart of UpdatePriceAlertReflection. It rewrites only CurrencyId,
    ''' Enable and Frequency, and ignores ids that are not already in PriceAlertsDic.
    ''' </summary>
    Public Sub UpdateFrequentPriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("UpdateFrequentPriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of FrequentPriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of FrequentPriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.PriceAlertsDic.ContainsKey(reflectionObject.Data.Id.Value) Then
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).CurrencyId = reflectionObject.Data.CurrencyId.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).Enable = reflectionObject.Data.Enable.Value
                    vSelectedUser.PriceAlertsDic(reflectionObject.Data.Id.Value).Frequency = reflectionObject.Data.Frequency.Value
                End If
            End If

            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the alert with the payload's Id through DeletePriceAlert. The ContainsKey guard
    ''' turns an unknown or already-deleted id into a no-op.
    ''' </summary>
    Public Sub DeletePriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("DeletePriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of PriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of PriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.PriceAlertsDic.ContainsKey(reflectionObject.Data.Id.Value) Then
                    vSelectedUser.DeletePriceAlert(reflectionObject.Data.Id.Value)
                End If
            End If
            reflectionObject.Dispose()

        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up PriceAlertsDic and calls the same DeletePriceAlert as the plain-alert delete.
    ''' Frequent and plain alerts are found in one dictionary by Id.
    ''' </summary>
    Public Sub DeleteFrequentPriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("DeleteFrequentPriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of FrequentPriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of FrequentPriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then
                If vSelectedUser.PriceAlertsDic.ContainsKey(reflectionObject.Data.Id.Value) Then
                    vSelectedUser.DeletePriceAlert(reflectionObject.Data.Id.Value)
                End If
            End If

            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the whole deserialized form to HitPriceAlert for the selected user. Unlike update and
    ''' delete, this handler does not check PriceAlertsDic for the Id first.
    ''' </summary>
    Public Sub HitPriceAlertReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub
            If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

            AddLog("HitPriceAlertReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of PriceAlertForm) = _LannoVia.ExctractReflection(Of Row(Of PriceAlertForm))(message)

            If vSelectedUser.UserId = affectedUserId Then vSelectedUser.HitPriceAlert(reflectionObject.Data)
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
#End Region

#Region "Souq reflections"

    ''' <summary>
    ''' The souq handlers skip the usersDictionary check. They use affectedUserId as the key into
    ''' souqItemsDic or souqBranchesDic, while the stored object's Id comes from the payload.
    ''' </summary>
    Public Sub NewSouqItemReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("NewSouqItemReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of SouqItemForm) = _LannoVia.ExctractReflection(Of Row(Of SouqItemForm))(message)

            ' A key that is already present is left untouched and is not overwritten, so a
            ' repeated New message changes nothing. Changes to an existing item come only through
            ' UpdateSouqItemReflection.
            If souqItemsDic.ContainsKey(affectedUserId) = False Then
                ' ScriptId is filled from the payload's CurrencyId. The remaining item fields map
                ' one-to-one from the Item-prefixed fields of the form.
                souqItemsDic.Add(affectedUserId, New GaldaRixItem() With {.Id = reflectionObject.Data.Id, .Code = reflectionObject.Data.ItemCode, .DeliveryCharges = reflectionObject.Data.ItemDeliveryCharges,
                                 .Description = reflectionObject.Data.ItemDescription, .IsEnabled = reflectionObject.Data.ItemIsEnabled, .ImageUrl = reflectionObject.Data.ItemImageUrl,
                                 .MakingCharges = reflectionObject.Data.ItemMakingCharges, .Name = reflectionObject.Data.ItemName, .Premium = reflectionObject.Data.ItemPremium, .ScriptId = reflectionObject.Data.CurrencyId,
                                 .VAT = reflectionObject.Data.ItemVat, .Weight = reflectionObject.Data.ItemWeight, .ListAvailableBranches = reflectionObject.Data.AvailableBranchesId})
                ' The binding list is refreshed only when CheckUserTypeValidity passes for Dealer
                ' or Department. It receives the object just stored in souqItemsDic, not the
                ' deserialized form, which is disposed next.
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then AddSouqItemToBindingList(souqItemsDic.Item(affectedUserId))
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a branch under affectedUserId with the same add-once rule as items: a key that already
    ''' exists is left unchanged.
    ''' </summary>
    Public Sub NewSouqBranchReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("NewSouqBranchReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of SouqBranchForm) = _LannoVia.ExctractReflection(Of Row(Of SouqBranchForm))(message)

            If souqBranchesDic.ContainsKey(affectedUserId) = False Then
                souqBranchesDic.Add(affectedUserId, New GaldaRixBranch() With {.Id = reflectionObject.Data.Id, .Name = reflectionObject.Data.Name, .Address = reflectionObject.Data.Address})
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then AddSouqBranchToBindingList(souqBranchesDic.Item(affectedUserId))
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites Name and Address of an existing branch, keeps its Id, and ignores keys that are not
    ''' present. The binding list is then told only the key.
    ''' </summary>
    Public Sub UpdateSouqBranchReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("UpdateSouqBranchReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of SouqBranchForm) = _LannoVia.ExctractReflection(Of Row(Of SouqBranchForm))(message)

            If souqBranchesDic.ContainsKey(affectedUserId) Then
                souqBranchesDic(affectedUserId).Name = reflectionObject.Data.Name
                souqBranchesDic(affectedUserId).Address = reflectionObject.Data.Address
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then UpdateSouqBranchToBindingList(affectedUserId)
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every item field except Id from the payload onto the stored object, mapping
    ''' CurrencyId to ScriptId as on creation. Unknown keys are ignored, so an update does not
    ''' create an item.
    ''' </summary>
    Public Sub UpdateSouqItemReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("UpdateSouqItemReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
            Dim reflectionObject As Row(Of SouqItemForm) = _LannoVia.ExctractReflection(Of Row(Of SouqItemForm))(message)

            If souqItemsDic.ContainsKey(affectedUserId) Then
                souqItemsDic(affectedUserId).Name = reflectionObject.Data.ItemName
                souqItemsDic(affectedUserId).Description = reflectionObject.Data.ItemDescription
                souqItemsDic(affectedUserId).ScriptId = reflectionObject.Data.CurrencyId
                souqItemsDic(affectedUserId).Code = reflectionObject.Data.ItemCode
                souqItemsDic(affectedUserId).Weight = reflectionObject.Data.ItemWeight
                souqItemsDic(affectedUserId).VAT = reflectionObject.Data.ItemVat
                souqItemsDic(affectedUserId).Premium = reflectionObject.Data.ItemPremium
                souqItemsDic(affectedUserId).DeliveryCharges = reflectionObject.Data.ItemDeliveryCharges
                souqItemsDic(affectedUserId).MakingCharges = reflectionObject.Data.ItemMakingCharges
                souqItemsDic(affectedUserId).ListAvailableBranches = reflectionObject.Data.AvailableBranchesId
                souqItemsDic(affectedUserId).ImageUrl = reflectionObject.Data.ItemImageUrl
                souqItemsDic(affectedUserId).IsEnabled = reflectionObject.Data.ItemIsEnabled
                ' The binding list is refreshed after all twelve assignments, so it is called once
                ' with the finished item rather than once per field.
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then UpdateSouqItemToBindingList(affectedUserId)
            End If
            reflectionObject.Dispose()
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The payload is only logged and never deserialized: the key to remove is affectedUserId
    ''' alone, so no Row is created and none needs disposing.
    ''' </summary>
    Public Sub DeleteSouqBranchReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("DeleteSouqBranchReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)

            If souqBranchesDic.ContainsKey(affectedUserId) Then
                ' The binding-list removal comes before the dictionary removal, so the entry is
                ' still in souqBranchesDic when DeleteSouqBranchToBindingList gets its key.
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then DeleteSouqBranchToBindingList(affectedUserId)
                souqBranchesDic.Remove(affectedUserId)
            End If
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors DeleteSouqBranchReflection for items: it logs without parsing, removes the entry
    ''' from the binding list for Dealer or Department users while it is still in souqItemsDic, and
    ''' then removes it from souqItemsDic.
    ''' </summary>
    Public Sub DeleteSouqItemReflection(ByVal affectedUserId As Long, ByVal message As String)
        Try
            If finalizingSystem Then Exit Sub

            AddLog("DeleteSouqItemReflection Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)

            If souqItemsDic.ContainsKey(affectedUserId) Then
                If CheckUserTypeValidity(UsersTypes_Enum.Dealer) OrElse CheckUserTypeValidity(UsersTypes_Enum.Department) Then DeleteSouqItemToBindingList(affectedUserId)
                souqItemsDic.Remove(affectedUserId)
            End If
        Catch ex As Exception
            AddLog(MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Applies a close, full or partial, of a market position. This handler has no Try block, so a
    ''' parse failure or a missing key reaches the caller, and the reflection row is then not
    ''' disposed.
    ''' </summary>
    Public Sub MarketClosePositionReflection(ByVal affectedUserId As Long, ByVal message As String)

        If finalizingSystem Then Exit Sub
        If usersDictionary.ContainsKey(affectedUserId) = False Then Exit Sub

        AddLog("MarketClosePosition Reflection: " + vbNewLine + message, LogType_Enum._Info, Nothing)
        Dim reflectionObject As Row(Of CloseMarketRef) = _LannoVia.ExctractReflection(Of Row(Of CloseMarketRef))(message)

        ' Both summary updates run for any user in usersDictionary, before the selected-user
        ' check. The open summary gets a _Delete of CloseAmount and the closed summary gets a _New
        ' record with the open, close and reference prices. Val turns the Long id into a Double
        ' for these calls.
        AddUpdateOpenSummaryRecord(Val(affectedUserId), reflectionObject.Data.PosType, reflectionObject.Data.CurrencyId, reflectionObject.Data.CloseAmount, reflectionObject.Data.OpenPrice, TrxLogAction_Enum._Delete, False)
        AddUpdateClosedSummaryRecord(Val(affectedUserId), reflectionObject.Data.PosType, reflectionObject.Data.CurrencyId, reflectionObject.Data.CloseAmount, reflectionObject.Data.OpenPrice, reflectionObject.Data.ClosePrice, reflectionObject.Data.RefCurrencyClosePrice, TrxLogAction_Enum._New, False)

        If vSelectedUser.UserId = affectedUserId Then
            ' The commission is subtracted and the profit added. For example, a balance of 1000
            ' with CloseCommission 2 and CloseProfit 50 becomes 1048. A loss arrives as a negative
            ' CloseProfit and lowers the balance.
            vSelectedUser.FinancialStandings.Balance = vSelectedUser.FinancialStandings.Balance - reflectionObject.Data.CloseCommission + reflectionObject.Data.CloseProfit

            'Now I must search for the close position, and create it according to what I received
            ' I must NOT take any assumptions from the open position I received at Open reflection. I should rely only on what I received at Close reflection
            If vSelectedUser.OpenPositionsDic.ContainsKey(reflectionObject.Data.OpenTicketId) Then
                ' If the open ticket is not in OpenPositionsDic, only the balance and summaries
                ' change. No history is written and no position is deleted.
                Dim originOpenPos As OpenPosition = vSelectedUser.OpenPositionsDic(reflectionObject.Data.OpenTicketId)
                If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then 'I will not update my history if it is filtered by date, user will not what it currently cause i will not receive reflections from server
                    ' The close entry takes amounts, prices, profit, commission, dates and comment
                    ' from the message. Currency, open price, type, open commission and the
                    ' position's own amount come from the cached open position.
                    Dim newClosePositionHistoryItem As New History() 'Create the history close object
                    newClosePositionHistoryItem.CloseAmount = reflectionObject.Data.CloseAmount
                    newClosePositionHistoryItem.ClosePrice = reflectionObject.Data.ClosePrice
                    newClosePositionHistoryItem.CloseProfit = reflectionObject.Data.CloseProfit
                    newClosePositionHistoryItem.CloseTicketId = reflectionObject.Data.CloseTicketId
                    newClosePositionHistoryItem.Comment = reflectionObject.Data.CloseComment
                    newClosePositionHistoryItem.Commission = reflectionObject.Data.CloseCommission
                    newClosePositionHistoryItem.CurrencyId = originOpenPos.PosCurrencyId
                    newClosePositionHistoryItem.DateTime = reflectionObject.Data.CloseDate
                    newClosePositionHistoryItem.HistoryType = History_Enum.Close
                    ' Both id and CloseTicketId hold the close ticket, and OpenPositionId links
                    ' the entry back to its open ticket.
                    newClosePositionHistoryItem.id = reflectionObject.Data.CloseTicketId
                    newClosePositionHistoryItem.OpenPositionId = reflectionObject.Data.OpenTicketId
                    newClosePositionHistoryItem.OpenPositionCreatedDate = reflectionObject.Data.OpenPositionCreatedDate
                    newClosePositionHistoryItem.OpenPrice = originOpenPos.PosPrice
                    newClosePositionHistoryItem.RefCurrencyPrice = reflectionObject.Data.RefCurrencyClosePrice
                    newClosePositionHistoryItem.UserCurrencyBidPrice = reflectionObject.Data.UserCurrencyBidPrice
                    newClosePositionHistoryItem.Type = originOpenPos.PosType.ToString()
                    newClosePositionHistoryItem.OpenCommission = originOpenPos.PosOpenCommission
                    newClosePositionHistoryItem.ClosePositionOpenAmount = originOpenPos.PosAmount

                    vSelectedUser.AddHistory(newClosePositionHistoryItem)
                End If
                'Now update the close amount on open history object to collect correct number for history BEFORE displaying
                If vSelectedUser.HistoryDic.ContainsKey(GetHistoryKey(reflectionObject.Data.OpenTicketId, History_Enum.Open)) Then
                    ' This runs even when the history is date-filtered: an open entry that is
                    ' already loaded still gets its CloseAmount raised. Closes accumulate, so
                    ' closes of 3 and then 2 leave CloseAmount at 5.
                    ' HandleHistoryShouldAddOrRemove then decides whether that entry stays in the
                    ' displayed set.
                    Dim openPositionHistoryFound As History = vSelectedUser.HistoryDic(GetHistoryKey(reflectionObject.Data.OpenTicketId, History_Enum.Open))
                    openPositionHistoryFound.CloseAmount += reflectionObject.Data.CloseAmount
                    Dim userSelectedHistoryTypeChanged As Boolean = False
                    HandleHistoryShouldAddOrRemove(openPositionHistoryFound, userSelectedHistoryTypeChanged)
                End If

                ' This is the amount left open after this close. For example, PosOpenAmount 10
                ' with CloseAmount 4 leaves 6, so the position stays and PosClosedAmount grows by
                ' 4. A CloseAmount of 10 leaves 0 and the position is deleted.
                Dim openPositionActualAmount As Double = originOpenPos.PosOpenAmount - reflectionObject.Data.CloseAmount
                With originOpenPos
                    .PosClosedAmount += reflectionObject.Data.CloseAmount
                    ' The test uses <= 0 rather than = 0, so a close larger than the open amount
                    ' also deletes the position.
                    If openPositionActualAmount <= 0 Then
                        vSelectedUser.DeleteOpenPosition(originOpenPos.PosId)
                        ' If the manual-close form is showing the position that was just deleted,
                        ' it is closed so that it no longer points at a missing position.
                        If frmManualClosePosition.RequiredOpenPositionId = originOpenPos.PosId Then
                            frmManualClosePosition.Close()
                        End If
                    End If
                End With
            End If
        End If
        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' A key that is already in amountUnitsDic ends the handler before parsing.
    ''' AddAmountUnitToDictionary receives the deserialized unit itself, not a copy built here.
    ''' Nothing is logged, and there is no Try.
    ''' </summary>
    Public Sub NewAmountUnitReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        If finalizingSystem Then Exit Sub
        If amountUnitsDic.ContainsKey(affectedPolicyId) Then Exit Sub

        Dim reflectionObject As Row(Of AmountUnit) = _LannoVia.ExctractReflection(Of Row(Of AmountUnit))(message)
        AddAmountUnitToDictionary(reflectionObject.Data)

        ' The new unit is shown only when the amount-units form is visible and has no unit
        ' selected, which is marked by a Tag of Nothing. An existing selection is never replaced
        ' by a newly arriving unit.
        If frmAmountUnits.Visible AndAlso frmAmountUnits.GroupSelectedAmountUnit.Tag Is Nothing Then frmAmountUnits.FillSelectedAmountUnit(reflectionObject.Data)
        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' Copies UnitFactor, UnitName and UnitId onto the stored unit. The dictionary key stays
    ''' affectedPolicyId even if the UnitId in the payload differs from the old one.
    ''' </summary>
    Public Sub UpdateAmountUnitReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        If finalizingSystem Then Exit Sub
        If amountUnitsDic.ContainsKey(affectedPolicyId) = False Then Exit Sub

        Dim reflectionObject As Row(Of AmountUnit) = _LannoVia.ExctractReflection(Of Row(Of AmountUnit))(message)
        amountUnitsDic(affectedPolicyId).UnitFactor = reflectionObject.Data.UnitFactor
        amountUnitsDic(affectedPolicyId).UnitName = reflectionObject.Data.UnitName
        amountUnitsDic(affectedPolicyId).UnitId = reflectionObject.Data.UnitId

        ' The form is refilled from the dictionary entry, not the payload, and only when its
        ' selected Tag equals this key. A form showing another unit or nothing is left alone.
        If frmAmountUnits.Visible AndAlso frmAmountUnits.GroupSelectedAmountUnit.Tag IsNot Nothing AndAlso frmAmountUnits.GroupSelectedAmountUnit.Tag = affectedPolicyId Then _
            frmAmountUnits.FillSelectedAmountUnit(amountUnitsDic(affectedPolicyId))
        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' Takes no message, because the key is all it needs. The entry is removed from the dictionary
    ''' first, and then, if the form was showing that unit, the form falls back to its default
    ''' selection.
    ''' </summary>
    Public Sub DeleteAmountUnitReflection(ByVal affectedPolicyId As Long)
        If finalizingSystem Then Exit Sub
        If amountUnitsDic.ContainsKey(affectedPolicyId) = False Then Exit Sub

        DeleteAmountUnitFromDictionary(affectedPolicyId)

        If frmAmountUnits.Visible AndAlso frmAmountUnits.GroupSelectedAmountUnit.Tag IsNot Nothing AndAlso frmAmountUnits.GroupSelectedAmountUnit.Tag = affectedPolicyId Then _
           frmAmountUnits.FillDefaultSelectedAmountUnit()
    End Sub

    ''' <summary>
    ''' Filters on loggedUserID rather than usersDictionary, so only mail addressed to the logged-in
    ''' user is stored. The deserialized Mail is passed to AddMailToDictionary and the row is then
    ''' disposed.
    ''' </summary>
    Public Sub NewMailReflection(ByVal affectedId As Long, ByVal message As String)
        If finalizingSystem Then Exit Sub
        If affectedId <> loggedUserID Then Exit Sub

        Dim reflectionObject As Row(Of Mail) = _LannoVia.ExctractReflection(Of Row(Of Mail))(message)
        AddMailToDictionary(reflectionObject.Data)
        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' The margin call is stored for any user in usersDictionary, whatever the alert setting. The
    ''' popup and sound follow only when systemSettings exists and its flag is True. With
    ''' systemSettings Nothing, the ?. gives Nothing, which If treats as False.
    ''' </summary>
    Public Sub MarginCallReachedReflection(ByVal affectedId As Long, ByVal message As String)
        If finalizingSystem Then Exit Sub
        If usersDictionary.ContainsKey(affectedId) = False Then Exit Sub

        Dim reflectionObject As Row(Of MarginCall) = _LannoVia.ExctractReflection(Of Row(Of MarginCall))(message)
        AddMarginCallToDictionary(reflectionObject.Data)

        If systemSettings?.ShowAlertWhenMargincallReachedUnreached Then frmMDI.ShowAlert(My.Resources.GeneralStrings.MarginCallEnter, String.Format("{0} just reached the margin call area ({1})", reflectionObject.Data.StringAccount, reflectionObject.Data.StringMarginCall), My.Resources.MarginCall, Sounds_Enum.MarginCall)

        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the margin-call entry by user id, with no payload to parse. The exit popup names the
    ''' account through GetUserNodeName, because there is no reflection row to supply StringAccount.
    ''' </summary>
    Public Sub MarginCallUNReachedReflection(ByVal affectedId As Long)
        If finalizingSystem Then Exit Sub
        If usersDictionary.ContainsKey(affectedId) = False Then Exit Sub

        DeleteMarginCallFromDictionary(affectedId)

        If systemSettings?.ShowAlertWhenMargincallReachedUnreached Then frmMDI.ShowAlert(My.Resources.GeneralStrings.MarginCallExit, String.Format("{0} is out of margin call area", GetUserNodeName(affectedId, False, True)), My.Resources.MarginCall, Sounds_Enum.Popup)
    End Sub

    ''' <summary>
    ''' Shows the progress of a financial-standing reset, but only to the logged-in user whose
    ''' session token matches the one the message carries.
    ''' </summary>
    Public Sub FSProgressReflection(ByVal affectedId As Long, ByVal message As String)
        If finalizingSystem Then Exit Sub
        If affectedId <> loggedUserID Then Exit Sub

        Dim reflectionObject As Row(Of ResetFSProgressRef) = _LannoVia.ExctractReflection(Of Row(Of ResetFSProgressRef))(message)
        ' Data.Token is rewritten in place with the "Bearer " prefix so that it has the same form
        ' as tokenID for the comparison below.
        reflectionObject.Data.Token = $"Bearer {reflectionObject.Data.Token}"
        If tokenID = reflectionObject.Data.Token Then
            ' The percentage is CurrentIndex / TotalAccounts * 100, rounded by CInt. For example,
            ' 37 of 120 gives 30.83, which is shown as 31. A TotalAccounts of zero makes this
            ' expression throw, and with no Try here the exception reaches the caller.
            ShowGeneralMessage(My.Resources.GeneralStrings.ResettingFinancialStandingValues & " " & CInt((reflectionObject.Data.CurrentIndex / reflectionObject.Data.TotalAccounts) * 100) & "%")
        End If
        reflectionObject.Dispose()
    End Sub

    ''' <summary>
    ''' Ends a financial-standing reset for the session that started it: it stops the waiting bar,
    ''' reports success, plays a sound and, when requested, starts a fresh fetch for CallerForm.
    ''' </summary>
    Public Sub FSFinishedReflection(ByVal affectedId As Long, ByVal message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        ' Logged before the id filter, so a reflection addressed to another user still shows both
        ' ids in the log.
        AddLog($"FSFinishedReflection: affectedId = {affectedId}/{loggedUserID}", LogType_Enum._Info, Nothing)

        If affectedId <> loggedUserID Then Exit Sub

        Dim reflectionObject As Row(Of ResetFSCompletedRef) = _LannoVia.ExctractReflection(Of Row(Of ResetFSCompletedRef))(message)
        ' Unlike FSProgressReflection, the prefixed token is built in a local and Data.Token is
        ' left unchanged.
        Dim reflectionToken = "Bearer " & reflectionObject.Data.Token
        ' Tag is converted to Boolean here and decides whether a new financial-standings request
        ' follows the reset.
        Dim shouldGetFinancialStandingsAfterReset As Boolean = reflectionObject.Data.Tag
        If tokenID = reflectionToken Then
            ' The bar is stopped before the optional StartWaitingBar below. Together with the
            ' fetch, that call starts a second wait rather than leaving the reset's bar running.
            StopWaitingBar()
            ShowGeneralMessage(My.Resources.GeneralStrings.FinancialStandingsResetSuccessfully)
            PlaySound(Sounds_Enum.UpdateMoney)

            If shouldGetFinancialStandingsAfterReset Then
                ShowGeneralMessage(My.Resources.GeneralStrings.GettingFinancialStandingValues)
                StartWaitingBar()
                GetDetailedFinancialStandingsWithLastRequestedData(CallerForm, True)
            End If
        End If
        reflectionObject.Dispose()
    End Sub
End Module
