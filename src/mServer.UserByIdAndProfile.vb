' Loads either one user's full record or the signed-in profile from the admin service and opens
' the matching edit form with the values filled in. Both methods follow the same steps: await the
' service call, move back to the calling form's thread with InvokeIfRequired, then check in turn
' that a result came back, that its Success flag is set, and that the user id exists in
' usersDictionary. Only when all three checks pass does a form open; each failed check shows a
' general message instead. The result row is disposed once it has been read, and an exception
' raised inside the Try becomes a generic retry message, also shown on the form's thread.
Imports System.Data.SqlClient
Imports Telerik.WinControls.UI
Imports Newtonsoft.Json
Imports System.Data.DataTableExtensions
Imports TicketsManagerService
Imports TelerikExport
Imports System.Web.HttpUtility
Imports System.Drawing
Imports System.Net.Http
Imports System.Net.Http.Headers


Partial Module mServer

#Region "3. back office"



#Region "Users Management"
    ''' <summary>
    ''' Async Sub, so the caller cannot await it or see its errors; everything, including failure
    ''' reporting, must happen in here. CurrentNode's Text goes into the window title, and the node
    ''' itself is handed to the edit form.
    ''' </summary>
    Public Async Sub CallGetUserByID(UserID As Long, CallerForm As System.Windows.Forms.Form, CurrentNode As RadTreeNode)
        Try
            Dim getUserByID As Row(Of GetUserByIDResult)

            ' The code after this Await may run on another thread, so all form and message work
            ' below is wrapped in InvokeIfRequired on CallerForm.
            getUserByID = Await _LannoVia.AdminService.GetUserByIDAsync(UserID)

            CallerForm.InvokeIfRequired(
                    Sub()
                        ' A Nothing result means the service gave no answer at all, which is
                        ' reported as a retry message rather than the server's own message.
                        If getUserByID IsNot Nothing Then
                            If getUserByID.Success Then
                                Dim user As User = Nothing
                                ' The user must already be in the local dictionary, because its
                                ' UserTypeId, not the service data, decides which form opens. If
                                ' the dictionary is Nothing, the same "does not exist" message is
                                ' shown.
                                If usersDictionary IsNot Nothing AndAlso usersDictionary.ContainsKey(UserID) Then
                                    user = usersDictionary(UserID)
                                    ' IIf always evaluates both branches and returns Object, so
                                    ' each default is converted to the declared type on
                                    ' assignment. Missing text becomes "", missing flags become
                                    ' False, and missing ids become 0 unless noted otherwise.
                                    Dim AccountID As Long = IIf(getUserByID.Data.AccountId Is Nothing, 0, getUserByID.Data.AccountId)                         'Account ID

                                    Dim FirstName As String = IIf(getUserByID.Data.FirstName Is Nothing, "", getUserByID.Data.FirstName)          'First Name
                                    Dim LastName As String = IIf(getUserByID.Data.LastName Is Nothing, "", getUserByID.Data.LastName)             'Last Name
                                    Dim Email As String = IIf(getUserByID.Data.Email Is Nothing, "", getUserByID.Data.Email)                      ' Email 
                                    Dim Mobile As String = IIf(getUserByID.Data.Mobile Is Nothing, "", getUserByID.Data.Mobile)                   'Mobile 
                                    Dim Country As String = IIf(getUserByID.Data.Country Is Nothing, "", getUserByID.Data.Country)                'Country
                                    Dim Username As String = IIf(getUserByID.Data.Username Is Nothing, "", getUserByID.Data.Username)             'Username
                                    Dim TelePhonePass As String = IIf(getUserByID.Data.TelephonePass Is Nothing, "", getUserByID.Data.TelephonePass)            ' Tele Phone Pass
                                    Dim Address As String = IIf(getUserByID.Data.Address Is Nothing, "", getUserByID.Data.Address)                'Address
                                    Dim ScriptSign As String = IIf(getUserByID.Data.ScriptSign Is Nothing, "", getUserByID.Data.ScriptSign)       'Script Sign
                                    Dim AccountPrefix As String = IIf(getUserByID.Data.AccountPrefix Is Nothing, "", getUserByID.Data.AccountPrefix)       'Account Prefix
                                    Dim Locked As Boolean = IIf(getUserByID.Data.Locked Is Nothing, False, getUserByID.Data.Locked)               'Locked
                                    Dim IgnoreLiquidation As Boolean = IIf(getUserByID.Data.IgnoreLiquidation Is Nothing, False, getUserByID.Data.IgnoreLiquidation) 'IgnoreLiquidation
                                    Dim ForceChangePw As Boolean = IIf(getUserByID.Data.ForceChangePw Is Nothing, False, getUserByID.Data.ForceChangePw)            'ForceChangePw
                                    Dim isDemo As Boolean = IIf(getUserByID.Data.Demo Is Nothing, False, getUserByID.Data.Demo)                   'Demo 
                                    Dim dealerCurrencyPolicyID As Long = IIf(getUserByID.Data.DealerCurrencyPolicy Is Nothing, 0, getUserByID.Data.DealerCurrencyPolicy)
                                    Dim dealerGenericPolicyID As Long = IIf(getUserByID.Data.DealerGenericPolicy Is Nothing, 0, getUserByID.Data.DealerGenericPolicy)
                                    Dim genericPolicyID As Long = IIf(getUserByID.Data.GenericPolicyId Is Nothing, 0, getUserByID.Data.GenericPolicyId)
                                    Dim CurrenciesPolicyID As Long = IIf(getUserByID.Data.CurrenciesPolicyId Is Nothing, 0, getUserByID.Data.CurrenciesPolicyId)
                                    ' A missing robo dealer or account mirroring policy becomes
                                    ' -1, not the 0 used by the other policy ids, so the receiving
                                    ' form gets a different value for these two.
                                    Dim RoboDealerPolicy As Long = IIf(getUserByID.Data.RoboDealerPolicyId Is Nothing, -1, getUserByID.Data.RoboDealerPolicyId)
                                    Dim AccountMirroringPolicy As Long = IIf(getUserByID.Data.AccountMirroringPolicyId Is Nothing, -1, getUserByID.Data.AccountMirroringPolicyId)
                                    Dim TradingType As String = IIf(getUserByID.Data.TradingType Is Nothing, "", getUserByID.Data.TradingType)              'Trading Type
                                    ' UserCurrencyID is a String, but its default is the number 1,
                                    ' so a missing currency id reaches the forms as "1".
                                    Dim UserCurrencyID As String = IIf(getUserByID.Data.UserCurrencyId Is Nothing, 1, getUserByID.Data.UserCurrencyId)
                                    ' These two tree node lists stay Nothing when missing, unlike
                                    ' the policy node lists below, which fall back to empty lists.
                                    Dim ClientTreeUserIdNode As List(Of Long) = IIf(getUserByID.Data.ClientTreeUserIdNode Is Nothing, Nothing, getUserByID.Data.ClientTreeUserIdNode)
                                    Dim DealerTreeUserIdNode As List(Of Long) = IIf(getUserByID.Data.DealerTreeUserIdNode Is Nothing, Nothing, getUserByID.Data.DealerTreeUserIdNode)
                                    Dim WhiteLabel As Boolean = IIf(getUserByID.Data.WhiteLabel Is Nothing, False, getUserByID.Data.WhiteLabel)
                                    Dim MaxUser As Long = IIf(getUserByID.Data.MaxUser Is Nothing, 0, getUserByID.Data.MaxUser)
                                    Dim AllowMultiSession As Boolean = IIf(getUserByID.Data.AllowMultiSession Is Nothing, False, getUserByID.Data.AllowMultiSession)
                                    Dim ClientPriceExecution As Boolean = IIf(getUserByID.Data.ClientPriceExecution Is Nothing, False, getUserByID.Data.ClientPriceExecution)
                                    Dim CloseOnly As Boolean = IIf(getUserByID.Data.CloseOnly Is Nothing, False, getUserByID.Data.CloseOnly)
                                    Dim NoSellAtLoss As Boolean = IIf(getUserByID.Data.NoSellAtLoss Is Nothing, False, getUserByID.Data.NoSellAtLoss)
                                    ' This is the only flag here whose default is True, so entry
                                    ' orders count as enabled when the service leaves the value
                                    ' out.
                                    Dim EnableEntryOrders As Boolean = IIf(getUserByID.Data.EnableEntryOrders Is Nothing, True, getUserByID.Data.EnableEntryOrders)
                                    Dim ignoreBlockTradeIfInLoss As Boolean = IIf(getUserByID.Data.IgnoreBlockTradeIfInLoss Is Nothing, False, getUserByID.Data.IgnoreBlockTradeIfInLoss)
                                    Dim TwoFactorAuthenticationEnabled As Boolean = IIf(getUserByID.Data.TwoFactorAuthenticationEnabled Is Nothing, False, getUserByID.Data.TwoFactorAuthenticationEnabled)
                                    Dim EnableCashDelivery As Boolean = IIf(getUserByID.Data.EnableCashDelivery Is Nothing, False, getUserByID.Data.EnableCashDelivery)
                                    Dim CanTransferMoney As Boolean = IIf(getUserByID.Data.CanTransferMoney Is Nothing, False, getUserByID.Data.CanTransferMoney)
                                    Dim CanTransferPosition As Boolean = IIf(getUserByID.Data.CanTransferPosition Is Nothing, False, getUserByID.Data.CanTransferPosition)
                                    Dim ValidateMoneyBeforeEntry As Boolean = IIf(getUserByID.Data.ValidateMoneyBeforeEntry Is Nothing, False, getUserByID.Data.ValidateMoneyBeforeEntry)
                                    Dim validateMoneyBeforeClose As Boolean = IIf(getUserByID.Data.ValidateMoneyBeforeClose Is Nothing, False, getUserByID.Data.ValidateMoneyBeforeClose)
                                    ' Kept as text. Before it is passed to the client form, "0" is
                                    ' turned into "", so a zero and a missing value look the same
                                    ' there.
                                    Dim BlockFrequentTradesSeconds As String = IIf(getUserByID.Data.BlockFrequentTradesSeconds Is Nothing, "", getUserByID.Data.BlockFrequentTradesSeconds)

                                    ' Passed through with no default, so the client form may
                                    ' receive Nothing for the mirroring account ids.
                                    Dim accountMirroringAccountIds As List(Of Long) = getUserByID.Data.AccountMirroringAccountIds
                                    ' A missing agent commission list becomes a new empty list, so
                                    ' the client form always gets a list it can enumerate.
                                    Dim userAgentCommissionPolicyAccountsList As List(Of UserAgentCommissionPolicyAccountDTOS) = IIf(getUserByID.Data.UserAgentCommissionPolicyAccountDTOS Is Nothing, New List(Of UserAgentCommissionPolicyAccountDTOS)(), getUserByID.Data.UserAgentCommissionPolicyAccountDTOS)
                                    ' Kept as a nullable date, so a missing creation date reaches
                                    ' both forms as Nothing.
                                    Dim createdDateTime As DateTime? = getUserByID.Data.CreatedDate
                                    Dim percentageLevel1 As Decimal = IIf(getUserByID.Data.PercentageLevel1 Is Nothing, 0, getUserByID.Data.PercentageLevel1)
                                    Dim percentageLevel2 As Decimal = IIf(getUserByID.Data.PercentageLevel2 Is Nothing, 0, getUserByID.Data.PercentageLevel2)
                                    Dim percentageLevel3 As Decimal = IIf(getUserByID.Data.PercentageLevel3 Is Nothing, 0, getUserByID.Data.PercentageLevel3)
                                    Dim percentageLevel4 As Decimal = IIf(getUserByID.Data.PercentageLevel4 Is Nothing, 0, getUserByID.Data.PercentageLevel4)
                                    Dim creditLoanPerc As Decimal = IIf(getUserByID.Data.CreditLoanPercentage Is Nothing, 0, getUserByID.Data.CreditLoanPercentage)
                                    ' Each node list starts empty and is replaced only when the
                                    ' service supplies one, so the dealer form never gets Nothing
                                    ' for these seven lists.
                                    Dim dealerGenericPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim dealerCurrencyPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim clientGenericPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim clientCurrencyPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim roboDealerPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim accountMirroringPolicyIdNodes As List(Of Long) = New List(Of Long)()
                                    Dim agentCommissionPolicyIdNodes As List(Of Long) = New List(Of Long)()

                                    ' Assigning the list stores a reference to the list in the
                                    ' result data, not a copy.
                                    If getUserByID.Data.DealerGenericPolicyIdNodes IsNot Nothing Then
                                        dealerGenericPolicyIdNodes = getUserByID.Data.DealerGenericPolicyIdNodes
                                    End If

                                    If getUserByID.Data.DealerCurrencyPolicyIdNodes IsNot Nothing Then
                                        dealerCurrencyPolicyIdNodes = getUserByID.Data.DealerCurrencyPolicyIdNodes
                                    End If

                                    If getUserByID.Data.ClientGenericPolicyIdNodes IsNot Nothing Then
                                        clientGenericPolicyIdNodes = getUserByID.Data.ClientGenericPolicyIdNodes
                                    End If

                                    If getUserByID.Data.ClientCurrencyPolicyIdNodes IsNot Nothing Then
                                        clientCurrencyPolicyIdNodes = getUserByID.Data.ClientCurrencyPolicyIdNodes
                                    End If

                                    If getUserByID.Data.RoboDealerPolicyIdNodes IsNot Nothing Then
                                        roboDealerPolicyIdNodes = getUserByID.Data.RoboDealerPolicyIdNodes
                                    End If
                                    If getUserByID.Data.AccountMirroringPolicyIdNodes IsNot Nothing Then
                                        accountMirroringPolicyIdNodes = getUserByID.Data.AccountMirroringPolicyIdNodes
                                    End If
                                    If getUserByID.Data.agentCommissionPolicyIdNodes IsNot Nothing Then
                                        agentCommissionPolicyIdNodes = getUserByID.Data.agentCommissionPolicyIdNodes
                                    End If

                                    ' Client and Office users open the client form, and Dealer and
                                    ' Department users open the dealer form. Any other type opens
                                    ' nothing and shows no message. Or evaluates both comparisons,
                                    ' which has no effect here because they are plain reads.
                                    If user.UserTypeId = General.UsersTypes_Enum.Client Or user.UserTypeId = General.UsersTypes_Enum.Office Then

                                        ' The title is the resource word for the type plus the
                                        ' node text in parentheses, for example "Client
                                        ' (NodeText)". Arguments are positional, so their order
                                        ' must match ShowForm's parameter list exactly.
                                        ' dontChangeParameterTag fills several slots, and the user
                                        ' type is passed as a string.
                                        frmNewEditClient.ShowForm((IIf(user.UserTypeId = General.UsersTypes_Enum.Client, My.Resources.GeneralStrings.Client & " (" & CurrentNode.Text & ")", My.Resources.GeneralStrings.Office & " (" & CurrentNode.Text & ")")),
                                     General.New_Update_Enum._Update, CurrentNode, frmMDI, FirstName, LastName, Email, Mobile, Country, Username, dontChangeParameterTag, TelePhonePass, Address, Locked, IgnoreLiquidation, ForceChangePw, isDemo, CurrenciesPolicyID, genericPolicyID, TradingType, CType(user.UserTypeId, String), AccountID, WhiteLabel, MaxUser, AllowMultiSession, RoboDealerPolicy, AccountMirroringPolicy, IIf(BlockFrequentTradesSeconds = "0", "", BlockFrequentTradesSeconds), ValidateMoneyBeforeEntry, validateMoneyBeforeClose, percentageLevel1, percentageLevel2, percentageLevel3, percentageLevel4, ClientPriceExecution, accountMirroringAccountIds, CanTransferMoney, dontChangeParameterTag, CloseOnly, NoSellAtLoss, ScriptSign, creditLoanPerc, AccountPrefix, EnableCashDelivery, UserCurrencyID, CanTransferPosition, EnableEntryOrders, ignoreBlockTradeIfInLoss, createdDateTime, userAgentCommissionPolicyAccountsList, TwoFactorAuthenticationEnabled, dontChangeParameterTag)
                                    ElseIf user.UserTypeId = General.UsersTypes_Enum.Dealer Or user.UserTypeId = General.UsersTypes_Enum.Department Then
                                        ' The dealer form gets the dealer policy ids instead of
                                        ' the client ones, plus the two tree node lists and every
                                        ' policy node list. It gets neither the commission
                                        ' percentages nor the trading type.
                                        frmNewEditDealer.ShowForm((IIf(user.UserTypeId = General.UsersTypes_Enum.Dealer, My.Resources.GeneralStrings.Dealer & " (" & CurrentNode.Text & ")", My.Resources.GeneralStrings.Department & " (" & CurrentNode.Text & ")")),
                                     General.New_Update_Enum._Update, CurrentNode, frmMDI, FirstName, LastName, Email, Mobile, Country, Username, dontChangeParameterTag, TelePhonePass, Address, Locked, IgnoreLiquidation, ForceChangePw, isDemo, dealerCurrencyPolicyID, dealerGenericPolicyID, ClientTreeUserIdNode, DealerTreeUserIdNode, CType(user.UserTypeId, String), dealerGenericPolicyIdNodes, dealerCurrencyPolicyIdNodes, clientGenericPolicyIdNodes, clientCurrencyPolicyIdNodes, WhiteLabel, MaxUser, AllowMultiSession, roboDealerPolicyIdNodes, accountMirroringPolicyIdNodes, agentCommissionPolicyIdNodes, ValidateMoneyBeforeEntry, validateMoneyBeforeClose, CanTransferMoney, dontChangeParameterTag, UserCurrencyID, CanTransferPosition, EnableEntryOrders, createdDateTime, TwoFactorAuthenticationEnabled, dontChangeParameterTag)
                                    End If

                                Else
                                    ' The service returned the user, but it is missing from the
                                    ' local dictionary, so no type is known to pick a form.
                                    ShowGeneralMessage("User Does Not Exist!")
                                End If
                            Else
                                ' When the service reports failure, its own Message text is shown
                                ' to the user.
                                ShowGeneralMessage(getUserByID.Message)
                            End If

                            ' Disposal runs on the success path and on the failure path, after any
                            ' ShowForm call has returned. The forms work from the local values
                            ' extracted above, not from this row.
                            getUserByID.Dispose()
                            getUserByID = Nothing
                        Else
                            ' Same text as the exception handler, so the user cannot tell an empty
                            ' reply from a failed call.
                            ShowGeneralMessage("Unable To Get User Info, Please Try Again Later.")
                        End If
                    End Sub
                )
        Catch ex As Exception
            ' Any exception caught here, including one from the service call, gives this generic
            ' message; the exception details are dropped.
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get User Info, Please Try Again Later."))
        End Try


    End Sub

    ''' <summary>
    ''' The service call takes no id, so it returns the session's own profile. userId is used only
    ''' for the local dictionary check and is passed to frmProfile along with isForcePwProcess.
    ''' </summary>
    Public Async Sub CallGetProfileInfo(userId As Long, isForcePwProcess As Boolean, CallerForm As System.Windows.Forms.Form)
        Try
            Dim profileInfo As Row(Of GetProfileInfoResult)

            ' As above, the code after this Await may not be on the UI thread, so the work that
            ' follows goes through InvokeIfRequired.
            profileInfo = Await _LannoVia.AdminService.GetProfileInfoAsync()

            CallerForm.InvokeIfRequired(
                       Sub()
                           ' A Nothing result skips disposal and shows the retry message.
                           If profileInfo IsNot Nothing Then
                               If profileInfo.Success Then
                                   ' usersDictionary is used without a Nothing check here, so it
                                   ' must already be assigned before this method runs.
                                   If usersDictionary.ContainsKey(userId) Then
                                       ' Only the eight contact and login fields are read, each
                                       ' with a missing value turned into "", using the same IIf
                                       ' defaulting as in CallGetUserByID.
                                       Dim FirstName As String = IIf(profileInfo.Data.FirstName Is Nothing, "", profileInfo.Data.FirstName)          'First Name
                                       Dim LastName As String = IIf(profileInfo.Data.LastName Is Nothing, "", profileInfo.Data.LastName)             'Last Name
                                       Dim Email As String = IIf(profileInfo.Data.Email Is Nothing, "", profileInfo.Data.Email)                      ' Email 
                                       Dim Mobile As String = IIf(profileInfo.Data.Mobile Is Nothing, "", profileInfo.Data.Mobile)                   'Mobile 
                                       Dim Country As String = IIf(profileInfo.Data.Country Is Nothing, "", profileInfo.Data.Country)                'Country
                                       Dim Username As String = IIf(profileInfo.Data.Username Is Nothing, "", profileInfo.Data.Username)             'Username
                                       Dim TelePhonePass As String = IIf(profileInfo.Data.TelephonePass Is Nothing, "", profileInfo.Data.TelephonePass)            ' Tele Phone Pass
                                       Dim Address As String = IIf(profileInfo.Data.Address Is Nothing, "", profileInfo.Data.Address)                'Address

                                       ' The title is the EditProfile resource string.
                                       ' isForcePwProcess is passed on unchanged, so the form
                                       ' itself decides how a forced password change is handled.
                                       frmProfile.ShowForm(My.Resources.GeneralStrings.EditProfile, userId, FirstName, LastName, Email, Mobile, Country, Username, TelePhonePass, Address, isForcePwProcess)

                                   Else
                                       ' The profile came back, but the given id is not in the
                                       ' local dictionary, so no form opens.
                                       ShowGeneralMessage("User Does Not Exist!")
                                   End If
                               Else
                                   ' On failure the service's own message is shown, and the row is
                                   ' still disposed below.
                                   ShowGeneralMessage(profileInfo.Message)
                               End If

                               ' Runs after the success or failure branch, once
                               ' frmProfile.ShowForm has returned or a message has been shown.
                               profileInfo.Dispose()
                               profileInfo = Nothing
                           Else
                               ShowGeneralMessage("Unable To Get Profile Info, Please Try Again Later.")
                           End If
                       End Sub)
        Catch ex As Exception
            ' Any exception caught in the Try, including a failed service call, is reported with
            ' the generic retry message on the caller's thread.
            CallerForm.InvokeIfRequired(Sub() ShowGeneralMessage("Unable To Get Profile Info, Please Try Again Later."))
        End Try
    End Sub

#End Region


#End Region


End Module
