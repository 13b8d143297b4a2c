' Applies server reflection messages about user edits, deletions, logins, disconnections,
' transfers and newly created policies to the client's in-memory caches and the navigator accounts
' tree. Each handler deserializes its message with _LannoVia.ExctractReflection into a Row
' wrapper, updates usersDictionary, liveUsersDictionary or a per-type policy id list, and disposes
' the row before leaving. The user and session handlers return early while finalizingSystem is
' set, and most also return when the affected user is not in usersDictionary, so messages about
' users outside the loaded tree change nothing. When the affected user is the logged-in user or
' the currently selected user, further steps refresh login globals and UI parts, reconnect, or
' request fresh data from the server.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Linq
Imports CyteTro.General
Imports Telerik.WinControls.UI
Imports System.Net.Mail
Imports System.Net.Mime
Partial Module mReflections

#Region "User, Policy Manipulation"
    ''' <summary>
    ''' Merges a partial user update into the cached user, then pushes it to the tree, the
    ''' logged-user globals, the selected-user view and, when commission levels changed, the summary
    ''' screens.
    ''' </summary>
    Public Sub UpdateClientOfficeReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal callerForm As Form)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return

        ' The four percentage levels are read before the merge below overwrites them, so the check
        ' near the end can tell whether this message changed any of them. For example, if
        ' PercentageLevel2 was 5 and the message carries 7, level2 keeps 5 and both summaries are
        ' re-requested.
        Dim level1 As Decimal = usersDictionary(affectedUserId).PercentageLevel1
        Dim level2 As Decimal = usersDictionary(affectedUserId).PercentageLevel2
        Dim level3 As Decimal = usersDictionary(affectedUserId).PercentageLevel3
        Dim level4 As Decimal = usersDictionary(affectedUserId).PercentageLevel4

        'USER INFO REFLECTION
        Dim userRow As Row(Of UpdateUserRef)
        ' Every field below follows one rule: Nothing in the message means unchanged, so a message
        ' may carry only the fields that changed and the cached values of the others are kept.
        userRow = _LannoVia.ExctractReflection(Of Row(Of UpdateUserRef))(message)

        'Check end updated criterias
        If userRow.Data.CurrencyPolicyId IsNot Nothing Then usersDictionary(affectedUserId).CurrenciesPolicyId = userRow.Data.CurrencyPolicyId

        If userRow.Data.RoboDealerPolicyId IsNot Nothing Then usersDictionary(affectedUserId).RoboDealerPolicyId = userRow.Data.RoboDealerPolicyId

        ' The message's AccountMirroringPolicyId is stored in the cached user's
        ' AccountCopierPolicyId; the two names refer to the same value here.
        If userRow.Data.AccountMirroringPolicyId IsNot Nothing Then usersDictionary(affectedUserId).AccountCopierPolicyId = userRow.Data.AccountMirroringPolicyId

        If userRow.Data.UserAgentCommissionPolicyAccountDTOS IsNot Nothing Then usersDictionary(affectedUserId).UserAgentCommissionPolicyAccountDTOS = userRow.Data.UserAgentCommissionPolicyAccountDTOS


        If userRow.Data.FirstName IsNot Nothing Then usersDictionary(affectedUserId).FirstName = userRow.Data.FirstName

        If userRow.Data.ScriptSign IsNot Nothing Then usersDictionary(affectedUserId).ScriptSign = userRow.Data.ScriptSign

        If userRow.Data.AccountPrefix IsNot Nothing Then usersDictionary(affectedUserId).AccountPrefix = userRow.Data.AccountPrefix

        If userRow.Data.GenericPolicyId IsNot Nothing Then usersDictionary(affectedUserId).GenericPolicyId = userRow.Data.GenericPolicyId

        If userRow.Data.LastName IsNot Nothing Then usersDictionary(affectedUserId).LastName = userRow.Data.LastName

        If userRow.Data.Username IsNot Nothing Then usersDictionary(affectedUserId).UserName = userRow.Data.Username

        If userRow.Data.PercentageLevel1 IsNot Nothing Then usersDictionary(affectedUserId).PercentageLevel1 = userRow.Data.PercentageLevel1

        If userRow.Data.PercentageLevel2 IsNot Nothing Then usersDictionary(affectedUserId).PercentageLevel2 = userRow.Data.PercentageLevel2

        If userRow.Data.PercentageLevel3 IsNot Nothing Then usersDictionary(affectedUserId).PercentageLevel3 = userRow.Data.PercentageLevel3

        If userRow.Data.PercentageLevel4 IsNot Nothing Then usersDictionary(affectedUserId).PercentageLevel4 = userRow.Data.PercentageLevel4

        If userRow.Data.CreditLoanPercentage IsNot Nothing Then usersDictionary(affectedUserId).CreditLoanPercentage = userRow.Data.CreditLoanPercentage

        If userRow.Data.WhiteLabel IsNot Nothing Then usersDictionary(affectedUserId).WhiteLabel = userRow.Data.WhiteLabel

        If userRow.Data.Demo IsNot Nothing Then usersDictionary(affectedUserId).Demo = userRow.Data.Demo

        If userRow.Data.Locked IsNot Nothing Then usersDictionary(affectedUserId).Locked = userRow.Data.Locked

        If userRow.Data.EnableCashDelivery IsNot Nothing Then usersDictionary(affectedUserId).EnableCashDelivery = userRow.Data.EnableCashDelivery

        If userRow.Data.UserCurrencyId IsNot Nothing Then usersDictionary(affectedUserId).UserCurrencyId = userRow.Data.UserCurrencyId

        If userRow.Data.TradingType IsNot Nothing Then usersDictionary(affectedUserId).TradingType = userRow.Data.TradingType

        If userRow.Data.MaxUser IsNot Nothing Then usersDictionary(affectedUserId).MaxUser = userRow.Data.MaxUser

        If userRow.Data.BlockFrequentTradesSeconds IsNot Nothing Then usersDictionary(affectedUserId).BlockFrequentTradesSeconds = userRow.Data.BlockFrequentTradesSeconds

        'UPDATE FILTERED USERS TREE
        frmNavigator.TreeViewAccounts.BeginUpdate()
        ' The node refresh runs between BeginUpdate and EndUpdate so the tree is redrawn once
        ' after the change rather than during it.
        frmNavigator.UpdateUserNodeInUsersTree(usersDictionary(affectedUserId))
        frmNavigator.TreeViewAccounts.EndUpdate()
        ' Only when the edited user is the logged-in user are the loggedUser globals brought in
        ' line with the cache, each one still only when the message carries that field.
        If userRow.Data.Id = loggedUserID Then
            'Update logged user names
            If userRow.Data.FirstName IsNot Nothing Then loggedUserFirstName = userRow.Data.FirstName
            If userRow.Data.LastName IsNot Nothing Then loggedUserLastName = userRow.Data.LastName
            If userRow.Data.Username IsNot Nothing Then loggedUserUsername = userRow.Data.Username
            If userRow.Data.UserCurrencyId IsNot Nothing Then loggedUserCurrencyId = userRow.Data.UserCurrencyId
            If userRow.Data.EnableCashDelivery IsNot Nothing Then
                loggedUserEnableCashDelivery = userRow.Data.EnableCashDelivery
                ' The UI helper is called after the global has been assigned, so it works with the
                ' new value.
                ManageLoggedUserCashDeliveryUI()
            End If
            If userRow.Data.CreditLoanPercentage IsNot Nothing Then
                loggedUserCreditLoanPercentage = userRow.Data.CreditLoanPercentage
                ManageLoggedUserCreditLoanUI()
            End If
            ' Window title text is rebuilt after any name or username change to the logged user.
            SetMDIText()

            'Update user type policy if required and policy is new
            If loggedUserGeneicPolicyId <> userRow.Data.GenericPolicyId Then
                ' A cached generic policy is applied directly only if its GmtOffset is filled; an
                ' entry missing from clientGenericPoliciesDicc, or one whose GmtOffset is Nothing,
                ' is requested from the server as a client-type policy instead.
                If clientGenericPoliciesDicc.ContainsKey(userRow.Data.GenericPolicyId) AndAlso
                   clientGenericPoliciesDicc(userRow.Data.GenericPolicyId).GmtOffset IsNot Nothing Then
                    FillloggedClientGenericPolicy(clientGenericPoliciesDicc(userRow.Data.GenericPolicyId))
                Else
                    RequestGetGenericPolicyDetails(userRow.Data.GenericPolicyId, General.UsersTypes_Enum.Client, 0, False, callerForm)
                End If
            End If
        End If

        'Update Selected User form
        If vSelectedUser IsNot Nothing Then
            ' The selected-user view is touched only when the message concerns the user currently
            ' shown in it.
            If userRow.Data.Id = vSelectedUser.UserId Then
                If userRow.Data.ScriptSign IsNot Nothing Then
                    vSelectedUser.ScriptSign = userRow.Data.ScriptSign
                    ' The bar's script sign is refreshed only after vSelectedUser holds the new
                    ' value.
                    RefreshFSBarScriptSign()
                End If
                If userRow.Data.TradingType IsNot Nothing Then vSelectedUser.TradingType = userRow.Data.TradingType
                ' A change of currency or generic policy invalidates the loaded policy objects, so
                ' the user is selected again to reload them; a change of trading type alone is
                ' just copied in place.
                If (vSelectedUser.CurrencyPolicy IsNot Nothing AndAlso userRow.Data.CurrencyPolicyId <> vSelectedUser.CurrencyPolicy.PolicyId) OrElse
                   (vSelectedUser.GenericPolicy IsNot Nothing AndAlso userRow.Data.GenericPolicyId <> vSelectedUser.GenericPolicy.PolicyId) Then

                    SelectUser(vSelectedUser.UserId, False, False, callerForm)
                End If

            End If
        End If

        ' Compares the levels saved before the merge with the message's values; any difference
        ' means stored summaries may show outdated commission figures.
        If level1 <> userRow.Data.PercentageLevel1 OrElse
           level2 <> userRow.Data.PercentageLevel2 OrElse
           level3 <> userRow.Data.PercentageLevel3 OrElse
           level4 <> userRow.Data.PercentageLevel4 Then

            'Update Closed Summary
            If usersDictionary.ContainsKey(LastRequestedClosedSummaryUserId) Then
                ' The closed summary is re-requested only for the user it was last requested for,
                ' only if that user is still loaded, and only if the dealer policy allows the
                ' settled screen.
                If loggedDealerGenericPolicy IsNot Nothing Then
                    If loggedDealerGenericPolicy.CanSeeSettledScreen Then
                        ' The stored period is turned back into a local start time, and
                        ' Date.MaxValue leaves the range open at the end.
                        RequestGetClosedSummary(LastRequestedClosedSummaryUserId, SpecificPeriodInLocalTime(LastRequestedClosedSummaryPeriod), Date.MaxValue, LastRequestedClosedSummaryPeriod, callerForm)
                    End If
                End If
            End If
            'Update Opened Summary
            If usersDictionary.ContainsKey(LastRequestedOpenedSummaryUserId) Then
                If loggedDealerGenericPolicy IsNot Nothing Then
                    ' The opened summary has the same conditions, checked against the
                    ' floating-screen permission.
                    If loggedDealerGenericPolicy.CanSeeFloatingScreen Then
                        RequestGetOpenedSummary(LastRequestedOpenedSummaryUserId, callerForm)
                    End If
                End If
            End If
        End If
        ' The row is disposed on every path that reaches the end; the early returns above happen
        ' before any row exists.
        userRow.Dispose()
    End Sub
    ''' <summary>
    ''' Removes a deleted client from the users cache first, then its node from the navigator tree.
    ''' </summary>
    Public Sub DeleteClientOfficeReflection(ByVal affectedUserId As Long)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return
        'DELETE USER
        DeleteUserFromDictionary(affectedUserId)
        'Update users  tree
        frmNavigator.DeleteUserNodeFromUsersTree(affectedUserId)
    End Sub

    ''' <summary>
    ''' Same two steps as the client deletion, for a dealer department user.
    ''' </summary>
    Public Sub DeleteDealerDepartmentReflection(ByVal affectedUserId As Long)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return

        'DELETE USER
        DeleteUserFromDictionary(affectedUserId)
        'Update users  tree
        frmNavigator.DeleteUserNodeFromUsersTree(affectedUserId)
    End Sub
#End Region

#Region "Login-Logout"
    ''' <summary>
    ''' Records a new live session for a loaded user, or ends this client's connection if the login
    ''' belongs to the logged user without multi-session rights.
    ''' </summary>
    Public Sub UserLoginReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal callerForm As Form)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return

        'Handle Logged User Log IN
        If affectedUserId = loggedUserID And Not loggedUserIsMultiSession Then
            ' Another login by the same user without multi-session means this session is no longer
            ' valid: the interface is switched to disconnected with the session-expired text and
            ' the message is not parsed.
            SetConnectionInterface(False, My.Resources.GeneralStrings.SessionHasExpired)
            Return
        End If

        Dim userRow As Row(Of LiveUser)
        userRow = _LannoVia.ExctractReflection(Of Row(Of LiveUser))(message)
        ' Live sessions are keyed by RedisKey, so one user may hold several entries; a key already
        ' present is updated in place rather than added again.
        If Not liveUsersDictionary.ContainsKey(userRow.Data.RedisKey) Then
            AddLiveUserToDictionary(userRow.Data, callerForm)
        Else
            liveUsersDictionary(userRow.Data.RedisKey).UserId = userRow.Data.UserId
            liveUsersDictionary(userRow.Data.RedisKey).IpAddress = userRow.Data.IpAddress
            liveUsersDictionary(userRow.Data.RedisKey).LoginTime = userRow.Data.LoginTime
            liveUsersDictionary(userRow.Data.RedisKey).DeviceType = userRow.Data.DeviceType
        End If
        userRow.Dispose()
    End Sub
    ''' <summary>
    ''' Removes the live session named by the message's RedisKey, if it is still listed; unknown
    ''' keys are ignored.
    ''' </summary>
    Public Sub UserLogoutReflection(ByVal affectedUserId As Long, ByVal message As String)
        If finalizingSystem Then Return
        ' usersDictionary may be Nothing when a logout arrives; returning here avoids calling
        ' ContainsKey on it.
        If usersDictionary Is Nothing Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return

        Dim userRow As Row(Of UserLogoutRef)
        userRow = _LannoVia.ExctractReflection(Of Row(Of UserLogoutRef))(message)
        If liveUsersDictionary.ContainsKey(userRow.Data.RedisKey) Then DeleteLiveUserFromDictionary(liveUsersDictionary(userRow.Data.RedisKey))
        userRow.Dispose()
    End Sub

    ''' <summary>
    ''' Handles a forced disconnect of a dealer department user, either ending this client's own
    ''' session or removing the live sessions of the affected user's subtree.
    ''' </summary>
    Public Sub DisconnectDealerDepartmentReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal CallerForm As Form)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return


        Dim userRow As Row(Of UserLogoutRef)
        userRow = _LannoVia.ExctractReflection(Of Row(Of UserLogoutRef))(message)

        'Handle logged user session expired 1)Same User multisession 2)different users multiSession
        If affectedUserId = loggedUserID And (userRow.Data Is Nothing OrElse userRow.Data.RedisKey Is Nothing OrElse userRow.Data.RedisKey = loggedUserRedisKey) Then
            ' The logged user's own session counts as disconnected when the message has no session
            ' key or the key equals loggedUserRedisKey; a different key means another session of
            ' the same user and falls through. An automatic relogin happens only if it is enabled,
            ' the user is SuperRootUserID or the relogin option is shown, and both stored
            ' credentials are set; otherwise the disconnection form is shown.
            If systemSettings IsNot Nothing AndAlso (systemSettings.ReloginWhenSessionExpired) AndAlso
               (affectedUserId = SuperRootUserID OrElse systemSettings.ShowReloginOption) AndAlso
               systemSettings.un <> "" AndAlso systemSettings.pw <> "" Then
                SetConnectionInterface(False, My.Resources.GeneralStrings.SessionHasExpired)
                ' The interface is put into the disconnected state before reconnecting with the
                ' decrypted stored credentials.
                RequestConnectSystem(CallerForm, decryptString(systemSettings.un), decryptString(systemSettings.pw))
            Else
                frmSessionDisconnected.ShowForm(frmMDI)
            End If
            ' The row is disposed here because this path returns before the common dispose at the
            ' end.
            userRow.Dispose()
            Return
        End If

        'Delete children and self
        Dim disconnectedUsers = liveUsersDictionary.Values.Where(Function(x) UserIsChild(x.UserId, affectedUserId)).ToDictionary(Function(x) x.RedisKey)

        ' The matching sessions are first copied into their own dictionary, so deleting from
        ' liveUsersDictionary does not change the collection being looped over.
        For Each DICUSER As LiveUser In disconnectedUsers.Values
            ' Each removal receives the LiveUser object itself, taken from the snapshot and not
            ' from liveUsersDictionary.
            DeleteLiveUserFromDictionary(DICUSER)
        Next

        userRow.Dispose()

    End Sub
    ''' <summary>
    ''' Client office counterpart of the dealer department disconnect, with the same session-key
    ''' test, relogin conditions and subtree session removal.
    ''' </summary>
    Public Sub DisconnectClientOfficeReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal CallerForm As Form)
        If finalizingSystem Then Return
        If Not usersDictionary.ContainsKey(affectedUserId) Then Return


        Dim userRow As Row(Of UserLogoutRef)
        userRow = _LannoVia.ExctractReflection(Of Row(Of UserLogoutRef))(message)

        'Handle logged user session expired 1)Same User multisession 2)different users multiSession
        If affectedUserId = loggedUserID And (userRow.Data Is Nothing OrElse userRow.Data.RedisKey Is Nothing OrElse userRow.Data.RedisKey = loggedUserRedisKey) Then
            If systemSettings IsNot Nothing AndAlso (systemSettings.ReloginWhenSessionExpired) AndAlso
               (affectedUserId = SuperRootUserID OrElse systemSettings.ShowReloginOption) AndAlso
               systemSettings.un <> "" AndAlso systemSettings.pw <> "" Then
                SetConnectionInterface(False, My.Resources.GeneralStrings.SessionHasExpired)
                RequestConnectSystem(CallerForm, decryptString(systemSettings.un), decryptString(systemSettings.pw))
            Else
                frmSessionDisconnected.ShowForm(frmMDI)
            End If
            userRow.Dispose()
            Return
        End If


        ' ToDictionary keyed by RedisKey takes a snapshot before anything is deleted; two sessions
        ' with the same RedisKey would make it throw.
        Dim disconnectedUsers = liveUsersDictionary.Values.Where(Function(x) UserIsChild(x.UserId, affectedUserId)).ToDictionary(Function(x) x.RedisKey)

        For Each DICUSER As LiveUser In disconnectedUsers.Values
            DeleteLiveUserFromDictionary(DICUSER)
        Next

        userRow.Dispose()
    End Sub
#End Region

#Region "New Policies Assigments"
    ''' <summary>
    ''' Moves a user under a new parent and handles three cases: both users loaded, so the node
    ''' moves; the parent is outside this tree, so the user and its sessions are dropped; or only
    ''' the parent is loaded, so users and policies are requested again.
    ''' </summary>
    Public Sub TransferUserReflection(ByVal affectedUserId As Long, ByVal message As String, ByVal CallerForm As Form)
        If finalizingSystem Then Return
        Dim userRow As Row(Of TransferRef)
        userRow = _LannoVia.ExctractReflection(Of Row(Of TransferRef))(message)
        ' Both users are known: the cached ParentId and the tree node are changed directly. When
        ' neither is known, none of the branches runs.
        If usersDictionary.ContainsKey(affectedUserId) And usersDictionary.ContainsKey(userRow.Data.newParentId) Then


            ' The account filter text is saved and cleared while the node moves, then restored
            ' with the caret at its end.
            Dim CurrentText As String = frmNavigator.txtSelectAccount.Text
            frmNavigator.txtSelectAccount.Text = String.Empty

            usersDictionary(affectedUserId).ParentId = userRow.Data.newParentId

            Dim NodeTargetUSER As RadTreeNode = frmNavigator.TreeViewAccounts.GetNodeByName(affectedUserId)
            Dim NodeNewParent As RadTreeNode = frmNavigator.TreeViewAccounts.GetNodeByName(userRow.Data.newParentId)

            If NodeTargetUSER IsNot Nothing Then
                ' The node is detached and re-added under the new parent; if the new parent has no
                ' node in the tree, the moved node stays detached.
                NodeTargetUSER.Remove()
                If NodeNewParent IsNot Nothing Then NodeNewParent.Nodes.Add(NodeTargetUSER)
            End If

            frmNavigator.txtSelectAccount.Text = CurrentText
            If frmNavigator.txtSelectAccount.Text.Length > 0 Then frmNavigator.txtSelectAccount.SelectionStart = frmNavigator.txtSelectAccount.Text.Length


        ElseIf usersDictionary.ContainsKey(affectedUserId) And Not usersDictionary.ContainsKey(userRow.Data.newParentId) Then
            ' Only non-client logged users act on a transfer out of this tree; a client viewing it
            ' does nothing in this case.
            If loggedUserTypeID <> General.UsersTypes_Enum.Client Then
                'dealer user is transferred to foreign office
                Dim CurrentText As String = frmNavigator.txtSelectAccount.Text
                frmNavigator.txtSelectAccount.Text = String.Empty
                ' The user is dropped from the cache and its node removed, and then the live
                ' sessions of its subtree are removed as in the disconnect handlers.
                DeleteUserFromDictionary(affectedUserId)

                Dim NodeTargetUSER As RadTreeNode = frmNavigator.TreeViewAccounts.GetNodeByName(affectedUserId)
                If NodeTargetUSER IsNot Nothing Then
                    NodeTargetUSER.Remove()
                End If

                'Remove users of this dealer tree
                Dim disconnectedUsers = liveUsersDictionary.Values.Where(Function(x) UserIsChild(x.UserId, affectedUserId)).ToDictionary(Function(x) x.RedisKey)
                For Each DICUSER As LiveUser In disconnectedUsers.Values
                    DeleteLiveUserFromDictionary(DICUSER)
                Next


                frmNavigator.txtSelectAccount.Text = CurrentText
                If frmNavigator.txtSelectAccount.Text.Length > 0 Then frmNavigator.txtSelectAccount.SelectionStart = frmNavigator.txtSelectAccount.Text.Length

            End If
        ElseIf Not usersDictionary.ContainsKey(affectedUserId) And usersDictionary.ContainsKey(userRow.Data.newParentId) Then
            'foreign user is transferred to this office
            RequestGetUsersAndPolicies(CallerForm, True)
        End If
        ' The row is disposed after all three branches, including when none of them matched.
        userRow.Dispose()
    End Sub
