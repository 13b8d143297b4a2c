' Routes a received reflection string to the matching mReflections handler.
' UpdateReflectionProcessing serves Dealer and Department sessions and InsertReflectionProcessing
' serves Client and Office sessions. Each router reads the shared loggedUserTypeID and returns
' without doing anything unless it names one of its two user types, so for one value of that field
' at most one router acts on a given string. An accepted string goes to
' _LannoVia.ExctractReflection, which yields a BaseRow: its FunctionToken picks the Case, and its
' AffectedId becomes the handler's first argument, usually followed by the raw string and
' sometimes the form. Tokens with no matching Case, and tokens under the empty Case lines of the
' client router, are dropped silently.
Imports CyteTro.General

Partial Module mGeneral
#Region "reflection"

#Region "Update_Reflection"
    ''' <summary>
    ''' Handles reflections for Dealer and Department sessions and covers the widest token set,
    ''' including dealer policies, robo, copier and agent policies, FS and HardDelete progress,
    ''' margin calls and settlement. msForm is never read here; it is only passed on to the handlers
    ''' that take a form. Example: a Login_Dealer_Department string received while loggedUserTypeID
    ''' is Dealer passes the guard, and UserLoginReflection gets AffectedId, the string and msForm.
    ''' </summary>
    Public Sub UpdateReflectionProcessing(ByVal passedReflection As String, ByVal msForm As Form)

        ' Parallel.Invoke with a single action does not return until that action finishes, so the
        ' caller still waits for the whole dispatch. The action may run on a pool thread rather
        ' than the calling one. An exception from extraction or from a handler reaches the caller
        ' wrapped in an AggregateException rather than as its own type.
        Parallel.Invoke(Sub()
                            ' Guard on the session's user type. For Client or Office sessions the
                            ' action ends here and nothing is extracted, which leaves those
                            ' sessions to InsertReflectionProcessing. The check runs inside the
                            ' action, so it sees loggedUserTypeID as it stands when the action
                            ' executes.
                            If (loggedUserTypeID = General.UsersTypes_Enum.Dealer) Or (loggedUserTypeID = General.UsersTypes_Enum.Department) Then
                                ' The string is decoded once here, and the same string is still
                                ' forwarded to most handlers, so any handler that needs more than
                                ' AffectedId has the full text. Using requires BaseRow to be
                                ' disposable and disposes it only after the Select returns, so
                                ' each handler finishes first; handlers get AffectedId and the
                                ' string, never bRow itself. If extraction yields Nothing, reading
                                ' FunctionToken throws and the dispatch ends with that exception.
                                Using bRow As BaseRow = _LannoVia.ExctractReflection(Of BaseRow)(passedReflection)
                                    ' VB Select Case runs only the first matching Case and never
                                    ' falls through, and there is no Case Else, so a token not
                                    ' listed below is ignored without error. Several tokens
                                    ' handled here are silenced or missing in
                                    ' InsertReflectionProcessing: the dealer-department, dealer
                                    ' policy, robo, copier, agent, FS, HardDelete, policy
                                    ' transfer, margin call and settlement cases.
                                    Select Case bRow.FunctionToken
                                        Case Reflections_Enum.Create_Client_Office
                                            mReflections.CreateClientOfficeReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Create_Dealer_Department
                                            mReflections.CreateDealerDepartmentReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Client_Office
                                            ' This delete passes only AffectedId, as do the
                                            ' currency, dealer department, amount unit, robo,
                                            ' copier and agent policy deletes and the cleared
                                            ' margin call. Those handlers get nothing from the
                                            ' string beyond the id, so giving them more data means
                                            ' changing both the handler signature and this call.
                                            mReflections.DeleteClientOfficeReflection(bRow.AffectedId)
                                        Case Reflections_Enum.Delete_Currencies_Policy
                                            ' Delete_Currencies_Policy and Delete_Generic_Policy
                                            ' carry no client or dealer prefix, and each reaches a
                                            ' single handler here. The client router matches these
                                            ' two tokens and ignores them.
                                            mReflections.DeleteCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Currency
                                            mReflections.DeleteCurrencyReflection(bRow.AffectedId)
                                        Case Reflections_Enum.Delete_Dealer_Department
                                            mReflections.DeleteDealerDepartmentReflection(bRow.AffectedId)
                                        Case Reflections_Enum.Delete_Generic_Policy
                                            mReflections.DeleteGenericPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_MoneyTransaction
                                            ' Unlike most deletes, money transaction deletion also
                                            ' passes the raw string, so its handler can read more
                                            ' than the id.
                                            mReflections.DeleteMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Disconnect_Client_Office
                                            ' Disconnect_Client_Office and
                                            ' Disconnect_Inside_Client_Office reach the same
                                            ' handler with identical arguments. The token itself
                                            ' is not passed, so any difference between the two can
                                            ' only come from the contents of passedReflection.
                                            mReflections.DisconnectClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Disconnect_Inside_Client_Office
                                            mReflections.DisconnectClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Disconnect_Dealer_Department
                                            ' Same pairing for the dealer-department disconnect
                                            ' variants: both land in
                                            ' DisconnectDealerDepartmentReflection with the form.
                                            mReflections.DisconnectDealerDepartmentReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Disconnect_Inside_Dealer_Department
                                            mReflections.DisconnectDealerDepartmentReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Login_Client_Office
                                            ' Logins from both user families go into
                                            ' UserLoginReflection. Because the token is dropped,
                                            ' the handler can only tell a client login from a
                                            ' dealer login through AffectedId or passedReflection.
                                            mReflections.UserLoginReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Login_Dealer_Department
                                            mReflections.UserLoginReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Logout_Client_Office
                                            ' Logout also shares one handler across both families,
                                            ' but unlike login it receives no form.
                                            mReflections.UserLogoutReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Logout_Dealer_Department
                                            mReflections.UserLogoutReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Client_Currencies_Policy
                                            mReflections.NewClientCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Client_Generic_Policy
                                            mReflections.NewClientGenericPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Currency
                                            mReflections.CreateCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Dealer_Currencies_Policy
                                            mReflections.NewDealerCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Dealer_Generic_Policy
                                            mReflections.NewDealerGenericPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_MoneyTransaction
                                            mReflections.NewMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Transfer_Client_Office
                                            ' Transfer_Client_Office and
                                            ' Transfer_Dealer_Department both go to
                                            ' TransferUserReflection with the form, while
                                            ' Transfer_Currency has its own handler.
                                            mReflections.TransferUserReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Dealer_Department
                                            mReflections.TransferUserReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Currency
                                            mReflections.TransferCurrencyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Client_Currencies_Policy
                                            mReflections.UpdateClientCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Client_Generic_Policy
                                            ' The client generic policy update receives msForm,
                                            ' but the dealer generic policy update below does not.
                                            ' Moving logic between the two handlers therefore also
                                            ' means changing what this call passes.
                                            mReflections.UpdateClientGenericPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Client_Office
                                            mReflections.UpdateClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Currency
                                            mReflections.UpdateCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Dealer_Currencies_Policy
                                            mReflections.UpdateDealerCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Dealer_Department
                                            mReflections.UpdateDealerDepartmentReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Dealer_Generic_Policy
                                            mReflections.UpdateDealerGenericPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_MoneyTransaction
                                            mReflections.UpdateMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Announce_Note
                                            mReflections.AnnounceNoteReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Manual_Open_Position
                                            ' Among the position cases, only the Update and Delete
                                            ' variants of open and close positions receive the
                                            ' form. Manual opens and closes and the market cases
                                            ' get only the id and the string.
                                            mReflections.ManualOpenPositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Open_Position
                                            mReflections.UpdateOpenPositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Delete_Open_Position
                                            mReflections.DeleteOpenPositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Manual_Close_Position
                                            mReflections.ManualClosePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Close_Position
                                            mReflections.UpdateClosePositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Delete_Close_Position
                                            mReflections.DeleteClosePositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.New_Market
                                            ' New_Market, Close_Market and Close_Market_By_Hedge
                                            ' map to the handlers named Market…PositionReflection.
                                            ' Both routers use these same three pairs.
                                            mReflections.MarketOpenPositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Close_Market
                                            mReflections.MarketClosePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Close_Market_By_Hedge
                                            mReflections.MarketCloseByHedgePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Amount_Unit
                                            ' Amount unit create and update pass the string, but
                                            ' the delete below passes only the id.
                                            mReflections.NewAmountUnitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Amount_Unit
                                            mReflections.UpdateAmountUnitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Amount_Unit
                                            mReflections.DeleteAmountUnitReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_Entry
                                            mReflections.NewEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Entry
                                            mReflections.UpdateEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Entry
                                            mReflections.DeleteEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_SLTP
                                            ' The SLTP tokens map to handlers named Exit rather
                                            ' than SLTP, with the same three pairs in both
                                            ' routers.
                                            mReflections.NewExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_SLTP
                                            mReflections.UpdateExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_SLTP
                                            mReflections.DeleteExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Copy_Currency
                                            mReflections.CopyCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Entry_Order_Hit
                                            ' The order-hit and liquidation events call handlers
                                            ' without the Reflection suffix, but with the same
                                            ' id-and-string arguments as their neighbours.
                                            mReflections.EntryOrderHit(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.SLTP_Order_Hit
                                            mReflections.SLTPOrderHit(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.User_Liquidated
                                            mReflections.UserLiquidated(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Robo_Dealer_Policy
                                            mReflections.NewRoboDealerPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Robo_Dealer_Policy
                                            mReflections.UpdateRoboDealerPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Robo_Dealer_Policy
                                            ' Called by this exact name; like the other policy
                                            ' deletes below, it takes only the id.
                                            mReflections.DeleteDaelerRoboPolicyReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_AccountCopier_Policy
                                            mReflections.NewAccountCopierPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_AccountCopier_Policy
                                            mReflections.UpdateAccountCopierPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_AccountCopier_Policy
                                            mReflections.DeleteAccountCopierPolicyReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_AgentCommission_Policy
                                            mReflections.NewAgentCommissionPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_AgentCommission_Policy
                                            mReflections.UpdateAgentCommissionPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_AgentCommission_Policy
                                            mReflections.DeleteAgentCommissionPolicyReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_Mail
                                            ' Mail create, delete and update all pass the id and
                                            ' the string, and both routers handle them the same
                                            ' way.
                                            mReflections.NewMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Mail
                                            mReflections.DeleteMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Mail
                                            mReflections.UpdateMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_SpaceStation_Setting
                                            ' Update_SpaceStation_Setting is the only case that
                                            ' ignores AffectedId and passes just the string, so
                                            ' this handler has only the payload to identify the
                                            ' change.
                                            mReflections.UpdateSpaceStationSettingReflection(passedReflection)
                                        Case Reflections_Enum.FS_Progress
                                            ' FS_Progress gets only the id and string, while
                                            ' FS_Finished also gets the form. Both HardDelete
                                            ' events go without the form.
                                            mReflections.FSProgressReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.FS_Finished
                                            mReflections.FSFinishedReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.HardDelete_Progress
                                            mReflections.HardDeleteProgressReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.HardDelete_Finished
                                            mReflections.HardDeleteFinishedReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Transfer_Client_Currency_Policy
                                            ' All five policy transfer tokens pass the form. The
                                            ' client router silences every one of them, including
                                            ' the client currency policy transfer.
                                            mReflections.TransferClientCurrencyPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Dealer_Currency_Policy
                                            mReflections.TransferDealerCurrencyPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Robo_Policy
                                            mReflections.TransferRoboPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Copier_Policy
                                            mReflections.TransferCopierPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Agent_Policy
                                            mReflections.TransferAgentPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.New_Price_Alert
                                            ' One-off and frequent price alerts have separate new,
                                            ' update and delete handlers. Only one hit token and
                                            ' handler appear, with no frequent-alert counterpart.
                                            mReflections.NewPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Frequent_Price_Alert
                                            mReflections.NewFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Price_Alert
                                            mReflections.UpdatePriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Frequent_Price_Alert
                                            mReflections.UpdateFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Price_Alert
                                            mReflections.DeletePriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Frequent_Price_Alert
                                            mReflections.DeleteFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Price_Alert_Hit
                                            mReflections.HitPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Souq_Branch
                                            ' Souq branch and item events each have their own new,
                                            ' update and delete handler, all taking the id and the
                                            ' string.
                                            mReflections.NewSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Souq_Branch
                                            mReflections.UpdateSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Souq_Branch
                                            mReflections.DeleteSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Souq_Item
                                            mReflections.NewSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Souq_Item
                                            mReflections.DeleteSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Souq_Item
                                            mReflections.UpdateSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Reached_Margin_Call
                                            ' Reached_Margin_Call passes the string, while
                                            ' UNReached_Margin_Call passes only the id. Of the two
                                            ' routers, only this one runs a handler for either.
                                            mReflections.MarginCallReachedReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.UNReached_Margin_Call
                                            mReflections.MarginCallUNReachedReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_Cash_Request
                                            ' Cash request create, update and delete each have a
                                            ' handler, and a status change goes to
                                            ' AcceptRejectCashRequestReflection.
                                            mReflections.NewCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Cash_Request
                                            mReflections.UpdateCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Cash_Request
                                            mReflections.DeleteCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Cash_Request_StatusChanged
                                            mReflections.AcceptRejectCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Credit_Loan
                                            mReflections.NewCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Credit_Loan
                                            mReflections.UpdateCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Credit_Loan
                                            mReflections.DeleteCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Accepted
                                            ' Accepted, partially accepted and rejected loans
                                            ' share AcceptRejectCreditLoanReflection with
                                            ' identical arguments, so the handler can only learn
                                            ' the outcome from passedReflection. Example: a
                                            ' Credit_Loan_Rejected string and a
                                            ' Credit_Loan_Accepted string for the same loan id
                                            ' produce the same call shape and differ only in their
                                            ' text.
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Partially_Accepted
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Rejected
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.SETTLEMENT_PROGRESS
                                            ' Settlement progress and completion appear only in
                                            ' this router. InsertReflectionProcessing has no Case
                                            ' for them, so Client and Office sessions drop them
                                            ' for lack of a Case Else.
                                            mReflections.SettlementProgressReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.SETTLEMENT_COMPLETED
                                            mReflections.SettlementCompletedReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Pending_Position_Before_Handling
                                            ' The pending-position events before and after
                                            ' handling are routed identically by both routers.
                                            mReflections.PendingPositionBeforeHandlingReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Pending_Position_After_Handling
                                            mReflections.PendingPositionAfterHandlingReflection(bRow.AffectedId, passedReflection)
                                    End Select
                                End Using
                            End If
                        End Sub)
    End Sub

#End Region

#Region "Insert_Reflection"
    ''' <summary>
    ''' Client and Office counterpart of UpdateReflectionProcessing, with the same extraction and
    ''' dispatch, but dealer-side tokens are matched and then discarded. Example: in a Client
    ''' session, Login_Dealer_Department hits an empty Case and nothing runs, while
    ''' Login_Client_Office reaches UserLoginReflection with the form. A SETTLEMENT_COMPLETED string
    ''' in an Office session matches no Case at all and is also dropped.
    ''' </summary>
    Public Sub InsertReflectionProcessing(ByVal passedReflection As String, ByVal msForm As Form)

        ' Same single-action Parallel.Invoke as the dealer router: the call blocks until dispatch
        ' ends, and handler exceptions surface as an AggregateException.
        Parallel.Invoke(Sub()
                            ' Mirror of the dealer guard: Dealer and Department sessions return
                            ' here without extracting the string.
                            If (loggedUserTypeID = General.UsersTypes_Enum.Client) Or (loggedUserTypeID = General.UsersTypes_Enum.Office) Then
                                ' Disposed after the Select, as in the dealer router; handlers
                                ' receive only AffectedId and the string.
                                Using bRow As BaseRow = _LannoVia.ExctractReflection(Of BaseRow)(passedReflection)
                                    Select Case bRow.FunctionToken
                                        ' Every Case from here through UNReached_Margin_Call has
                                        ' an empty body, so each listed token is matched and
                                        ' nothing happens. VB does not fall through, so these
                                        ' lines are not stacked labels for
                                        ' CreateClientOfficeReflection below. To start handling
                                        ' one of these tokens, give it its own body rather than
                                        ' placing it next to another Case.
                                        Case Reflections_Enum.Create_Dealer_Department
                                        Case Reflections_Enum.Update_Dealer_Department
                                        Case Reflections_Enum.Delete_Dealer_Department
                                        Case Reflections_Enum.Login_Dealer_Department
                                        Case Reflections_Enum.Logout_Dealer_Department
                                        Case Reflections_Enum.Disconnect_Dealer_Department
                                        Case Reflections_Enum.Disconnect_Inside_Dealer_Department
                                        Case Reflections_Enum.Transfer_Dealer_Department
                                        Case Reflections_Enum.Delete_Currencies_Policy
                                        Case Reflections_Enum.Delete_Generic_Policy
                                        Case Reflections_Enum.New_Dealer_Currencies_Policy
                                        Case Reflections_Enum.Update_Dealer_Currencies_Policy
                                        Case Reflections_Enum.New_Dealer_Generic_Policy
                                        Case Reflections_Enum.Update_Dealer_Generic_Policy
                                        Case Reflections_Enum.New_Robo_Dealer_Policy
                                        Case Reflections_Enum.Update_Robo_Dealer_Policy
                                        Case Reflections_Enum.Delete_Robo_Dealer_Policy
                                        Case Reflections_Enum.New_AccountCopier_Policy
                                        Case Reflections_Enum.Update_AccountCopier_Policy
                                        Case Reflections_Enum.Delete_AccountCopier_Policy
                                        Case Reflections_Enum.New_AgentCommission_Policy
                                        Case Reflections_Enum.Update_AgentCommission_Policy
                                        Case Reflections_Enum.Delete_AgentCommission_Policy
                                        Case Reflections_Enum.FS_Progress
                                        Case Reflections_Enum.FS_Finished
                                        Case Reflections_Enum.HardDelete_Progress
                                        Case Reflections_Enum.HardDelete_Finished
                                        Case Reflections_Enum.Transfer_Client_Currency_Policy
                                        Case Reflections_Enum.Transfer_Dealer_Currency_Policy
                                        Case Reflections_Enum.Transfer_Robo_Policy
                                        Case Reflections_Enum.Transfer_Copier_Policy
                                        Case Reflections_Enum.Transfer_Agent_Policy
                                        Case Reflections_Enum.Reached_Margin_Call
                                        ' Last of the empty cases: UNReached_Margin_Call ends the
                                        ' Select here, and so does Reached_Margin_Call above.
                                        ' Neither margin call event reaches a handler in Client or
                                        ' Office sessions.
                                        Case Reflections_Enum.UNReached_Margin_Call
                                        ' From here on, each call matches the dealer router's call
                                        ' for the same token argument for argument. A change to a
                                        ' handler's signature must therefore be made in both
                                        ' Select blocks.
                                        Case Reflections_Enum.Create_Client_Office
                                            mReflections.CreateClientOfficeReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Client_Office
                                            mReflections.DeleteClientOfficeReflection(bRow.AffectedId)
                                        Case Reflections_Enum.Delete_Currency
                                            mReflections.DeleteCurrencyReflection(bRow.AffectedId)
                                        Case Reflections_Enum.Delete_MoneyTransaction
                                            mReflections.DeleteMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Disconnect_Client_Office
                                            mReflections.DisconnectClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Disconnect_Inside_Client_Office
                                            mReflections.DisconnectClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Login_Client_Office
                                            ' Only the client-office login reaches
                                            ' UserLoginReflection here, because the
                                            ' dealer-department login was silenced above, even
                                            ' though the dealer router sends both to this handler.
                                            mReflections.UserLoginReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Logout_Client_Office
                                            mReflections.UserLogoutReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Client_Currencies_Policy
                                            mReflections.NewClientCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Client_Generic_Policy
                                            mReflections.NewClientGenericPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Currency
                                            mReflections.CreateCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_MoneyTransaction
                                            mReflections.NewMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Transfer_Client_Office
                                            ' Only Transfer_Client_Office reaches
                                            ' TransferUserReflection here;
                                            ' Transfer_Dealer_Department is one of the empty
                                            ' cases.
                                            mReflections.TransferUserReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Transfer_Currency
                                            mReflections.TransferCurrencyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Client_Currencies_Policy
                                            mReflections.UpdateClientCurrenciesPolicyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Client_Generic_Policy
                                            mReflections.UpdateClientGenericPolicyReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Client_Office
                                            mReflections.UpdateClientOfficeReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Update_Currency
                                            mReflections.UpdateCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_MoneyTransaction
                                            mReflections.UpdateMoneyTransactionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Announce_Note
                                            mReflections.AnnounceNoteReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Manual_Open_Position
                                            mReflections.ManualOpenPositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Open_Position
                                            mReflections.UpdateOpenPositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Delete_Open_Position
                                            mReflections.DeleteOpenPositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Manual_Close_Position
                                            mReflections.ManualClosePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Close_Position
                                            mReflections.UpdateClosePositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.Delete_Close_Position
                                            mReflections.DeleteClosePositionReflection(bRow.AffectedId, passedReflection, msForm)
                                        Case Reflections_Enum.New_Market
                                            mReflections.MarketOpenPositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Close_Market
                                            mReflections.MarketClosePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Close_Market_By_Hedge
                                            mReflections.MarketCloseByHedgePositionReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Amount_Unit
                                            mReflections.NewAmountUnitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Amount_Unit
                                            mReflections.UpdateAmountUnitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Amount_Unit
                                            mReflections.DeleteAmountUnitReflection(bRow.AffectedId)
                                        Case Reflections_Enum.New_Entry
                                            mReflections.NewEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Entry
                                            mReflections.UpdateEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Entry
                                            mReflections.DeleteEntryReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_SLTP
                                            mReflections.NewExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_SLTP
                                            mReflections.UpdateExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_SLTP
                                            mReflections.DeleteExitReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Copy_Currency
                                            mReflections.CopyCurrencyReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Entry_Order_Hit
                                            mReflections.EntryOrderHit(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.SLTP_Order_Hit
                                            mReflections.SLTPOrderHit(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.User_Liquidated
                                            mReflections.UserLiquidated(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Mail
                                            mReflections.NewMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Mail
                                            mReflections.DeleteMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Mail
                                            mReflections.UpdateMailReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_SpaceStation_Setting
                                            ' As in the dealer router, the settings update passes
                                            ' the string without an id.
                                            mReflections.UpdateSpaceStationSettingReflection(passedReflection)
                                        Case Reflections_Enum.New_Price_Alert
                                            mReflections.NewPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Frequent_Price_Alert
                                            mReflections.NewFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Price_Alert
                                            mReflections.UpdatePriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Frequent_Price_Alert
                                            mReflections.UpdateFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Price_Alert
                                            mReflections.DeletePriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Frequent_Price_Alert
                                            mReflections.DeleteFrequentPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Price_Alert_Hit
                                            mReflections.HitPriceAlertReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Souq_Branch
                                            mReflections.NewSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Souq_Branch
                                            mReflections.UpdateSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Souq_Branch
                                            mReflections.DeleteSouqBranchReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Souq_Item
                                            mReflections.NewSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Souq_Item
                                            mReflections.DeleteSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Souq_Item
                                            mReflections.UpdateSouqItemReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Cash_Request
                                            mReflections.NewCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Cash_Request
                                            mReflections.UpdateCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Cash_Request
                                            mReflections.DeleteCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Cash_Request_StatusChanged
                                            mReflections.AcceptRejectCashRequestReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.New_Credit_Loan
                                            mReflections.NewCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Update_Credit_Loan
                                            mReflections.UpdateCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Delete_Credit_Loan
                                            mReflections.DeleteCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Accepted
                                            ' The three loan outcomes again share one handler with
                                            ' identical arguments, so the outcome travels only
                                            ' inside passedReflection.
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Partially_Accepted
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Credit_Loan_Rejected
                                            mReflections.AcceptRejectCreditLoanReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Pending_Position_Before_Handling
                                            ' Last handled token. Any token not named in this
                                            ' Select, such as the settlement events, leaves
                                            ' without a call, and bRow is then disposed.
                                            mReflections.PendingPositionBeforeHandlingReflection(bRow.AffectedId, passedReflection)
                                        Case Reflections_Enum.Pending_Position_After_Handling
                                            mReflections.PendingPositionAfterHandlingReflection(bRow.AffectedId, passedReflection)
                                    End Select
                                End Using
                            End If
                        End Sub)
    End Sub
#End Region

#End Region

End Module
