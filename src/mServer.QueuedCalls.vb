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
    Partial Friend NotInheritable Class pk
        ''' <summary>
        ''' Each of these classes holds the arguments for one call so it can run through a
        ''' parameterless Sub.
        ''' </summary>
        Public dxe As DeleteCashRequestModel
        Public dxf As Form
        Friend Sub dxg()
            CallDeleteCashRequestAsync(dxe, dxf)
        End Sub
    End Class
    Friend NotInheritable Class pl
        Public dxh As DeleteCreditLoanModel
        Public dxi As Form
        Friend Sub dxj()
            CallDeleteCreditLoanAsync(dxh, dxi)
        End Sub
    End Class
    Friend NotInheritable Class pm
        Public dxk As DeleteFrequentPriceAlertModel
        Public dxl As Form
        Friend Sub dxm()
            CallDeleteFrequentPriceAlertAsync(dxk, dxl)
        End Sub
    End Class
    Friend NotInheritable Class pn
        Public dxn As Boolean
        Public dxo As Form
        Friend Sub dxp()
            CallGetClientGenericPolicies(dxn, dxo)
        End Sub
    End Class
    Friend NotInheritable Class po
        Public dxq As Form
        ''' <summary>
        ''' Async Sub: the caller gets control back at the first Await and has no task to wait on.
        ''' </summary>
        Friend Async Sub dxr()
            Await CallGetCurrencies(dxq)
        End Sub
    End Class
    Friend NotInheritable Class pq
        Public dxw As Boolean
        Public dxx As Form
        Friend Sub dxy()
            CallGetDealerGenericPolicies(dxw, dxx)
        End Sub
    End Class
    Friend NotInheritable Class pr
        Public dxz As Form
        Friend Sub dya()
            CallGetDealerCurrenciesPolicies(dxz)
        End Sub
    End Class
    Friend NotInheritable Class ps
        Public dyb As Form
        Friend Sub dyc()
            CallGetClientCurrenciesPolicies(dyb)
        End Sub
    End Class
    Friend NotInheritable Class pt
        Public dyd As Form
        Friend Sub dye()
            CallGetRoboDealerPolicies(dyd)
        End Sub
    End Class
    Friend NotInheritable Class pu
        Public dyf As Form
        Friend Sub dyg()
            CallGetAccountCopierPolicies(dyf)
        End Sub
    End Class
    Friend NotInheritable Class pv
        Public dyh As Form
        Friend Sub dyi()
            CallGetAgentCommissionPolicies(dyh)
        End Sub
    End Class
    Friend NotInheritable Class px
        Public dyj As General.UsersTypes_Enum
        Public dyk As Long
        Public dyl As Long
        Public dym As Form
        Friend Sub dyn()
            ' Any user type other than Client or Dealer leads to no call.
            If dyj = General.UsersTypes_Enum.Client Then

                CallGetClientCurrenciesPolicyDetails(dyk, dyl, dym)
            ElseIf dyj = General.UsersTypes_Enum.Dealer Then
                CallGetDealerCurrenciesPolicyDetails(dyk, dyl, dym)
            End If
        End Sub
    End Class
    Friend NotInheritable Class py
        Public dyo As Long
        Public dyp As Form
        Friend Sub dyq()
            CallGetRoboDealerPolicyDetails(dyo, dyp)
        End Sub
    End Class
    Friend NotInheritable Class pz
        Public dyr As Long
        Public dys As Form
        Friend Sub dyt()
            CallGetAccountCopierPolicyDetails(dyr, dys)
        End Sub
    End Class
    Friend NotInheritable Class qa
        Public dyu As Long
        Public dyv As Form
        Friend Sub dyw()
            CallGetAgentCommissionPolicyDetails(dyu, dyv)
        End Sub
    End Class
    Friend NotInheritable Class qb
        Public dyx As General.UsersTypes_Enum
        Public dyy As Long
        Public dyz As Long
        Public dza As Boolean
        Public dzb As Form
        Friend Sub dzc()
            ' As above, only Client and Dealer lead to a call.
            If dyx = General.UsersTypes_Enum.Client Then

                CallGetClientGenericPolicyDetails(dyy, dyz, dza, dzb)
            ElseIf dyx = General.UsersTypes_Enum.Dealer Then
                CallGetDealerGenericPolicyDetails(dyy, dyz, dza, dzb)
            End If
        End Sub
    End Class
    Friend NotInheritable Class qc
        Public dzd As Form
        Friend Sub dze()
            CallGetLiveUsers(dzd)
        End Sub
    End Class
    Friend NotInheritable Class qd
        Public dzf As String
        Public dzg As Form
        Public dzh As Telerik.WinControls.UI.RadTreeNode
        Friend Sub dzi()
            ' CLng throws InvalidCastException when the string is not numeric.
            CallGetUserByID(CLng(dzf), dzg, dzh)
        End Sub
    End Class
    Friend NotInheritable Class qe
        Public dzj As Boolean
        Public dzk As Form
        Friend Sub dzl()
            ' The id comes from the logged-in user, not from a field.
            CallGetProfileInfo(mGeneral.loggedUserID, dzj, dzk)
        End Sub
    End Class
    Friend NotInheritable Class qf
        Public dzm As Form
        Public dzn As Boolean
        Friend Async Sub dzo()
            ' Users and currencies are awaited first, so the policy requests below start only
            ' after both finish.
            Await CallGetUsers(dzm)
            Await CallGetCurrencies(dzm)
            ' When the flag is True, only users and currencies are loaded.
            If Not dzn Then
                RequestGetGaldaRixItemsBranches(dzm)
                ' Dealer and Department users get all policy sets and request client generic
                ' policies with True; any other user gets only the two client sets, with False.
                If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Dealer Or mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Department Then
                    RequestGetDealerGenericPolicies(False, dzm)
                    RequestGetDealerCurrenciesPolicies(dzm)
                    RequestGetClientGenericPolicies(True, dzm)
                    RequestGetClientCurrenciesPolicies(dzm)

                    RequestGetRoboDealerPolicies(dzm)
                    RequestGetAccountCopierPolicies(dzm)
                    RequestGetAgentCommissionPolicies(dzm)
                Else
                    RequestGetClientGenericPolicies(False, dzm)
                    RequestGetClientCurrenciesPolicies(dzm)
                End If

            End If
        End Sub
    End Class
    Friend NotInheritable Class qh
        Public dzt As Long
        Public dzu As Form
        Friend Async Sub dzv()
            ' Open positions are awaited before entry and exit orders are requested.
            Await CallGetOpenPositions(dzt, dzu)
            RequestGetEntryAndExitOrders(dzt, dzu)
        End Sub
    End Class
    Friend NotInheritable Class qj
        Public eaa As Long
        Public eab As Date
        Public eac As Date
        Public ead As Form
        Friend Async Sub eae()
            ' Both flags False, where the statement path passes True for the first.
            Await CallGetHistory(eaa, eab, eac, False, False, ead)
        End Sub
    End Class
    Friend NotInheritable Class ql
        Public eaj As Long
        Public eak As List(Of Long)
        Public eal As Date
        Public eam As Date
        Public ean As Boolean
        Public eao As Form
        Friend Async Sub eap()
            ' The user id is stored before any branch runs, so it is set even when the run closes
            ' early or produces nothing.
            mGeneral.StatementUserId = eaj

            ' An empty id list means one statement run for this user alone; a non-empty list means
            ' the checked users, and this user id is not used to pick them.
            If eak.Count = 0 Then
                Dim luser = mGeneral.GetUserById(eaj)
                If luser IsNot Nothing Then


                    ' A user who is neither Client nor Office, or who is not found, gets no
                    ' history call here and the period form is not closed here.
                    If luser.UserTypeId = General.UsersTypes_Enum.Client Then
                        mGeneral.StatementCount = 1
                        Await CallGetHistory(luser.Id, eal, eam, True, ean, eao)
                    ElseIf luser.UserTypeId = General.UsersTypes_Enum.Office Then

                        ' Only clients under this office are taken, sorted by AccountId so
                        ' statements come out in account order.
                        Dim users = mGeneral.usersDictionary.Values.Where(Function(childUser) childUser.UserTypeId = General.UsersTypes_Enum.Client And mGeneral.UserIsChild(childUser.Id, luser.Id)) _
                        .OrderBy(Function(y) y.AccountId).ToDictionary(Function(x) x.Id)

                        ' The count is set before the first history call starts.
                        mGeneral.StatementCount = users.Count
                        If mGeneral.StatementCount > 0 Then
                            For Each user In users.Values
                                ' Each call is awaited, so the statements run one at a time and
                                ' never overlap.
                                Await CallGetHistory(user.Id, eal, eam, True, ean, eao)
                            Next
                        Else
                            ' No client under this office: the period form is closed and no
                            ' history is requested.
                            eao.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                        End If
                    End If
                End If
            Else

                ' Only ids whose type is Client are kept; the confirmation text below still lists
                ' every id in the list.
                Dim users = eak.Where(Function(id) GetUserType(id) = General.UsersTypes_Enum.Client).ToList
                mGeneral.StatementCount = users.Count
                If mGeneral.StatementCount > 0 Then

                    Dim hasReport As Boolean = False
                    eao.InvokeIfRequired(Sub()
                                             If Message(String.Format("{0} {1} {2}?", My.Resources.GeneralStrings.DoYouWantToGenerateStatement, My.Resources.GeneralStrings._For, GetCheckedNodesConfirmationText(eak)), My.Resources.GeneralStrings.AccountStatement,
                               Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> Windows.Forms.DialogResult.Yes Then
                                                 ' Set when the answer is anything but Yes; the run
                                                 ' then closes the period form and stops before any
                                                 ' history call.
                                                 hasReport = True
                                             End If
                                         End Sub)

                    If hasReport Then
                        eao.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                        Exit Sub
                    End If

                    For Each user In users

                        Await CallGetHistory(user, eal, eam, True, ean, eao)


                    Next
                Else
                    ' No client among the ids: nothing is asked and the form is closed.
                    eao.InvokeIfRequired(Sub() frmSpecificPeriod.Close())
                End If
            End If
        End Sub
    End Class
    Friend NotInheritable Class qp
        Public ebb As Form
        Friend Sub ebc()
            CallCheckSession(ebb)
        End Sub
    End Class

End Module
