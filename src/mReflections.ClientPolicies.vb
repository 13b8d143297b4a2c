' Applies policy change notifications, received as serialized messages, to the in-memory policy
' caches and to whichever policy forms are open. Each Update method decodes the message with
' _LannoVia.ExctractReflection. When the policy id is already cached, it copies the name and
' overwrites only the per-currency entries the cache already holds. Otherwise it fills in default
' details for every currency in symbolsDic that the message lacks and adds the policy through the
' matching Add...ToDictionary call. The Delete methods remove the id from the matching cache and,
' when the removed policy is the one displayed, reset that form group. Every public method returns
' at once while finalizingSystem is True, and each decoded reflection is disposed after the caches
' and forms are updated.
Imports ARK.Core.Common
Imports ARK.Core.Common.Communication

Partial Module mReflections

    ''' <summary>
    ''' The branch taken depends only on whether affectedPolicyId is already a key of
    ''' roboDealerPoliciesDicc, not on anything inside the message.
    ''' </summary>
    Public Sub UpdateRoboDealerPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)

        ' While finalizingSystem is set the message is dropped untouched, so neither the cache nor
        ' any form is modified.
        If finalizingSystem = True Then Exit Sub

        ' For an existing policy, the cached object is edited in place rather than replaced in the
        ' dictionary.
        If roboDealerPoliciesDicc.ContainsKey(affectedPolicyId) = True Then

            Dim reflection = _LannoVia.ExctractReflection(Of Row(Of RoboDealerPolicy))(message)

            ' Only the name is copied at the policy level; the per-currency entries are merged
            ' separately below.
            roboDealerPoliciesDicc.Item(affectedPolicyId).PolicyName = reflection.Data.PolicyName

            If roboDealerPoliciesDicc.Item(affectedPolicyId).CurrenciesDetails IsNot Nothing Then
                ' The merge is restricted to currencies the cache already knows. Example: cached
                ' currencies {1, 2} and message currencies {2, 3}: entry 2 is replaced by the
                ' message's object, entry 1 stays as it was, and currency 3 is ignored, so new
                ' currencies never enter through this path.
                For Each currencyDetails In reflection.Data.CurrenciesPropsDic.Values
                    If roboDealerPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.ContainsKey(currencyDetails.CurrencyId) = True Then
                        roboDealerPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId) = currencyDetails
                    End If
                Next
            End If

            If frmClientsPolicies.Visible = True Then
                ' The detail panel is refilled only when its Tag holds this policy id, meaning the
                ' changed policy is the one being shown; the Tag IsNot Nothing test comes first,
                ' so an empty group is skipped.
                If frmClientsPolicies.GroupRoboSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupRoboSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillSelectedRoboPolicy(roboDealerPoliciesDicc.Item(affectedPolicyId))
                End If
            End If

            If frmClientsPolicies.Visible = True Then
                ' BeginUpdate and EndUpdate bracket the node update so the tree repaints once
                ' after the change rather than while it is being made.
                frmClientsPolicies.TreeViewRobo.BeginUpdate()
                frmClientsPolicies.UpdateRoboNodeInTree(roboDealerPoliciesDicc.Item(affectedPolicyId))
                frmClientsPolicies.TreeViewRobo.EndUpdate()
            End If

            If frmNewEditClient.Visible = True Then
                ' The client edit form rebuilds its robo policy list, passing back its own
                ' vRoboDealerPolicy value.
                frmNewEditClient.FillRoboDealerPolicies(frmNewEditClient.vRoboDealerPolicy)
            End If

            reflection.Dispose()

            ' Returning here keeps a cached policy out of the new-policy path below, which would
            ' decode the message again and call AddRoboDealerPolicyToDictionary for an id that is
            ' already cached.
            Exit Sub

        End If

        ' An id that is not cached is treated as a new policy, and its decoded data becomes the
        ' object handed to the cache.
        Dim Reflection2 = _LannoVia.ExctractReflection(Of Row(Of RoboDealerPolicy))(message)

        ' Defaults for each missing currency: market orders use BestPrice, and stop and limit
        ' orders use AcceptAlways, each with value 5 and markup 0.
        Dim defaultMarketHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.BestPrice
        Dim defaultStopHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.AcceptAlways
        Dim defaultLimitHandlingMode As General.RoboHandling_Enum = General.RoboHandling_Enum.AcceptAlways

        Dim defaultMarketHandlingValue As Integer = 5
        Dim defaultStopHandlingValue As Integer = 5
        Dim defaultLimitHandlingValue As Integer = 5

        Dim defaultMarketHandlingMarkup As Integer = 0
        Dim defaultStopHandlingMarkup As Integer = 0
        Dim defaultLimitHandlingMarkup As Integer = 0


        ' Completes the policy so it has an entry for every currency in symbolsDic. Example:
        ' symbolsDic holds currencies 1, 2 and 3 and the message carries only 1; entries for 2 and
        ' 3 are created with the defaults, and entry 1 keeps the message's values.
        For Each currency In symbolsDic.Values

            If Reflection2.Data.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) = False Then

                Dim currencyDetails As New RoboDealerPolicyDetails

                currencyDetails.CurrencyId = currency.CurrencyId

                currencyDetails.MarketHandlingMode = defaultMarketHandlingMode
                currencyDetails.MarketHandlingValue = defaultMarketHandlingValue
                currencyDetails.MarketHandlingMarkup = defaultMarketHandlingMarkup

                currencyDetails.StopHandlingMode = defaultStopHandlingMode
                currencyDetails.StopHandlingValue = defaultStopHandlingValue
                currencyDetails.StopHandlingMarkup = defaultStopHandlingMarkup

                currencyDetails.LimitHandlingMode = defaultLimitHandlingMode
                currencyDetails.LimitHandlingValue = defaultLimitHandlingValue
                currencyDetails.LimitHandlingMarkup = defaultLimitHandlingMarkup

                Reflection2.Data.CurrenciesPropsDic.Add(currencyDetails.CurrencyId, currencyDetails)

                ' Only the local variable is cleared; the object stays referenced by
                ' CurrenciesPropsDic.
                currencyDetails = Nothing

            End If

        Next

        ' The policy is added only after the defaults are filled, so it enters the cache with an
        ' entry for each currency in symbolsDic.
        AddRoboDealerPolicyToDictionary(Reflection2.Data)

        If frmClientsPolicies.Visible = True Then
            ' A new policy is shown in the detail panel only when the group has no policy selected
            ' (Tag Is Nothing); a selection already made is left alone.
            If frmClientsPolicies.GroupRoboSelectedPolicies.Tag Is Nothing Then
                frmClientsPolicies.FillSelectedRoboPolicy(Reflection2.Data)
            End If
        End If

        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillRoboDealerPolicies(frmNewEditClient.vRoboDealerPolicy)
        End If

        ' Disposed last because Reflection2.Data is used right up to this point.
        Reflection2.Dispose()

    End Sub

    ''' <summary>
    ''' Follows the same flow as UpdateRoboDealerPolicyReflection, applied to
    ''' AccountCopierPoliciesDicc, the copier group, TreeViewCopier and the client form's copier
    ''' policy list.
    ''' </summary>
    Public Sub UpdateAccountCopierPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)

        If finalizingSystem = True Then Exit Sub

        If AccountCopierPoliciesDicc.ContainsKey(affectedPolicyId) = True Then

            Dim reflection = _LannoVia.ExctractReflection(Of Row(Of AccountCopierPolicy))(message)

            AccountCopierPoliciesDicc.Item(affectedPolicyId).PolicyName = reflection.Data.PolicyName

            If AccountCopierPoliciesDicc.Item(affectedPolicyId).CurrenciesDetails IsNot Nothing Then
                For Each currencyDetails In reflection.Data.CurrenciesPropsDic.Values
                    ' Only ids present in both the cached policy and the message are overwritten;
                    ' an id found only in the message is dropped.
                    If AccountCopierPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.ContainsKey(currencyDetails.CurrencyId) = True Then
                        AccountCopierPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId) = currencyDetails
                    End If
                Next
            End If

            If frmClientsPolicies.Visible = True Then
                If frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillSelectedAccountCopierPolicy(AccountCopierPoliciesDicc.Item(affectedPolicyId))
                End If
            End If

            If frmClientsPolicies.Visible = True Then
                frmClientsPolicies.TreeViewCopier.BeginUpdate()
                frmClientsPolicies.UpdateCopierNodeInTree(AccountCopierPoliciesDicc.Item(affectedPolicyId))
                frmClientsPolicies.TreeViewCopier.EndUpdate()
            End If

            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillAccountCopierPolicies(frmNewEditClient.vAccountCopierPolicy)
            End If

            reflection.Dispose()

            ' Returning here keeps a cached copier policy from being decoded again and passed to
            ' AddAccountCopierPolicyToDictionary below.
            Exit Sub

        End If

        Dim reflection2 = _LannoVia.ExctractReflection(Of Row(Of AccountCopierPolicy))(message)

        ' Copier defaults for missing currencies: percentage 100, slippage 0, both types and both
        ' orders mirrored, enabled, same direction, and no opposite mirror when the close is not
        ' found.
        Dim defaultPercentageValue As Decimal = 100
        Dim defaultSlippage As Integer = 0
        Dim defaultTypesToMirror As General.TypesToMirror = General.TypesToMirror.Both
        Dim defaultOrdersToMirror As General.OrdersToMirror = General.OrdersToMirror.Both
        Dim defaultEnable As Boolean = True
        Dim defaultSameDirection As Boolean = True
        Dim defaultOppositeMirrorIfCloseNotFound As Boolean = False


        ' Example: with five currencies in symbolsDic and three in the message, two default
        ' entries are added, leaving five entries in CurrenciesPropsDic.
        For Each currency In symbolsDic.Values

            If reflection2.Data.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) = False Then

                Dim currencyDetails As New AccountCopierPolicyDetails

                currencyDetails.CurrencyId = currency.CurrencyId
                currencyDetails.PercentageValue = defaultPercentageValue
                currencyDetails.Slippage = defaultSlippage
                currencyDetails.TypesToMirror = defaultTypesToMirror
                currencyDetails.OrdersToMirror = defaultOrdersToMirror
                currencyDetails.Enable = defaultEnable
                currencyDetails.SameDirection = defaultSameDirection
                currencyDetails.OppositeMirrorIfCloseNotFound = defaultOppositeMirrorIfCloseNotFound

                reflection2.Data.CurrenciesPropsDic.Add(currencyDetails.CurrencyId, currencyDetails)

                currencyDetails = Nothing

            End If

        Next

        AddAccountCopierPolicyToDictionary(reflection2.Data)

        If frmClientsPolicies.Visible = True Then
            ' The new copier policy is displayed only if no copier policy is currently selected in
            ' that group.
            If frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag Is Nothing Then
                frmClientsPolicies.FillSelectedAccountCopierPolicy(reflection2.Data)
            End If
        End If

        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillAccountCopierPolicies(frmNewEditClient.vAccountCopierPolicy)
        End If

        reflection2.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same cache-then-forms flow for AgentCommissionPoliciesDicc, but neither branch
    ''' refreshes frmNewEditClient; only frmClientsPolicies is updated.
    ''' </summary>
    Public Sub UpdateAgentCommissionPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)

        If finalizingSystem = True Then Exit Sub

        If AgentCommissionPoliciesDicc.ContainsKey(affectedPolicyId) = True Then

            Dim reflection = _LannoVia.ExctractReflection(Of Row(Of AgentCommissionPolicy))(message)

            AgentCommissionPoliciesDicc.Item(affectedPolicyId).PolicyName = reflection.Data.PolicyName

            If AgentCommissionPoliciesDicc.Item(affectedPolicyId).CurrenciesDetails IsNot Nothing Then
                For Each currencyDetails In reflection.Data.CurrenciesPropsDic.Values
                    If AgentCommissionPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.ContainsKey(currencyDetails.CurrencyId) = True Then
                        AgentCommissionPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId) = currencyDetails
                    End If
                Next
            End If

            If frmClientsPolicies.Visible = True Then
                If frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillSelectedAgentCommissionPolicy(AgentCommissionPoliciesDicc.Item(affectedPolicyId))
                End If
            End If

            If frmClientsPolicies.Visible = True Then
                frmClientsPolicies.TreeViewAgent.BeginUpdate()
                ' Reads the cache through the default indexer, which returns the same entry as the
                ' .Item(affectedPolicyId) calls above.
                frmClientsPolicies.UpdateAgentNodeInTree(AgentCommissionPoliciesDicc(affectedPolicyId))
                frmClientsPolicies.TreeViewAgent.EndUpdate()
            End If

            reflection.Dispose()

            Exit Sub

        End If

        Dim reflection2 = _LannoVia.ExctractReflection(Of Row(Of AgentCommissionPolicy))(message)

        ' Agent defaults for missing currencies: open and close commissions of 0 with Fixed type,
        ' and BrokerCommission off.
        Dim defaultOpenCommissionValue As Decimal = 0
        Dim defaultCloseCommissionValue As Decimal = 0
        Dim defaultOpenCommissionType As General.CommissionType_Enum = General.CommissionType_Enum.Fixed
        Dim defaultCloseCommissionType As General.CommissionType_Enum = General.CommissionType_Enum.Fixed
        Dim defaultBrokerCommission As Boolean = False

        For Each currency In symbolsDic.Values

            If reflection2.Data.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) = False Then

                Dim currencyDetails As New AgentCommissionPolicyDetails

                currencyDetails.CurrencyId = currency.CurrencyId

                currencyDetails.OpenCommissionValue = defaultOpenCommissionValue
                currencyDetails.CloseCommissionValue = defaultCloseCommissionValue

                currencyDetails.OpenCommissionType = defaultOpenCommissionType
                currencyDetails.CloseCommissionType = defaultCloseCommissionType

                currencyDetails.BrokerCommission = defaultBrokerCommission

                reflection2.Data.CurrenciesPropsDic.Add(currencyDetails.CurrencyId, currencyDetails)

                currencyDetails = Nothing

            End If

        Next

        ' The policy is cached only after every symbolsDic currency has an entry.
        AddAgentCommissionPolicyToDictionary(reflection2.Data)

        If frmClientsPolicies.Visible = True Then
            If frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag Is Nothing Then
                frmClientsPolicies.FillSelectedAgentCommissionPolicy(reflection2.Data)
            End If
        End If

        reflection2.Dispose()

    End Sub

    ''' <summary>
    ''' The cache removal is called before any form is refreshed, so the form refills below run
    ''' after the deletion.
    ''' </summary>
    Public Sub DeleteDaelerRoboPolicyReflection(ByVal affectedPolicyId As Long)
        If finalizingSystem = True Then Exit Sub
        DeleteRoboDealerPolicyFromDictionary(affectedPolicyId, True)
        If frmClientsPolicies.Visible = True Then
            ' If the deleted policy is the one displayed, the group is refilled through
            ' FillDefaultSelectedRoboPolicy(0); any other selection stays as it is.
            If frmClientsPolicies.GroupRoboSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupRoboSelectedPolicies.Tag = affectedPolicyId Then
                frmClientsPolicies.FillDefaultSelectedRoboPolicy(0)
            End If
        End If
        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillRoboDealerPolicies(frmNewEditClient.vRoboDealerPolicy)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DeleteDaelerRoboPolicyReflection for copier policies, including the refill of the
    ''' client edit form's copier list.
    ''' </summary>
    Public Sub DeleteAccountCopierPolicyReflection(ByVal affectedPolicyId As Long)
        If finalizingSystem = True Then Exit Sub
        DeleteAccountCopierPolicyFromDictionary(affectedPolicyId, True)
        If frmClientsPolicies.Visible = True Then
            If frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAccountCopierSelectedPolicies.Tag = affectedPolicyId Then
                frmClientsPolicies.FillDefaultSelectedAccountCopierPolicy(0)
            End If
        End If
        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillAccountCopierPolicies(frmNewEditClient.vAccountCopierPolicy)
        End If
    End Sub

    ''' <summary>
    ''' Agent policy deletion resets only the frmClientsPolicies group; no edit-form list is
    ''' rebuilt.
    ''' </summary>
    Public Sub DeleteAgentCommissionPolicyReflection(ByVal affectedPolicyId As Long)
        If finalizingSystem = True Then Exit Sub
        DeleteAgentCommissionPolicyFromDictionary(affectedPolicyId, True)
        If frmClientsPolicies.Visible = True Then
            If frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupAgentCommissionSelectedPolicies.Tag = affectedPolicyId Then
                frmClientsPolicies.FillDefaultSelectedAgentCommissionPolicy(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the other Update methods, but also tracks which currencies changed their spread
    ''' fields, so that the selected user's margin and quotes can be refreshed.
    ''' </summary>
    Public Sub UpdateClientCurrenciesPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)

        If finalizingSystem = True Then Exit Sub

        If clientCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) = True Then

            Dim reflection = _LannoVia.ExctractReflection(Of Row(Of ClientCurrenciesPolicy))(message)
            ' Collects the Currency objects whose Spread, SpreadBalance or SpreadType differ
            ' between the cache and the message.
            Dim changedCurrencies As New List(Of Currency)

            ' Unlike the other policy types, PolicyId is copied from the message as well as the
            ' name.
            clientCurrenciesPoliciesDicc.Item(affectedPolicyId).PolicyId = reflection.Data.PolicyId
            clientCurrenciesPoliciesDicc.Item(affectedPolicyId).PolicyName = reflection.Data.PolicyName

            If clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesDetails IsNot Nothing Then
                For Each currencyDetails In reflection.Data.CurrenciesPropsDic.Values
                    If clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.ContainsKey(currencyDetails.CurrencyId) = True Then

                        ' The comparison must run before the assignment below overwrites the
                        ' cached entry, because afterwards both sides are the same object.
                        ' Example: cached Spread 2 and incoming Spread 3, with the same balance
                        ' and type, adds that currency; a change only in RequiredMargin adds
                        ' nothing, though the entry is still replaced.
                        If currencyDetails.Spread <> clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId).Spread Or
                           currencyDetails.SpreadBalance <> clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId).SpreadBalance Or
                           currencyDetails.SpreadType <> clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId).SpreadType Then

                            changedCurrencies.Add(symbolsDic(currencyDetails.CurrencyId))

                        End If

                        clientCurrenciesPoliciesDicc.Item(affectedPolicyId).CurrenciesPropsDic.Item(currencyDetails.CurrencyId) = currencyDetails

                    End If
                Next
            End If

            If frmClientsPolicies.Visible = True Then
                If frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillSelectedCurrenciesPolicy(clientCurrenciesPoliciesDicc.Item(affectedPolicyId))
                End If
            End If

            If frmClientsPolicies.Visible = True Then
                frmClientsPolicies.TreeViewClientCurrencies.BeginUpdate()
                frmClientsPolicies.UpdateClientCurrencyNodeInTree(clientCurrenciesPoliciesDicc.Item(affectedPolicyId))
                frmClientsPolicies.TreeViewClientCurrencies.EndUpdate()
            End If

            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillCurrencyPolicies(frmNewEditClient.vCurPolicy)
            End If

            ' Recalculation runs only when the selected user exists, has a currency policy, and
            ' that policy is the one changed; AndAlso evaluates the Nothing checks first, so
            ' PolicyId is never read from a missing policy.
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.CurrencyPolicy IsNot Nothing AndAlso affectedPolicyId = vSelectedUser.CurrencyPolicy.PolicyId Then

                ' Margin is recalculated once, then bid/ask values are refreshed only for the
                ' currencies in changedCurrencies; when no spread field changed, the loop does
                ' nothing.
                vSelectedUser.RecalculateReqMargin(False)
                For Each c In changedCurrencies
                    c.RefreshBidAskValues()
                Next
            End If
            reflection.Dispose()

            Exit Sub

        End If

        Dim reflection2 = _LannoVia.ExctractReflection(Of Row(Of ClientCurrenciesPolicy))(message)

        ' Defaults for a currency missing from a new client currencies policy: not visible,
        ' BuyOnly and SellOnly both True, zero spread with SourcePlus type, fixed required margin
        ' of 1000, fixed zero offsets and commissions, and deal amounts from 0.1 to 100.
        Dim defVisible = False
        Dim defBuyOnly = True
        Dim defSellOnly = True
        Dim defSpread = 0
        Dim defSpreadType = General.SpreadType_Enum.SourcePlus
        Dim defSpreadBalance = 0
        Dim defRequiredMargin As Decimal = 1000
        Dim defRequiredMarginType = General.RequiredMarginType_Enum.Fixed
        Dim defLimitOffset = 0
        Dim defStopOffset = 0
        Dim defOpenCommissionType = General.CommissionType_Enum.Fixed
        Dim defOpenCommissionValue As Decimal = 0
        Dim defIntraDayCommissionType = General.CommissionType_Enum.Fixed
        Dim defIntraDayCommisionValue As Decimal = 0
        Dim defCloseCommissionType = General.CommissionType_Enum.Fixed
        Dim defCloseCommissionValue As Decimal = 0
        Dim defLimitOffsetType = General.OffsetType_Enum.Fixed
        Dim defStopOffsetType = General.OffsetType_Enum.Fixed
        Dim defMaximumAmountPerDeal As Decimal = 100
        Dim defMinimumAmountPerDeal As Decimal = 0.1D
        ' These String locals hold the text of their numeric literals, such as "1000000" and "-1",
        ' and are assigned to the quantity, value, percentage and auto broker fields below.
        Dim defaultMaxQuantity As String = 1000000
        Dim defaultPercentage As String = -1
        Dim defaultValue As String = -1
        Dim defaultAutoBorkerEntry As String = 1000000
        Dim defaultAutoBorkerMarket As String = 1000000

        For Each currency In symbolsDic.Values

            If reflection2.Data.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) = False Then

                Dim currencyDetails As New ClientCurrenciesPolicyDetails

                currencyDetails.CloseCommissionType = defCloseCommissionType
                currencyDetails.ClosedCommissionValue = defCloseCommissionValue
                currencyDetails.CurrencyId = currency.CurrencyId
                currencyDetails.EntryAutoBroker = defaultAutoBorkerEntry
                currencyDetails.LimitOffset = defLimitOffset
                currencyDetails.MarketAutoBroker = defaultAutoBorkerMarket
                currencyDetails.MaximumAmountPerDeal = defMaximumAmountPerDeal
                currencyDetails.MaximumQuantity = defaultMaxQuantity
                currencyDetails.MaximumValueString = defaultValue
                currencyDetails.PercentageString = defaultPercentage
                currencyDetails.MinimumAmountPerDeal = defMinimumAmountPerDeal
                currencyDetails.OpenCommissionType = defOpenCommissionType
                currencyDetails.OpenCommissionValue = defOpenCommissionValue
                currencyDetails.IntraDayCommissionType = defIntraDayCommissionType
                currencyDetails.IntraDayCommissionValue = defIntraDayCommisionValue
                currencyDetails.RequiredMargin = defRequiredMargin
                currencyDetails.RequiredMarginType = defRequiredMarginType
                currencyDetails.Spread = defSpread
                currencyDetails.SpreadBalance = defSpreadBalance
                currencyDetails.SpreadType = defSpreadType
                currencyDetails.StopOffset = defStopOffset
                currencyDetails.Visible = defVisible
                currencyDetails.BuyOnly = defBuyOnly
                currencyDetails.SellOnly = defSellOnly
                currencyDetails.LimitOffsetType = defLimitOffsetType
                currencyDetails.StopOffsetType = defStopOffsetType
                reflection2.Data.CurrenciesPropsDic.Add(currencyDetails.CurrencyId, currencyDetails)

                currencyDetails = Nothing

            End If

        Next

        ' As with the other policy types, the policy is cached only after the defaults are filled.
        AddClientCurrenciesPolicyToDictionary(reflection2.Data)

        If frmClientsPolicies.Visible = True Then
            If frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag Is Nothing Then
                frmClientsPolicies.FillSelectedCurrenciesPolicy(reflection2.Data)
            End If
        End If

        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillCurrencyPolicies(frmNewEditClient.vCurPolicy)
        End If

        reflection2.Dispose()

    End Sub

    ''' <summary>
    ''' One deletion message serves both client and dealer currencies policies; the UserTypeId of
    ''' the decoded DeletePolicyRef picks the cache and the forms to update.
    ''' </summary>
    Public Sub DeleteCurrenciesPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        If finalizingSystem = True Then Exit Sub

        Dim reflection = _LannoVia.ExctractReflection(Of Row(Of DeletePolicyRef))(message)

        ' Client and Office user types map to the client currencies cache and the client forms.
        If reflection.Data.UserTypeId = General.UsersTypes_Enum.Client Or reflection.Data.UserTypeId = General.UsersTypes_Enum.Office Then

            DeleteClientCurrenciesPolicyFromDictionary(affectedPolicyId, True)

            If frmClientsPolicies.Visible = True Then
                If frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag IsNot Nothing AndAlso frmClientsPolicies.GroupCurrenciesSelectedPolicies.Tag = affectedPolicyId Then
                    frmClientsPolicies.FillDefaultSelectedCurrenciesPolicy(0)
                End If
            End If

            If frmNewEditClient.Visible = True Then
                frmNewEditClient.FillCurrencyPolicies(frmNewEditClient.vCurPolicy)
            End If

        ElseIf reflection.Data.UserTypeId = General.UsersTypes_Enum.Dealer Or reflection.Data.UserTypeId = General.UsersTypes_Enum.Department Then

            ' Dealer and Department map to the dealer currencies cache; the dealer forms are
            ' refreshed, and the client edit form's dealer currency list is also refilled with 0
            ' passed in.
            DeleteDealerCurrenciesPolicyFromDictionary(affectedPolicyId, True)

            If frmDealersPolicies.Visible Then
                If frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag IsNot Nothing AndAlso frmDealersPolicies.GroupSelectedCurrenciesPolicies.Tag = affectedPolicyId Then
                    frmDealersPolicies.FillDefaultSelectedCurrenciesPolicy(0)
                End If
            End If

            If frmNewEditDealer.Visible Then
                frmNewEditDealer.FillCurrencyPolicies(frmNewEditDealer.vCurPolicy)
            End If

            If frmNewEditClient.Visible Then
                frmNewEditClient.FillDealerCurrencyPolicies(0)
            End If


        End If
        ' This line is reached for every user type, including those matched by neither branch, for
        ' which nothing is removed.
        reflection.Dispose()

    End Sub

    ''' <summary>
    ''' Adds a newly created client generic policy; an id already in clientGenericPoliciesDicc is
    ''' ignored, so a repeated notification changes nothing.
    ''' </summary>
    Public Sub NewClientGenericPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        If finalizingSystem = True Then Exit Sub
        If clientGenericPoliciesDicc.ContainsKey(affectedPolicyId) = True Then Exit Sub

        Dim reflection = _LannoVia.ExctractReflection(Of Row(Of ClientGenericPolicy))(message)

        ' A policy whose CreatedBy is non-zero and found in usersDictionary is also recorded in
        ' loggedUserClientGenericPoliciesIds; a creator of 0 or an unknown user skips this, and
        ' AndAlso keeps a missing usersDictionary from being queried.
        If reflection.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(reflection.Data.CreatedBy) Then loggedUserClientGenericPoliciesIds.Add(affectedPolicyId)

        ' No default currency details are filled here, unlike in the Update methods; the decoded
        ' data is cached as received.
        AddClientGenericPolicyToDictionary(reflection.Data)

        If frmClientsPolicies.Visible = True Then
            If frmClientsPolicies.GroupGenericSelectedPolicies.Tag Is Nothing Then
                frmClientsPolicies.FillSelectedGenericPolicy(reflection.Data)
            End If
        End If

        If frmNewEditClient.Visible = True Then
            frmNewEditClient.FillGenericPolicies(frmNewEditClient.vGenPolicy)
        End If

        reflection.Dispose()

    End Sub

End Module
