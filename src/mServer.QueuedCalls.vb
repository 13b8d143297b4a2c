' Each nested class holds the arguments for one server operation in public fields, plus the form
' that started it, and its Run method passes those fields to the matching Call routine in mServer.
' Most Run methods start that routine without awaiting it. The Async ones await each step, so
' later steps begin only after earlier ones finish. GetUsersAndPoliciesCall loads users and
' currencies first, then issues further policy requests according to the logged-in user's type.
' GetStatementForAllUsersInsideCall writes StatementUserId and StatementCount into mGeneral before
' it awaits one history call per client, and it closes frmSpecificPeriod when there is nothing to
' produce or the user declines.
Imports System.Data.SqlClient
Imports CyteTro.Enums
Imports Newtonsoft.Json
Imports CyteTro.Models.Requests.Clients
Imports CyteTro.Models.Responses.Clients
Imports CyteTro.Models.Requests.Client
Imports CyteTro.Models.Requests.Client.Connectivity
Imports CyteTro.Models.Responses.Client
Imports CyteTro.Models.Requests.Clients.Reports
Imports CyteTro.Models.Responses.Documents
Imports CyteTro.Models.Requests.Reports.UserReports
Imports CyteTro.Models.Responses.Reports.UserReports
Imports CyteTro.Models.Responses.Reports.TradeFlow
Imports CyteTro.Models.Requests.Reports.TradeFlow
Imports CyteTro.Models.Responses.Reports
Imports CyteTro.Models.Requests.Reports.OldestLiveClients
Imports CyteTro.Models.Responses.Reports.OldestLiveCients
Imports CyteTro.Models.Requests.Reports.TotalNetDeposits
Imports CyteTro.Models.Responses.Reports.TotalNetDeposits
Imports CyteTro.Models.Requests.Reports
Imports CyteTro.Models.Responses
Imports CyteTro.Models.Requests
Partial Module mServer
    Partial Friend NotInheritable Class DeleteCashRequestCall
        ''' <summary>
        ''' The creator sets these fields before calling Run. Run does not await
        ''' CallDeleteCashRequestAsync, so it returns before the delete completes; the next two
        ''' delete classes behave the same way.
        ''' </summary>
        Public Model As DeleteCashRequestModel
        Public CallerForm As Form
        Friend Sub Run()
            CallDeleteCashRequestAsync(Model, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class DeleteCreditLoanCall
        Public Model As DeleteCreditLoanModel
        Public CallerForm As Form
        Friend Sub Run()
            CallDeleteCreditLoanAsync(Model, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class DeleteFrequentPriceAlertCall
        Public Model As DeleteFrequentPriceAlertModel
        Public CallerForm As Form
        Friend Sub Run()
            CallDeleteFrequentPriceAlertAsync(Model, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetClientGenericPoliciesCall
        ''' <summary>
        ''' WithDetails is forwarded unchanged; GetUsersAndPoliciesCall passes True or False here
        ''' depending on the logged-in user's type.
        ''' </summary>
        Public WithDetails As Boolean
        Public CallerForm As Form
        Friend Sub Run()
            CallGetClientGenericPolicies(WithDetails, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetCurrenciesCall
        Public CallerForm As Form
        ''' <summary>
        ''' Run is an Async Sub, so code that calls Run cannot wait for the currency load to finish.
        ''' </summary>
        Friend Async Sub Run()
            Await CallGetCurrencies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetDealerGenericPoliciesCall
        Public WithDetails As Boolean
        Public CallerForm As Form
        Friend Sub Run()
            CallGetDealerGenericPolicies(WithDetails, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetDealerCurrenciesPoliciesCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetDealerCurrenciesPolicies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetClientCurrenciesPoliciesCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetClientCurrenciesPolicies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetRoboDealerPoliciesCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetRoboDealerPolicies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetAccountCopierPoliciesCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetAccountCopierPolicies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetAgentCommissionPoliciesCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetAgentCommissionPolicies(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetCurrenciesPolicyDetailsCall
        Public UserType As General.UsersTypes_Enum
        Public PolicyId As Long
        Public SelectedUserId As Long
        Public CallerForm As Form
        Friend Sub Run()
            ' Only Client and Dealer dispatch a request; for any other UserType, Run does nothing.
            If UserType = General.UsersTypes_Enum.Client Then

                CallGetClientCurrenciesPolicyDetails(PolicyId, SelectedUserId, CallerForm)
            ElseIf UserType = General.UsersTypes_Enum.Dealer Then
                CallGetDealerCurrenciesPolicyDetails(PolicyId, SelectedUserId, CallerForm)
            End If
        End Sub
    End Class
    Friend NotInheritable Class GetRoboDealerPolicyDetailsCall
        Public PolicyId As Long
        Public CallerForm As Form
        Friend Sub Run()
            CallGetRoboDealerPolicyDetails(PolicyId, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetAccountCopierPolicyDetailsCall
        Public PolicyId As Long
        Public CallerForm As Form
        Friend Sub Run()
            CallGetAccountCopierPolicyDetails(PolicyId, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetAgentCommissionPolicyDetailsCall
        Public PolicyId As Long
        Public CallerForm As Form
        Friend Sub Run()
            CallGetAgentCommissionPolicyDetails(PolicyId, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetGenericPolicyDetailsCall
        Public UserType As General.UsersTypes_Enum
        Public PolicyId As Long
        Public SelectedUserId As Long
        Public IsInitializingCall As Boolean
        Public CallerForm As Form
        Friend Sub Run()
            ' This has the same Client/Dealer split as the currencies-policy details, and any
            ' other type is ignored; IsInitializingCall is passed through to either routine.
            If UserType = General.UsersTypes_Enum.Client Then

                CallGetClientGenericPolicyDetails(PolicyId, SelectedUserId, IsInitializingCall, CallerForm)
            ElseIf UserType = General.UsersTypes_Enum.Dealer Then
                CallGetDealerGenericPolicyDetails(PolicyId, SelectedUserId, IsInitializingCall, CallerForm)
            End If
        End Sub
    End Class
    Friend NotInheritable Class GetLiveUsersCall
        Public CallerForm As Form
        Friend Sub Run()
            CallGetLiveUsers(CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetUserByIDCall
        Public UserID As String
        Public CallerForm As Form
        Public CurrentNode As Telerik.WinControls.UI.RadTreeNode
        Friend Sub Run()
            ' UserID is held as text and converted with CLng, so a value that is not numeric
            ' throws before any request is made.
            CallGetUserByID(CLng(UserID), CallerForm, CurrentNode)
        End Sub
    End Class
    Friend NotInheritable Class GetProfileInfoCall
        Public IsForcePwProcess As Boolean
        Public CallerForm As Form
        Friend Sub Run()
            ' The user ID comes from mGeneral.loggedUserID rather than a field, so this always
            ' loads the profile of the current session's user.
            CallGetProfileInfo(mGeneral.loggedUserID, IsForcePwProcess, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetUsersAndPoliciesCall
        Public CallerForm As Form
        Public UsersOnly As Boolean
        Friend Async Sub Run()
            ' Users and then currencies are each awaited, so both loads finish, in that order,
            ' before any of the requests below are issued. When UsersOnly is True, these two loads
            ' are all that Run does.
            Await CallGetUsers(CallerForm)
            Await CallGetCurrencies(CallerForm)
            If Not UsersOnly Then
                RequestGetGaldaRixItemsBranches(CallerForm)
                ' Dealer and Department users get both dealer policy lists, client generic
                ' policies with details (True), and the robo dealer, account copier and agent
                ' commission lists. Every other user type gets only the client generic policies
                ' without details (False) and the client currency policies.
                If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
                    RequestGetDealerGenericPolicies(False, CallerForm)
                    RequestGetDealerCurrenciesPolicies(CallerForm)
                    RequestGetClientGenericPolicies(True, CallerForm)
                    RequestGetClientCurrenciesPolicies(CallerForm)

                    RequestGetRoboDealerPolicies(CallerForm)
                    RequestGetAccountCopierPolicies(CallerForm)
                    RequestGetAgentCommissionPolicies(CallerForm)
                Else
                    RequestGetClientGenericPolicies(False, CallerForm)
                    RequestGetClientCurrenciesPolicies(CallerForm)
                End If

            End If
        End Sub
    End Class
    Friend NotInheritable Class GetOpenPositionsCall
        Public UserId As Long
        Public CallerForm As Form
        Friend Async Sub Run()
            ' Entry and exit orders are requested only after the open-positions call has
            ' completed.
            Await CallGetOpenPositions(UserId, CallerForm)
            RequestGetEntryAndExitOrders(UserId, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetHistoryCall
        Public UserId As Long
        Public FromDate As Date
        Public ToDate As Date
        Public CallerForm As Form
        Friend Async Sub Run()
            ' Both flags are passed as False, whereas GetStatementForAllUsersInsideCall passes
            ' True and HideOrdersFromStatement in these two positions.
            Await CallGetHistory(UserId, FromDate, ToDate, False, False, CallerForm)
        End Sub
    End Class
    Friend NotInheritable Class GetStatementForAllUsersInsideCall
        Public UserId As Long
        Public CheckedUserIds As List(Of Long)
        Public FromDate As Date
        Public ToDate As Date
        Public HideOrdersFromStatement As Boolean
        Public CallerForm As Form
        Friend Async Sub Run()
            ' The requested user is recorded in shared state before any history call, whichever
            ' branch runs below.
            mGeneral.StatementUserId = UserId

            ' An empty CheckedUserIds means the statement is for UserId alone, or for the clients
            ' under it; otherwise only the checked IDs are used and UserId serves only for
            ' StatementUserId.
            If CheckedUserIds.Count = 0 Then
                Dim luser = mGeneral.GetUserById(UserId)
                If luser IsNot Nothing Then


                    ' A Client gives a count of 1 and one history call. For an Office, the clients
                    ' under it are gathered. Any other type, or an ID that GetUserById does not
                    ' find, makes no call and leaves StatementCount unchanged.
                    If luser.UserTypeId = General.UsersTypes_Enum.Client Then
                        mGeneral.StatementCount = 1
                        Await CallGetHistory(luser.Id, FromDate, ToDate, True, HideOrdersFromStatement, CallerForm)
                    ElseIf luser.UserTypeId = General.UsersTypes_Enum.Office Then

                        ' Clients for which UserIsChild reports the office as an ancestor are
                        ' ordered by AccountId and keyed by Id. For example, an office with three
                        ' client accounts gives StatementCount 3 and three history calls, made one
                        ' after another.
                        Dim users = mGeneral.usersDictionary.Values.Where(Function(childUser) childUser.UserTypeId = General.UsersTypes_Enum.Client And mGeneral.UserIsChild(childUser.Id, luser.Id)) _
                        .OrderBy(Function(y) y.AccountId).ToDictionary(Function(x) x.Id)

                        ' StatementCount is set to the number of history calls about to be made,
                        ' before the first of them starts.
                        mGeneral.StatementCount = users.Count
                        If mGeneral.StatementCount > 0 Then
                            For Each user In users.Values
                                Await CallGetHistory(user.Id, FromDate, ToDate, True, HideOrdersFromStatement, CallerForm)
                            Next
                        Else
                            ' With no clients under the office, the period form is closed on the
                            ' UI thread and no history call is made.
                            CallerForm.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                        End If
                    End If
                End If
            Else

                ' Non-client IDs are dropped. For example, checked IDs {office 5, client 7, client
                ' 9} leave two users, so StatementCount is 2.
                Dim users = CheckedUserIds.Where(Function(id) GetUserType(id) = General.UsersTypes_Enum.Client).ToList
                mGeneral.StatementCount = users.Count
                If mGeneral.StatementCount > 0 Then

                    ' hasReport is set to True when the answer is anything other than Yes, and
                    ' that result stops the run before any history call.
                    Dim hasReport As Boolean = False
                    ' The confirmation prompt runs on the UI thread and names the checked nodes.
                    ' hasReport is read right after this call, so the answer must be in by then
                    ' for a decline to take effect.
                    CallerForm.InvokeIfRequired(Sub()
                                             If Message(String.Format("{0} {1} {2}?", My.Resources.GeneralStrings.DoYouWantToGenerateStatement, My.Resources.GeneralStrings._For, GetCheckedNodesConfirmationText(CheckedUserIds)), My.Resources.GeneralStrings.AccountStatement,
                               Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> Windows.Forms.DialogResult.Yes Then
                                                 hasReport = True
                                             End If
                                         End Sub)

                    ' On a decline, the period form is closed and Run exits, leaving
                    ' StatementCount already set to the client count.
                    If hasReport Then
                        CallerForm.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                        Exit Sub
                    End If

                    ' History calls for the checked clients are awaited in sequence, in the order
                    ' the IDs were checked.
                    For Each user In users

                        Await CallGetHistory(user, FromDate, ToDate, True, HideOrdersFromStatement, CallerForm)


                    Next
                Else
                    ' When none of the checked IDs is a client, the period form is closed without
                    ' any request.
                    CallerForm.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                End If
            End If
        End Sub
    End Class
    Friend NotInheritable Class CheckSessionCall
        Public CallerForm As Form
        Friend Sub Run()
            ' Run does not await CallCheckSession and passes it only the caller form.
            CallCheckSession(CallerForm)
        End Sub
    End Class

End Module
