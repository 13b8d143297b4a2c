' Dialog for creating or editing a stop-loss / take-profit exit order tied to one open position of
' the selected user. ShowForm must run first: it checks permissions, looks up the position, its
' currency and the user's currency policy, fills the amount list, computes the offsets, binds the
' two reference price labels to a live property of the currency, and puts the form in Add or
' Update mode through btnAdd.Tag. Every edit of the prices or the amount, and every change of a
' bound label, reruns ValidateData, which decides whether the submit button is enabled.
' BtnAdd_Click builds a MultiSLTP from the controls and passes it to mServer. Closing the form
' unregisters it from the currency and disposes that currency.
Imports Telerik.WinControls
Imports CyteTro.My.Resources

Public Class frmExitOrder
    ''' <summary>
    ''' Position ticket id stored by ShowForm; BtnAdd_Click parses it with Long.Parse in Add mode,
    ''' so it must hold a numeric id.
    ''' </summary>
    Private RequiredOpenPositionId As String
    ''' <summary>
    ''' Set only in Update mode; BtnAdd_Click looks the order up again by this key, so it can find
    ''' the order gone.
    ''' </summary>
    Private UpdatedOrderId As String
    ''' <summary>
    ''' Distance that the lblTPPrice_TextChanged handler adds to or subtracts from the live
    ''' take-profit reference price; ShowForm computes it from the currency policy.
    ''' </summary>
    Private limitOffset As Decimal
    Private stopOffset As Decimal
    ''' <summary>
    ''' Fixed binds the labels to Bid or Ask; any other type binds them to High or Low (see
    ''' ShowForm).
    ''' </summary>
    Private limitOffsetType As General.OffsetType_Enum
    Private stopOffsetType As General.OffsetType_Enum
    ''' <summary>
    ''' Adjusted value last written into the SL label; comparing against it stops the handler from
    ''' applying the offset again when its own write fires TextChanged.
    ''' </summary>
    Private lastSlPrice As Decimal
    Private lastTpPrice As Decimal
    ''' <summary>
    ''' Symbol object taken from symbolsDic; the form adds itself to its PopupForms in ShowForm and
    ''' disposes it when closing.
    ''' </summary>
    Private currency As Currency = Nothing
    ''' <summary>
    ''' Per-deal amount bounds saved by FillAmounts and checked by ValidateData.
    ''' </summary>
    Private currentCurrencyMinPD As Decimal
    Private currentCurrencyMaxPD As Decimal

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        ' An empty or non-numeric box leaves 0; in Add mode 0 is sent as Nothing, meaning no SL or
        ' no TP.
        Dim slPrice As Decimal? = 0
        Dim tpPrice As Decimal? = 0

        If IsNumeric(txtSLPrice.Text) = True Then slPrice = Decimal.Parse(txtSLPrice.Text)
        If IsNumeric(txtTPPrice.Text) = True Then tpPrice = Decimal.Parse(txtTPPrice.Text)

        ' ShowForm stores the mode in btnAdd.Tag, and this branch reads it to choose between
        ' create and update.
        If btnAdd.Tag = cGeneralStrings.Add Then

            Dim orderModel As New NewExitOrderModel
            orderModel.MultiSltpOrderForm = New DisposableList(Of MultiSLTP)

            With orderModel.MultiSltpOrderForm
                ' A blank comment is sent as Nothing, and the expiry comes from
                ' GetExpiryDateString without the update flag, so good-till-cancel sends Nothing.
                .Add(New MultiSLTP With {
                        .OpenPositionTicketId = Long.Parse(RequiredOpenPositionId),
                        .OrderAmount = Decimal.Parse(DropDownAmount.Text),
                        .OrderComment = IIf(txtComment.Text = "", Nothing, txtComment.Text),
                        .ExpiryDate = GetExpiryDateString(),
                        .OrderSlPrice = IIf(slPrice = 0, Nothing, slPrice),
                        .OrderTpPrice = IIf(tpPrice = 0, Nothing, tpPrice)
                       })
            End With

            mServer.RequestCreateNewExitOrder(orderModel, Me, Nothing)

            orderModel.Dispose()

        ElseIf btnAdd.Tag = cGeneralStrings.Update Then

            Dim updatedOrder As Order = Nothing
            Dim orderExpirationDate As DateTime = GetExpiryDate()

            ' The order is read again because it may have been removed since ShowForm. The failure
            ' goes to the inline note, not to a message box.
            If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then updatedOrder = vSelectedUser.OrdersDic(UpdatedOrderId)
            If updatedOrder Is Nothing Then
                SetNote(lblNote, GeneralStrings.OrderNotAvailable, False)
                Exit Sub
            End If

            Dim multiSltpOrderForm As New MultiSLTP
            With multiSltpOrderForm
                ' Update sends only what changed: amount, comment and expiry become Nothing when
                ' they equal the stored order. SL and TP are always sent, including 0 for an empty
                ' box. For expiry, a stored order with no expiry that is still good-till-cancel
                ' compares equal and sends Nothing. An expiring order switched to good-till-cancel
                ' sends "-1".
                .OrderAmount = IIf(updatedOrder.OrderAmount = DropDownAmount.Text, Nothing, Decimal.Parse(DropDownAmount.Text))
                .OrderComment = IIf(updatedOrder.OrderComment = txtComment.Text, Nothing, txtComment.Text)
                .ExpiryDate = IIf(updatedOrder.ExpiryDate = orderExpirationDate, Nothing, GetExpiryDateString(True))
                .OrderId = Long.Parse(updatedOrder.OrderId)
                .OrderSlPrice = slPrice
                .OrderTpPrice = tpPrice
            End With

            mServer.RequestUpdateExitOrder(multiSltpOrderForm, Me)
            multiSltpOrderForm.Dispose()

        End If

        ' Disables the submit button once the request has been handed to mServer.
        FreezeUnFreezeControls(True)

    End Sub
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Public Sub ShowForm(vOpenPositionId As String, Name As String, AddOrUpdate As General.New_Update_Enum, Optional vExitOrderId As String = "")

        Dim vOpenPosition As OpenPosition = Nothing

        ' Returns silently while a user is being selected, without showing the form.
        If isSelectingUser = True Then Exit Sub

        ' Permission guards: a broker that hides SLTP blocks client and office users, and a dealer
        ' policy without CanManagePosition blocks everyone.
        If SelectedBroker IsNot Nothing AndAlso SelectedBroker.HideSLTP = True AndAlso (loggedUserTypeID = General.UsersTypes_Enum.Client Or loggedUserTypeID = General.UsersTypes_Enum.Office) Then
            ShowGeneralMessage(GeneralStrings.NoPermessionToManagePosition)
            Exit Sub
        End If

        If loggedDealerGenericPolicy IsNot Nothing AndAlso loggedDealerGenericPolicy.CanManagePosition = False Then
            ShowGeneralMessage(GeneralStrings.NoPermessionToManagePosition)
            Exit Sub
        End If

        Dim currencyPolicy As ClientCurrenciesPolicy = Nothing
        Dim currencyPolicyDetails As ClientCurrenciesPolicyDetails = Nothing

        ' Stored before the lookups, so it is set even when one of the checks below aborts the
        ' form.
        RequiredOpenPositionId = vOpenPositionId

        If vSelectedUser.OpenPositionsDic.ContainsKey(RequiredOpenPositionId) Then vOpenPosition = vSelectedUser.OpenPositionsDic(RequiredOpenPositionId)
        If vOpenPosition Is Nothing Then
            ShowGeneralMessage(GeneralStrings.OpenPositionNotAvailable)
            Exit Sub
        End If

        ' Each failed lookup below shows a message and leaves without showing the form.
        If symbolsDic.ContainsKey(vOpenPosition.PosCurrencyId) Then currency = symbolsDic(vOpenPosition.PosCurrencyId) Else currency = Nothing
        If currency Is Nothing Then
            ShowGeneralMessage(GeneralStrings.CurrencyNotAvailable)
            Exit Sub
        End If

        currencyPolicy = vSelectedUser.CurrencyPolicy
        If currencyPolicy Is Nothing Then
            ShowGeneralMessage(GeneralStrings.ClientCurrenciesPolicyNotAvailable)
            Exit Sub
        End If

        If currencyPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then currencyPolicyDetails = currencyPolicy.CurrenciesPropsDic(currency.CurrencyId)
        If currencyPolicyDetails Is Nothing Then
            ShowGeneralMessage(GeneralStrings.ClientCurrenciesPolicyDetailsNotAvailable)
            Exit Sub
        End If

        ' FillAmounts sets a default amount; in Add mode it is overwritten below with the amount
        ' still free on the position.
        FillAmounts(currency.CurrencyId)

        Me.TPExpiration.DateTimePickerElement.ShowTimePicker = True
        Me.TPExpiration.DateTimePickerElement.CalendarSize = New Size(400, 300)

        ' Offsets are computed once per ShowForm from the policy entry and the currency's decimal
        ' digits. The two label handlers then apply them to every price change.
        limitOffset = CalculateLimitOffset(currencyPolicyDetails.CurrencyId, currencyPolicyDetails.LimitOffset, currency.DecimalDigits)
        stopOffset = CalculateStopOffset(currencyPolicyDetails.CurrencyId, currencyPolicyDetails.StopOffset, currency.DecimalDigits)
        limitOffsetType = currencyPolicyDetails.LimitOffsetType
        stopOffsetType = currencyPolicyDetails.StopOffsetType

        ' For Buy, TP must be above its label and SL below it; for Sell this is reversed. The
        ' operator text written here later tells ValidateData and the TextChanged handlers which
        ' side applies.
        If vOpenPosition.PosType = General.NewPosition_Enum.Buy Then

            'Take Profit Labels
            If limitOffsetType = General.OffsetType_Enum.Fixed Then MapTPPricesLabels(currency, "BidString", ">") Else MapTPPricesLabels(currency, "HighString", ">")

            'Stop Loss Labels
            If stopOffsetType = General.OffsetType_Enum.Fixed Then MapSLPricesLabels(currency, "BidString", "<") Else MapSLPricesLabels(currency, "LowString", "<")

        ElseIf vOpenPosition.PosType = General.NewPosition_Enum.Sell Then

            'Take Profit Labels
            If limitOffsetType = General.OffsetType_Enum.Fixed Then MapTPPricesLabels(currency, "AskString", "<") Else MapTPPricesLabels(currency, "LowString", "<")

            'Stop Loss Labels
            If stopOffsetType = General.OffsetType_Enum.Fixed Then MapSLPricesLabels(currency, "AskString", ">") Else MapSLPricesLabels(currency, "HighString", ">")

        Else
            ' Any other position type leaves without setting a mode or showing the form.
            Exit Sub
        End If

        If AddOrUpdate = General.New_Update_Enum._New Then

            Me.Text = GeneralStrings.SLTPOrder & " (" & RequiredOpenPositionId & ") " & GeneralStrings.User & " (" & Name & ")"
            btnAdd.Tag = cGeneralStrings.Add

            ' Default amount is the open amount minus the orders already on this ticket. Example:
            ' open 5 with orders of 2 and 1.5 gives 1.5.
            Dim requiredOrdersDic = vSelectedUser.OrdersDic.Where(Function(order) order.Value.OpenTicketId = vOpenPosition.PosId)
            Dim ordersTotalAmount As Decimal = 0

            For Each order In requiredOrdersDic
                ordersTotalAmount += order.Value.OrderAmount
            Next

            DropDownAmount.Text = vOpenPosition.PosOpenAmount - ordersTotalAmount
            ' Passing Nothing checks good-till-cancel and sets the picker to the current
            ' application time.
            FillExpirationDate(Nothing)

        Else

            UpdatedOrderId = vExitOrderId
            Dim updatedOrder As Order = Nothing

            If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then updatedOrder = vSelectedUser.OrdersDic(UpdatedOrderId)
            If updatedOrder Is Nothing Then
                ShowGeneralMessage(GeneralStrings.OrderNotAvailable)
                Exit Sub
            End If

            Me.Text = GeneralStrings.Update & " " & GeneralStrings.SLTPOrder & " (" & UpdatedOrderId & ") " & GeneralStrings.User & " (" & Name & ")"
            btnAdd.Tag = cGeneralStrings.Update
            DropDownAmount.Text = updatedOrder.OrderAmount
            txtSLPrice.Text = updatedOrder.OrderSl
            txtComment.Text = updatedOrder.OrderComment
            txtTPPrice.Text = updatedOrder.OrderTp
            ' A stored expiry equal to the Date default is shown as good-till-cancel (see
            ' FillExpirationDate).
            FillExpirationDate(updatedOrder.ExpiryDate)

        End If

        lblUnit.Text = GetAmountUnitName(currency.AmountUnitId)

        ' Validates once with the filled values, registers with the currency, and calls Show only
        ' when not yet visible, so calling ShowForm again reuses the open form.
        ValidateData()
        currency.PopupForms.Add(Me)
        ApplyFormTopMost(Me)
        FillDPRLabel()
        If Me.Visible = False Then Me.Show(frmMDI)

    End Sub
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)

        ' Only the submit button is affected; ValidateData can enable it again on the next edit.
        btnAdd.Enabled = Not Freeze

    End Sub
    Public Sub FillAmounts(currencyId As Long)

        'get the default values
        Dim currencyMinPD As Decimal = 0
        ' Used when the policy has no entry for this currency. The policy itself must not be
        ' Nothing; ShowForm checks that before calling.
        Dim currencyMaxPD As Decimal = 100

        'take values from policy
        Dim vCurrencyPolicy As ClientCurrenciesPolicy = vSelectedUser.CurrencyPolicy
        If vCurrencyPolicy.CurrenciesPropsDic.ContainsKey(currencyId) Then
            Dim vCurrencyDetails As ClientCurrenciesPolicyDetails = vCurrencyPolicy.CurrenciesPropsDic(currencyId)
            currencyMinPD = vCurrencyDetails.MinimumAmountPerDeal
            currencyMaxPD = vCurrencyDetails.MaximumAmountPerDeal
        End If

        'fill the amount drop down
        DropDownAmount.Items.Clear()
        ' Decimal steps keep 0.1 to 0.9 exact. With min 0.5 and max 3 the list becomes 0.5, 0.6,
        ' 0.7, 0.8, 0.9, 1, 2, 3.
        For n As Decimal = 0.1D To 0.9D Step 0.1D
            If currencyMinPD <= n And currencyMaxPD >= n Then DropDownAmount.Items.Add(n)
        Next

        For n = 1 To 100
            If currencyMinPD <= n And currencyMaxPD >= n Then DropDownAmount.Items.Add(n)
        Next

        'set the default text
        If currencyMinPD <> 0 Then
            ' A zero minimum falls back to 0.1, the smallest listed amount.
            DropDownAmount.Text = currencyMinPD
        Else
            DropDownAmount.Text = 0.1
        End If

        'set currency minimum and maximum amount per deal
        currentCurrencyMinPD = currencyMinPD
        ' These saved bounds are what ValidateData checks, not the drop-down list, so a typed
        ' amount between list entries can still pass.
        currentCurrencyMaxPD = currencyMaxPD

    End Sub
    Private Sub txtTP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTPPrice.KeyPress
        DontAllowLettersOnTextKeyPress(txtTPPrice, sender, e)
    End Sub
    Private Sub txtSL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSLPrice.KeyPress
        DontAllowLettersOnTextKeyPress(txtSLPrice, sender, e)
    End Sub
    ''' <summary>
    ''' Clearing first keeps bindings from piling up across repeated ShowForm calls. The label then
    ''' follows the named property of the currency, and each update raises TextChanged.
    ''' </summary>
    Private Sub MapTPPricesLabels(currency As Currency, propertyName As String, tpOperation As String)

        lblTPOperation.Text = tpOperation

        lblTPPrice.DataBindings.Clear()

            If currency Is Nothing Then
                lblTPPrice.Text = String.Empty
                Exit Sub
            End If

            lblTPPrice.DataBindings.Add("Text", currency, propertyName)

    End Sub
    ''' <summary>
    ''' Same as MapTPPricesLabels, for the stop-loss label, operator and binding.
    ''' </summary>
    Private Sub MapSLPricesLabels(currency As Currency, propertyName As String, slOperation As String)

        lblSLOperation.Text = slOperation

        lblSLPrice.DataBindings.Clear()

            If currency Is Nothing Then
                lblSLPrice.Text = String.Empty
                Exit Sub
            End If

            lblSLPrice.DataBindings.Add("Text", currency, propertyName)

    End Sub
    ''' <summary>
    ''' Example: bound Bid 1.2000, limitOffset 0.0010 and "&gt;" give 1.2010. The write fires this
    ''' handler again, but 1.2010 equals lastTpPrice, so it only validates.
    ''' </summary>
    Private Sub lblTPPrice_TextChanged(sender As Object, e As EventArgs) Handles lblTPPrice.TextChanged
        If IsNumeric(lblTPPrice.Text) AndAlso CDec(lblTPPrice.Text) <> lastTpPrice Then
            'take profit is sell so keep above the bid price
            If lblTPOperation.Text = ">" Then
                lastTpPrice = CDec(lblTPPrice.Text) + limitOffset
                lblTPPrice.Text = lastTpPrice
            Else 'buy so keeps TP below ask
                lastTpPrice = CDec(lblTPPrice.Text) - limitOffset
                lblTPPrice.Text = lastTpPrice
            End If
        End If
        ValidateData()
    End Sub
    ''' <summary>
    ''' Mirrors the TP handler with stopOffset; the label ends up showing the shifted limit that the
    ''' typed SL is checked against.
    ''' </summary>
    Private Sub lblSLPrice_TextChanged(sender As Object, e As EventArgs) Handles lblSLPrice.TextChanged
        If IsNumeric(lblSLPrice.Text) AndAlso CDec(lblSLPrice.Text) <> lastSlPrice Then
            'stop loss is >sell (auto > bid) so keep above the bid price
            If lblSLOperation.Text = ">" Then
                lastSlPrice = CDec(lblSLPrice.Text) + stopOffset
                lblSLPrice.Text = lastSlPrice
            Else 'buy (auto < ask) so keeps stop below ask
                lastSlPrice = CDec(lblSLPrice.Text) - stopOffset
                lblSLPrice.Text = lastSlPrice
            End If
        End If
        ValidateData()
    End Sub
    ''' <summary>
    ''' Enables the submit button only when the amount is numeric, above 0, within the saved bounds
    ''' and accepted by ValidateAmountMultiplication against the minimum. At least one of TP and SL
    ''' must be valid, and any price box that is not empty must be valid.
    ''' </summary>
    Sub ValidateData()

        ' ">" with "<" is the Buy layout (TP above its label, SL below); every other combination
        ' is checked as Sell.
        If lblTPOperation.Text = ">" And lblSLOperation.Text = "<" Then

            ' A price is valid only when both it and its label are numeric, it lies strictly on
            ' the required side, and isValidTickDigits accepts it.
            Dim tpPriceValid As Boolean = IsNumeric(txtTPPrice.Text) AndAlso IsNumeric(lblTPPrice.Text) AndAlso CDec(txtTPPrice.Text) > CDec(lblTPPrice.Text) AndAlso isValidTickDigits(CDec(txtTPPrice.Text), currency)
            Dim slPriceValid As Boolean = IsNumeric(txtSLPrice.Text) AndAlso IsNumeric(lblSLPrice.Text) AndAlso CDec(txtSLPrice.Text) < CDec(lblSLPrice.Text) AndAlso isValidTickDigits(CDec(txtSLPrice.Text), currency)

            ' And binds tighter than Or: a valid TP with an empty SL passes, while a valid TP with
            ' a non-empty invalid SL fails, and two empty boxes fail.
            If IsNumeric(DropDownAmount.Text) AndAlso CDec(DropDownAmount.Text) > 0 AndAlso CDec(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso CDec(DropDownAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(CDec(DropDownAmount.Text), currentCurrencyMinPD) AndAlso (tpPriceValid = True Or txtTPPrice.Text = "" And slPriceValid = True) AndAlso (slPriceValid = True Or txtSLPrice.Text = "" And tpPriceValid = True) Then
                btnAdd.Enabled = True
            Else
                btnAdd.Enabled = False
            End If

        Else

            ' Sell layout: TP must be below its label and SL above it, with the same amount rules.
            Dim tpPriceValid As Boolean = IsNumeric(txtTPPrice.Text) AndAlso IsNumeric(lblTPPrice.Text) AndAlso CDec(txtTPPrice.Text) < CDec(lblTPPrice.Text) AndAlso isValidTickDigits(CDec(txtTPPrice.Text), currency)
            Dim slPriceValid As Boolean = IsNumeric(txtSLPrice.Text) AndAlso IsNumeric(lblSLPrice.Text) AndAlso CDec(txtSLPrice.Text) > CDec(lblSLPrice.Text) AndAlso isValidTickDigits(CDec(txtSLPrice.Text), currency)

            If IsNumeric(DropDownAmount.Text) AndAlso CDec(DropDownAmount.Text) > 0 AndAlso CDec(DropDownAmount.Text) <= currentCurrencyMaxPD AndAlso CDec(DropDownAmount.Text) >= currentCurrencyMinPD AndAlso ValidateAmountMultiplication(CDec(DropDownAmount.Text), currentCurrencyMinPD) AndAlso (tpPriceValid = True Or txtTPPrice.Text = "" And slPriceValid = True) AndAlso (slPriceValid = True Or txtSLPrice.Text = "" And tpPriceValid = True) Then
                btnAdd.Enabled = True
            Else
                btnAdd.Enabled = False
            End If

        End If


    End Sub
    Private Sub txtSL_TextChanged(sender As Object, e As EventArgs) Handles txtSLPrice.TextChanged
        ValidateData()
    End Sub
    Private Sub txtTP_TextChanged(sender As Object, e As EventArgs) Handles txtTPPrice.TextChanged
        ValidateData()
    End Sub
    ''' <summary>
    ''' Undoes the registration done in ShowForm and disposes the currency, so the next ShowForm
    ''' looks a fresh one up.
    ''' </summary>
    Private Sub frmExitOrder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If currency IsNot Nothing Then
            currency.PopupForms.Remove(Me)
            currency.Dispose()
            currency = Nothing
        End If

    End Sub
    Private Sub DropDownAmount_TextChanged(sender As Object, e As EventArgs) Handles DropDownAmount.TextChanged
        ValidateData()
    End Sub
    Private Sub btnSuccess_Click(sender As Object, e As EventArgs) Handles btnSuccess.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Swaps Add and Cancel for a single button carrying the message; clicking it closes the form.
    ''' </summary>
    Public Sub HandleSuccessButton(Optional message As String = "")

        btnSuccess.Text = message
        btnAdd.Visible = False
        btnCancel.Visible = False
        btnSuccess.Visible = True

    End Sub
    Private Sub EnableDisableExpirationPicker()
        TPExpiration.Enabled = Not chkGoodTillCancel.Checked
    End Sub
    Private Sub chkGoodTillCancel_CheckStateChanged(sender As Object, e As EventArgs) Handles chkGoodTillCancel.CheckStateChanged
        EnableDisableExpirationPicker()
    End Sub
    ''' <summary>
    ''' The Date default (Nothing) means no expiry: good-till-cancel is checked and the picker shows
    ''' the current time.
    ''' </summary>
    Private Sub FillExpirationDate(expirationDate As Date)

        If expirationDate = Nothing Then

            TPExpiration.Value = AppNow()
            chkGoodTillCancel.Checked = True

        Else

            TPExpiration.Value = expirationDate
            chkGoodTillCancel.Checked = False

        End If


    End Sub
    ''' <summary>
    ''' Good-till-cancel returns Nothing for a new order and "-1" in updates, to clear an existing
    ''' expiry. Otherwise the picker value is formatted for the server.
    ''' </summary>
    Private Function GetExpiryDateString(Optional isUpdate As Boolean = False) As String

        If chkGoodTillCancel.Checked Then

            If isUpdate Then
                Return "-1"
            Else
                Return Nothing
            End If

        Else
            Return FormatSystemDateTime(TPExpiration.Value, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer, False, False, False)
        End If

    End Function
    ''' <summary>
    ''' Returns the Date default for good-till-cancel so it compares equal to a stored order that
    ''' has no expiry.
    ''' </summary>
    Private Function GetExpiryDate() As Date

        If chkGoodTillCancel.Checked Then
            Return Nothing
        Else
            Return TPExpiration.Value
        End If

    End Function
    ''' <summary>
    ''' Shows the permitted daily price band as Close plus or minus Percentage percent, rounded by
    ''' FormatPriceDigits. Example: Close 200 and 5 give "DPR: 190 - 210". Percentage -1 or a Close
    ''' of 0 blanks the label, and errors are only logged.
    ''' </summary>
    Private Sub FillDPRLabel()
        Try
            If vSelectedUser IsNot Nothing AndAlso vSelectedUser.CurrencyPolicy IsNot Nothing AndAlso currency IsNot Nothing AndAlso vSelectedUser.CurrencyPolicy.CurrenciesPropsDic.ContainsKey(currency.CurrencyId) Then

                Dim DPRStr As String = String.Empty

                If vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(currency.CurrencyId).Percentage <> -1 AndAlso currency.Close > 0 Then

                    Dim permittedPerc As Decimal = vSelectedUser.CurrencyPolicy.CurrenciesPropsDic(currency.CurrencyId).Percentage
                    Dim valueFromClose As Decimal = (currency.Close * permittedPerc) / 100
                    Dim high As Decimal = currency.FormatPriceDigits(currency.Close + valueFromClose)
                    Dim low As Decimal = currency.FormatPriceDigits(currency.Close - valueFromClose)

                    If high > 0 AndAlso low > 0 Then DPRStr = String.Format("{0} - {1}", low, high)

                End If

                lblDPR.Text = CType(IIf(DPRStr = String.Empty, "", String.Format("DPR: {0}", DPRStr)), String)

            End If

        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

End Class
