' Loads and changes admin data for client generic policies, then loads amount units, e-souq items
' and e-souq branches, each through an awaited admin-service call. Every method awaits the service
' first and then runs its result handling through InvokeIfRequired on the caller form. That
' handling checks for a null result, then its Success flag, then its Data, before filling
' module-level dictionaries keyed by id and, for souq data, binding lists. The filtered policy
' dictionary is built from the full policy dictionary, so the full one has to be filled first.
' Readiness flags are set only on a successful result, and each result is disposed once it has
' been read.
Imports System.ComponentModel
Imports CyteTro.General
Imports CyteTro.General.CashRequests
Imports StackExchange.Redis
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export
Imports TelerikExport

Partial Module mServer
#Region "Admin Service"

#Region "Client Generic Policies"

    ''' <summary>
    ''' Client and Office users do not download the policy list; they only request the details of
    ''' their own generic policy and return early. All other user types fetch the full list.
    ''' </summary>
    Public Async Sub CallGetClientGenericPolicies(withDetails As Boolean, ByVal CallerForm As Form)
        If loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office Then
            CallerForm.InvokeIfRequired(
                Sub()
                    ' If the logged-in user is not in usersDictionary, nothing is requested and
                    ' the method ends without setting any readiness flag.
                    If usersDictionary.ContainsKey(loggedUserID) Then
                        RequestGetGenericPolicyDetails(usersDictionary(loggedUserID).GenericPolicyId, General.UsersTypes_Enum.Client, 0, True, CallerForm)
                    End If
                End Sub)
            Exit Sub
        End If

        ' withDetails is passed straight to the service. The service result comes back before any
        ' UI work, and all handling of it happens inside the invoked lambda below.
        Dim clientGenericPolicies = Await _LannoVia.AdminService.GetClientGenericPoliciesAsync(withDetails)

        CallerForm.InvokeIfRequired(
            Sub()
                If clientGenericPolicies IsNot Nothing Then
                    If clientGenericPolicies.Success Then
                        If clientGenericPolicies.Data IsNot Nothing Then
                            ' The dictionary is rebuilt from policies ordered by PolicyName and
                            ' keyed by PolicyId; ToDictionary throws if two policies share a
                            ' PolicyId. When Data is Nothing the previous dictionary is kept.
                            clientGenericPoliciesDicc = (From x In clientGenericPolicies.Data Order By x.PolicyName).ToDictionary(Function(x) x.PolicyId)
                        End If
                        ' The permission filter reads clientGenericPoliciesDicc, the dictionary
                        ' just assigned or the earlier one if Data was Nothing. An id list
                        ' containing -1 grants every policy. Otherwise only matching ids pass:
                        ' with ids {3, 7}, only policies 3 and 7 are kept.
                        If loggedUserClientGenericPoliciesIds IsNot Nothing Then
                            permessionedClientGenericPoliciesDicc = (From policy In clientGenericPoliciesDicc.Values Where loggedUserClientGenericPoliciesIds.Contains(-1) OrElse (loggedUserClientGenericPoliciesIds.Contains(policy.PolicyId))).ToDictionary(Function(x) x.PolicyId)
                        End If
                        ' The grid is rebound only while the policies form is shown, so a hidden
                        ' form keeps its old rows until it binds again.
                        If frmClientsPolicies.Visible Then BindClientGenericPoliciesGridView()
                        ' The flag is set before CheckWaitingBarStatus so that the check already
                        ' counts policies as loaded.
                        clientGenericPoliciesIsReady = True
                        CheckWaitingBarStatus()
                        SelectSavedUser(CallerForm)
                    Else
                        ' On failure the service message is shown and clientGenericPoliciesIsReady
                        ' stays unchanged.
                        ShowGeneralMessage(clientGenericPolicies.Message)
                    End If
                    ' Disposal comes after every field of the result has been read, on both the
                    ' success and the failure branch.
                    clientGenericPolicies.Dispose()
                    clientGenericPolicies = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Client Generic Policies, Please Try Again Later.")
                End If
            End Sub)
    End Sub

    ''' <summary>
    ''' Unlike the create and update calls, this returns a Task, so a caller can await it. It also
    ''' does not call FreezeUnFreezeGenericControls.
    ''' </summary>
    Public Async Function CallDeleteClientGenericPolicy(PolicyID As String, CallerForm As frmClientsPolicies) As Task
        Dim Result = Await _LannoVia.AdminService.DeleteClientGenericPolicyAsync(PolicyID)

        CallerForm.InvokeIfRequired(
            Sub()
                If Result IsNot Nothing Then

                    If Result.Success Then
                        CallerForm.SetGenericNote("Policy Deleted Successfully.", True)
                        PlaySound(Sounds_Enum.DeletePolicy)
                    Else
                        CallerForm.SetGenericNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    Result.Dispose()
                    Result = Nothing
                Else
                    CallerForm.SetGenericNote("Unable To Delete Client Generic Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If
            End Sub)
    End Function

    ''' <summary>
    ''' As an Async Sub this cannot be awaited; the caller learns the outcome through the note, the
    ''' sound and the unfreezing of controls at the end.
    ''' </summary>
    Public Async Sub CallCreateClientGenericPolicy(model As ClientGenericPolicyModel, CallerForm As frmClientsPolicies)

        Dim Result = Await _LannoVia.AdminService.CreateClientGenericPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Result IsNot Nothing Then

                    If Result.Success Then
                        CallerForm.SetGenericNote("Policy Created Successfully.", True)
                        PlaySound(Sounds_Enum.NewPolicyAmountUnit)
                    Else
                        CallerForm.SetGenericNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    Result.Dispose()
                    Result = Nothing
                Else
                    CallerForm.SetGenericNote("Unable To Create Client Generic Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                ' This runs after success, failure and a null result alike, so the form's controls
                ' are unfrozen whichever branch was taken.
                CallerForm.FreezeUnFreezeGenericControls(False)
            End Sub)


    End Sub

    ''' <summary>
    ''' Follows the same flow as create and differs only in the service call, the note text and the
    ''' sound.
    ''' </summary>
    Public Async Sub CallUpdateClientGenericPolicy(model As ClientGenericPolicyModel, CallerForm As frmClientsPolicies)

        Dim Result = Await _LannoVia.AdminService.UpdateClientGenericPolicyAsync(model)

        CallerForm.InvokeIfRequired(
            Sub()
                If Result IsNot Nothing Then

                    If Result.Success Then
                        CallerForm.SetGenericNote("Policy Updated Successfully.", True)
                        PlaySound(Sounds_Enum.UpdatePolicy)
                    Else
                        CallerForm.SetGenericNote(Result.Message, False)
                        PlaySound(Sounds_Enum.Failed)
                    End If

                    Result.Dispose()
                    Result = Nothing
                Else
                    CallerForm.SetGenericNote("Unable To Update Client Generic Policy, Please Try Again Later.", False)
                    PlaySound(Sounds_Enum.Failed)
                End If

                CallerForm.FreezeUnFreezeGenericControls(False)
            End Sub)


    End Sub

#End Region

#Region "Amount Units"
    ''' <summary>
    ''' Any exception from the service call is caught and reported to the user with a general
    ''' message.
    ''' </summary>
    Public Async Sub CallGetAmountUnits(ByVal CallerForm As Form)
        ' The Try surrounds both the awaited call and the InvokeIfRequired call.
        Try
            Dim result = Await _LannoVia.AdminService.GetAmountUnitsAsync()

            CallerForm.InvokeIfRequired(
                Sub()
                    If result IsNot Nothing Then
                        If result.Success Then
                            If result.Data IsNot Nothing Then
                                ' Units are keyed by UnitId after ordering by UnitName; duplicate
                                ' UnitIds make ToDictionary throw.
                                amountUnitsDic =
                                        (From x In result.Data
                                         Order By x.UnitName
                                         Select x).ToDictionary(Function(x) x.UnitId)


                            End If

                            ' The grid is rebound on every successful result, even when Data is
                            ' Nothing, in which case it shows the dictionary already held. No
                            ' readiness flag is set for amount units.
                            BindAmountUnitsGridView()
                        Else
                            ShowGeneralMessage(result.Message)
                        End If

                        result.Dispose()
                        result = Nothing
                    Else
                        ShowGeneralMessage("Unable To Get Amount Units, Please Try Again Later.")
                    End If
                End Sub)
        Catch ex As Exception
            CallerForm.InvokeIfRequired(
                Sub()
                    ShowGeneralMessage("Unable To Get Amount Units, Please Try Again Later.")
                End Sub)
        End Try
    End Sub
#End Region

#Region "E-Souq"

#Region "Items"
    ''' <summary>
    ''' Loads items the same way as amount units, and also rebuilds a binding list and sets a
    ''' readiness flag.
    ''' </summary>
    Public Async Sub CallGetSouqItems(ByVal CallerForm As Form)
        Try
            Dim result = Await _LannoVia.AdminService.GetSouqItemsAsync()

            CallerForm.InvokeIfRequired(
                Sub()
                    If result IsNot Nothing Then
                        If result.Success Then
                            If result.Data IsNot Nothing Then
                                ' Service fields are copied into GaldaRixItem objects under
                                ' different names, for example CurrencyId into ScriptId and
                                ' AvailableBranchesId into ListAvailableBranches. Entries are
                                ' keyed by Id, and duplicate Ids make ToDictionary throw.
                                souqItemsDic = (From x In result.Data
                                                Select New GaldaRixItem With
                                                {
                                                    .Id = x.Id,
                                                    .Code = x.ItemCode,
                                                    .DeliveryCharges = x.ItemDeliveryCharges,
                                                    .Description = x.ItemDescription,
                                                    .IsEnabled = x.ItemIsEnabled,
                                                    .ImageUrl = x.ItemImageUrl,
                                                    .MakingCharges = x.ItemMakingCharges,
                                                    .Name = x.ItemName,
                                                    .Premium = x.ItemPremium,
                                                    .ScriptId = x.CurrencyId,
                                                    .VAT = x.ItemVat,
                                                    .Weight = x.ItemWeight,
                                                    .ListAvailableBranches = x.AvailableBranchesId
                                                }).ToDictionary(Function(p) p.Id, Function(p) p)

                                ' A new binding list replaces the old one on each load, so
                                ' repeated calls do not accumulate rows. It is filled from the
                                ' dictionary's values through AddSouqItemToBindingList.
                                ItemsBindingList = New BindingList(Of GaldaRixItem)
                                For Each item In souqItemsDic.Values
                                    AddSouqItemToBindingList(item)
                                Next
                            End If

                            ' The manager grid is rebound only while that form is visible.
                            If FrmGaldaRixManager.Visible Then
                                FrmGaldaRixManager.BindSouqItemsGridView()
                            End If
                            ' SouqItemIsReady is set on every successful result, including one
                            ' whose Data is Nothing.
                            SouqItemIsReady = True
                        Else
                            ShowGeneralMessage(result.Message)
                        End If

                        result.Dispose()
                        result = Nothing
                    Else
                        ShowGeneralMessage("Unable To Get E-Souq Items, Please Try Again Later.")
                    End If
                End Sub)
        Catch ex As Exception
            CallerForm.InvokeIfRequired(
                Sub()
                    ShowGeneralMessage("Unable To Get E-Souq Items, Please Try Again Later.")
                End Sub)
        End Try
    End Sub
#End Region

#Region "Branches"
    ''' <summary>
    ''' Unlike the items and amount-units loaders, this method has no Try, so an exception from the
    ''' service call leaves the Async Sub unhandled.
    ''' </summary>
    Public Async Sub CallGetSouqBranches(ByVal CallerForm As Form)
        Dim result = Await _LannoVia.AdminService.GetSouqBranchsAsync()

        CallerForm.InvokeIfRequired(
            Sub()
                If result IsNot Nothing Then
                    If result.Success Then
                        If result.Data IsNot Nothing Then
                            souqBranchesDic =
                                (From x In result.Data
                                 Select New GaldaRixBranch With
                                 {
                                     .Id = x.Id,
                                     .Name = x.Name,
                                     .Address = x.Address
                                 }).ToDictionary(Function(p) p.Id, Function(p) p)

                            ' The branch binding list is rebuilt from scratch, in the same way as
                            ' the items list.
                            BranchesBindingList = New BindingList(Of GaldaRixBranch)
                            For Each branch In souqBranchesDic.Values
                                AddSouqBranchToBindingList(branch)
                            Next

                        End If

                        If FrmGaldaRixManager.Visible Then
                            FrmGaldaRixManager.BindSouqBranchesGridView()
                        End If

                        ' The BranchId combo columns in the pending cash requests and pending
                        ' credit loans grids are remapped on every successful result, whether or
                        ' not those forms are shown, so that they reflect the branches just
                        ' loaded.
                        frmPendingCashRequests.MapBranches(DirectCast(frmPendingCashRequests.dgrdItems.Columns(frmPendingCashRequestsColumns.BranchId), GridViewComboBoxColumn))
                        frmPendingCreditLoans.MapBranches(DirectCast(frmPendingCreditLoans.dgrdItems.Columns(frmPendingCreditLoansColumns.BranchId), GridViewComboBoxColumn))
                        ' BranchIsReady is set only after both grids have been remapped.
                        BranchIsReady = True
                    Else
                        ShowGeneralMessage(result.Message)
                    End If

                    result.Dispose()
                    result = Nothing
                Else
                    ShowGeneralMessage("Unable To Get E-Souq Branches, Please Try Again Later.")
                End If
            End Sub)
    End Sub
#End Region

#Region "Categories"
#End Region

#End Region

#End Region
End Module
