' Applies incoming change notifications ("reflections") for client and dealer generic policies,
' dealer currencies policies and currencies to the module's cached dictionaries, then refreshes
' whichever open forms display the changed data. Each handler returns at once while
' finalizingSystem is set. Otherwise it deserializes the message text into a Row wrapper through
' _LannoVia.ExctractReflection, merges row.Data into the cached entry, redraws the affected forms
' and disposes the row. Update handlers fall back to the matching "new" handler when the id is not
' cached yet. Generic policies whose cached GmtOffset is Nothing are deleted and rebuilt from the
' message instead of being merged.
Imports System.Runtime.CompilerServices

Partial Module mReflections

#Region "Client Generic Policy Reflection"

    ''' <summary>
    ''' Merges an updated client generic policy into clientGenericPoliciesDicc and refreshes the
    ''' policy form, the client edit form and the logged user's own policy copy. An unknown id is
    ''' handed to NewClientGenericPolicyReflection with the same message.
    ''' </summary>
    Public Sub UpdateClientGenericPolicyReflection(affectedPolicyId As Long, message As String, CallerForm As Form)
        If finalizingSystem Then Return
        If clientGenericPoliciesDicc.ContainsKey(affectedPolicyId) = True Then
            ' A cached entry with no GmtOffset is not merged field by field. It is removed and
            ' recreated from the message, and the Return stops the rest of the method from running
            ' against the removed entry.
            If clientGenericPoliciesDicc(affectedPolicyId).GmtOffset Is Nothing Then
                DeleteClientGenericPolicyFromDictionary(affectedPolicyId)
                NewClientGenericPolicyReflection(affectedPolicyId, message)
                Return
            End If

            ' The hedge calculation type is compared before FillClientGenericPolicy writes the new
            ' data into the cached entry, so the flag reflects the old value against the new one.
            Dim reqMarginHedgeCalculationChanged As Boolean = False
            Dim row As Row(Of ClientGenericPolicy) = _LannoVia.ExctractReflection(Of Row(Of ClientGenericPolicy))(message)
            If row.Data.HedgeCalculationType <> clientGenericPoliciesDicc(affectedPolicyId).HedgeCalculationType Then
                reqMarginHedgeCalculationChanged = True
            End If
            FillClientGenericPolicy(affectedPolicyId, row.Data)

            ' The group box Tag holds the id of the policy shown in the detail panel. Tag is
            ' checked for Nothing first, and the panel is redrawn only when it shows this policy.
            If frmClientsPolicies.Visible = True AndAlso frmClientsPolicies.GroupGenericSelectedPolicies.Tag IsNot Nothing Then
                If frmClientsPolicies.GroupGenericSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillSelectedGenericPolicy(clientGenericPoliciesDicc(affectedPolicyId))
                End If
            End If
            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillGenericPolicies(frmNewEditClient.vGenPolicy)
            End If
            ' The logged user's own generic policy is a separate object, so it is refilled from
            ' the cached entry when their ids match.
            If loggedClientGenericPolicy IsNot Nothing Then
                If loggedClientGenericPolicy.PolicyId = clientGenericPoliciesDicc(affectedPolicyId).PolicyId Then
                    FillloggedClientGenericPolicy(clientGenericPoliciesDicc(affectedPolicyId))
                End If
            End If

            ' Required margin is recalculated only for the currently selected user, only when
            ' their generic policy is the affected one, and only when the hedge calculation type
            ' changed. For example, if policy 7 switches hedge type and the selected user's
            ' GenericPolicy.PolicyId is 7, RecalculateReqMargin(True) runs. A change to any other
            ' field of policy 7 triggers no recalculation.
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.GenericPolicy IsNot Nothing Then
                If affectedPolicyId = vSelectedUser.GenericPolicy.PolicyId Then
                    If reqMarginHedgeCalculationChanged = True Then
                        vSelectedUser.RecalculateReqMargin(True)
                    End If
                End If
            End If
            row.Dispose()
        Else
            NewClientGenericPolicyReflection(affectedPolicyId, message)
        End If
    End Sub

    ''' <summary>
    ''' Removes a deleted generic policy from the client or dealer cache, depending on the
    ''' UserTypeId carried in the message payload. Client and Office types go to the client side,
    ''' Dealer and Department types to the dealer side. Any other type only disposes the row.
    ''' </summary>
    Public Sub DeleteGenericPolicyReflection(affectedPolicyId As Long, message As String)
        If finalizingSystem Then Return

        Dim row As Row(Of DeletePolicyRef) = _LannoVia.ExctractReflection(Of Row(Of DeletePolicyRef))(message)
        If row.Data.UserTypeId = General.UsersTypes_Enum.Client Or
            row.Data.UserTypeId = General.UsersTypes_Enum.Office Then
            DeleteClientGenericPolicyFromDictionary(affectedPolicyId)
            If frmClientsPolicies.Visible = True AndAlso
                frmClientsPolicies.GroupGenericSelectedPolicies.Tag IsNot Nothing AndAlso
                frmClientsPolicies.GroupGenericSelectedPolicies.Tag = affectedPolicyId Then
                ' When the detail panel was showing the deleted policy, it is reset through
                ' FillDefaultSelectedGenericPolicy(0) rather than left showing a policy that no
                ' longer exists.
                frmClientsPolicies.FillDefaultSelectedGenericPolicy(0)
            End If
            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillGenericPolicies(frmNewEditClient.vGenPolicy)
            End If
        ElseIf row.Data.UserTypeId = General.UsersTypes_Enum.Dealer Or
            row.Data.UserTypeId = General.UsersTypes_Enum.Department Then
            DeleteDealerGenericPolicyFromDictionary(affectedPolicyId)

            If frmDealersPolicies.Visible = True AndAlso
                frmDealersPolicies.GroupSelectedGenericPolicies.Tag IsNot Nothing AndAlso
                frmDealersPolicies.GroupSelectedGenericPolicies.Tag = affectedPolicyId Then
                frmDealersPolicies.FillDefaultSelectedGenericPolicy(0)
            End If
            If frmNewEditDealer.Visible = True Then
                frmNewEditDealer.FillGenericPolicies(frmNewEditDealer.vGenPolicy)
            End If
            If frmNewEditClient.Visible = True Then
                ' The client edit form also lists dealer generic policies, so it is refreshed when
                ' a dealer-side policy is deleted.
                frmNewEditClient.FillDealerGenericPolicies(0)
            End If
        End If

        row.Dispose()
    End Sub

