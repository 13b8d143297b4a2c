' Applies server change notifications, each arriving as a serialized message, to the client's
' local dictionaries and to any tree or history view that is open. Six transfer handlers share one
' pattern. Each decodes a TransferRef and checks the moved item and its new parent against the
' dictionary of items the logged user may see. It then re-parents the item, drops it, or asks the
' server for a fresh list. Two more handlers show an announcement popup to the addressed user and
' record a manually opened position. Every handler returns at once while finalizingSystem is set,
' and each decoded row is disposed before returning.
Imports CyteTro.General
Partial Module mReflections
    ''' <summary>
    ''' Handles a currency moved to a new parent. The two ContainsKey tests on symbolsDic pick the
    ''' case. If both are known, the currency is re-parented. If only the currency is known, it is
    ''' removed. If only the parent is known, the list is re-fetched. If neither is known, nothing
    ''' changes. Example: currency 7 moved under 3 with both present sets symbolsDic(7).ParentId to
    ''' 3 and moves node "7" under node "3".
    ''' </summary>
    Public Sub TransferCurrencyReflection(affectedCurrencyId As Int64, message As String, CallerForm As Form)
        ' Returns before decoding, so while finalizingSystem is set no dictionary or form is
        ' touched.
        If finalizingSystem Then Exit Sub
        ' The message text is decoded into a typed row, and Data.NewParentId is the only field the
        ' transfer handlers read from it.
        Dim oRow As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If symbolsDic.ContainsKey(affectedCurrencyId) And symbolsDic.ContainsKey(oRow.Data.NewParentId) Then
            ' The stored object's ParentId is updated whether or not the manager form is open, so
            ' local state changes even when no tree is shown.
            symbolsDic(affectedCurrencyId).ParentId = oRow.Data.NewParentId
            If frmSymbolsManager.Visible Then
                ' The user's filter text is stashed and the box emptied before the node lookup and
                ' move, then put back afterwards. The tree is therefore searched and edited with
                ' no filter text in place, and the user still sees the same filter.
                Dim cache As String = frmSymbolsManager.txtFilter.Text
                frmSymbolsManager.txtFilter.Text = String.Empty
                ' GetNodeByName takes a name string, so the Int64 id is converted implicitly to
                ' its decimal text. Id 7 finds the node named "7".
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmSymbolsManager.TreeViewSymbols.GetNodeByName(affectedCurrencyId)
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmSymbolsManager.TreeViewSymbols.GetNodeByName(oRow.Data.NewParentId)
                If n IsNot Nothing Then
                    ' Remove detaches the node from its old parent first. If the new parent's node
                    ' is not found, the node stays detached and no longer appears in the tree.
                    n.Remove()
                    If np IsNot Nothing Then
                        np.Nodes.Add(n)
                    End If
                End If
                frmSymbolsManager.txtFilter.Text = cache
            End If
        ElseIf symbolsDic.ContainsKey(affectedCurrencyId) And Not symbolsDic.ContainsKey(oRow.Data.NewParentId) Then
            ''so it was a user which is not allowed to see the new parent id
            DeleteCurrencyFromDictionary(affectedCurrencyId)
            If frmSymbolsManager.Visible Then
                Dim cache As String = frmSymbolsManager.txtFilter.Text
                frmSymbolsManager.txtFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmSymbolsManager.TreeViewSymbols.GetNodeByName(affectedCurrencyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmSymbolsManager.txtFilter.Text = cache
            End If
        ElseIf Not symbolsDic.ContainsKey(affectedCurrencyId) And symbolsDic.ContainsKey(oRow.Data.NewParentId) Then
            '' so it was a user which is allowed to see the new parent id
            mServer.RequestGetCurrencies(CallerForm)
        End If
        ' Reached on every path, including when neither id is known and no branch runs.
        oRow.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the currency handler's three cases, using permessionedClientCurrenciesPoliciesDicc
    ''' and the client currencies tree and filter box on frmClientsPolicies. The third case differs:
    ''' before the policy list is re-requested, it records the ids the logged user now has, read
    ''' from the full clientCurrenciesPoliciesDicc.
    ''' </summary>
    Public Sub TransferClientCurrencyPolicyReflection(affectedPolicyId As Int64, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        Dim row As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If permessionedClientCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedClientCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            permessionedClientCurrenciesPoliciesDicc(affectedPolicyId).ParentId = row.Data.NewParentId
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtClientCurrenciesFilter.Text
                frmClientsPolicies.txtClientCurrenciesFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewClientCurrencies.GetNodeByName(affectedPolicyId)
                ' Both nodes are looked up while the filter box is empty; np is needed only if n
                ' is found.
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewClientCurrencies.GetNodeByName(row.Data.NewParentId)
                If n IsNot Nothing Then
                    n.Remove()
                    If np IsNot Nothing Then
                        np.Nodes.Add(n)
                    End If
                End If
                frmClientsPolicies.txtClientCurrenciesFilter.Text = cache
            End If
        ElseIf permessionedClientCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And Not permessionedClientCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' The permissioned entry is removed through the shared delete routine before the tree
            ' is checked, so hidden forms still see the change later.
            DeleteClientCurrenciesPolicyFromDictionary(affectedPolicyId, False)
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtClientCurrenciesFilter.Text
                frmClientsPolicies.txtClientCurrenciesFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewClientCurrencies.GetNodeByName(affectedPolicyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmClientsPolicies.txtClientCurrenciesFilter.Text = cache
            End If
        ElseIf Not permessionedClientCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedClientCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' Ids are recorded only if the policy is already in the full dictionary. Otherwise the
            ' server request below is the only step.
            If clientCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) Then
                Dim o As ClientCurrenciesPolicy = clientCurrenciesPoliciesDicc(affectedPolicyId)
                ' For a group, the whole full dictionary is scanned, and every policy that
                ' PolicyIsChild reports as a child of this group is added to the logged user's
                ' ids. A non-group policy adds only its own id. Example: if PolicyIsChild is true
                ' for 11 and 12 under group 10, ids 11 and 12 are added.
                If o.PolicyTypeId = PolicyTypeEnum.Group Then
                    For Each node As ClientCurrenciesPolicy In clientCurrenciesPoliciesDicc.Values
                        If PolicyIsChild(node.PolicyId, o.PolicyId, clientCurrenciesPoliciesDicc) Then loggedUserClientCurrenciesPoliciesIds.Add(node.PolicyId)
                    Next
                Else
                    loggedUserClientCurrenciesPoliciesIds.Add(o.PolicyId)
                End If
                o = Nothing
            End If
            ' The server is asked for the policy list whether or not any ids were recorded above,
            ' and this request comes after that recording.
            mServer.RequestGetClientCurrenciesPolicies(CallerForm)
        End If
        row.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same three cases for dealer currency policies. It uses frmDealersPolicies with
    ''' its dealer currencies tree and filter box, and records ids in
    ''' loggedUserDealerCurrenciesPoliciesIds from dealerCurrenciesPoliciesDicc.
    ''' </summary>
    Public Sub TransferDealerCurrencyPolicyReflection(affectedPolicyId As Int64, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        Dim row As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If permessionedDealerCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedDealerCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' The re-parent happens on the permissioned entry only; dealerCurrenciesPoliciesDicc
            ' is not changed here.
            permessionedDealerCurrenciesPoliciesDicc(affectedPolicyId).ParentId = row.Data.NewParentId
            If frmDealersPolicies.Visible Then
                Dim cache As String = frmDealersPolicies.txtDealerCurrenciesFilter.Text
                frmDealersPolicies.txtDealerCurrenciesFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmDealersPolicies.TreeViewDealerCurrencies.GetNodeByName(affectedPolicyId)
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmDealersPolicies.TreeViewDealerCurrencies.GetNodeByName(row.Data.NewParentId)
                If n IsNot Nothing Then
                    n.Remove()
                    If np IsNot Nothing Then
                        np.Nodes.Add(n)
                    End If
                End If
                frmDealersPolicies.txtDealerCurrenciesFilter.Text = cache
            End If
        ElseIf permessionedDealerCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And Not permessionedDealerCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' The dictionary entry goes first, then the tree node if frmDealersPolicies is shown.
            DeleteDealerCurrenciesPolicyFromDictionary(affectedPolicyId, False)
            If frmDealersPolicies.Visible Then
                Dim cache As String = frmDealersPolicies.txtDealerCurrenciesFilter.Text
                frmDealersPolicies.txtDealerCurrenciesFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmDealersPolicies.TreeViewDealerCurrencies.GetNodeByName(affectedPolicyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmDealersPolicies.txtDealerCurrenciesFilter.Text = cache
            End If
        ElseIf Not permessionedDealerCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedDealerCurrenciesPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            If dealerCurrenciesPoliciesDicc.ContainsKey(affectedPolicyId) Then
                Dim o As DealerCurrenciesPolicy = dealerCurrenciesPoliciesDicc(affectedPolicyId)
                If o.PolicyTypeId = PolicyTypeEnum.Group Then
                    ' Every dealer policy is tested against the moved group, so the cost grows
                    ' with the size of the full dictionary.
                    For Each node As DealerCurrenciesPolicy In dealerCurrenciesPoliciesDicc.Values
                        If PolicyIsChild(node.PolicyId, o.PolicyId, dealerCurrenciesPoliciesDicc) Then loggedUserDealerCurrenciesPoliciesIds.Add(node.PolicyId)
                    Next
                Else
                    loggedUserDealerCurrenciesPoliciesIds.Add(o.PolicyId)
                End If
                o = Nothing
            End If
            ' The refreshed dealer policy list is requested after the logged user's ids are
            ' updated.
            mServer.RequestGetDealerCurrenciesPolicies(CallerForm)
        End If
        row.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same three cases for robo dealer policies. The dictionaries are robo-specific,
    ''' but the tree and filter box are on frmClientsPolicies, so that form's visibility decides
    ''' whether the robo tree is edited.
    ''' </summary>
    Public Sub TransferRoboPolicyReflection(affectedPolicyId As Int64, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        Dim row As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If permessionedRoboDealerPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedRoboDealerPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' Only ParentId is set; the node is moved below only when frmClientsPolicies is
            ' visible.
            permessionedRoboDealerPoliciesDicc(affectedPolicyId).ParentId = row.Data.NewParentId
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtRoboFilter.Text
                frmClientsPolicies.txtRoboFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewRobo.GetNodeByName(affectedPolicyId)
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewRobo.GetNodeByName(row.Data.NewParentId)
                If n IsNot Nothing Then
                    n.Remove()
                    If np IsNot Nothing Then
                        np.Nodes.Add(n)
                    End If
                End If
                frmClientsPolicies.txtRoboFilter.Text = cache
            End If
        ElseIf permessionedRoboDealerPoliciesDicc.ContainsKey(affectedPolicyId) And Not permessionedRoboDealerPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' Removes the robo policy from the permissioned dictionary before its node is removed
            ' from the robo tree.
            DeleteRoboDealerPolicyFromDictionary(affectedPolicyId, False)
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtRoboFilter.Text
                frmClientsPolicies.txtRoboFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewRobo.GetNodeByName(affectedPolicyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmClientsPolicies.txtRoboFilter.Text = cache
            End If
        ElseIf Not permessionedRoboDealerPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedRoboDealerPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            If roboDealerPoliciesDicc.ContainsKey(affectedPolicyId) Then
                Dim o As RoboDealerPolicy = roboDealerPoliciesDicc(affectedPolicyId)
                If o.PolicyTypeId = PolicyTypeEnum.Group Then
                    ' Child policies of the moved group are found through roboDealerPoliciesDicc,
                    ' the full dictionary, not the permissioned one.
                    For Each node As RoboDealerPolicy In roboDealerPoliciesDicc.Values
                        If PolicyIsChild(node.PolicyId, o.PolicyId, roboDealerPoliciesDicc) Then loggedUserRoboDealerPoliciesIds.Add(node.PolicyId)
                    Next
                Else
                    loggedUserRoboDealerPoliciesIds.Add(o.PolicyId)
                End If
                o = Nothing
            End If
            ' Runs whether or not the policy was in roboDealerPoliciesDicc.
            mServer.RequestGetRoboDealerPolicies(CallerForm)
        End If
        row.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same three cases for account copier policies. It uses the copier tree and filter
    ''' box on frmClientsPolicies, and the full list is held in AccountCopierPoliciesDicc.
    ''' </summary>
    Public Sub TransferCopierPolicyReflection(affectedPolicyId As Int64, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        Dim row As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If permessionedAccountCopierPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedAccountCopierPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            permessionedAccountCopierPoliciesDicc(affectedPolicyId).ParentId = row.Data.NewParentId
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtCopierFilter.Text
                frmClientsPolicies.txtCopierFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewCopier.GetNodeByName(affectedPolicyId)
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewCopier.GetNodeByName(row.Data.NewParentId)
                If n IsNot Nothing Then
                    n.Remove()
                    If np IsNot Nothing Then
                        ' The moved node is appended to the end of the new parent's child nodes.
                        np.Nodes.Add(n)
                    End If
                End If
                frmClientsPolicies.txtCopierFilter.Text = cache
            End If
        ElseIf permessionedAccountCopierPoliciesDicc.ContainsKey(affectedPolicyId) And Not permessionedAccountCopierPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' The permissioned copier entry is removed before the copier tree is checked.
            DeleteAccountCopierPolicyFromDictionary(affectedPolicyId, False)
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtCopierFilter.Text
                frmClientsPolicies.txtCopierFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewCopier.GetNodeByName(affectedPolicyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmClientsPolicies.txtCopierFilter.Text = cache
            End If
        ElseIf Not permessionedAccountCopierPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedAccountCopierPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            If AccountCopierPoliciesDicc.ContainsKey(affectedPolicyId) Then
                Dim o As AccountCopierPolicy = AccountCopierPoliciesDicc(affectedPolicyId)
                If o.PolicyTypeId = PolicyTypeEnum.Group Then
                    ' Each copier policy that PolicyIsChild places under the moved group is added
                    ' to loggedUserAccountCopierPoliciesIds.
                    For Each node As AccountCopierPolicy In AccountCopierPoliciesDicc.Values
                        If PolicyIsChild(node.PolicyId, o.PolicyId, AccountCopierPoliciesDicc) Then loggedUserAccountCopierPoliciesIds.Add(node.PolicyId)
                    Next
                Else
                    loggedUserAccountCopierPoliciesIds.Add(o.PolicyId)
                End If
                o = Nothing
            End If
            ' Re-requests the account copier policies, passing CallerForm along.
            mServer.RequestGetAccountCopierPolicies(CallerForm)
        End If
        row.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same three cases for agent commission policies. It uses the agent tree and
    ''' filter box on frmClientsPolicies, with the full list in AgentCommissionPoliciesDicc.
    ''' </summary>
    Public Sub TransferAgentPolicyReflection(affectedPolicyId As Int64, message As String, CallerForm As Form)
        If finalizingSystem Then Exit Sub
        Dim row As Row(Of TransferRef) = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        If permessionedAgentCommissionPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedAgentCommissionPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' If frmClientsPolicies is hidden, this ParentId change is the only local update.
            permessionedAgentCommissionPoliciesDicc(affectedPolicyId).ParentId = row.Data.NewParentId
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtAgentFilter.Text
                frmClientsPolicies.txtAgentFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewAgent.GetNodeByName(affectedPolicyId)
                Dim np As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewAgent.GetNodeByName(row.Data.NewParentId)
                If n IsNot Nothing Then
                    n.Remove()
                    If np IsNot Nothing Then
                        np.Nodes.Add(n)
                    End If
                End If
                frmClientsPolicies.txtAgentFilter.Text = cache
            End If
        ElseIf permessionedAgentCommissionPoliciesDicc.ContainsKey(affectedPolicyId) And Not permessionedAgentCommissionPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            ' Deletes the agent policy from the permissioned dictionary, then removes its node if
            ' the form is shown.
            DeleteAgentCommissionPolicyFromDictionary(affectedPolicyId, False)
            If frmClientsPolicies.Visible Then
                Dim cache As String = frmClientsPolicies.txtAgentFilter.Text
                frmClientsPolicies.txtAgentFilter.Text = String.Empty
                Dim n As Telerik.WinControls.UI.RadTreeNode = frmClientsPolicies.TreeViewAgent.GetNodeByName(affectedPolicyId)
                If n IsNot Nothing Then
                    n.Remove()
                End If
                frmClientsPolicies.txtAgentFilter.Text = cache
            End If
        ElseIf Not permessionedAgentCommissionPoliciesDicc.ContainsKey(affectedPolicyId) And permessionedAgentCommissionPoliciesDicc.ContainsKey(row.Data.NewParentId) Then
            If AgentCommissionPoliciesDicc.ContainsKey(affectedPolicyId) Then
                Dim o As AgentCommissionPolicy = AgentCommissionPoliciesDicc(affectedPolicyId)
                If o.PolicyTypeId = PolicyTypeEnum.Group Then
                    ' Any agent policy that PolicyIsChild places under the moved group gains an
                    ' entry in loggedUserAgentCommissionPoliciesIds.
                    For Each node As AgentCommissionPolicy In AgentCommissionPoliciesDicc.Values
                        If PolicyIsChild(node.PolicyId, o.PolicyId, AgentCommissionPoliciesDicc) Then loggedUserAgentCommissionPoliciesIds.Add(node.PolicyId)
                    Next
                Else
                    loggedUserAgentCommissionPoliciesIds.Add(o.PolicyId)
                End If
                o = Nothing
            End If
            ' Asks the server for the agent commission policies after the ids are recorded.
            mServer.RequestGetAgentCommissionPolicies(CallerForm)
        End If
        row.Dispose()
    End Sub

    ''' <summary>
    ''' Shows an announcement only to the user it is addressed to. For any affectedUserId other than
    ''' loggedUserID, the handler returns before the message is decoded.
    ''' </summary>
    Public Sub AnnounceNoteReflection(affectedUserId As Int64, message As String)
        If finalizingSystem Then Exit Sub
        If Not (affectedUserId = loggedUserID) Then Exit Sub
        Dim row As Row(Of AnnounceNoteForm) = _LannoVia.ExctractReflection(Of Row(Of AnnounceNoteForm))(message)
        ' The note body and subject are passed to ShowPopupMessage in that order.
        ShowPopupMessage(row.Data.NoteBody, row.Data.NoteSubject, True)
        row.Dispose()
    End Sub
    ''' <summary>
    ''' Records a position opened by hand for a user this client tracks. Users missing from
    ''' usersDictionary are ignored, with nothing logged. For a tracked user the open summary is
    ''' always updated. The selected user's positions and history change only when that user is the
    ''' one affected.
    ''' </summary>
    Public Sub ManualOpenPositionReflection(affectedUserId As Int64, message As String)
        If finalizingSystem Then Exit Sub
        If Not usersDictionary.ContainsKey(affectedUserId) Then Exit Sub
        ' The raw message is logged before decoding, so it is already in the log if decoding
        ' throws.
        AddLog("ManualNewPosition Reflection: " & vbNewLine & message, LogType_Enum._Info, Nothing)
        Dim row As Row(Of NewMarketRef) = _LannoVia.ExctractReflection(Of Row(Of NewMarketRef))(message)
        ' Passes the user id through Val then CLng, the currency id as text, and
        ' TrxLogAction_Enum._New, along with the type, amount and price from the decoded row.
        mServer.AddUpdateOpenSummaryRecord(CLng(Val(affectedUserId)), row.Data.PosType, CStr(row.Data.PosCurrencyId), row.Data.PosAmount, row.Data.PosPrice, TrxLogAction_Enum._New, False)
        ' vSelectedUser is changed only when it is the affected user. For any other user, the
        ' summary update above is the only change.
        If vSelectedUser.UserId = affectedUserId Then
            vSelectedUser.AddOpenPosition(row.Data)
            ' A history record is added only when the selected user's LatestHistoryToDate is
            ' Date.MaxValue. Otherwise the loaded history is left as it is.
            If vSelectedUser.LatestHistoryToDate = Date.MaxValue Then
                Dim historyRecord As New History
                historyRecord.Amount = row.Data.PosAmount
                historyRecord.Comment = row.Data.PosComment
                historyRecord.Commission = row.Data.OpenCommission
                historyRecord.CurrencyId = row.Data.PosCurrencyId
                ' The position date is converted with CDate, and the record id is taken from the
                ' ticket id.
                historyRecord.DateTime = CDate(row.Data.PosDate)
                historyRecord.HistoryType = History_Enum.Open
                historyRecord.id = row.Data.TicketId
                historyRecord.OpenPrice = row.Data.PosPrice
                ' The history type is stored as the text form of PosType, while the summary call
                ' above received PosType itself.
                historyRecord.Type = row.Data.PosType.ToString
                historyRecord.UserCurrencyBidPrice = row.Data.UserCurrencyBidPrice
                ' The record is added only after all of its fields are filled from the decoded
                ' row.
                vSelectedUser.AddHistory(historyRecord)
            End If
        End If
        ' The row is disposed on every path that decoded it, whether or not the selected user
        ' matched.
        row.Dispose()
    End Sub
End Module
