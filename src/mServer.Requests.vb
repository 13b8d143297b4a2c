''' <summary>
''' Requests that act on several items at once. Each starts one background thread that goes
''' through the items one after another with FrmLoading, or hands them to a single-item request.
''' </summary>
Partial Module mServer

    Public Sub RequestCancelSLTPOrder(ByVal OrderIds As List(Of String), Optional ByVal closeMarketModel As CloseMarketModel = Nothing, Optional ByVal CallerForm As Form = Nothing)
        Dim model As New DeleteExitOrderModel With {.ExitOrderIds = OrderIds.ConvertAll(Function(x) CLng(x))}
        RequestDeleteExitOrder(model, closeMarketModel IsNot Nothing, closeMarketModel, CallerForm)
    End Sub

    Public Sub RequestCancelMultiEntryOrder(ByVal OrderIds As List(Of String), Optional ByVal newMarketModel As NewMarketModel = Nothing, Optional ByVal CallerForm As Form = Nothing)
        Dim model As New DeleteEntryOrderModel With {.EntryOrderIds = OrderIds.ConvertAll(Function(x) CLng(x))}
        RequestDeleteEntryOrder(model, newMarketModel IsNot Nothing, newMarketModel, CallerForm)
    End Sub

    'The controls that the form froze are unfrozen once every policy has answered
    Public Sub RequestDeleteCurrenciesPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        Dim DeletePolicyThread As New Threading.Thread(Sub()
                                                           PolicyIDs.ForEach(Sub(PolicyID) FrmLoading.DeleteClientsCurrencyPolicy(PolicyID, CallerForm, False))
                                                           CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeCurrenciesControls(False))
                                                       End Sub)
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub

    Public Sub RequestDeleteCurrenciesPolicy(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmDealersPolicies)
        Dim DeletePolicyThread As New Threading.Thread(Sub()
                                                           PolicyIDs.ForEach(Sub(PolicyID) FrmLoading.DeleteDealersCurrencyPolicy(PolicyID, CallerForm, False))
                                                           CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeCurrenciesControls(False))
                                                       End Sub)
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub

    Public Sub RequestDeleteSelectedClientGenericPolicies(ByVal PolicyIDs As List(Of Long), ByVal CallerForm As frmClientsPolicies)
        Dim DeletePolicyThread As New Threading.Thread(Sub()
                                                           PolicyIDs.ForEach(Sub(PolicyID) FrmLoading.DeleteClientsGenericPolicy(CStr(PolicyID), CallerForm))
                                                           CallerForm.InvokeIfRequired(Sub() CallerForm.FreezeUnFreezeGenericControls(False))
                                                       End Sub)
        DeletePolicyThread.IsBackground = True
        DeletePolicyThread.Start()
    End Sub

End Module