#End Region

#Region "Currencies Policy Reflection"

    ''' <summary>
    ''' Does not add the new policy to dealerCurrenciesPoliciesDicc. It only records the id in
    ''' loggedUserDealerCurrenciesPoliciesIds when the policy belongs to the logged user's scope.
    ''' The cache entry itself is created by UpdateDealerCurrenciesPolicyReflection the first time
    ''' that id arrives there.
    ''' </summary>
    Public Sub NewDealerCurrenciesPolicyReflection(affectedPolicyId As Long, message As String)
        If finalizingSystem Then Return

        Dim row As Row(Of NewPolicyRef) = _LannoVia.ExctractReflection(Of Row(Of NewPolicyRef))(message)
        ' AndAlso binds tighter than Or, so this reads as (known nonzero creator) Or (parent is a
        ' permissioned policy). Or does not short-circuit, so both sides are evaluated. Example:
        ' CreatedBy = 0 but ParentId = 12 with 12 in permessionedDealerCurrenciesPoliciesDicc
        ' still records the id.
        If row.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(row.Data.CreatedBy) Or
        (permessionedDealerCurrenciesPoliciesDicc IsNot Nothing AndAlso permessionedDealerCurrenciesPoliciesDicc.ContainsKey(row.Data.ParentId)) Then
            loggedUserDealerCurrenciesPoliciesIds.Add(affectedPolicyId)
        End If

        row.Dispose()
    End Sub

    ''' <summary>
    ''' For a cached policy, copies the id and name, then replaces per-currency details only for
    ''' currencies the cached entry already has. Currencies present in the message but absent from
    ''' the cache are ignored. For an unknown policy, builds a full entry and adds it to the cache.
    ''' </summary>
    Public Sub UpdateDealerCurrenciesPolicyReflection(affectedPolicyId As Long, message As String)
        If finalizingSystem Then Return

        If dealerCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) = True Then
            Dim row As Row(Of DealerCurrenciesPolicy) = _LannoVia.ExctractReflection(Of Row(Of DealerCurrenciesPolicy))(message)
            dealerCurrenciesPoliciesDicc(affectedPolicyId).PolicyId = row.Data.PolicyId
            dealerCurrenciesPoliciesDicc(affectedPolicyId).PolicyName = row.Data.PolicyName

            If dealerCurrenciesPoliciesDicc(affectedPolicyId).CurrenciesDetails IsNot Nothing Then
                For Each item As DealerCurrenciesPolicyDetails In row.Data.CurrenciesPropsDic.Values
                    If dealerCurrenciesPoliciesDicc(affectedPolicyId).CurrenciesPropsDic.ContainsKey(item.CurrencyId) = True Then
                        dealerCurrenciesPoliciesDicc(affectedPolicyId).CurrenciesPropsDic(item.CurrencyId) = item
                    End If
                Next
            End If

            If frmDealersPolicies.Visible = True AndAlso frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag IsNot Nothing Then
                If frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag = affectedPolicyId Then
                    frmDealersPolicies.FillSelectedCurrenciesPolicy(dealerCurrenciesPoliciesDicc(affectedPolicyId))
                End If
            End If
            ' BeginUpdate/EndUpdate suspend tree repainting while the node is changed, and they
            ' must stay paired or the tree stops redrawing.
            If frmDealersPolicies.Visible = True Then
                frmDealersPolicies.TreeViewDealerCurrencies.BeginUpdate()
                frmDealersPolicies.UpdateDealerCurrencyNodeInTree(dealerCurrenciesPoliciesDicc(affectedPolicyId))
                frmDealersPolicies.TreeViewDealerCurrencies.EndUpdate()
            End If
            If frmNewEditDealer.Visible = True Then
                frmNewEditDealer.FillCurrencyPolicies(frmNewEditDealer.vCurPolicy)
            End If
            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillDealerCurrencyPolicies(0)
            End If
            row.Dispose()
        Else
            ' Every currency in symbolsDic that the message lacks gets a default detail with
            ' Visible = False before the policy is cached. Example: symbolsDic holds currencies 1,
            ' 2 and 3 and the message carries only 1, so entries for 2 and 3 are added as hidden.
            Dim row As Row(Of DealerCurrenciesPolicy) = _LannoVia.ExctractReflection(Of Row(Of DealerCurrenciesPolicy))(message)
            Dim defaultValue As Boolean = False

            For Each sym As Currency In symbolsDic.Values
                If Not row.Data.CurrenciesPropsDic.ContainsKey(sym.CurrencyId) Then
                    Dim cur As New DealerCurrenciesPolicyDetails
                    cur.CurrencyId = sym.CurrencyId
                    cur.Visible = defaultValue
                    row.Data.CurrenciesPropsDic.Add(cur.CurrencyId, cur)
                    cur = Nothing
                End If
            Next
            AddDealerCurrenciesPolicyToDictionary(row.Data)
            ' The new policy is shown in the detail panel only when the panel has no policy
            ' selected (Tag is Nothing), so an existing selection is not replaced.
            If frmDealersPolicies.Visible = True AndAlso frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag Is Nothing Then
                frmDealersPolicies.FillSelectedCurrenciesPolicy(row.Data)
            End If

            If frmNewEditDealer.Visible Then
                frmNewEditDealer.FillCurrencyPolicies(frmNewEditDealer.vCurPolicy)
            End If
            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillDealerCurrencyPolicies(0)
            End If
            row.Dispose()
        End If
    End Sub

#End Region

#Region "Dealer Generic Policy Reflection"

    ''' <summary>
    ''' Adds a new dealer generic policy to dealerGenericPoliciesDicc and refreshes the dealer and
    ''' client forms that list dealer policies. A repeated notification for an already cached id is
    ''' ignored by the early return.
    ''' </summary>
    Public Sub NewDealerGenericPolicyReflection(affectedPolicyId As Long, message As String)
        If finalizingSystem Then Return

        If dealerGenericPoliciesDicc.ContainsKey(affectedPolicyId) Then Return

        Dim row As Row(Of DealerGenericPolicy) = _LannoVia.ExctractReflection(Of Row(Of DealerGenericPolicy))(message)
        ' The id is recorded as belonging to the logged user only when the creator is a nonzero id
        ' present in usersDictionary.
        If row.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(row.Data.CreatedBy) Then
            loggedUserDealerGenericPoliciesIds.Add(affectedPolicyId)
        End If
        AddDealerGenericPolicyToDictionary(row.Data)
        If frmDealersPolicies.Visible = True AndAlso frmDealersPolicies.GroupSelectedGenericPolicies.Tag Is Nothing Then
            frmDealersPolicies.FillSelectedGenericPolicy(row.Data)
        End If

        If frmNewEditDealer.Visible Then
            frmNewEditDealer.FillGenericPolicies(frmNewEditDealer.vGenPolicy)
        End If

        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillDealerGenericPolicies(0)
        End If
        row.Dispose()
    End Sub

    ''' <summary>
    ''' Merges an updated dealer generic policy into the cache. When it is the logged user's own
    ''' dealer policy, this also reconfigures every visible form that depends on that policy.
    ''' </summary>
    Public Sub UpdateDealerGenericPolicyReflection(affectedPolicyId As Long, message As String)
        If finalizingSystem Then Return

        If dealerGenericPoliciesDicc.ContainsKey(affectedPolicyId) = True Then
            If dealerGenericPoliciesDicc(affectedPolicyId).GmtOffset Is Nothing Then
                ' The entry must be removed before calling NewDealerGenericPolicyReflection,
                ' because that method returns immediately for any id already in
                ' dealerGenericPoliciesDicc.
                DeleteDealerGenericPolicyFromDictionary(affectedPolicyId)
                NewDealerGenericPolicyReflection(affectedPolicyId, message)
                Return
            End If

            Dim row As Row(Of DealerGenericPolicy) = _LannoVia.ExctractReflection(Of Row(Of DealerGenericPolicy))(message)

            FillDealerGenericPolicy(affectedPolicyId, row.Data)

            If frmDealersPolicies.Visible = True AndAlso frmDealersPolicies.GroupSelectedGenericPolicies.Tag IsNot Nothing Then
                If frmDealersPolicies.GroupSelectedGenericPolicies.Tag = affectedPolicyId Then
                    frmDealersPolicies.FillSelectedGenericPolicy(dealerGenericPoliciesDicc(affectedPolicyId))
                End If
            End If
            If frmNewEditDealer.Visible = True Then
                frmNewEditDealer.FillGenericPolicies(frmNewEditDealer.vGenPolicy)
            End If

            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillDealerGenericPolicies(0)
            End If
            ' When the changed policy is the logged user's own dealer policy, its copy is refilled
            ' first. Then each visible policy, client, money-transaction and market form is
            ' reconfigured, and market trading instances are reshown.
            If loggedDealerGenericPolicy IsNot Nothing Then
                If loggedDealerGenericPolicy.PolicyId = dealerGenericPoliciesDicc(affectedPolicyId).PolicyId Then
                    FillloggedDealerGenericPolicy(dealerGenericPoliciesDicc(affectedPolicyId))
                    If frmDealersPolicies.Visible Then
                        ConfigureDealerCurrenciesPolicyForm()
                        ConfigureDealerGenericPolicyForm()
                    End If

                    If frmClientsPolicies.Visible Then
                        ConfigureClientCurrenciesPolicyForm()
                        ConfigureClientGenericPolicyForm()
                        ConfigureRoboPolicyForm()
                        ConfigureAccountCopierPolicyForm()
                        ConfigureAgentCommissionPolicyForm()
                    End If

                    If frmNewEditClient.Visible Then
                        frmNewEditClient.ControlPercentageVisibility()
                    End If

                    If frmMoneyTransactions.Visible Then
                        ConfigureMoneyTransactionsForm()
                    End If

                    ReshowMarketTradingInstances()
                End If
            End If
            row.Dispose()
        Else
            NewDealerGenericPolicyReflection(affectedPolicyId, message)
        End If
    End Sub

