' Applies the logged dealer's generic policy to the policy-management and money-transaction forms,
' handles an unauthorized HTTP result, closes MDI-owned forms, and switches the currently selected
' client account. Each Configure function reads loggedDealerGenericPolicy, sets button Enabled
' flags, and then derives tab visibility from those same flags, so the enabling steps must run
' before the show/hide decision. SelectUser validates the target user against usersDictionary and
' the cached policy dictionaries. When policy details are missing it sends a server request and
' returns without building selection state; otherwise it rebuilds vSelectedUser and sends the
' per-user data requests. DDE and signal availability are decided from comma-separated user-id
' lists, where an empty list means off and "-1" means on for everyone.
Imports System.Net
Imports Newtonsoft.Json
Imports CyteTro.mGrid

Partial Module mGeneral

    'system


    Function ConfigureClientGenericPolicyForm() As Boolean

        ' With no dealer policy loaded, the function returns False and leaves the form's buttons
        ' and tab exactly as they were.
        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            ' Create rights drive only the Add button, while one update/delete right drives both
            ' Update and Delete together.
            If Not loggedDealerGenericPolicy.CanCreateClientGenericPolicy Then
                My.Forms.frmClientsPolicies.btnGenericAdd.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnGenericAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteClientGenericPolicy Then
                My.Forms.frmClientsPolicies.btnGenericUpdate.Enabled = False
                My.Forms.frmClientsPolicies.btnGenericDelete.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnGenericUpdate.Enabled = True
                My.Forms.frmClientsPolicies.btnGenericDelete.Enabled = True
            End If

            ' The tab decision reads back the flags set just above. For example, with create
            ' allowed and update/delete denied, Add is enabled and the tab is shown. The tab is
            ' hidden only when all three buttons end up disabled.
            If My.Forms.frmClientsPolicies.btnGenericAdd.Enabled Or My.Forms.frmClientsPolicies.btnGenericUpdate.Enabled Or My.Forms.frmClientsPolicies.btnGenericDelete.Enabled Then

                My.Forms.frmClientsPolicies.ShowGenericTab()

            Else

                My.Forms.frmClientsPolicies.HideGenericTab()

            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Follows the same pattern as the client generic form, but for the currencies tab, and also
    ''' refreshes the form's parameters.
    ''' </summary>
    Function ConfigureClientCurrenciesPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy Then
                My.Forms.frmClientsPolicies.btnCurrenciesAdd.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnCurrenciesAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then
                My.Forms.frmClientsPolicies.btnCurrenciesUpdate.Enabled = False
                My.Forms.frmClientsPolicies.btnCurrenciesDelete.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnCurrenciesUpdate.Enabled = True
                My.Forms.frmClientsPolicies.btnCurrenciesDelete.Enabled = True
            End If

            If My.Forms.frmClientsPolicies.btnCurrenciesAdd.Enabled Or My.Forms.frmClientsPolicies.btnCurrenciesUpdate.Enabled Or My.Forms.frmClientsPolicies.btnCurrenciesDelete.Enabled Then

                My.Forms.frmClientsPolicies.ShowCurrenciesTab()
            Else

                My.Forms.frmClientsPolicies.HideCurrenciesTab()
            End If

            ' FillParams runs whether the tab was shown or hidden, and only after the tab state is
            ' settled.
            My.Forms.frmClientsPolicies.FillParams()

            Return True
        End If

    End Function

    ''' <summary>
    ''' Handles robo dealer policies on the client policies form. Unlike the generic and currency
    ''' tabs, showing the tab also depends on a global switch.
    ''' </summary>
    Function ConfigureRoboPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateRoboDealerPolicy Then
                My.Forms.frmClientsPolicies.btnRoboAdd.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnRoboAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then
                My.Forms.frmClientsPolicies.btnRoboUpdate.Enabled = False
                My.Forms.frmClientsPolicies.btnRoboDelete.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnRoboUpdate.Enabled = True
                My.Forms.frmClientsPolicies.btnRoboDelete.Enabled = True
            End If

            ' Permissions alone are not enough here. For example, with Add, Update and Delete all
            ' enabled but EnableRobo False, the tab is still hidden.
            If (My.Forms.frmClientsPolicies.btnRoboAdd.Enabled Or My.Forms.frmClientsPolicies.btnRoboUpdate.Enabled Or My.Forms.frmClientsPolicies.btnRoboDelete.Enabled) AndAlso EnableRobo Then

                My.Forms.frmClientsPolicies.ShowRoboTab()

            Else

                My.Forms.frmClientsPolicies.HideRoboTab()

            End If

            ' FillRoboParams runs in both the shown and hidden cases.
            My.Forms.frmClientsPolicies.FillRoboParams()

            Return True

        End If

    End Function

    ''' <summary>
    ''' Handles account copier policies. The tab needs at least one enabled button and
    ''' EnableAccountCopier, and no parameter fill follows, unlike the currencies and robo
    ''' functions.
    ''' </summary>
    Function ConfigureAccountCopierPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateAccountCopierPolicy Then
                My.Forms.frmClientsPolicies.btnAccountCopierAdd.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnAccountCopierAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteAccountCopierPolicy Then
                My.Forms.frmClientsPolicies.btnAccountCopierUpdate.Enabled = False
                My.Forms.frmClientsPolicies.btnAccountCopierDelete.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnAccountCopierUpdate.Enabled = True
                My.Forms.frmClientsPolicies.btnAccountCopierDelete.Enabled = True
            End If

            ' The And in the grouped condition evaluates every operand, and AndAlso then checks
            ' the global switch. For example, Add enabled with EnableAccountCopier False leaves
            ' the tab hidden.
            If (My.Forms.frmClientsPolicies.btnAccountCopierAdd.Enabled Or My.Forms.frmClientsPolicies.btnAccountCopierUpdate.Enabled Or My.Forms.frmClientsPolicies.btnAccountCopierDelete.Enabled) AndAlso EnableAccountCopier Then

                My.Forms.frmClientsPolicies.ShowAccountCopierTab()
            Else

                My.Forms.frmClientsPolicies.HideAccountCopierTab()
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Handles agent commission policies with the same rule: the tab needs a granted button plus
    ''' EnableAgentCommission.
    ''' </summary>
    Function ConfigureAgentCommissionPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateAgentCommissionPolicy Then
                My.Forms.frmClientsPolicies.btnAgentCommissionAdd.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnAgentCommissionAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteAgentCommissionPolicy Then
                My.Forms.frmClientsPolicies.btnAgentCommissionUpdate.Enabled = False
                My.Forms.frmClientsPolicies.btnAgentCommissionDelete.Enabled = False
            Else
                My.Forms.frmClientsPolicies.btnAgentCommissionUpdate.Enabled = True
                My.Forms.frmClientsPolicies.btnAgentCommissionDelete.Enabled = True
            End If

            If (My.Forms.frmClientsPolicies.btnAgentCommissionAdd.Enabled Or My.Forms.frmClientsPolicies.btnAgentCommissionUpdate.Enabled Or My.Forms.frmClientsPolicies.btnAgentCommissionDelete.Enabled) AndAlso EnableAgentCommission Then

                My.Forms.frmClientsPolicies.ShowAgentCommissionTab()
            Else

                My.Forms.frmClientsPolicies.HideAgentCommissionTab()
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Works on frmDealersPolicies rather than frmClientsPolicies, gated by the dealer-level
    ''' generic policy rights.
    ''' </summary>
    Function ConfigureDealerGenericPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateDealerGenericPolicy Then
                My.Forms.frmDealersPolicies.btnGenericAdd.Enabled = False
            Else
                My.Forms.frmDealersPolicies.btnGenericAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteDealerGenericPolicy Then
                My.Forms.frmDealersPolicies.btnGenericUpdate.Enabled = False
                My.Forms.frmDealersPolicies.btnGenericDelete.Enabled = False
            Else
                My.Forms.frmDealersPolicies.btnGenericUpdate.Enabled = True
                My.Forms.frmDealersPolicies.btnGenericDelete.Enabled = True
            End If


            If My.Forms.frmDealersPolicies.btnGenericAdd.Enabled Or My.Forms.frmDealersPolicies.btnGenericUpdate.Enabled Or My.Forms.frmDealersPolicies.btnGenericDelete.Enabled Then

                My.Forms.frmDealersPolicies.ShowGenericTab()

            Else

                My.Forms.frmDealersPolicies.HideGenericTab()

            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Hides each transaction-type option the dealer can no longer use. If the hidden option is the
    ''' one currently checked, a note is set on lblNote. The option stays checked; only its
    ''' visibility changes.
    ''' </summary>
    Function ConfigureMoneyTransactionsForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            ' Options are shown again when the right is present, so repeated calls track policy
            ' changes in both directions.
            If loggedDealerGenericPolicy.CanDeposit Then

                My.Forms.frmMoneyTransactions.optDeposit.Visible = True

            Else

                My.Forms.frmMoneyTransactions.optDeposit.Visible = False

                ' IIf evaluates both resource strings and picks the wording by
                ' CommissionAsPremium. For example, with CommissionAsPremium True the note names
                ' Advance instead of Deposit. Later checks in this function may set further notes
                ' on the same label.
                If (My.Forms.frmMoneyTransactions.optDeposit.IsChecked) Then SetNote(My.Forms.frmMoneyTransactions.lblNote, String.Format("You are not able to make {0} anymore.", IIf(CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit)), False)
            End If


            If loggedDealerGenericPolicy.CanWithdraw Then

                My.Forms.frmMoneyTransactions.optWithdraw.Visible = True

            Else

                My.Forms.frmMoneyTransactions.optWithdraw.Visible = False

                ' The wording switches between Refund and Withdraw by the same flag.
                If (My.Forms.frmMoneyTransactions.optWithdraw.IsChecked) Then SetNote(My.Forms.frmMoneyTransactions.lblNote, String.Format("You are not able to make {0} anymore.", IIf(CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw)), False)
            End If


            If loggedDealerGenericPolicy.CanAdjustment Then

                My.Forms.frmMoneyTransactions.optAdjustment.Visible = True

            Else

                My.Forms.frmMoneyTransactions.optAdjustment.Visible = False

                ' This message has fixed wording because adjustments have no premium-mode alias
                ' here.
                If (My.Forms.frmMoneyTransactions.optAdjustment.IsChecked) Then SetNote(My.Forms.frmMoneyTransactions.lblNote, "You are not able to make Adjustments anymore.", False)
            End If

            If loggedDealerGenericPolicy.CanCreditIn Then

                My.Forms.frmMoneyTransactions.optCreditIn.Visible = True
            Else

                My.Forms.frmMoneyTransactions.optCreditIn.Visible = False

                ' Credit-In and Credit-Out share the Trust/Credit wording and differ only in the
                ' suffix.
                If (My.Forms.frmMoneyTransactions.optCreditIn.IsChecked) Then SetNote(My.Forms.frmMoneyTransactions.lblNote, String.Format("You are not able to make {0}-In anymore.", IIf(CommissionAsPremium, My.Resources.GeneralStrings.Trust, My.Resources.GeneralStrings.Credit)), False)
            End If

            If loggedDealerGenericPolicy.CanCreditOut Then

                My.Forms.frmMoneyTransactions.optCreditOut.Visible = True
            Else

                My.Forms.frmMoneyTransactions.optCreditOut.Visible = False

                If (My.Forms.frmMoneyTransactions.optCreditOut.IsChecked) Then SetNote(My.Forms.frmMoneyTransactions.lblNote, String.Format("You are not able to make {0}-Out anymore.", IIf(CommissionAsPremium, My.Resources.GeneralStrings.Trust, My.Resources.GeneralStrings.Credit)), False)
            End If

            ' True means only that a policy was present and applied, not that any option is
            ' visible.
            Return True

        End If

    End Function


    ''' <summary>
    ''' Applies the dealer currency-policy rights to the currencies tab of frmDealersPolicies, with
    ''' no parameter fill afterwards.
    ''' </summary>
    Function ConfigureDealerCurrenciesPolicyForm() As Boolean

        If loggedDealerGenericPolicy Is Nothing Then

            Return False

        Else

            If Not loggedDealerGenericPolicy.CanCreateDealerCurrencyPolicy Then
                My.Forms.frmDealersPolicies.btnCurrenciesAdd.Enabled = False
            Else
                My.Forms.frmDealersPolicies.btnCurrenciesAdd.Enabled = True
            End If

            If Not loggedDealerGenericPolicy.CanUpdateDeleteDealerCurrencyPolicy Then
                My.Forms.frmDealersPolicies.btnCurrenciesUpdate.Enabled = False
                My.Forms.frmDealersPolicies.btnCurrenciesDelete.Enabled = False
            Else
                My.Forms.frmDealersPolicies.btnCurrenciesUpdate.Enabled = True
                My.Forms.frmDealersPolicies.btnCurrenciesDelete.Enabled = True
            End If

            If My.Forms.frmDealersPolicies.btnCurrenciesAdd.Enabled Or My.Forms.frmDealersPolicies.btnCurrenciesUpdate.Enabled Or My.Forms.frmDealersPolicies.btnCurrenciesDelete.Enabled Then

                My.Forms.frmDealersPolicies.ShowCurrenciesTab()
            Else

                My.Forms.frmDealersPolicies.HideCurrenciesTab()
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' MustExit is reset on every call, so a True left over from a previous call never leaks
    ''' through. Only HttpStatusCode.Unauthorized sets it; every other code, including server
    ''' errors, leaves it False.
    ''' </summary>
    Sub GlobalHTTPResult(Result As HttpStatusCode, ByRef MustExit As Boolean, Optional isCheckSessionAPI As Boolean = False)

        MustExit = False

        Select Case Result
            Case HttpStatusCode.Unauthorized

                ' Callers are expected to stop their own processing when MustExit comes back True.
                MustExit = True

                ' The session-check caller gets the exit signal without the connection interface
                ' being switched to the expired-session state.
                If Not isCheckSessionAPI Then SetConnectionInterface(False, My.Resources.GeneralStrings.SessionHasExpired)

        End Select

    End Sub

    ''' <summary>
    ''' Closes every form owned by the MDI window except the docking library's auto-hide popups.
    ''' </summary>
    Sub CloseOwnedForms()

        Try

            ' An exception thrown by any Close ends the loop and is discarded, so forms after it
            ' in OwnedForms stay open.
            For Each mForm As Form In My.Forms.frmMDI.OwnedForms

                If mForm.[GetType]() <> GetType(Telerik.WinControls.UI.Docking.AutoHidePopup) Then mForm.Close()

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Makes UserID the selected account. Dealer, Department and Office users are found but
    ''' ignored, and a client is selected only once its currency and generic policy details are
    ''' cached.
    ''' </summary>
    Sub SelectUser(UserID As Long, ByVal savedLogin As Boolean, selectAfterDetails As Boolean, ByVal CallerForm As Form)

        ' Nothing is selected while the system is finalizing.
        If finalizingSystem Then Exit Sub

        ' While a selection is in progress, only a call marked selectAfterDetails gets through;
        ' any other call is dropped.
        If isSelectingUser And Not selectAfterDetails Then Exit Sub

        '---------------------------------------------------------------------------------------
        'Search UserType
        Dim mUserTypeID As General.UsersTypes_Enum
        Dim mUser As User = Nothing

        ' An id missing from usersDictionary is treated as a user the dealer has no permission on.
        If Not usersDictionary.ContainsKey(UserID) Then

            ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionOnThisUser)

            Exit Sub
        Else
            mUser = usersDictionary(UserID)
            mUserTypeID = mUser.UserTypeId
        End If
        '----------------------------------------------------------------------------------------


        'First Check User Type, if so then just end
        If (mUserTypeID = General.UsersTypes_Enum.Dealer) Or (mUserTypeID = General.UsersTypes_Enum.Department) Or (mUserTypeID = General.UsersTypes_Enum.Office) Then

        Else


            ' The currency policy must already be in clientCurrenciesPoliciesDicc; its details may
            ' still be missing. Until then, the user sees a wait message, except on a saved login,
            ' and no selection state changes.
            If Not systemIsReady OrElse Not clientCurrenciesPoliciesDicc.ContainsKey(mUser.CurrenciesPolicyId) Then

                If Not savedLogin Then

                    ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)

                End If

            Else

                'Check if any rules are Enabled and alert
                If EquityRules.Count > 0 Or MarginLevelRules.Count > 0 Or PnlRules.Count > 0 Then
                    ' The three rule dictionaries are merged as key/value pairs, so identical
                    ' pairs collapse. The same key carrying two different rule objects would make
                    ' ToDictionary throw on the duplicate key.
                    Dim ActiveRules As Dictionary(Of String, LiquidationRule) = (EquityRules.Union(PnlRules).Union(MarginLevelRules)).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                    ' Only rules with Enabled set count toward the warning; disabled rules do not
                    ' prompt the user.
                    Dim EnabledRules As Dictionary(Of String, LiquidationRule) = ActiveRules.Where(Function(rule) rule.Value.Enabled).ToDictionary(Function(p) p.Key, Function(p) p.Value)
                    If EnabledRules.Count > 0 Then
                        ' Answering No leaves the previous selection untouched, because nothing
                        ' has been highlighted or marked yet.
                        If Message(My.Resources.GeneralStrings.NoteThatSelectingAccountWillDisableRules, My.Resources.GeneralStrings.SelectUser, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = DialogResult.Yes Then
                            DisableAllLiquidationRules()
                        Else
                            Exit Sub
                        End If
                    End If
                End If


                ' The highlight moves from the previously selected node to the new one before any
                ' policy request is sent.
                UnhighlightNode(lastSelectedUserId)

                HighlightNode(UserID)

                If Not selectAfterDetails Then PlaySound(General.Sounds_Enum.SelectUser)

                ' The in-progress flag is set before the early exits below, so while policy
                ' details are pending, only a selectAfterDetails call passes the guard at the top.
                SetIsSelectingUserValue(True, GetUserNodeName(UserID, False, True))

                'Get policies
                If clientCurrenciesPoliciesDicc(mUser.CurrenciesPolicyId).CurrenciesDetails Is Nothing Then

                    ' Currency policy details are fetched first. This call returns without
                    ' building the selection.
                    mServer.RequestGetCurrenciesPolicyDetails(mUser.CurrenciesPolicyId, General.UsersTypes_Enum.Client, UserID, CallerForm)

                    Exit Sub

                Else

                    ' A cached generic policy counts as loaded only once its GmtOffset is set;
                    ' otherwise its details are requested.
                    If clientGenericPoliciesDicc.ContainsKey(mUser.GenericPolicyId) Then
                        If clientGenericPoliciesDicc(mUser.GenericPolicyId).GmtOffset Is Nothing Then

                            mServer.RequestGetGenericPolicyDetails(mUser.GenericPolicyId, General.UsersTypes_Enum.Client, UserID, False, CallerForm)

                            Exit Sub

                        End If
                    Else

                        ' A generic policy id absent from the cache takes the same request path.
                        mServer.RequestGetGenericPolicyDetails(mUser.GenericPolicyId, General.UsersTypes_Enum.Client, UserID, False, CallerForm)

                        Exit Sub

                    End If

                End If


                '------------------------------------------------------------------------------------------------
                ' Basic Selected User Info
                '------------------------------------------------------------------------------------------------
                vSelectedUser.Dispose()
                vSelectedUser = Nothing
                ' The previous selection has been disposed and replaced by a fresh object, so no
                ' field from the prior user carries over.
                vSelectedUser = New SelectedUser

                vSelectedUser.UserId = UserID
                vSelectedUser.AccountId = mUser.AccountId
                vSelectedUser.UserCurrencyId = mUser.UserCurrencyId
                vSelectedUser.ScriptSign = mUser.ScriptSign
                vSelectedUser.TradingType = mUser.TradingType


                '------------------------------------------------------------------------------------------
                'Policy
                vSelectedUser.CurrencyPolicy = clientCurrenciesPoliciesDicc(mUser.CurrenciesPolicyId)
                ' Both dictionary lookups are guaranteed to find their keys: the currency id was
                ' checked before the rule prompt, and the generic id by the request branches
                ' above.
                vSelectedUser.GenericPolicy = clientGenericPoliciesDicc(mUser.GenericPolicyId)

                '------------------------------------------------------------------------------------------

                If systemSettings?.EnableFSCharting Then
                    ' The FS charting task starts only when systemSettings is present and enables
                    ' it; a missing systemSettings skips it.
                    My.Forms.frmMDI.StartFSChartScheduledTask()
                End If

                ' The trading type is applied before bid/ask values are refreshed, so each symbol
                ' recalculates under the new user's settings.
                GlobalApplySelectedTradingType()

                RefreshBidAskValuesForAllCurrencies()

                'Financial Standings
                mServer.RequestGetFinancialStandings(UserID, CallerForm)
                'History
                mServer.RequestGetHistory(vSelectedUser.UserId, SpecificPeriodInLocalTime(General.Periods_Enum.LastDay), Date.MaxValue, CallerForm)

                'Price Alerts
                mServer.RequestGetPriceAlerts(UserID, CallerForm)

                'Cash Request
                mServer.RequestGetCashRequests(UserID, CallerForm)

                ' Financial standings, one day of history, price alerts, cash requests and credit
                ' loans are all requested with the same CallerForm. History runs from the start of
                ' the last local day to Date.MaxValue.
                mServer.RequestGetCreditLoans(UserID, CallerForm)

                'Close Manual Position & ManualClose If Open
                If My.Forms.frmManualNewPosition.Visible Then My.Forms.frmManualNewPosition.Close()
                ' Order and request dialogs opened for the previous user are closed so they cannot
                ' act on the new account.
                If My.Forms.frmManualClosePosition.Visible Then My.Forms.frmManualClosePosition.Close()
                'Close marketTradingTab And ClosePositionsTab And Exitorder if open
                CloseMarketTradingInstances()
                If My.Forms.frmExitOrder.Visible Then My.Forms.frmExitOrder.Close()
                If My.Forms.frmSpecificPeriod.Visible Then My.Forms.frmSpecificPeriod.Close()
                If My.Forms.frmPriroVelBuySellOrders.Visible Then My.Forms.frmPriroVelBuySellOrders.Close()
                If My.Forms.FrmPriceAlert.Visible Then My.Forms.FrmPriceAlert.Close()
                If My.Forms.frmCreateUpdateCashRequest.Visible Then My.Forms.frmCreateUpdateCashRequest.Close()
                If My.Forms.frmCreateUpdateCreditLoan.Visible Then My.Forms.frmCreateUpdateCreditLoan.Close()

                ' Clears any wait or permission message left from an earlier attempt.
                ShowGeneralMessage(String.Empty)

                'Fill User Name in TopNavigatior
                My.Forms.frmNavigator.txtSelectAccount.NullText = lastSelectedUserName

                'fill MDI title with user + account info
                SetMDIText()


                '----------------Fill Currencies Policies--------------------
                FillCurrenciesPoliciesToMW()

                '------------------------------------------------------------------------
                'Refresh scriptSign
                RefreshFSBarScriptSign()

                'Select Last day as default for History always
                With My.Forms.FrmHistory
                    ' The history menu is reset to Last Day to match the one-day history range
                    ' requested above.
                    .UncheckAllItems()
                    .RadMenuItemLastDay.IsChecked = True
                End With

                ' The trade grid's selection menu captions are reset to their resource texts on
                ' every selection.
                With My.Forms.FrmTrade
                    .RadMenuItemSelectAll.Text = My.Resources.GeneralStrings.SelectAll
                    .RadMenuItemSelectProfitable.Text = My.Resources.GeneralStrings.SelectProfitable
                    .RadMenuItemSelectUnprofitable.Text = My.Resources.GeneralStrings.SelectUnProfitable
                End With

            End If

        End If

    End Sub

    ''' <summary>
    ''' Asks every symbol in symbolsDic to recompute its bid/ask values; with an empty dictionary
    ''' nothing happens.
    ''' </summary>
    Sub RefreshBidAskValuesForAllCurrencies()
        For Each symbol As Currency In symbolsDic.Values
            symbol.RefreshBidAskValues()
        Next
    End Sub

    ''' <summary>
    ''' Without a selected broker the method returns and EnableDDEServer keeps its previous value.
    ''' </summary>
    Sub ConfigureDDEAvailability()

        If SelectedBroker Is Nothing Then Exit Sub

        Dim vEnableDDEServerUserIds As String = EnableDDEServerUserIds
        ' An empty list disables the DDE server and "-1" enables it for every user. Any other
        ' value is read as a comma-separated id list.
        Select Case vEnableDDEServerUserIds

            Case ""
                EnableDDEServer = False

            Case "-1"
                EnableDDEServer = True

            Case Else
                Dim allowedUserIDs As List(Of String) = vEnableDDEServerUserIds.Split(","c).ToList
                Dim userID As String
                For Each userID In allowedUserIDs
                    ' Each entry is trimmed and converted with Val. For example, "12, 40" enables
                    ' the server for logged user 40 and disables it for user 7. The first match
                    ' ends the method.
                    If loggedUserID = Val(userID.Trim) Then
                        EnableDDEServer = True
                        Exit Sub
                    End If
                Next
                EnableDDEServer = False

        End Select

    End Sub


    ''' <summary>
    ''' Works like the DDE rule but adds role checks first, and any exception is logged rather than
    ''' raised.
    ''' </summary>
    Sub ConfigureSignalAvailability()
        Try

            If SelectedBroker Is Nothing Then
                Exit Sub
            End If

            ' Only Dealer and Department users can ever get the signal server; every other type is
            ' switched off before the list is read.
            If loggedUserTypeID <> General.UsersTypes_Enum.Dealer AndAlso loggedUserTypeID <> General.UsersTypes_Enum.Department Then
                EnableSignalServer = False
                Exit Sub
            End If


            ' The super root user is enabled regardless of the configured id list.
            If IsSuperRootUser() Then
                EnableSignalServer = True
                Exit Sub
            End If

            Dim vEnableSignalServerUserIds As String = EnableSignalServerUserIds
            ' The same list rules apply: empty means off and "-1" means on for every dealer or
            ' department. For example, "5,9" with logged user 9 turns the signal server on.
            Select Case vEnableSignalServerUserIds

                Case ""
                    EnableSignalServer = False

                Case "-1"
                    EnableSignalServer = True

                Case Else
                    Dim allowedUserIDs As List(Of String) = vEnableSignalServerUserIds.Split(","c).ToList
                    Dim userID As String
                    For Each userID In allowedUserIDs
                        If loggedUserID = Val(userID.Trim) Then
                            EnableSignalServer = True
                            Exit Sub
                        End If
                    Next
                    EnableSignalServer = False

            End Select

        Catch ex As Exception
            ' A failure is logged under this method's name, and EnableSignalServer keeps whatever
            ' value it had reached.
            AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)

        End Try

    End Sub

End Module
