' A form that lets a user with transfer permission send either money or open positions from a
' chosen sender to a receiver account, each on its own tab. ShowForm prepares the sender lists,
' runs both validations, sets the transfer type and tab visibility, then shows the form owned by
' frmMDI. Every edit or selection change re-runs the matching Validate method, which enables that
' tab's add button only when all inputs pass. Changing the positions sender restarts a one-second
' timer; its tick calls FillSenderPositions, which fetches on a worker thread and, if still the
' newest fetch, replaces both position dictionaries and rebinds the ticket list. Each add button
' builds a request model, passes it with the form to mServer, disables itself and disposes the
' model.
Imports StackExchange.Redis
Imports Telerik.WinControls.UI

Public Class frmTransferMoney
    ''' <summary>
    ''' Key from ShowForm that FillOpenPositions preselects in the ticket list, but only once a
    ''' fetch returns a net entry with that key.
    ''' </summary>
    Private positionKey As String
    ''' <summary>
    ''' Net amount of the selected ticket entry and the upper bound for the positions amount; it
    ''' keeps its last value when the selection becomes Nothing or is not in NetpositionsDic.
    ''' </summary>
    Private currentItemAmount As Decimal
    ''' <summary>
    ''' Net entries bound to the ticket list; the whole dictionary is replaced on each applied
    ''' fetch, never edited in place.
    ''' </summary>
    Private NetpositionsDic As New Dictionary(Of String, NetOpenPositionRecord)
    ''' <summary>
    ''' Individual open positions keyed by TicketId, over which btnPositionsAdd spreads the
    ''' requested amount.
    ''' </summary>
    Private OpenPositionsDic As New Dictionary(Of Long, GetOpenPositionsResult)
    ''' <summary>
    ''' Incremented per FillSenderPositions call; only the fetch whose captured number still equals
    ''' it may apply its results.
    ''' </summary>
    Private positionsFetchId As Integer
    ''' <summary>
    ''' Returns without showing anything when the permission check fails; a non-empty positionKey
    ''' opens the positions tab first.
    ''' </summary>
    Public Sub ShowForm(Optional senderUserId As Long = 0, Optional receiverUserId As Long = 0, Optional positionKey As String = "")
        If LoggedUserHasTransferPermission() = False Then Return
        Me.positionKey = positionKey
        If positionKey <> "" Then
            RadTabbedFormControls.SelectedTab = TabTransferPositions
        End If
        ' Maps each sender list to the user id it should select; both lists get the same
        ' senderUserId.
        Dim d As Dictionary(Of RadDropDownList, Long) = New Dictionary(Of RadDropDownList, Long)


        ' If no user is found, both receiver boxes keep their current text.
        Dim receiver As User = GetUserById(receiverUserId)
        If receiver IsNot Nothing Then
            txtReceiverAccId.Text = receiver.AccountId
            txtPositionsReceiverAccId.Text = receiver.AccountId
        End If

        d.Add(DropDownSender, senderUserId)
        d.Add(DropDownPositionsSender, senderUserId)

        FillUsers(d)

        ' Validation runs after FillUsers so the add buttons reflect the preselected senders.
        ValidateTransferMoneyData()
        ValidateTransferPositionsData()
        ApplyCommissionAsPremium()
        ManagetransferTypesVisibility()
        ' One-second delay used to debounce sender changes on the positions tab.
        senderPositionsTimer.Interval = 1000
        ShowHideTabs()
        ' ShowHideTabs may close the form; the form is only shown when TabbedFormControl is set
        ' and it is not already visible.
        If Me.TabbedFormControl Is Nothing Then Return
        If Not Me.Visible Then Me.Show(frmMDI)
        receiver = Nothing

    End Sub

    ''' <summary>
    ''' A credit-only setting forces credit and hides grpMarketPending whatever the sender;
    ''' otherwise a physical-trading sender gets balance with the group hidden, and any other sender
    ''' gets credit with it shown.
    ''' </summary>
    Private Sub ManagetransferTypesVisibility()
        If isCreditTransferOnly Then
            optCredit.IsChecked = True
            grpMarketPending.Visible = False
            Return
        End If
        If DropDownSender.SelectedValue IsNot Nothing AndAlso GetSpecificUserTradingType(DropDownSender.SelectedValue) = General.TradingType_Enum.Physical_Trading Then
            optBalance.IsChecked = True
            grpMarketPending.Visible = False
        Else
            optCredit.IsChecked = True
            grpMarketPending.Visible = True
        End If
    End Sub
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnPositionsCancel_Click(sender As Object, e As EventArgs) Handles btnPositionsCancel.Click
        Me.Close()
    End Sub

    Private Sub ApplyCommissionAsPremium()
        If CommissionAsPremium Then
            optCredit.Text = My.Resources.GeneralStrings.Trust
        Else
            optCredit.Text = My.Resources.GeneralStrings.Credit
        End If
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim TrxAmount As Decimal
        ' The conversion path runs only when the currency list is visible and an id other than 1
        ' is selected; the typed amount is converted before sending and the user must confirm it.
        If DropDownCurrencies.Visible AndAlso DropDownCurrencies.SelectedValue <> 1 Then
            Dim selectedCurrencyModel As Currency = GetCurrencyById(DropDownCurrencies.SelectedValue)
            TrxAmount = FormatMoney(convertToSpecificBaseCurrency(Decimal.Parse(txtAmount.Text), selectedCurrencyModel, True, 0D))
            ' A converted amount of zero is refused with a note instead of being sent.
            If TrxAmount = 0 Then
                SetNote(lblNote, My.Resources.GeneralStrings.InvalidAmount, False)
                Return
            Else
                ' Shows the converted amount with the name of currency 1 when symbolsDic has it,
                ' else the generic base-currency label.
                Dim confirmationMessage = String.Format("{0} {1} ({2}), {3}", My.Resources.GeneralStrings.TransactionAmountIs, TrxAmount, (IIf(symbolsDic?.ContainsKey(1), GetCurrencyName(1), My.Resources.GeneralStrings.BaseCurrency)), My.Resources.GeneralStrings.AreYouSure)
                Dim result = Message(confirmationMessage, My.Resources.GeneralStrings.NewMoney, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info)
                If Not result = DialogResult.Yes Then Return
            End If
        Else
            TrxAmount = FormatMoney(Decimal.Parse(txtAmount.Text))
        End If
        ' TransferType is Credit when optCredit is checked and Balance in every other case.
        Dim TransferMoneyModel As New TransferMoneyModel() With {.ReceiverAccountId = txtReceiverAccId.Text, .SenderUserId = DropDownSender.SelectedValue, .SecondPassword = txtSecondPassword.Text, .TrxAmount = TrxAmount, .TransferType = IIf(optCredit.IsChecked, General.TransferMoneyType_Enum.Credit, General.TransferMoneyType_Enum.Balance), .TrxComment = txtComment.Text}
        mServer.RequestTransferMoney(TransferMoneyModel, Me)
        ' The button stays disabled until FreezeUnFreezeTransferMoneyControls(False) or a later
        ' validation pass enables it again.
        FreezeUnFreezeTransferMoneyControls(True)
        TransferMoneyModel.Dispose()
    End Sub

    ''' <summary>
    ''' Splits the typed amount across the individual open positions that match the selected net
    ''' entry's currency and type, oldest first.
    ''' </summary>
    Private Sub btnPositionsAdd_Click(sender As Object, e As EventArgs) Handles btnPositionsAdd.Click
        Dim selectedPositionKey As String = DropDownPositionsTicketId.SelectedValue
        ' Stops silently when the selected key is absent, for example after a newer fetch replaced
        ' the dictionary.
        If NetpositionsDic.ContainsKey(selectedPositionKey) = False Then Return


        Dim senderUserId As Long = DropDownPositionsSender.SelectedValue
        Dim totalAmount As Decimal = txtPositionsAmount.Text
        ' Ordering by PosDate ascending makes the oldest matching positions take the amount first.
        Dim orderedPositionInNetForms = From position In OpenPositionsDic.Values Where position.PosCurrencyId = NetpositionsDic(selectedPositionKey).CurrencyId And position.PosType = NetpositionsDic(selectedPositionKey).PosType Order By position.PosDate
        ' Keys are unique here because OpenPositionsDic is itself built with TicketId keys.
        Dim orderedAndDistinctOpenPositions = orderedPositionInNetForms.ToDictionary(Function(x) x.TicketId)
        Dim TransferPositionModel As New TransferPositionModel With {.MultiTransferPosition = New DisposableList(Of MultiTransferPosition)()}
        For Each posRecord In orderedAndDistinctOpenPositions.Values
            Dim amount As Decimal
            ' Example: amount 5 over remaining sizes 3 then 4 gives pieces 3 and 2, and the loop
            ' exits at zero; if the amount exceeds all remaining sizes, each position is sent
            ' whole and the rest is left over.
            If FormatAmount(posRecord.PosAmount - posRecord.PosClosedAmount) >= totalAmount Then
                amount = FormatAmount(totalAmount)
                totalAmount = 0
            Else
                amount = FormatAmount(posRecord.PosAmount - posRecord.PosClosedAmount)
                totalAmount -= FormatAmount(posRecord.PosAmount - posRecord.PosClosedAmount)
            End If
            TransferPositionModel.MultiTransferPosition.Add(New MultiTransferPosition() With {.ReceiverAccountId = txtPositionsReceiverAccId.Text, .TicketId = posRecord.TicketId, .SecondPassword = txtPositionsSecondPassword.Text, .TrxAmount = amount, .TrxComment = txtPositionsComment.Text, .SenderUserId = senderUserId})
            If totalAmount = 0 Then Exit For
        Next

        ' Nothing is sent when no position matched, yet the add button is still disabled below.
        If TransferPositionModel.MultiTransferPosition.Count > 0 Then
            mServer.RequestTransferPosition(TransferPositionModel, Me)
        End If

        FreezeUnFreezeTransferPositionsControls(True)
        TransferPositionModel.Dispose()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Private Sub btnPositionsHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnPositionsHideNote.LinkClicked
        HideNoteLabel(lblPositionsNote)
    End Sub


    Public Sub FreezeUnFreezeTransferMoneyControls(Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
    End Sub
    Public Sub FreezeUnFreezeTransferPositionsControls(Freeze As Boolean)
        btnPositionsAdd.Enabled = Not Freeze
    End Sub

    Public Sub ValidateTransferMoneyData()
        ' AndAlso short-circuits, so the string-to-number comparison on txtAmount only runs after
        ' IsNumeric has passed.
        If DropDownSender.SelectedValue IsNot Nothing _
            AndAlso IsNumeric(txtReceiverAccId.Text) _
            AndAlso IsNumeric(txtAmount.Text) _
            AndAlso txtAmount.Text > 0 _
            AndAlso txtSecondPassword.Text <> String.Empty Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the money check, plus a selected ticket and an amount no larger than
    ''' currentItemAmount.
    ''' </summary>
    Public Sub ValidateTransferPositionsData()
        If DropDownPositionsSender.SelectedValue IsNot Nothing _
            AndAlso IsNumeric(txtPositionsReceiverAccId.Text) _
            AndAlso DropDownPositionsTicketId.SelectedValue IsNot Nothing _
            AndAlso IsNumeric(txtPositionsAmount.Text) _
            AndAlso txtPositionsAmount.Text > 0 _
            AndAlso txtPositionsAmount.Text <= currentItemAmount _
            AndAlso txtPositionsSecondPassword.Text <> String.Empty Then
            btnPositionsAdd.Enabled = True
        Else
            btnPositionsAdd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The currency list is rebuilt only when a sender is selected, since FillCurrencies reads the
    ''' sender's currency.
    ''' </summary>
    Private Sub DropDownSender_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownSender.SelectedIndexChanged
        ValidateTransferMoneyData()
        ManagetransferTypesVisibility()
        If DropDownSender.SelectedValue IsNot Nothing Then FillCurrencies()
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ValidateTransferMoneyData()
    End Sub
    Private Sub txtSecondPassword_TextChanged(sender As Object, e As EventArgs) Handles txtSecondPassword.TextChanged
        ValidateTransferMoneyData()
    End Sub
    Private Sub txtComment_TextChanged(sender As Object, e As EventArgs) Handles txtComment.TextChanged
        ValidateTransferMoneyData()
    End Sub

    ''' <summary>
    ''' currentItemAmount is updated before validation so the upper-bound check uses the newly
    ''' selected entry.
    ''' </summary>
    Private Sub DropDownPositionsTicketId_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles DropDownPositionsTicketId.SelectedIndexChanged
        If DropDownPositionsTicketId.SelectedValue IsNot Nothing AndAlso NetpositionsDic.ContainsKey(DropDownPositionsTicketId.SelectedValue) Then
            currentItemAmount = NetpositionsDic(DropDownPositionsTicketId.SelectedValue).Amount
        End If
        ValidateTransferPositionsData()
    End Sub
    Private Sub txtPositionsAmount_TextChanged(sender As Object, e As EventArgs) Handles txtPositionsAmount.TextChanged
        ValidateTransferPositionsData()
    End Sub
    Private Sub txtPositionsSecondPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPositionsSecondPassword.TextChanged
        ValidateTransferPositionsData()
    End Sub
    Private Sub txtPositionsComment_TextChanged(sender As Object, e As EventArgs) Handles txtPositionsComment.TextChanged
        ValidateTransferPositionsData()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.AllowAero = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Clearing DataSource first means an empty NetpositionsDic leaves the ticket list empty
    ''' instead of showing old items.
    ''' </summary>
    Private Sub FillOpenPositions(callerForm As Form)
        callerForm.InvokeIfRequired(Sub()
                                        DropDownPositionsTicketId.DataSource = Nothing
                                        If NetpositionsDic.Count = 0 Then
                                            Return
                                        End If
                                        ' Binding a dictionary yields KeyValuePair items, hence
                                        ' Value.Info for the text and Key for the value.
                                        DropDownPositionsTicketId.DisplayMember = "Value.Info"
                                        DropDownPositionsTicketId.ValueMember = "Key"
                                        DropDownPositionsTicketId.DataSource = New BindingSource(NetpositionsDic, Nothing)
                                        If NetpositionsDic.ContainsKey(positionKey) Then
                                            DropDownPositionsTicketId.SelectedValue = positionKey
                                        End If
                                    End Sub)
    End Sub
    Dim WithEvents senderPositionsTimer As New Timer
    Private Sub senderPositionsTimer_Tick(sender As Object, e As EventArgs) Handles senderPositionsTimer.Tick
        ' Stopping on the tick makes each burst of sender changes trigger exactly one fetch.
        senderPositionsTimer.Stop()
        FillSenderPositions()
    End Sub

    Private Sub DropDownPositionsSender_TextChanged(sender As Object, e As EventArgs) Handles DropDownPositionsSender.TextChanged
        ValidateTransferPositionsData()
    End Sub

    Private Sub DropDownPositionsSender_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownPositionsSender.SelectedValueChanged
        ValidateTransferPositionsData()
        ' Restarting the timer on every change delays the fetch until one second after the last
        ' change.
        senderPositionsTimer.Stop()
        senderPositionsTimer.Start()
    End Sub
    ''' <summary>
    ''' The base currency is always listed first; the sender's and receiver's currencies are added
    ''' only when their id is above 1.
    ''' </summary>
    Public Sub FillCurrencies()
        DropDownCurrencies.DataSource = Nothing

        Dim senderUser As User = IIf(DropDownSender.SelectedValue Is Nothing, Nothing, GetUserById(DropDownSender.SelectedValue))
        ' Val takes the leading numeric part of the account text; non-numeric text gives no
        ' receiver.
        Dim receiverUser As User = IIf(Not IsNumeric(txtReceiverAccId.Text), Nothing, GetUserByAccountId(Val(txtReceiverAccId.Text)))

        Dim BaseCurrency As New Currency With {.CurrencyId = SuperRootCurrencyID, .CurrencyName = $"{IIf(symbolsDic?.ContainsKey(1), GetCurrencyName(1), My.Resources.GeneralStrings.BaseCurrency)}"}
        Dim senderCurrency As Currency = Nothing
        Dim receiverCurrency As Currency = Nothing
        Dim currencies As List(Of Currency) = New List(Of Currency)

        If senderUser IsNot Nothing Then senderCurrency = GetCurrencyById(senderUser.UserCurrencyId)
        If receiverUser IsNot Nothing Then receiverCurrency = GetCurrencyById(receiverUser.UserCurrencyId)
        currencies.Add(BaseCurrency)

        ' Example: sender currency 3 and receiver currency 1 give two items, base and 3, so
        ' LocateControls shows the dropdown.
        If senderCurrency IsNot Nothing AndAlso senderCurrency.CurrencyId > 1 Then currencies.Add(senderCurrency)
        If receiverCurrency IsNot Nothing AndAlso receiverCurrency.CurrencyId > 1 Then currencies.Add(receiverCurrency)

        DropDownCurrencies.DisplayMember = "CurrencyName"
        DropDownCurrencies.ValueMember = "CurrencyId"

        DropDownCurrencies.DataSource = New BindingSource(currencies, Nothing)
        ' Must run after binding, because the item count decides whether the currency list is
        ' shown.
        LocateControls()


        currencies = Nothing
        BaseCurrency = Nothing
        senderCurrency = Nothing
        receiverCurrency = Nothing
        senderUser = Nothing
        receiverUser = Nothing
    End Sub
    ''' <summary>
    ''' More than one currency shows the dropdown beside a narrower amount box; a single base entry
    ''' hides it and widens the box.
    ''' </summary>
    Private Sub LocateControls()
        If DropDownCurrencies.Items.Count > 1 Then
            txtAmount.Width = 249
            DropDownCurrencies.Visible = True
        Else
            txtAmount.Width = 391
            DropDownCurrencies.Visible = False
        End If
    End Sub
    Private Sub txtReceiverAccId_TextChanged(sender As Object, e As EventArgs) Handles txtReceiverAccId.TextChanged
        ValidateTransferMoneyData()
    End Sub

    Private Sub txtPositionsReceiverAccId_TextChanged(sender As Object, e As EventArgs) Handles txtPositionsReceiverAccId.TextChanged
        ValidateTransferPositionsData()
    End Sub
    ''' <summary>
    ''' Collapses the money tab, then moves to the positions tab if the user may use it, otherwise
    ''' closes the form; errors are logged, not thrown.
    ''' </summary>
    Private Sub HideMoneyTab()
        Try
            TabTransferMoney.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            If loggedUserCanTransferPosition AndAlso Me.TabbedFormControl IsNot Nothing Then
                Me.TabbedFormControl.SelectedTab = Me.TabTransferPositions
            Else
                Me.Close()
            End If
        Catch ex As Exception
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of HideMoneyTab for the positions tab.
    ''' </summary>
    Private Sub HidePositionTab()
        Try
            TabTransferPositions.Item.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
            If loggedUserCanTransferMoney AndAlso Me.TabbedFormControl IsNot Nothing Then
                Me.TabbedFormControl.SelectedTab = Me.TabTransferMoney
            Else
                Me.Close()
            End If
        Catch ex As Exception
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Public Sub ShowHideTabs()
        Try
            ' The two checks are independent; with neither permission, HideMoneyTab already closes
            ' the form.
            If loggedUserCanTransferMoney = False Then HideMoneyTab()
            If loggedUserCanTransferPosition = False Then HidePositionTab()
        Catch ex As Exception
            AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Public Sub FillSenderPositions()
        Try
            ' The fetch runs on a worker thread. The dictionaries and the list binding are set back
            ' on the UI thread, and only by the latest fetch.
            positionsFetchId += 1
            Dim fetchId As Integer = positionsFetchId
            Dim senderId As Object = Nothing
            ' The sender is read here on the UI thread and captured, so the worker never touches
            ' controls.
            If DropDownPositionsSender.Items.Count > 0 And DropDownPositionsSender.SelectedValue IsNot Nothing Then senderId = DropDownPositionsSender.SelectedValue
            Task.Run(Async Function()
                         ' Both dictionaries start empty, so a failed or empty fetch leaves
                         ' the ticket list empty rather than showing the previous sender's
                         ' positions.
                         Dim openDic As New Dictionary(Of Long, GetOpenPositionsResult)
                         Dim netDic As New Dictionary(Of String, NetOpenPositionRecord)
                         Try
                             If senderId IsNot Nothing Then
                                 Dim res = Await _LannoVia.TradingService.GetOpenPositionsAsync(senderId)
                                 If res IsNot Nothing AndAlso res.Data IsNot Nothing AndAlso res.Success Then
                                     ' A duplicate TicketId makes ToDictionary throw; the catch
                                     ' below logs it and the empty dictionaries are applied.
                                     openDic = res.Data.ToDictionary(Function(x) x.TicketId)
                                     netDic = GiveMeNetTradeOf(openDic)
                                     res.Dispose()
                                     res = Nothing
                                 End If
                             End If
                         Catch ex As Exception
                             AddLog(ex.Message, General.LogType_Enum._Error, ex)
                         End Try
                         Me.InvokeIfRequired(Sub()
                                                 ' Example: if fetch 1 finishes after fetch 2
                                                 ' started, 1 differs from 2 and the stale result is
                                                 ' dropped.
                                                 If fetchId <> positionsFetchId Then Return
                                                 OpenPositionsDic = openDic
                                                 NetpositionsDic = netDic
                                                 ' Rebinds the ticket list from the new dictionaries,
                                                 ' which may preselect positionKey.
                                                 FillOpenPositions(Me)
                                             End Sub)
                     End Function)
        Catch ex As Exception
            AddLog(ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