#End Region

#Region "Currencies Reflection"

    ''' <summary>
    ''' Adds a newly created currency to symbolsDic and to the symbols manager tree. It skips ids
    ''' already cached and skips logged users of type Client or Office.
    ''' </summary>
    Public Sub CreateCurrencyReflection(affectedCurrencyId As Long, message As String)
        If finalizingSystem Then Return
        If symbolsDic.ContainsKey(affectedCurrencyId) Then Return
        If loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office Then Return
        Dim row As Row(Of Currency) = _LannoVia.ExctractReflection(Of Row(Of Currency))(message)

        ' This second check uses the CurrencyId inside the payload, which is not necessarily the
        ' same value as affectedCurrencyId. The tree node is added only when
        ' AddCurrencyToDictionary reports success, and it is added even if the symbols manager is
        ' hidden.
        If symbolsDic.ContainsKey(row.Data.CurrencyId) = False Then
            If AddCurrencyToDictionary(row.Data, 0) = True Then
                frmSymbolsManager.TreeViewSymbols.BeginUpdate()
                frmSymbolsManager.AddCurrencyNodeToSymbolsTree(row.Data)
                frmSymbolsManager.TreeViewSymbols.EndUpdate()
            End If
        End If
        row.Dispose()
    End Sub

    ''' <summary>
    ''' Copies an updated currency onto the cached object in place, so any holder of that same
    ''' object sees the new values. It then triggers only the recalculations and refreshes that the
    ''' changed fields require. Ids that are not cached are ignored.
    ''' </summary>
    Public Sub UpdateCurrencyReflection(affectedCurrencyId As Long, message As String)
        If finalizingSystem Then Return
        If symbolsDic.ContainsKey(affectedCurrencyId) Then
            Dim row As Row(Of Currency) = _LannoVia.ExctractReflection(Of Row(Of Currency))(message)
            Dim changeScriptName As Boolean = False
            Dim currencyCalMethodOrContractSizeHaveBeenChanged As Boolean = False
            Dim contractSizeHaveBeenChanged As Boolean = False
            Dim rowColorHaveBeenChanged As Boolean = False
            ' All change flags must be computed before the field copy below, because afterwards
            ' the cached and incoming values are equal.
            If symbolsDic(affectedCurrencyId).CurrencyName <> row.Data.CurrencyName Then
                changeScriptName = True
            End If

            ' Forms that have this currency selected are closed while the cache still holds the
            ' old name, before the new data is copied in.
            If changeScriptName = True Then
                CloseFormsThatSelectThisScript(row.Data.CurrencyId)
            End If
            ' Any change to contract size, reference currency or either direct-calculation flag
            ' sets this flag. Example: if only RefDirectCalculation changes, PnL and value are
            ' recalculated for this currency but required margin is not. A contract size change
            ' sets both flags, so both recalculations run.
            If row.Data.ContractSize <> symbolsDic(affectedCurrencyId).ContractSize OrElse
                row.Data.ReferenceCurrencyId <> symbolsDic(affectedCurrencyId).ReferenceCurrencyId OrElse
                row.Data.DirectCalculation <> symbolsDic(affectedCurrencyId).DirectCalculation OrElse
                row.Data.RefDirectCalculation <> symbolsDic(affectedCurrencyId).RefDirectCalculation Then
                currencyCalMethodOrContractSizeHaveBeenChanged = True
            End If

            If row.Data.ContractSize <> symbolsDic(affectedCurrencyId).ContractSize Then
                contractSizeHaveBeenChanged = True
            End If

            If row.Data.RowColor <> symbolsDic(affectedCurrencyId).RowColor Then
                rowColorHaveBeenChanged = True
            End If
            symbolsDic(affectedCurrencyId).AmountUnitId = row.Data.AmountUnitId
            symbolsDic(affectedCurrencyId).AutoStopTrade = row.Data.AutoStopTrade
            symbolsDic(affectedCurrencyId).AutoStopTradeSeconds = row.Data.AutoStopTradeSeconds
            symbolsDic(affectedCurrencyId).AutoCancelEntryOrders = row.Data.AutoCancelEntryOrders
            symbolsDic(affectedCurrencyId).AutoCancelSltpOrders = row.Data.AutoCancelSltpOrders
            symbolsDic(affectedCurrencyId).CloseCancelAllOnExpiry = row.Data.CloseCancelAllOnExpiry
            symbolsDic(affectedCurrencyId).BuyOnly = row.Data.BuyOnly
            symbolsDic(affectedCurrencyId).Closed = row.Data.Closed
            symbolsDic(affectedCurrencyId).CloseDay = row.Data.CloseDay
            symbolsDic(affectedCurrencyId).CloseTime = row.Data.CloseTime
            symbolsDic(affectedCurrencyId).ContractSize = row.Data.ContractSize
            symbolsDic(affectedCurrencyId).CurrencyFeederName = row.Data.CurrencyFeederName
            symbolsDic(affectedCurrencyId).CurrencyId = row.Data.CurrencyId
            symbolsDic(affectedCurrencyId).CurrencyName = row.Data.CurrencyName
            symbolsDic(affectedCurrencyId).CurrencyTypeId = row.Data.CurrencyTypeId
            symbolsDic(affectedCurrencyId).dailyCloseTimeFrom1 = row.Data.dailyCloseTimeFrom1
            symbolsDic(affectedCurrencyId).dailyCloseTimeFrom2 = row.Data.dailyCloseTimeFrom2
            symbolsDic(affectedCurrencyId).dailyCloseTimeFrom3 = row.Data.dailyCloseTimeFrom3
            symbolsDic(affectedCurrencyId).dailyCloseTimeTo1 = row.Data.dailyCloseTimeTo1
            symbolsDic(affectedCurrencyId).dailyCloseTimeTo2 = row.Data.dailyCloseTimeTo2
            symbolsDic(affectedCurrencyId).dailyCloseTimeTo3 = row.Data.dailyCloseTimeTo3
            symbolsDic(affectedCurrencyId).DecimalDigits = row.Data.DecimalDigits
            symbolsDic(affectedCurrencyId).Description = row.Data.Description
            symbolsDic(affectedCurrencyId).DirectCalculation = row.Data.DirectCalculation
            symbolsDic(affectedCurrencyId).ExpiryDate = row.Data.ExpiryDate
            symbolsDic(affectedCurrencyId).MoveIfClosed = row.Data.MoveIfClosed
            symbolsDic(affectedCurrencyId).OpenDay = row.Data.OpenDay
            symbolsDic(affectedCurrencyId).OpenTime = row.Data.OpenTime
            symbolsDic(affectedCurrencyId).ParentId = row.Data.ParentId
            symbolsDic(affectedCurrencyId).RefDirectCalculation = row.Data.RefDirectCalculation
            symbolsDic(affectedCurrencyId).ReferenceCurrencyId = row.Data.ReferenceCurrencyId
            symbolsDic(affectedCurrencyId).Requotable = row.Data.Requotable
            symbolsDic(affectedCurrencyId).RowColor = row.Data.RowColor
            symbolsDic(affectedCurrencyId).SellOnly = row.Data.SellOnly
            symbolsDic(affectedCurrencyId).SpreadFromBid = row.Data.SpreadFromBid
            symbolsDic(affectedCurrencyId).TickDigits = row.Data.TickDigits
            symbolsDic(affectedCurrencyId).Used = row.Data.Used

            ' Both recalculations apply only to the currently selected user, and are skipped when
            ' no user is selected.
            If currencyCalMethodOrContractSizeHaveBeenChanged = True AndAlso vSelectedUser IsNot Nothing Then
                vSelectedUser.RecalculatePnLAndValueForSpecificCurrency(affectedCurrencyId)
            End If
            If contractSizeHaveBeenChanged = True AndAlso vSelectedUser IsNot Nothing Then
                vSelectedUser.RecalculateReqMargin(False)
            End If
            ' The second argument tells ApplySingleScriptColor whether the new RowColor is empty.
            If rowColorHaveBeenChanged Then
                ApplySingleScriptColor(symbolsDic(affectedCurrencyId), symbolsDic(affectedCurrencyId).RowColor = "")
            End If

            ' Unlike creation, the tree node is updated only while the symbols manager is visible.
            If frmSymbolsManager.Visible Then
                frmSymbolsManager.TreeViewSymbols.BeginUpdate()
                frmSymbolsManager.UpdateCurrencyNodeInSymbolsTree(symbolsDic(affectedCurrencyId))
                frmSymbolsManager.TreeViewSymbols.EndUpdate()
            End If

            ' The name is propagated through the system last, after the cache already holds the
            ' new name.
            If changeScriptName Then
                UpdateScriptNameInSystem(symbolsDic(affectedCurrencyId))
            End If
            row.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closes each visible form whose currency drop-down has this currency selected. Forms with
    ''' nothing selected are left open. Any exception is logged with the method name and not
    ''' rethrown, so a failure here does not stop the currency update that called it.
    ''' </summary>
    Private Sub CloseFormsThatSelectThisScript(currencyId As Long)
        Try
            If frmManualNewPosition.Visible AndAlso frmManualNewPosition.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmManualNewPosition.DropDownCurrencies.SelectedValue = currencyId Then
                    frmManualNewPosition.Close()
                End If
            End If
            If frmPriroVelBuySellOrders.Visible AndAlso frmPriroVelBuySellOrders.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmPriroVelBuySellOrders.DropDownCurrencies.SelectedValue = currencyId Then
                    frmPriroVelBuySellOrders.Close()
                End If
            End If
            If frmClosedPositionsReport.Visible AndAlso frmClosedPositionsReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmClosedPositionsReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmClosedPositionsReport.Close()
                End If
            End If
            If frmTradeBookReport.Visible AndAlso frmTradeBookReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmTradeBookReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmTradeBookReport.Close()
                End If
            End If
            If frmOpenHistoryReport.Visible AndAlso frmOpenHistoryReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmOpenHistoryReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmOpenHistoryReport.Close()
                End If
            End If
            If frmOpenPositionsReport.Visible AndAlso frmOpenPositionsReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmOpenPositionsReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmOpenPositionsReport.Close()
                End If
            End If

            If frmOrdersReport.Visible AndAlso frmOrdersReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmOrdersReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmOrdersReport.Close()
                End If
            End If
            If frmTransactionsReport.Visible AndAlso frmTransactionsReport.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If frmTransactionsReport.DropDownCurrencies.SelectedValue = currencyId Then
                    frmTransactionsReport.Close()
                End If
            End If


            ' Market trading forms can have several open instances, so they are gathered from
            ' OpenForms into a separate list first. Closing a form while enumerating OpenForms
            ' directly would change the collection mid-loop.
            Dim allFrms As List(Of frmMarketTrading) = My.Application.OpenForms?.OfType(Of frmMarketTrading)().ToList()

            For Each frm As frmMarketTrading In allFrms
                If frm.Visible AndAlso frm.DropDownCurrencies.SelectedValue IsNot Nothing Then
                    If frm.DropDownCurrencies.SelectedValue = currencyId Then
                        frm.Close()
                    End If
                End If
            Next

            If FrmPriceAlert.Visible AndAlso FrmPriceAlert.DropDownCurrencies.SelectedValue IsNot Nothing Then
                If FrmPriceAlert.DropDownCurrencies.SelectedValue = currencyId Then
                    FrmPriceAlert.Close()
                End If
            End If

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: {1}", Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the currency from symbolsDic and then removes its tree node, which is looked up by
    ''' the id converted to a string. Ids that are not cached are ignored.
    ''' </summary>
    Public Sub DeleteCurrencyReflection(affectedCurrencyId As Long)
        If finalizingSystem Then Return
        If symbolsDic.ContainsKey(affectedCurrencyId) Then
            DeleteCurrencyFromDictionary(affectedCurrencyId)
            frmSymbolsManager.DeleteCurrencyNodeFromSymbolsTree(CStr(affectedCurrencyId))
        End If
    End Sub
#End Region

End Module
