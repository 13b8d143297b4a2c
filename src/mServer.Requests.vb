''' <summary>
''' Requests that act on several items at once. The policy deletes go one after another through
''' FrmLoading on one background thread, then unfreeze the controls that the form froze.
''' </summary>
Partial Module mServer

    ''' <summary>
    ''' Each id string is converted with CLng, which throws on a non-numeric string before any
    ''' request is made. The second argument to RequestDeleteExitOrder is True exactly when a
    ''' close-market model is passed, and that model goes along as given.
    ''' </summary>
    Public Sub RequestCancelSLTPOrder(ByVal OrderIds As List(Of String), Optional ByVal closeMarketModel As CloseMarketModel = Nothing, Optional ByVal CallerForm As Form = Nothing)
        Dim model As New DeleteExitOrderModel With {.ExitOrderIds = OrderIds.ConvertAll(Function(x) CLng(x))}
        RequestDeleteExitOrder(model, closeMarketModel IsNot Nothing, closeMarketModel, CallerForm)
    End Sub

    ''' <summary>
    ''' This mirrors the exit-order version for entry orders: ids such as "101" and "102" become 101
    ''' and 102, and the flag follows whether newMarketModel was given.
    ''' </summary>
    Public Sub RequestCancelMultiEntryOrder(ByVal OrderIds As List(Of String), Optional ByVal newMarketModel As NewMarketModel = Nothing, Optional ByVal CallerForm As Form = Nothing)
        Dim model As New DeleteEntryOrderModel With {.EntryOrderIds = OrderIds.ConvertAll(Function(x) CLng(x))}
        RequestDeleteEntryOrder(model, newMarketModel IsNot Nothing, newMarketModel, CallerForm)
    End Sub

    ''' <summary>
    ''' Each delete runs in list order on one new thread, so one delete finishes before the next
    ''' starts and the UI thread is not blocked. Done is marshalled to the form only after the loop
    ''' returns, and an empty list runs Done at once.
    ''' </summary>
    Private Sub RequestDeletePolicies(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As Form, ByVal Delete As Action(Of Long), ByVal Done As Action)
        Dim DeletePolicyThread As New Threading.Thread(Sub()
                                                           PolicyIDs.ForEach(Delete)
                                                           CallerForm.InvokeIfRequired(Done)
                                                       End Sub)
        ' A background thread does not keep the process alive when the application exits.
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub

    ''' <summary>
    ''' The overload is picked by the form's type. Here client currency policies are deleted and the
    ''' currency controls are unfrozen at the end.
    ''' </summary>
    Public Sub RequestDeleteCurrenciesPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteClientsCurrencyPolicy(PolicyID, CallerForm, False), Sub() CallerForm.FreezeUnFreezeCurrenciesControls(False))
    End Sub

    ''' <summary>
    ''' This works like the client overload but deletes through the dealer currency call on the
    ''' dealers form.
    ''' </summary>
    Public Sub RequestDeleteCurrenciesPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmDealersPolicies)
        RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteDealersCurrencyPolicy(PolicyID, CallerForm, False), Sub() CallerForm.FreezeUnFreezeCurrenciesControls(False))
    End Sub

    Public Sub RequestDeleteSelectedClientGenericPolicies(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        ' Unlike the other deletes, the id is passed as a string, and no third flag is given.
        RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteClientsGenericPolicy(CStr(PolicyID), CallerForm), Sub() CallerForm.FreezeUnFreezeGenericControls(False))
    End Sub

    'Skipped silently when the feature is disabled, like the single-policy deletes
    Public Sub RequestDeleteRoboDealerPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        If mGeneral.EnableRobo Then RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteRoboDealersPolicy(PolicyID, CallerForm, False), Sub() CallerForm.FreezeUnFreezeRoboControls(False))
    End Sub

    Public Sub RequestDeleteAccountCopierPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        If mGeneral.EnableAccountCopier Then RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteAccountCopierPolicy(PolicyID, CallerForm, False), Sub() CallerForm.FreezeUnFreezeAccountCopierControls(False))
    End Sub

    Public Sub RequestDeleteAgentCommissionPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        If mGeneral.EnableAgentCommission Then RequestDeletePolicies(PolicyIDs, CallerForm, Sub(PolicyID) FrmLoading.DeleteAgentCommissionPolicy(PolicyID, CallerForm, False), Sub() CallerForm.FreezeUnFreezeAgentCommissionControls(False))
    End Sub

End Module
