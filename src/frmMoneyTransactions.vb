' Collects one money transaction (deposit, withdrawal, adjustment, credit in or credit out) and
' either creates it for one or more client users or updates an existing transaction from the
' selected user's history. ShowForm must run first: it sets RequiredUserID, writes "Add" or
' "Update" into btnAdd.Tag, fills the fields and then calls ValidateData and FillCurrencies.
' BtnAdd_Click reads that Tag to choose its branch and sends the result to the server through
' mServer. The many event handlers all rerun ValidateData, so the add button's enabled state
' follows the amount and the chosen option.
Imports CyteTro.General

Public Class frmMoneyTransactions
    ''' <summary>
    ''' User the form was opened for. It receives the transaction when no client nodes are checked,
    ''' and it picks the extra currency in FillCurrencies.
    ''' </summary>
    Private RequiredUserID As Long
    Public UpdatedTransactionId As String
    ''' <summary>
    ''' Time of day saved when the picker popup opens and put back when it closes.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        ' Copies the picker value field by field, down to milliseconds, so the same moment is used
        ' for the server format and for the change check in update mode.
        Dim TrxDate As Date = New Date(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, TPTrxTime.Value.Hour, TPTrxTime.Value.Minute, TPTrxTime.Value.Second, TPTrxTime.Value.Millisecond)

        Dim TrxType As MoneyTransaction_Enum
        If optDeposit.IsChecked Then
            TrxType = MoneyTransaction_Enum.Deposit
        ElseIf optWithdraw.IsChecked Then
            TrxType = MoneyTransaction_Enum.Withdrawal
        ElseIf optAdjustment.IsChecked Then
            TrxType = MoneyTransaction_Enum.Adjustment
        ElseIf optCreditIn.IsChecked Then
            TrxType = MoneyTransaction_Enum.Credit_In
        ElseIf optCreditOut.IsChecked Then
            TrxType = MoneyTransaction_Enum.Credit_Out
        End If

        Dim Amount As Decimal

        ' The dropdown is only visible in add mode with a second currency (see LocateControls), so
        ' in update mode the typed amount is always taken as is.
        With DropDownCurrencies

            ' A non-base currency amount is converted and formatted first. A zero result stops
            ' with a note, and any other result must be confirmed by the user before anything is
            ' sent.
            If .Visible AndAlso .SelectedValue <> 1 Then
                Dim SelectedCurrencyObj As Currency = mGeneral.GetCurrencyById(.SelectedValue)
                Amount = mGeneral.FormatMoney(mGeneral.convertToSpecificBaseCurrency(Decimal.Parse(txtAmount.Text), SelectedCurrencyObj, True, 0)) 'convert selected amount to BaseCurrency in the  relevant client currency exchange rate 

                If Amount = 0 Then
                    mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.InvalidAmount, False)
                    Exit Sub
                Else
                    Dim Msg As String = String.Format("{0} {1} ({2}), {3}", My.Resources.GeneralStrings.TransactionAmountIs, Amount, IIf((mGeneral.symbolsDic?.ContainsKey(1)), mGeneral.GetCurrencyName(1), My.Resources.GeneralStrings.BaseCurrency), My.Resources.GeneralStrings.AreYouSure)
                    If mGeneral.Message(Msg, My.Resources.GeneralStrings.NewMoney, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> DialogResult.Yes Then
                        Exit Sub
                    End If
                End If
            Else
                Amount = mGeneral.FormatMoney(Decimal.Parse(txtAmount.Text))
            End If
        End With

        ' btnAdd.Tag was set by ShowForm; a tag matching neither constant sends nothing but still
        ' freezes the button below.
        If btnAdd.Tag = cGeneralStrings.Add Then 'add Money Transaction

            Dim newMoneyTransactionMOdel As New NewMoneyTransactionModel
            newMoneyTransactionMOdel.NewMoneyTransactionForms = New DisposableList(Of MultiMoneyTransaction)
            Dim CheckedUserIDs As List(Of Long) = mGeneral.GetCheckedClientsNodes
            ' With no checked client nodes, one transaction for RequiredUserID is sent without
            ' confirmation. Otherwise one transaction is built per checked ID whose type is
            ' Client, and the whole batch needs a Yes.
            If CheckedUserIDs.Count = 0 Then
                newMoneyTransactionMOdel.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {.TrxAmount = Amount, .TrxComment = txtComment.Text, .TrxDate = mGeneral.FormatSystemDateTime(TrxDate, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True), .TrxType = TrxType, .UserId = RequiredUserID}) ' Internally Format this date to server Format
                mServer.RequestCreateNewMoneyTransaction(newMoneyTransactionMOdel, False, Me, Nothing)
            Else
                For Each UserID In CheckedUserIDs
                    If mGeneral.GetUserType(UserID) = UsersTypes_Enum.Client Then
                        newMoneyTransactionMOdel.NewMoneyTransactionForms.Add(New MultiMoneyTransaction With {.TrxAmount = Amount, .TrxComment = txtComment.Text, .TrxDate = mGeneral.FormatSystemDateTime(TrxDate, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True), .TrxType = TrxType, .UserId = UserID})
                    End If
                Next
                If mGeneral.Message(String.Format("{0} {1} {2}?", My.Resources.GeneralStrings.DoYouWantToCreateNewMoneyTransaction, My.Resources.GeneralStrings._For, mGeneral.GetCheckedNodesConfirmationText(CheckedUserIDs)), My.Resources.GeneralStrings.MoneyTransaction, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = DialogResult.Yes Then
                    mServer.RequestCreateNewMoneyTransaction(newMoneyTransactionMOdel, False, Me, Nothing)
                Else
                    ' Dispose the model on this early exit as well, since the shared Dispose after
                    ' the If is skipped.
                    newMoneyTransactionMOdel.Dispose()
                    Exit Sub
                End If
            End If
            newMoneyTransactionMOdel.Dispose()
        ElseIf btnAdd.Tag = cGeneralStrings.Update Then
            Dim MoneyTransactionHistory As History = Nothing

            ' Looks the transaction up again instead of trusting ShowForm, because the history
            ' entry may have gone since the form opened.
            If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedTransactionId, History_Enum.Money)) Then MoneyTransactionHistory = mGeneral.vSelectedUser.HistoryDic.Item(mGeneral.GetHistoryKey(UpdatedTransactionId, History_Enum.Money))
            If MoneyTransactionHistory Is Nothing Then
                mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.MoneyTransactionNotAvailable, False)
                Exit Sub
            End If
            ' Each field is sent as Nothing when it equals the stored entry. For example, a stored
            ' amount of 100 left at 100 with only the comment edited sends a value for the comment
            ' alone. The stored date is converted from server format before it is compared with
            ' the picker.
            Dim NewTransaction As New MultiMoneyTransaction With {
                .TrxAmount = IIf(MoneyTransactionHistory.Amount = Amount, Nothing, Amount),
                .TrxComment = IIf(MoneyTransactionHistory.Comment = txtComment.Text, Nothing, txtComment.Text),
                .TrxType = TrxType,
                .TrxDate = IIf(CDate(mGeneral.FormatSystemDateTime(MoneyTransactionHistory.DateTime, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True)) = TrxDate, Nothing, mGeneral.FormatSystemDateTime(TrxDate, DateTimeFormat_Enum.DateTime, Format_Enum.ToServer, True, False, True))
            }
            mServer.RequestUpdateMoneyTransaction(MoneyTransactionHistory.id, NewTransaction, Me)
            NewTransaction.Dispose()
        End If

        ' Disables the add button after a request. The early Exit Sub paths above return before
        ' this, so the button stays enabled for another try.
        FreezeUnFreezeControls(True)
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Entry point for both modes. updatedTrxId is only read when AddOrUpdate is not _New.
    ''' </summary>
    Public Sub ShowForm(ByVal TrxType As MoneyTransaction_Enum, AddOrUpdate As New_Update_Enum, ByVal UserId As Long, ByVal Name As String, Optional ByVal updatedTrxId As String = "")
        ' The form opens only when either the dealer or the department user type check passes.
        If Not mGeneral.CheckUserTypeValidity(UsersTypes_Enum.Dealer) And Not mGeneral.CheckUserTypeValidity(UsersTypes_Enum.Department) Then Exit Sub

        If Not mGeneral.ConfigureMoneyTransactionsForm Then
            mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
            Exit Sub
        End If


        RequiredUserID = UserId
        ' CommissionAsPremium swaps every option label and the caption for alternative resource
        ' strings.
        optDeposit.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit)
        optWithdraw.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw)
        optCreditIn.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.TrustIn, My.Resources.GeneralStrings.CreditIn)
        optCreditOut.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.TrustOut, My.Resources.GeneralStrings.CreditOut)
        Select Case TrxType
            Case MoneyTransaction_Enum.Deposit
                optDeposit.IsChecked = True
                Me.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.Advance, My.Resources.GeneralStrings.Deposit) & " (" & Name & ")"
            Case MoneyTransaction_Enum.Withdrawal
                optWithdraw.IsChecked = True
                Me.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.Refund, My.Resources.GeneralStrings.Withdraw) & " (" & Name & ")"
            Case MoneyTransaction_Enum.Credit_In
                optCreditIn.IsChecked = True
                Me.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.TrustIn, My.Resources.GeneralStrings.CreditIn) & " (" & Name & ")"
            Case MoneyTransaction_Enum.Credit_Out
                optCreditOut.IsChecked = True
                Me.Text = IIf(mGeneral.CommissionAsPremium, My.Resources.GeneralStrings.TrustOut, My.Resources.GeneralStrings.CreditOut) & " (" & Name & ")"
            Case MoneyTransaction_Enum.Adjustment
                optAdjustment.IsChecked = True
                Me.Text = My.Resources.GeneralStrings.Adjustment & " (" & Name & ")"
            ' An unrecognised type aborts new mode. Update mode carries on without checking any
            ' option, and ValidateData then keeps the add button off until an option is chosen.
            Case Else
                If AddOrUpdate = New_Update_Enum._New Then
                    Exit Sub
                End If
        End Select

        If AddOrUpdate = New_Update_Enum._New Then
            btnAdd.Tag = cGeneralStrings.Add
            TPTrxTime.Value = mGeneral.AppNow
        Else

            ' A dealer policy that forbids updates blocks update mode; a Nothing policy does not.
            If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteMoneyTransaction = False Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToUpdateMoney)  'Inform dealer he  has no permession to update money 
                Exit Sub
            End If


            btnAdd.Tag = cGeneralStrings.Update
            UpdatedTransactionId = updatedTrxId

            Dim UpdatedTransaction As History = Nothing
            If mGeneral.vSelectedUser.HistoryDic.ContainsKey(mGeneral.GetHistoryKey(UpdatedTransactionId, History_Enum.Money)) Then UpdatedTransaction = mGeneral.vSelectedUser.HistoryDic.Item(mGeneral.GetHistoryKey(UpdatedTransactionId, History_Enum.Money))
            ' A history entry that is missing leaves the form unshown without any message.
            If UpdatedTransaction Is Nothing Then
                Exit Sub
            End If
            txtAmount.Text = UpdatedTransaction.Amount
            txtComment.Text = UpdatedTransaction.Comment
            TPTrxTime.Value = mGeneral.FormatSystemDateTime(UpdatedTransaction.DateTime, DateTimeFormat_Enum.DateTime, Format_Enum.FromServer, True, False, True) 'format Transaction Time 
            Me.Text = My.Resources.GeneralStrings.UpdateMoneyTransaction & " (" & UpdatedTransaction.id & ") " & My.Resources.GeneralStrings.User & " (" & Name & ")"
        End If

        ' Must come after btnAdd.Tag is set, because FillCurrencies calls LocateControls, which
        ' reads the Tag.
        ValidateData()
        FillCurrencies()


        ' Show is only called when hidden, so calling ShowForm on an open form refills it in
        ' place.
        If Not Me.Visible Then Me.Show(frmMDI)


    End Sub


    Public Sub FillCurrencies()

        ' Clearing the DataSource lets the lists be set again on a repeated call.
        DropDownCurrencies.DataSource = Nothing ' Allow refill 

        Dim User As User = mGeneral.GetUserById(RequiredUserID)

        ' The base entry uses SuperRootCurrencyID as its value. Its label is the currency name for
        ' id 1 when symbolsDic has that key, and the generic resource string when symbolsDic is
        ' Nothing or lacks it.
        Dim BaseCurrency As New Currency With {.CurrencyId = mGeneral.SuperRootCurrencyID, .CurrencyName = String.Format("{0}", IIf((mGeneral.symbolsDic?.ContainsKey(1)), mGeneral.GetCurrencyName(1), My.Resources.GeneralStrings.BaseCurrency))}
        Dim UserCurrency As Currency = Nothing
        Dim Currencies As New List(Of Currency)

        If User IsNot Nothing Then UserCurrency = mGeneral.GetCurrencyById(User.UserCurrencyId)

        Currencies.Add(BaseCurrency)

        ' The user's own currency is added only when its id is above 1, so the list holds one or
        ' two entries.
        If UserCurrency IsNot Nothing AndAlso UserCurrency.CurrencyId > 1 Then Currencies.Add(UserCurrency)

        DropDownCurrencies.DisplayMember = "CurrencyName"

        DropDownCurrencies.ValueMember = "CurrencyId"

        DropDownCurrencies.DataSource = New BindingSource(Currencies, Nothing)


        LocateControls()

        Currencies = Nothing
        BaseCurrency = Nothing
        UserCurrency = Nothing
        User = Nothing
    End Sub

    Private Sub LocateControls()
        ' Example: base plus a user currency with id 3 gives two items, and in add mode the amount
        ' box shrinks to 284 to make room for the visible dropdown. A single item, or update mode,
        ' hides it and widens the box to 426.
        If DropDownCurrencies.Items.Count > 1 AndAlso btnAdd.Tag = cGeneralStrings.Add Then
            txtAmount.Width = 284
            DropDownCurrencies.Visible = True
        Else
            txtAmount.Width = 426
            DropDownCurrencies.Visible = False
        End If
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
    End Sub
    Public Sub ValidateData()
        ' And binds tighter than OrElse, so the negative check is "below zero and not Adjustment".
        ' For example, "abc" or "0" disables the button, "-5" with Deposit disables it, and "-5"
        ' with Adjustment passes. A checked option that is hidden also disables it.
        If Not IsNumeric(txtAmount.Text) OrElse Val(txtAmount.Text) = 0 OrElse Val(txtAmount.Text) < 0 And Not optAdjustment.IsChecked OrElse (optDeposit.IsChecked And Not optDeposit.Visible) OrElse (optWithdraw.IsChecked And Not optWithdraw.Visible) OrElse (optAdjustment.IsChecked And Not optAdjustment.Visible) OrElse (optCreditIn.IsChecked And Not optCreditIn.Visible) OrElse (optCreditOut.IsChecked And Not optCreditOut.Visible) Then
            btnAdd.Enabled = False
        Else
            btnAdd.Enabled = True
        End If

    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ValidateData()
    End Sub

    Private Sub optDeposit_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optDeposit.ToggleStateChanged
        ValidateData()
    End Sub

    Private Sub optWithdraw_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optWithdraw.ToggleStateChanged
        ValidateData()
    End Sub

    Private Sub optAdjustment_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optAdjustment.ToggleStateChanged
        ValidateData()
    End Sub

    Private Sub optCreditIn_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optCreditIn.ToggleStateChanged
        ValidateData()
    End Sub
    Private Sub optCreditOut_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles optCreditOut.ToggleStateChanged
        ValidateData()
    End Sub

    Private Sub optDeposit_VisibleChanged(sender As Object, e As EventArgs) Handles optDeposit.VisibleChanged
        ValidateData()
    End Sub

    Private Sub optWithdraw_VisibleChanged(sender As Object, e As EventArgs) Handles optWithdraw.VisibleChanged
        ValidateData()
    End Sub

    Private Sub optAdjustment_VisibleChanged(sender As Object, e As EventArgs) Handles optAdjustment.VisibleChanged
        ValidateData()
    End Sub

    Private Sub optCreditIn_VisibleChanged(sender As Object, e As EventArgs) Handles optCreditIn.VisibleChanged
        ValidateData()
    End Sub

    Private Sub optCreditOut_VisibleChanged(sender As Object, e As EventArgs) Handles optCreditOut.VisibleChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' Saves the time of day so that it can be restored when the popup closes.
    ''' </summary>
    Private Sub TPTrxTime_Opened(sender As Object, e As EventArgs) Handles TPTrxTime.Opened
        'Track last selected time to preserve the time not to be overwritten by clicking the Now button in the DTP popup calendar
        LastSelectedTimeSpan = TPTrxTime.Value.TimeOfDay
    End Sub

    ''' <summary>
    ''' Keeps the chosen date but restores the saved hours, minutes and seconds. For example, a
    ''' value of 14:30:15 stays 14:30:15 on the new day even if the popup set another time, and
    ''' milliseconds drop to zero.
    ''' </summary>
    Private Sub TPTrxTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxTime.Closed
        'Reset time again to avoid being overwritten by NOW button
        TPTrxTime.Value = New Date(TPTrxTime.Value.Year, TPTrxTime.Value.Month, TPTrxTime.Value.Day, LastSelectedTimeSpan.Hours, LastSelectedTimeSpan.Minutes, LastSelectedTimeSpan.Seconds)
    End Sub

End Class