#End Region
#Region "New Policies Assigments"
    ''' <summary>
    ''' Adds a newly created client currencies policy id to the logged user's list when its creator
    ''' is a loaded user, where a CreatedBy of 0 never qualifies, or when its parent policy is
    ''' already a permissioned one. For example, CreatedBy 0 and a ParentId present in
    ''' permessionedClientCurrenciesPoliciesDicc still add the id.
    ''' </summary>
    Public Sub NewClientCurrenciesPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        Dim policyRow As Row(Of NewPolicyRef)
        policyRow = _LannoVia.ExctractReflection(Of Row(Of NewPolicyRef))(message)
        If (policyRow.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(policyRow.Data.CreatedBy)) Or
            (permessionedClientCurrenciesPoliciesDicc IsNot Nothing AndAlso permessionedClientCurrenciesPoliciesDicc.ContainsKey(policyRow.Data.ParentId)) Then
            ' Neither this handler nor the other new-policy handlers check finalizingSystem or
            ' whether the id is already in the list before adding it.
            loggedUserClientCurrenciesPoliciesIds.Add(affectedPolicyId)
        End If
        policyRow.Dispose()
    End Sub

    ''' <summary>
    ''' Same rule as the currencies handler, checked against the permissioned robo-dealer policies
    ''' and adding to the robo-dealer id list.
    ''' </summary>
    Public Sub NewRoboDealerPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        Dim policyRow As Row(Of NewPolicyRef)
        policyRow = _LannoVia.ExctractReflection(Of Row(Of NewPolicyRef))(message)
        If (policyRow.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(policyRow.Data.CreatedBy)) Or
           (permessionedRoboDealerPoliciesDicc IsNot Nothing AndAlso permessionedRoboDealerPoliciesDicc.ContainsKey(policyRow.Data.ParentId)) Then
            loggedUserRoboDealerPoliciesIds.Add(affectedPolicyId)
        End If
        policyRow.Dispose()
    End Sub
    ''' <summary>
    ''' Same rule again, using the permissioned account copier policies and their id list.
    ''' </summary>
    Public Sub NewAccountCopierPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        Dim policyRow As Row(Of NewPolicyRef)
        policyRow = _LannoVia.ExctractReflection(Of Row(Of NewPolicyRef))(message)
        If (policyRow.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(policyRow.Data.CreatedBy)) Or
                (permessionedAccountCopierPoliciesDicc IsNot Nothing AndAlso permessionedAccountCopierPoliciesDicc.ContainsKey(policyRow.Data.ParentId)) Then
            loggedUserAccountCopierPoliciesIds.Add(affectedPolicyId)
        End If
        policyRow.Dispose()
    End Sub
    ''' <summary>
    ''' Same rule for agent commission policies; each of the four handlers touches only its own
    ''' permission dictionary and id list.
    ''' </summary>
    Public Sub NewAgentCommissionPolicyReflection(ByVal affectedPolicyId As Long, ByVal message As String)
        Dim policyRow As Row(Of NewPolicyRef)
        policyRow = _LannoVia.ExctractReflection(Of Row(Of NewPolicyRef))(message)
        If (policyRow.Data.CreatedBy <> 0 AndAlso usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(policyRow.Data.CreatedBy)) Or
                (permessionedAgentCommissionPoliciesDicc IsNot Nothing AndAlso permessionedAgentCommissionPoliciesDicc.ContainsKey(policyRow.Data.ParentId)) Then
            loggedUserAgentCommissionPoliciesIds.Add(affectedPolicyId)
        End If
        policyRow.Dispose()
    End Sub

#End Region

End Module
