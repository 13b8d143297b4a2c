' Edits server-wide settings: it loads values from the shared mGeneral.SpacestationSettingsDic
' into checkboxes, text boxes, drop-downs and a time picker, and sends back only the entries the
' user changed. ShowForm must run first. It fills the three drop-downs with FillDecimals,
' FillExpiryDays and FillLockClientDays before assigning stored values, because those assignments
' select among the bound items. BtnSubmit_Click walks the same dictionary and builds an
' UpdateSpacestationSettingsModel holding each changed setting's id, key and new value. It then
' passes the model to mServer and disables Submit through FreezeUnFreezeControls. The form never
' writes to the dictionary itself, so it reflects a change only after something else updates the
' dictionary and ShowForm runs again.
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

Public Class frmSpacestationSettings

    ''' <summary>
    ''' Loads current settings into the controls and shows the form modelessly over owner. If the
    ''' form is already visible, it only refreshes the control values, so calling it again is a
    ''' cheap way to resync the form with the dictionary.
    ''' </summary>
    Public Sub ShowForm(owner As Windows.Forms.IWin32Window)
        Try

            ' An empty dictionary means the settings have not been received yet, so the user is
            ' told to wait and the form is not shown. Without this check, Submit would find
            ' nothing to compare and every click would report that nothing changed.
            If mGeneral.SpacestationSettingsDic.Count = 0 Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Exit Sub
            End If

            dropDownDemoExpiryDays.DropDownListElement.ToolTipText = "This option deletes demo users after X days."
            dropDownLockClientsDays.DropDownListElement.ToolTipText = "This option locks clients who are not active (didn't login) for X days."

            ' The picker is used for a time of day only: the time part is shown and the calendar
            ' drop-down is hidden.
            TPFSStoreTime.DateTimePickerElement.ShowTimePicker = True
            TPFSStoreTime.DateTimePickerElement.CalendarSize = New Drawing.Size(400, 300)
            TPFSStoreTime.DateTimePickerElement.Calendar.Visible = False

            ' The lists must be bound before the stored values below are assigned. Setting Text or
            ' SelectedValue on an empty list cannot select an item.
            Me.FillDecimals()
            Me.FillExpiryDays()
            Me.FillLockClientDays()

            ' Each key is checked with ContainsKey, so a missing setting leaves its control at
            ' whatever it showed before instead of throwing. The later Submit compare also only
            ' covers keys that are present.
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.hitorderswithhighlowprices) Then
                Me.chkhitOrdersWithHighLowPrices.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.hitorderswithhighlowprices).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.hitorderswithlastprice) Then
                Me.chkhitOrdersWithLastPrice.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.hitorderswithlastprice).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.emergencystop) Then
                Me.chkEmergencyStopTrade.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.emergencystop).value)
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.stopentryorders) Then
                Me.chkStopEntryOrders.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.stopentryorders).value)
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.stopsltporders) Then
                Me.chkStopSLTPOrders.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.stopsltporders).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.hideordersfromstatement) Then
                Me.chkHideOrdersFromStatement.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.hideordersfromstatement).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.lockaccountwhenliquidated) Then
                Me.chklockaccountwhenliquidated.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.lockaccountwhenliquidated).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.publicdisableaccountmirroring) Then
                Me.chkpublicdisableaccountmirroring.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.publicdisableaccountmirroring).value)
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.publicdisableagentcommission) Then
                Me.chkpublicdisableagentcommission.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.publicdisableagentcommission).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.ignoreliquidationwhenliquidated) Then
                Me.chkignoreLiquidationWhenLiquidated.Checked = CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.ignoreliquidationwhenliquidated).value)
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.dealerpublicnews) Then
                Me.txtDealersSlideNews.Text = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.dealerpublicnews).value
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.clientpublicnews) Then
                Me.txtClientsSlideNews.Text = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.clientpublicnews).value
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.brokeremailstatementcopy) Then
                Me.txtStatementBCCs.Text = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.brokeremailstatementcopy).value
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.democlientsexpirydays) Then
                ' Matched by display text. Demo expiry entries have identical key and text ("7" to
                ' "100"), so a stored value outside that range selects nothing.
                Me.dropDownDemoExpiryDays.Text = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.democlientsexpirydays).value
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.lockclient) Then
                ' Matched by key, not text, because this list has a "0" key whose display text is
                ' the Disabled resource. For example, stored "0" selects Disabled and stored "30"
                ' selects "30".
                Me.dropDownLockClientsDays.SelectedValue = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.lockclient).value
            End If
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.amountscalevalue) Then
                Me.DropDownAmountScale.Text = mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.amountscalevalue).value
            End If

            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.dailyfsstorehour) Then
                ' A value that does not parse as a date or time is skipped, so the picker keeps
                ' its previous time rather than raising an error that the Catch would log.
                If (IsDate(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.dailyfsstorehour).value)) Then
                    Me.TPFSStoreTime.Value = Convert.ToDateTime(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.dailyfsstorehour).value)
                End If
            End If

            ' When demo accounts are kept, the expiry-days choice has no effect, so both its
            ' drop-down and label are hidden. Visibility is only updated when the key exists.
            If mGeneral.SpacestationSettingsDic.ContainsKey(SpaceStationProperties.keepdemoaccounts) Then
                Me.dropDownDemoExpiryDays.Visible = Not CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.keepdemoaccounts).value)
                Me.lblDemoExpiryDays.Visible = Not CBool(mGeneral.SpacestationSettingsDic.Item(SpaceStationProperties.keepdemoaccounts).value)
            End If

            If Not Me.Visible Then
                Me.Show(owner)
            End If
        Catch ex As Exception
            AddLog(Reflection.MethodInfo.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the amount-scale list to the choices 1 through 5. Clearing DataSource first lets
    ''' repeated ShowForm calls rebind cleanly.
    ''' </summary>
    Public Sub FillDecimals()
        Me.DropDownAmountScale.DataSource = Nothing

        ' The Integer counter is converted to a String for both key and value, so each item's key
        ' and display text are the same digit.
        Dim data As New Dictionary(Of String, String)
        For i = 1 To 5
            data.Add(i, i)
        Next

        Me.DropDownAmountScale.DisplayMember = "Value"
        Me.DropDownAmountScale.ValueMember = "Key"
        ' A BindingSource over a Dictionary exposes KeyValuePair items, which is why DisplayMember
        ' and ValueMember name the pair's Value and Key properties.
        Me.DropDownAmountScale.DataSource = New BindingSource(data, Nothing)

        data = Nothing
    End Sub

    ''' <summary>
    ''' Binds the demo-expiry list to 7 through 100 days, 94 items in all, with key and text equal
    ''' as in FillDecimals.
    ''' </summary>
    Public Sub FillExpiryDays()
        Me.dropDownDemoExpiryDays.DataSource = Nothing

        Dim data As New Dictionary(Of String, String)
        For i = 7 To 100
            data.Add(i, i)
        Next

        Me.dropDownDemoExpiryDays.DisplayMember = "Value"
        Me.dropDownDemoExpiryDays.ValueMember = "Key"
        Me.dropDownDemoExpiryDays.DataSource = New BindingSource(data, Nothing)

        data = Nothing
    End Sub

    ''' <summary>
    ''' Builds the lock-client list: a "0" entry shown as the Disabled text, then 7 through 100
    ''' days, 95 items in all. The keys cannot collide because 0 is outside the 7 to 100 range.
    ''' </summary>
    Public Sub FillLockClientDays()
        Me.dropDownLockClientsDays.DataSource = Nothing

        Dim data As New Dictionary(Of String, String)
        data.Add(0, My.Resources.GeneralStrings.Disabled)
        For i = 7 To 100
            data.Add(i, i)
        Next

        Me.dropDownLockClientsDays.DisplayMember = "Value"
        Me.dropDownLockClientsDays.ValueMember = "Key"
        Me.dropDownLockClientsDays.DataSource = New BindingSource(data, Nothing)

        data = Nothing
    End Sub

    ''' <summary>
    ''' Closes without sending anything. Edits made in the controls are not kept anywhere because
    ''' the dictionary was never changed.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Compares each stored setting with its control and collects only the differences into one
    ''' update request. Keys with no matching branch are ignored, and a control whose key is absent
    ''' from the dictionary can never be submitted.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Try

            ' The list starts empty, and its Count afterwards decides between sending a request
            ' and showing the "change a value" note.
            Dim UpdateSpacestationSettingsModel = New UpdateSpacestationSettingsModel With {.UpdatePublicSettingForms = New DisposableList(Of SpacestationSetting)()}
            Dim Model As SpacestationSetting

            For Each spacsetting In mGeneral.SpacestationSettingsDic.Values
                If spacsetting.key = SpaceStationProperties.hitorderswithhighlowprices Then
                    ' Boolean settings are compared after CBool on the stored value. For example,
                    ' if emergencystop is stored as False and chkEmergencyStopTrade is checked,
                    ' False <> True adds an entry with value True. An unchanged checkbox adds
                    ' nothing.
                    If CBool(spacsetting.value) <> Me.chkhitOrdersWithHighLowPrices.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkhitOrdersWithHighLowPrices.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.hitorderswithlastprice Then
                    If CBool(spacsetting.value) <> Me.chkhitOrdersWithLastPrice.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkhitOrdersWithLastPrice.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.emergencystop Then
                    If CBool(spacsetting.value) <> Me.chkEmergencyStopTrade.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkEmergencyStopTrade.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.stopentryorders Then
                    If CBool(spacsetting.value) <> Me.chkStopEntryOrders.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkStopEntryOrders.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.stopsltporders Then
                    If CBool(spacsetting.value) <> Me.chkStopSLTPOrders.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkStopSLTPOrders.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.hideordersfromstatement Then
                    If CBool(spacsetting.value) <> Me.chkHideOrdersFromStatement.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkHideOrdersFromStatement.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.lockaccountwhenliquidated Then
                    If CBool(spacsetting.value) <> Me.chklockaccountwhenliquidated.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chklockaccountwhenliquidated.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.publicdisableaccountmirroring Then
                    If CBool(spacsetting.value) <> Me.chkpublicdisableaccountmirroring.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkpublicdisableaccountmirroring.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.publicdisableagentcommission Then
                    If CBool(spacsetting.value) <> Me.chkpublicdisableagentcommission.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkpublicdisableagentcommission.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.ignoreliquidationwhenliquidated Then
                    If CBool(spacsetting.value) <> Me.chkignoreLiquidationWhenLiquidated.Checked Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.chkignoreLiquidationWhenLiquidated.Checked}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.dealerpublicnews Then
                    ' Text settings are compared as exact strings, so any difference in case or
                    ' whitespace counts as a change and is sent.
                    If (spacsetting.value <> Me.txtDealersSlideNews.Text) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.txtDealersSlideNews.Text}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.clientpublicnews Then
                    If (spacsetting.value <> Me.txtClientsSlideNews.Text) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.txtClientsSlideNews.Text}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.brokeremailstatementcopy Then
                    If (spacsetting.value <> Me.txtStatementBCCs.Text) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.txtStatementBCCs.Text}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.democlientsexpirydays Then
                    If (spacsetting.value <> Me.dropDownDemoExpiryDays.Text) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.dropDownDemoExpiryDays.Text}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.lockclient Then
                    ' Compared against the selected key, not the display text, so choosing
                    ' Disabled sends "0", matching how ShowForm selects this item.
                    If (spacsetting.value <> Me.dropDownLockClientsDays.SelectedValue) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.dropDownLockClientsDays.SelectedValue}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.amountscalevalue Then
                    If (spacsetting.value <> Me.DropDownAmountScale.Text) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = Me.DropDownAmountScale.Text}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                ElseIf spacsetting.key = SpaceStationProperties.dailyfsstorehour Then
                    ' The picker time is formatted as a time-only string before comparing. An
                    ' unchanged time only counts as unchanged if the stored value is in the same
                    ' format that FormatSystemDateTime produces here. Otherwise the same time
                    ' would be sent again on every submit.
                    Dim newval As String = mGeneral.FormatSystemDateTime(Me.TPFSStoreTime.Value, General.DateTimeFormat_Enum.TimeOnly, General.Format_Enum.Same, False, False, False)
                    If (spacsetting.value <> newval) Then
                        Model = New SpacestationSetting With {.id = spacsetting.id, .key = spacsetting.key, .value = newval}
                        UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Add(Model)
                    End If
                End If
            Next

            ' The form is passed along with the request, and Submit is disabled straight after, so
            ' a second click cannot send a duplicate while the first is outstanding.
            If UpdateSpacestationSettingsModel.UpdatePublicSettingForms.Count > 0 Then
                mServer.RequestUpdateSpacestationSettings(UpdateSpacestationSettingsModel, Me)
                Me.FreezeUnFreezeControls(True)
            Else
                ' With no differences, no server call is made and the user is asked to change a
                ' value first.
                mGeneral.SetNote(Me.lblNote, My.Resources.GeneralStrings.ChangeAnyValue, False)
            End If

            UpdateSpacestationSettingsModel.Dispose()
            Model = Nothing
        Catch ex As Exception
            AddLog(Reflection.MethodInfo.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles only the Submit button. Within this form only True is ever passed, so enabling
    ''' Submit again takes a call with False.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        Me.btnSubmit.Enabled = Not Freeze
    End Sub

    ''' <summary>
    ''' Hides the note label that BtnSubmit_Click shows when nothing has changed.
    ''' </summary>
    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(Me.lblNote)
    End Sub
End Class
