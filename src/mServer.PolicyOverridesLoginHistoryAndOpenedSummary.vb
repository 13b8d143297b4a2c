' Sends admin policy-override requests, a login-history report request and an opened-summary
' request to remote services, then hands each result to a form's UI thread to show messages, fill
' module-level state and rebind grids. Each routine is an Async Sub, so its caller returns at the
' Await and cannot wait for completion. After the Await, all result handling runs through
' InvokeIfRequired, so controls are touched only on their owning thread. The six override routines
' share one flow. A Nothing result gives a generic failure message, a Success result gives a fixed
' confirmation, and any other result shows the service's own message before the result is
' disposed. The report and summary routines write into module-level collections and then rebind
' their grids.
Imports System.Net.Http
Imports log4net
Imports Newtonsoft.Json

Partial Module mServer
    ''' <summary>
    ''' CallerForm is used only to choose the thread the result handling runs on. The outcome is
    ''' reported through ShowGeneralMessage, not on the form.
    ''' </summary>
    Public Async Sub CallOverrideRoboDealerPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideRoboDealerPolicyAsync(UserId)
        ' InvokeIfRequired runs the lambda on CallerForm's thread whether or not the continuation
        ' resumed on it.
        CallerForm.InvokeIfRequired(
        Sub()
            ' Nothing means no response object at all. A response with Success False still carries
            ' its own Message, which is shown instead.
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                ' Disposal happens only after Success and Message have been read.
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallOverrideRoboDealerPolicy, calling the account copier override.
    ''' </summary>
    Public Async Sub CallOverrideAccountCopierPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideAccountCopierPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallOverrideRoboDealerPolicy, calling the agent commission override.
    ''' </summary>
    Public Async Sub CallOverrideAgentCommissionPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideAgentCommissionPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallOverrideRoboDealerPolicy, calling the dealer currencies override.
    ''' </summary>
    Public Async Sub CallOverrideDealerCurrenciesPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideDealerCurrenciesPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallOverrideRoboDealerPolicy, calling the client generic override.
    ''' </summary>
    Public Async Sub CallOverrideClientGenericPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideClientGenericPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    ''' <summary>
    ''' Same flow as CallOverrideRoboDealerPolicy, calling the dealer generic override.
    ''' </summary>
    Public Async Sub CallOverrideDealerGenericPolicy(ByVal UserId As Long, ByVal CallerForm As Form)
        Dim qResult As Row(Of Dummy) = Await _LannoVia.AdminService.OverrideDealerGenericPolicyAsync(UserId)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ShowGeneralMessage("Override Policy Done Successfully.")
                Else
                    ShowGeneralMessage(qResult.Message)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                ShowGeneralMessage("Unable To Override Policy, Please Try Again Later.")
            End If
        End Sub)
    End Sub

    Public Async Sub CallGetLoginHistoryReport(ByVal UserId As List(Of Long), ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal ip As String, ByVal withDemo As Boolean, ByVal CallerForm As frmLoginHistoryReport)
        Dim qResult As MultiRows(Of LoginHistoryReportItem) = Await _LannoVia.AdminService.GetLoginHistoryReportAsync(UserId, fromDate, toDate, ip, withDemo)
        CallerForm.InvokeIfRequired(
        Sub()
            If qResult IsNot Nothing Then
                If qResult.Success Then
                    ' When Data is Nothing, the previous contents of loginHistoryReportDic stay in
                    ' place, and the count below checks those.
                    If qResult.Data IsNot Nothing Then
                        loginHistoryReportDic = qResult.Data
                    End If
                    ' A non-empty report closes the filter form. An empty one leaves the form open
                    ' with a note. BindLoginHistoryReport runs in both cases.
                    If loginHistoryReportDic.Count > 0 Then
                        CallerForm.Close()
                    Else
                        SetNote(CallerForm.lblNote, My.Resources.GeneralStrings.NoDataToDisplay, False)
                    End If
                    BindLoginHistoryReport()
                Else
                    SetNote(CallerForm.lblNote, qResult.Message, False)
                End If
                qResult.Dispose()
                qResult = Nothing
            Else
                SetNote(CallerForm.lblNote, "Unable To Get Login History Report, Please Try Again Later.", False)
            End If
            ' Runs on every outcome, including a Nothing result, so the form's controls are always
            ' unfrozen once the request finishes.
            CallerForm.FreezeUnFreezeControls(False)
        End Sub)
    End Sub

    Public Async Sub CallGetOpenedSummary(ByVal openedSummary As MultiRows(Of GetOpenedSummaryResult))
        ' The user whose summary is fetched is read from LastRequestedOpenedSummaryUserId when the
        ' call starts, not from the parameter.
        Dim qResult As MultiRows(Of GetOpenedSummaryResult) = Await _LannoVia.TradingService.GetOpenedSummaryAsync(LastRequestedOpenedSummaryUserId)
        ' Marshals onto the thread of the open form named frmMDI rather than a caller-supplied
        ' form.
        Application.OpenForms("frmMDI").InvokeIfRequired(
            Sub()
                If qResult IsNot Nothing Then
                    If qResult.Success Then
                        ' Old summaries are cleared only on a successful response, so the grid
                        ' shows just this response's rows. On failure the previous records are
                        ' kept.
                        DisposeOpenedSummaries()

                        If qResult.Data IsNot Nothing AndAlso qResult.Data.Count > 0 Then
                            For Each item As GetOpenedSummaryResult In qResult.Data
                                Dim qPositionTypeId As General.NewPosition_Enum = item.PosTypeId
                                Dim qAmount As Decimal = item.PosOpenAmount
                                Dim qPrice As Decimal = item.PosPrice
                                Dim qFromCurrencyId As String = item.PosCurrencyId

                                ' Val turns OpenForId into a number, so text that is not numeric
                                ' yields 0. Each row is passed with the _New action.
                                AddUpdateOpenSummaryRecord(Val(item.OpenForId), qPositionTypeId, qFromCurrencyId, qAmount, qPrice, General.TrxLogAction_Enum._New, True)

                            Next
                        End If

                        BindOpenedSummaryGridView()
                    Else
                        ShowGeneralMessage(qResult.Message)
                    End If

                    qResult.Dispose()
                    qResult = Nothing
                Else
                    ShowGeneralMessage("Unable To Get Opened Summary, Please Try Again Later.")
                End If
                ' Runs on every outcome so the totals rebind even after a failure. The ?. operator
                ' skips the call while openSummaryTotalsObject is Nothing.
                openSummaryTotalsObject?.BindProperties()

            End Sub)
    End Sub

End Module
