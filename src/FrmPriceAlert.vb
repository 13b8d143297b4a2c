' Builds and submits requests to create or edit a user's price alert, either a threshold alert on
' a currency's bid or ask price or a frequent alert that repeats every chosen number of minutes.
' ShowForm fills the four lookup dropdowns, then either resets the dialog for a new alert or loads
' an existing one from the selected user's PriceAlertsDic, recording the mode in btnAdd.Tag.
' BtnAdd_Click reads that tag and the alert-type option to build one of four request models and
' hands it to mServer with this form. After sending, the button stays disabled until
' FreezeUnFreezeControls(False) runs, which BindData does after showing a message or closing.
' Dropdown, text and option events keep the price box, the visible fields and the button state in
' step through SetPrice, ApplyAlertTypeUIEffects and ValidateData.
Imports Telerik.WinControls.UI

Public Class FrmPriceAlert

    ''' <summary>
    ''' Id of the alert being edited, stored by ShowForm only in edit mode; BtnAdd_Click looks it up
    ''' again in PriceAlertsDic at submit time instead of keeping the alert object from load.
    ''' </summary>
    Public UpdatedAlertId As Long

    'Add/Create New Alert
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Branches first on btnAdd.Tag (Add or Update, set by ShowForm) and then on optPriceAlert;
    ''' each branch wraps a single form in a disposable list model, passes it to mServer with Me,
    ''' and disposes the model once the call returns.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        Try

            ' With no currency chosen nothing is sent and the button stays enabled; ValidateData
            ' normally keeps the button disabled in this state anyway.
            If DropDownCurrencies.SelectedValue Is Nothing Then
                Exit Sub
            End If

            If btnAdd.Tag = cGeneralStrings.Add Then

                If optPriceAlert.IsChecked Then

                    Dim newAlertsList As NewPriceAlertModel = New NewPriceAlertModel With {
                        .PriceAlertCreateForms = New DisposableList(Of PriceAlertForm)
                    }

                    Dim newAlertForm As PriceAlertForm = New PriceAlertForm With {
                        .AlertConditionType = DropDownConditionType.SelectedValue,
                        .CurrencyId = DropDownCurrencies.SelectedValue,
                        .SymbolType = DropDownPriceType.SelectedValue,
                        .UserId = mGeneral.vSelectedUser.UserId,
                        .Price = Decimal.Parse(txtPrice.Text)
                    }

                    'Add price alert form to disposable list of new alerts
                    newAlertsList.PriceAlertCreateForms.Add(newAlertForm)

                    'Send request through mServer
                    mServer.RequestCreatePriceAlert(newAlertsList, Me)

                    'Dispose of newAlertsList
                    newAlertsList.Dispose()

                Else

                    ' Frequent alerts carry no price, condition or price type; only currency, user
                    ' and the minutes interval are sent.
                    Dim newAlertsList As NewFrequentPriceAlertModel = New NewFrequentPriceAlertModel With {
                        .FrequentAlertCreateForms = New DisposableList(Of FrequentPriceAlertForm)
                    }

                    Dim newAlertForm As FrequentPriceAlertForm = New FrequentPriceAlertForm With {
                        .CurrencyId = DropDownCurrencies.SelectedValue,
                        .UserId = mGeneral.vSelectedUser.UserId,
                        .Frequency = DropDownMinutes.SelectedValue
                    }

                    'Add price alert form to disposable list of new alerts
                    newAlertsList.FrequentAlertCreateForms.Add(newAlertForm)

                    'Send request through mServer
                    mServer.RequestCreateFrequentPriceAlert(newAlertsList, Me)

                    'Dispose of newAlertsList
                    newAlertsList.Dispose()

                End If

            ElseIf btnAdd.Tag = cGeneralStrings.Update Then

                'Check if Alert exists
                Dim updatedAlert As Alert = Nothing
                ' The alert may have left the user's dictionary since the form opened, so it is
                ' fetched again; if it is missing a note is shown, nothing is sent and the button
                ' stays enabled.
                If mGeneral.vSelectedUser.PriceAlertsDic.ContainsKey(UpdatedAlertId) Then updatedAlert = mGeneral.vSelectedUser.PriceAlertsDic(UpdatedAlertId)

                If updatedAlert Is Nothing Then

                    mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.AlertNotAvailable, False)

                    Exit Sub

                End If

                If optPriceAlert.IsChecked Then

                    Dim updateAlertsList As UpdatePriceAlertModel = New UpdatePriceAlertModel With {
                        .PriceAlertUpdateForms = New DisposableList(Of PriceAlertForm)
                    }

                    ' Each field compares the stored alert with its control: an unchanged value is
                    ' sent as Nothing and a changed one as the new value, so only edits carry
                    ' data. Example: stored Price 1.2 and box 1.2 give Nothing; box 1.25 gives
                    ' 1.25. IIf evaluates both branches, so txtPrice is parsed even when
                    ' unchanged. Id is always set.
                    Dim updatedAlertForm As PriceAlertForm = New PriceAlertForm With {
                        .Id = updatedAlert.ID,
                        .AlertConditionType = IIf(updatedAlert.AlertConditionType = DropDownConditionType.SelectedValue, Nothing, DropDownConditionType.SelectedValue),
                        .SymbolType = IIf(updatedAlert.SymbolType = DropDownPriceType.SelectedValue, Nothing, DropDownPriceType.SelectedValue),
                        .CurrencyId = IIf(updatedAlert.CurrencyId = DropDownCurrencies.SelectedValue, Nothing, DropDownCurrencies.SelectedValue),
                        .Enable = IIf(updatedAlert.Enable = chcEnable.Checked, Nothing, chcEnable.Checked),
                        .Price = IIf(updatedAlert.Price = Decimal.Parse(txtPrice.Text), Nothing, Decimal.Parse(txtPrice.Text))
                    }

                    'Add price alert form to disposable list of updated alerts
                    updateAlertsList.PriceAlertUpdateForms.Add(updatedAlertForm)

                    'Send request through mServer
                    mServer.RequestUpdatePriceAlert(updateAlertsList, Me)


                    'Dispose of updateAlertsList
                    updateAlertsList.Dispose()

                Else

                    Dim updateAlertsList As UpdateFrequentPriceAlertModel = New UpdateFrequentPriceAlertModel With {
                        .FrequentAlertUpdateForms = New DisposableList(Of FrequentPriceAlertForm)
                    }

                    ' Same change-only rule as the price update, limited to currency, enable flag
                    ' and frequency, with Id always identifying the alert.
                    Dim updatedAlertForm As FrequentPriceAlertForm = New FrequentPriceAlertForm With {
                        .Id = updatedAlert.ID,
                        .CurrencyId = IIf(updatedAlert.CurrencyId = DropDownCurrencies.SelectedValue, Nothing, DropDownCurrencies.SelectedValue),
                        .Enable = IIf(updatedAlert.Enable = chcEnable.Checked, Nothing, chcEnable.Checked),
                        .Frequency = IIf(updatedAlert.Frequency = DropDownMinutes.SelectedValue, Nothing, DropDownMinutes.SelectedValue)
                    }

                    'Add price alert form to disposable list of updated alerts
                    updateAlertsList.FrequentAlertUpdateForms.Add(updatedAlertForm)

                    'Send request through mServer
                    mServer.RequestUpdateFrequentPriceAlert(updateAlertsList, Me)

                    'Dispose of updateAlertsList
                    updateAlertsList.Dispose()

                End If

            End If

            'Freeze controls (listeners will reload data now)
            FreezeUnFreezeControls(True)

        Catch ex As Exception
            ' Any exception, including Decimal.Parse failing on a non-numeric price, lands here
            ' before the freeze, so the button remains usable.
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(lblNote)
    End Sub


    'Settings
    Public Sub ShowForm(Optional vAlertId As Long = 0)

        Try

            ' Returns without filling or showing anything while a user selection is in progress.
            If isSelectingUser Then Exit Sub

            ' Lifts the control's upper limit so larger loaded or live prices are accepted as they
            ' are.
            txtPrice.Maximum = Decimal.MaxValue

            'Set Lookups
            FillPriceTypes()

            FillMinutes()

            FillConditionTypes()

            ' Called with no argument, FillCurrencies keeps the current selection when that
            ' currency is still listed, which matters when this instance is opened again.
            FillCurrencies()

            ' Id 0 means a new alert; any other id opens that alert for editing.
            If vAlertId = 0 Then

                Me.Text = My.Resources.GeneralStrings.NewAlert & " - " & My.Resources.GeneralStrings.User & " (" & lastSelectedUserName & ")"
                ' The tag is the mode flag read by BtnAdd_Click and
                ' DropDownPriceType_SelectedIndexChanged.
                btnAdd.Tag = cGeneralStrings.Add
                ' The enable flag is only sent with updates, so the box is hidden for new alerts.
                chcEnable.Visible = False
                optPriceAlert.Enabled = True
                optFrequentAlert.Enabled = True
                optPriceAlert.IsChecked = True

            Else

                Dim updatedAlert As Alert = Nothing
                If vSelectedUser.PriceAlertsDic.ContainsKey(vAlertId) Then updatedAlert = vSelectedUser.PriceAlertsDic(vAlertId)

                If updatedAlert Is Nothing Then

                    mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.AlertNotAvailable)

                    Exit Sub

                End If

                UpdatedAlertId = vAlertId
                Me.Text = My.Resources.GeneralStrings.UpdateAlert & " (" & UpdatedAlertId & ") " & My.Resources.GeneralStrings.User & " (" & lastSelectedUserName & ")"
                ' Tag becomes Update before the controls are filled, so the price-type change
                ' raised below does not call SetPrice and replace the stored price.
                btnAdd.Tag = cGeneralStrings.Update
                chcEnable.Visible = True

                ' The alert type cannot change while editing; the update branch in BtnAdd_Click
                ' chooses its model from these options.
                optPriceAlert.Enabled = False
                optFrequentAlert.Enabled = False

                'Fill Form
                DropDownCurrencies.SelectedValue = updatedAlert.CurrencyId
                chcEnable.Checked = updatedAlert.Enable
                DropDownPriceType.SelectedValue = updatedAlert.SymbolType
                ' Price alerts have no frequency, so the minutes list gets 1 to keep a valid
                ' selection that ValidateData accepts.
                DropDownMinutes.SelectedValue = IIf(updatedAlert.AlertType = General.PriceAlertType_Enum.FrequentPriceAlert, updatedAlert.Frequency, 1)

                If updatedAlert.AlertType = General.PriceAlertType_Enum.FrequentPriceAlert Then
                    optFrequentAlert.IsChecked = True
                Else
                    optPriceAlert.IsChecked = True
                End If

                DropDownConditionType.SelectedValue = updatedAlert.AlertConditionType
                ' Setting the currency above raises its SelectedIndexChanged handler, whose
                ' SetPrice writes the live bid or ask into txtPrice; assigning the stored price
                ' here, afterwards, restores the alert's own value.
                txtPrice.Text = updatedAlert.Price

                'Set Decimal places and increment (must be set AFTER Price has been set)
                If symbolsDic.ContainsKey(updatedAlert.CurrencyId) Then
                    ' When the currency is missing from symbolsDic, SetDecimalAndIncrement falls
                    ' back to its default precision.
                    SetDecimalAndIncrement(symbolsDic(updatedAlert.CurrencyId))
                Else : SetDecimalAndIncrement(Nothing)
                End If

            End If

            'Validate Data. Ensure OK button disabled if required
            ValidateData()

            'Apply FORM UI Effects
            ApplyAlertTypeUIEffects()

            ' The same instance can be shown again; when it is already visible it is only
            ' refilled.
            If Me.Visible = False Then Me.Show(frmMDI)


        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only btnAdd is toggled: BtnAdd_Click freezes it after sending and BindData releases it on
    ''' any reply.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(Freeze As Boolean)

        btnAdd.Enabled = Not Freeze

    End Sub

    ''' <summary>
    ''' Takes the answer to a price alert update (CallUpdatePriceAlert), as the frequent alert update
    ''' does: a row message keeps the form open with it, none closes the form.
    ''' </summary>
    Public Sub BindData(oReturn As MultiRows(Of PriceAlertResult))
        ' A Nothing reply gets a fixed note and is not disposed.
        If oReturn IsNot Nothing Then
            If oReturn.Success Then
                Dim strMessage As String = ""
                If oReturn.Data IsNot Nothing Then
                    For Each item As PriceAlertResult In oReturn.Data
                        ' Joins the row messages with single spaces, each ending in a period: rows
                        ' "A" and "B" give "A. B.".
                        strMessage &= If(strMessage = "", "", " ") & item.Message & "."
                    Next
                End If
                If strMessage <> "" Then
                    mGeneral.SetNote(lblNote, strMessage, False)
                    mGeneral.PlaySound(General.Sounds_Enum.Failed)
                Else
                    ' A successful reply with no row messages is the only path that closes the
                    ' form.
                    Me.Close()
                End If
            Else
                ' A failed call shows its call-level Message and ignores row data.
                mGeneral.SetNote(lblNote, oReturn.Message, False)
                mGeneral.PlaySound(General.Sounds_Enum.Failed)
            End If
            oReturn.Dispose()
        Else
            mGeneral.SetNote(lblNote, "Unable To Update Alert, Please Try Again Later.", False)
            mGeneral.PlaySound(General.Sounds_Enum.Failed)
        End If
        ' Runs on every path, so btnAdd is enabled again after any reply, including one that keeps
        ' the form open with a note.
        FreezeUnFreezeControls(False)
    End Sub

    ''' <summary>
    ''' currencyId is a preferred selection, but a currency selected before the refill wins if still
    ''' present: previous 7 and argument 3, both listed, select 7; if 7 is gone, 3 stays selected
    ''' and a CurrencyWasChanged note appears.
    ''' </summary>
    Public Sub FillCurrencies(Optional currencyId As Long = 0)

        Try

            Dim CurrID As Long = 0

            'Check if a Currency has been selected
            If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then CurrID = DropDownCurrencies.SelectedValue

            ' The data source is cleared only after the old selection has been read, because
            ' unbinding empties the list and its SelectedValue.
            DropDownCurrencies.DataSource = Nothing

            ' Keeps only entries of the Currency type that are marked Used, leaving out
            ' SuperRootCurrencyID.
            Dim CurrencyList As Dictionary(Of Long, Currency) = (From Cur In symbolsDic
                                                                 Where Cur.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency And Cur.Value.Used = True And Cur.Value.CurrencyId <> SuperRootCurrencyID).ToDictionary(Function(x) x.Key, Function(y) y.Value)

            ' With nothing to list, the dropdown is left unbound and empty, so ValidateData keeps
            ' btnAdd disabled in both alert modes.
            If CurrencyList.Count = 0 Then

                CurrencyList = Nothing
                Exit Sub

            End If

            ' The bound items are KeyValuePair entries of the dictionary, so the member paths go
            ' through Value, and SelectedValue is the Currency's CurrencyId.
            DropDownCurrencies.DisplayMember = "Value.CurrencyName"
            DropDownCurrencies.ValueMember = "Value.CurrencyId"
            DropDownCurrencies.DataSource = New BindingSource(CurrencyList, Nothing)


            'Set selectedCurrency 
            If CurrencyList.ContainsKey(currencyId) Then DropDownCurrencies.SelectedValue = currencyId

            If CurrID <> 0 Then

                'Try to set back the Selection to previous Selection
                If CurrencyList.ContainsKey(CurrID) Then

                    DropDownCurrencies.SelectedValue = CurrID

                Else : SetNote(lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)

                End If

            End If

            CurrencyList = Nothing

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub FillPriceTypes()

        Try

            DropDownPriceType.DataSource = Nothing

            ' Keys are the enum values that SetPrice compares and BtnAdd_Click sends as
            ' SymbolType; values are the localized labels.
            Dim PriceTypes As Dictionary(Of General.AlertPriceType_Enum, String) = New Dictionary(Of General.AlertPriceType_Enum, String)

            PriceTypes.Add(General.AlertPriceType_Enum.Bid, My.Resources.GeneralStrings.Bid)
            PriceTypes.Add(General.AlertPriceType_Enum.Ask, My.Resources.GeneralStrings.Ask)

            DropDownPriceType.DisplayMember = "Value"
            DropDownPriceType.ValueMember = "Key"
            DropDownPriceType.DataSource = New BindingSource(PriceTypes, Nothing)


        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub FillMinutes()

        Try

            'Set Lookups
            DropDownMinutes.DataSource = Nothing

            Dim Minutes As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

            ' Every interval from 1 to 1440, key equal to label, so SelectedValue is the minute
            ' count sent as Frequency.
            For n As Integer = 1 To 1440

                Minutes.Add(n, n)

            Next

            DropDownMinutes.DisplayMember = "Value"
            DropDownMinutes.ValueMember = "Key"
            DropDownMinutes.DataSource = New BindingSource(Minutes, Nothing)

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Public Sub FillConditionTypes()

        Try

            DropDownConditionType.DataSource = Nothing

            ' Labels are the comparison symbols; the enum key is what gets sent as
            ' AlertConditionType.
            Dim ConditionTypes As Dictionary(Of General.AlertConditionType_Enum, String) = New Dictionary(Of General.AlertConditionType_Enum, String)

            ConditionTypes.Add(General.AlertConditionType_Enum.Greater_Than, ">")
            ConditionTypes.Add(General.AlertConditionType_Enum.Less_Than, "<")

            DropDownConditionType.DisplayMember = "Value"
            DropDownConditionType.ValueMember = "Key"
            DropDownConditionType.DataSource = New BindingSource(ConditionTypes, Nothing)

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the price for the new currency and re-validates; if the selected value is not in
    ''' symbolsDic the handler exits before ValidateData runs.
    ''' </summary>
    Private Sub DropDownCurrencies_SelectedIndexChanged(sender As Object, e As Data.PositionChangedEventArgs) Handles DropDownCurrencies.SelectedIndexChanged

        Try


            If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then

                Dim selectedCurrency As Currency = Nothing

                If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then selectedCurrency = symbolsDic(DropDownCurrencies.SelectedValue)

                If selectedCurrency Is Nothing Then Exit Sub


                SetPrice()

            End If

            ValidateData()

        Catch ex As Exception

            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)

        End Try

    End Sub

    Private Sub DropDownPriceType_SelectedIndexChanged(sender As Object, e As Data.PositionChangedEventArgs) Handles DropDownPriceType.SelectedIndexChanged

        ' In edit mode changing the price type leaves the stored or typed price alone; only new
        ' alerts take the live quote.
        If btnAdd.Tag = cGeneralStrings.Add Then SetPrice()

    End Sub

    Private Sub DropDownMinutes_SelectedIndexChanged(sender As Object, e As Data.PositionChangedEventArgs) Handles DropDownMinutes.SelectedIndexChanged

        ValidateData()

    End Sub

    ''' <summary>
    ''' Copies the selected currency's current Bid or Ask into txtPrice and then sets the box's
    ''' precision for it; does nothing until both dropdowns have a selection and the currency is in
    ''' symbolsDic.
    ''' </summary>
    Private Sub SetPrice()

        Try

            If DropDownPriceType.Items.Count > 0 And DropDownPriceType.SelectedValue IsNot Nothing And DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then

                Dim selectedCurrency As Currency = Nothing

                If symbolsDic.ContainsKey(DropDownCurrencies.SelectedValue) Then selectedCurrency = symbolsDic(DropDownCurrencies.SelectedValue)

                If selectedCurrency Is Nothing Then Exit Sub

                If DropDownPriceType.SelectedValue = General.AlertPriceType_Enum.Bid Then

                    txtPrice.Text = selectedCurrency.Bid
                    SetDecimalAndIncrement(selectedCurrency)

                ElseIf DropDownPriceType.SelectedValue = General.AlertPriceType_Enum.Ask Then

                    txtPrice.Text = selectedCurrency.Ask
                    SetDecimalAndIncrement(selectedCurrency)

                End If

            End If

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub SetDecimalAndIncrement(selectedCurrency As Currency)

        Try

            If selectedCurrency IsNot Nothing Then

                Dim increment As Decimal = 1

                ' The step is TickDigits times 10 to the minus DecimalDigits: DecimalDigits 5 with
                ' TickDigits 1 gives 0.00001, with TickDigits 5 gives 0.00005; TickDigits of 0 or
                ' less keeps a step of 1.
                If selectedCurrency.TickDigits > 0 Then increment = selectedCurrency.TickDigits * 10 ^ (selectedCurrency.DecimalDigits * -1)

                txtPrice.DecimalPlaces = selectedCurrency.DecimalDigits
                txtPrice.Increment = increment

            Else

                ' Default used when no currency data is available.
                txtPrice.DecimalPlaces = 5
                txtPrice.Increment = 0.00001D

            End If

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only enables or disables btnAdd: price alerts need all four dropdowns and a positive number
    ''' in txtPrice, frequent alerts only currency and minutes.
    ''' </summary>
    Public Sub ValidateData()

        Try

            If optPriceAlert.IsChecked Then

                ' Price "0" or "abc" disables the button and "1.5" with all selections enables it;
                ' OrElse stops before CDbl when the text is not numeric.
                If DropDownCurrencies.SelectedValue Is Nothing OrElse DropDownPriceType.SelectedValue Is Nothing OrElse DropDownMinutes.SelectedValue Is Nothing OrElse DropDownConditionType.SelectedValue Is Nothing OrElse Not IsNumeric(txtPrice.Text) OrElse CDbl(txtPrice.Text) <= 0 Then
                    btnAdd.Enabled = False
                Else
                    btnAdd.Enabled = True

                End If

            Else

                If DropDownCurrencies.SelectedValue Is Nothing OrElse DropDownMinutes.SelectedValue Is Nothing Then
                    btnAdd.Enabled = False
                Else
                    btnAdd.Enabled = True

                End If

            End If

        Catch ex As Exception
            mGeneral.AddLog(Reflection.MethodBase.GetCurrentMethod().Name, General.LogType_Enum._Error, ex)
        End Try

    End Sub

    Private Sub txtPrice_TextChanged(sender As Object, e As EventArgs) Handles txtPrice.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        ValidateData()
    End Sub

    ''' <summary>
    ''' The currency dropdown stays visible for both types; every other field is shown only for the
    ''' alert type whose request uses it.
    ''' </summary>
    Private Sub ApplyAlertTypeUIEffects()

        lblEvery.Visible = optFrequentAlert.IsChecked
        DropDownMinutes.Visible = optFrequentAlert.IsChecked
        lblMinutes.Visible = optFrequentAlert.IsChecked

        lblCondition.Visible = optPriceAlert.IsChecked
        DropDownConditionType.Visible = optPriceAlert.IsChecked
        DropDownPriceType.Visible = optPriceAlert.IsChecked
        txtPrice.Visible = optPriceAlert.IsChecked

    End Sub

    Private Sub optPriceAlert_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optPriceAlert.ToggleStateChanged

        ApplyAlertTypeUIEffects()

        ValidateData()

    End Sub

    ''' <summary>
    ''' Validation is not repeated here; it runs from the optPriceAlert handler.
    ''' </summary>
    Private Sub optFrequentAlert_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optFrequentAlert.ToggleStateChanged

        ApplyAlertTypeUIEffects()

    End Sub

End Class
