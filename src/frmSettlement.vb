' Builds and sends a settlement request from a dialog whose enabled controls depend on the process
' type. ShowForm stores the type, restores the last-used dates and demo flag, sets the title,
' enables controls, validates and then shows the form. The first Show raises Load, which fills the
' currency, position-type and base dropdowns and restores the last selections.
' BtnRequestReport_Click reads the controls into a SettlementModel, expanding a currency group
' into its child currencies. It passes the model to mServer.RequestDoSettlement, freezes the
' request button and saves the choices in mGeneral so the next opening can restore them.
Imports System.Reflection

Public Class frmSettlement

    ''' <summary>
    ''' Time of day captured when either date picker's popup opens and reapplied when it closes, so
    ''' choosing a new day in the popup keeps the time already set; both pickers share this one
    ''' field.
    ''' </summary>
    Private LastSelectedTimeSpan As TimeSpan

    ''' <summary>
    ''' Created in Load around DropDownRequiredUsers; its usersList supplies the user ids sent with
    ''' the request. It is Nothing until Load has run, which is why the request code checks it or
    ''' uses ?. on it.
    ''' </summary>
    Public ReportDropDownObj As ReportCheckedDropDownList

    ''' <summary>
    ''' Set by ShowForm; ManageProcessUI reads it to decide which controls are enabled, and it is
    ''' copied into the model as ProcessType.
    ''' </summary>
    Public vSettlementProcessType As General.SettlementProcessTypeEnum

    ''' <summary>
    ''' Can be called again while the form is already visible: the type, title and restored values
    ''' are re-applied, and Show is skipped.
    ''' </summary>
    Public Sub ShowForm(ByVal owner As System.Windows.Forms.IWin32Window, ByVal settlementProcessType As General.SettlementProcessTypeEnum)

        Try
            vSettlementProcessType = settlementProcessType

            Me.TPTrxFromTime.Value = mGeneral.lastReportedFromDate
            Me.TPTrxToTime.Value = mGeneral.lastReportedToDate
            Me.chkWithDemo.Checked = mGeneral.lastReportedWithDemo

            ' Any type other than expiry, money or positions gets the full-settlement title.
            If settlementProcessType = General.SettlementProcessTypeEnum.ExpirySettlement Then
                Me.Text = My.Resources.GeneralStrings.ExpirySettlement

            ElseIf settlementProcessType = General.SettlementProcessTypeEnum.MoneySettlement Then
                Me.Text = My.Resources.GeneralStrings.MoneySettlement

            ElseIf settlementProcessType = General.SettlementProcessTypeEnum.PositionsSettlement Then

                Me.Text = My.Resources.GeneralStrings.PositionsSettlement

            Else
                Me.Text = My.Resources.GeneralStrings.FullSettlement
            End If

            Call ManageProcessUI()
            ' Skipped for money settlement because ManageProcessUI disables both pickers there,
            ' and DisableEnablePickers would re-enable them from the checkbox states.
            If vSettlementProcessType <> General.SettlementProcessTypeEnum.MoneySettlement Then
                Call DisableEnablePickers()
            End If


            Call ValidateData()

            If Not Me.Visible Then

                Me.Show(owner)
            End If
        Catch ex As Exception
            ' Errors are logged with the method name instead of being rethrown, so a failure here
            ' can leave the form unshown.
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodInfo.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Money settlement disables the currency, type and date filters and leaves only the money step
    ''' and base dropdown enabled. Positions enables the close and open steps without money or base.
    ''' Expiry enables only the close step. Any other type enables everything and uses Linear step
    ''' progress; the three named types use Independent progress.
    ''' </summary>
    Private Sub ManageProcessUI()
        If vSettlementProcessType = General.SettlementProcessTypeEnum.MoneySettlement Then
            Me.DropDownCurrencies.Enabled = False
            Me.DropDownType.Enabled = False
            Me.chkFromBeginning.Enabled = False
            Me.chkTilNow.Enabled = False
            Me.TPTrxFromTime.Enabled = False
            Me.TPTrxToTime.Enabled = False
            Me.StepProgressItemClose.Enabled = False
            Me.StepProgressItemOpen.Enabled = False
            Me.StepProgressItemMoney.Enabled = True
            Me.DropDownBase.Enabled = True
            Me.SPBSettlement.ProgressMode = Telerik.WinControls.UI.StepProgressMode.Independent


        ElseIf vSettlementProcessType = General.SettlementProcessTypeEnum.PositionsSettlement Then
            Me.DropDownCurrencies.Enabled = True
            Me.DropDownType.Enabled = True
            Me.chkFromBeginning.Enabled = True
            Me.chkTilNow.Enabled = True
            Me.TPTrxFromTime.Enabled = True
            Me.TPTrxToTime.Enabled = True
            Me.StepProgressItemClose.Enabled = True
            Me.StepProgressItemOpen.Enabled = True
            Me.StepProgressItemMoney.Enabled = False
            Me.DropDownBase.Enabled = False
            Me.SPBSettlement.ProgressMode = Telerik.WinControls.UI.StepProgressMode.Independent

        ElseIf vSettlementProcessType = General.SettlementProcessTypeEnum.ExpirySettlement Then

            Me.DropDownCurrencies.Enabled = True
            Me.DropDownType.Enabled = True
            Me.chkFromBeginning.Enabled = True
            Me.chkTilNow.Enabled = True
            Me.TPTrxFromTime.Enabled = True
            Me.TPTrxToTime.Enabled = True
            Me.StepProgressItemClose.Enabled = True
            Me.StepProgressItemOpen.Enabled = False
            Me.StepProgressItemMoney.Enabled = False
            Me.DropDownBase.Enabled = False
            Me.SPBSettlement.ProgressMode = Telerik.WinControls.UI.StepProgressMode.Independent

        Else
            Me.DropDownCurrencies.Enabled = True
            Me.DropDownType.Enabled = True
            Me.chkFromBeginning.Enabled = True
            Me.chkTilNow.Enabled = True
            Me.TPTrxFromTime.Enabled = True
            Me.TPTrxToTime.Enabled = True
            Me.StepProgressItemClose.Enabled = True
            Me.StepProgressItemOpen.Enabled = True
            Me.StepProgressItemMoney.Enabled = True
            Me.DropDownBase.Enabled = True
            Me.SPBSettlement.ProgressMode = Telerik.WinControls.UI.StepProgressMode.Linear
        End If



    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(Me.lblNote)
    End Sub

    ''' <summary>
    ''' Toggles only the request button. The request path passes True after sending, and passing
    ''' False enables the button again.
    ''' </summary>
    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        Me.btnRequestReport.Enabled = Not Freeze
    End Sub

    Private Sub BtnRequestReport_Click(sender As Object, e As EventArgs) Handles btnRequestReport.Click

        Try
            ' The user check runs only once the users dropdown exists; an empty selection shows a
            ' note and nothing is sent.
            If Not Me.ReportDropDownObj Is Nothing Then
                If Me.ReportDropDownObj.usersList.Count = 0 Then

                    mGeneral.SetNote(Me.lblNote, My.Resources.GeneralStrings.SelectUserFromNavigator, False)
                    Exit Sub
                End If
            End If


            ' Rebuilt from date parts down to seconds, so any fraction of a second is dropped:
            ' 10:15:30.750 becomes 10:15:30.
            Dim fDate As Date = New Date(Me.TPTrxFromTime.Value.Year, Me.TPTrxFromTime.Value.Month, Me.TPTrxFromTime.Value.Day, Me.TPTrxFromTime.Value.Hour, Me.TPTrxFromTime.Value.Minute, Me.TPTrxFromTime.Value.Second)
            Dim tDate As Date = New Date(Me.TPTrxToTime.Value.Year, Me.TPTrxToTime.Value.Month, Me.TPTrxToTime.Value.Day, Me.TPTrxToTime.Value.Hour, Me.TPTrxToTime.Value.Minute, Me.TPTrxToTime.Value.Second)


            Dim vCurrencies As New List(Of Long)

            ' Value 0 is the ALL item, so the list stays empty and CurrencyIds is sent as Nothing.
            ' A plain currency adds only itself. Any other type, such as a group, is replaced by
            ' every Currency-type symbol that CurrencyIsChild places under it. If there are none,
            ' the id itself is sent.
            If Not Me.DropDownCurrencies.SelectedValue Is Nothing AndAlso Me.DropDownCurrencies.SelectedValue <> 0 Then
                Dim val As Long = Me.DropDownCurrencies.SelectedValue
                If IsNumeric(val) AndAlso mGeneral.symbolsDic.ContainsKey(val) Then

                    If mGeneral.symbolsDic(val).CurrencyTypeId = General.CurrencyType_Enum.Currency Then
                        vCurrencies.Add(val)
                    Else
                        Dim childsDic As Dictionary(Of Long, Currency) = (From cur As Currency In mGeneral.symbolsDic.Values
                                                                          Where cur.CurrencyTypeId = General.CurrencyType_Enum.Currency And mGeneral.CurrencyIsChild(cur.CurrencyId, val)).ToDictionary(Function(x) x.CurrencyId)

                        If childsDic.Count > 0 Then
                            For Each child As Currency In childsDic.Values
                                vCurrencies.Add(child.CurrencyId)
                            Next
                        Else
                            vCurrencies.Add(val)
                        End If

                    End If
                End If
            End If

            Dim model As New SettlementModel

            model.CurrencyIds = IIf(vCurrencies.Count = 0, Nothing, vCurrencies)

            ' The checkboxes substitute Date.MinValue and Date.MaxValue for the open ends. The
            ' picker values are still saved below, so they come back even when a checkbox overrode
            ' them.
            model.FromDate = IIf(Me.chkFromBeginning.Checked, Date.MinValue, fDate)
            model.ToDate = IIf(Me.chkTilNow.Checked, Date.MaxValue, tDate)
            model.PosType = CType(Me.DropDownType.SelectedValue, General.NewPosition_Enum)
            model.SettlementType = CType(Me.DropDownBase.SelectedValue, General.SettlementType_Enum)
            model.UserIds = Me.ReportDropDownObj?.usersList
            model.WithDemo = Me.chkWithDemo.Checked
            model.ProcessType = Me.vSettlementProcessType
            ' The model is disposed right after the call returns, and then the button is frozen
            ' until something calls FreezeUnFreezeControls(False).
            mServer.RequestDoSettlement(model, Me)
            model.Dispose()
            Me.FreezeUnFreezeControls(True)
            ' These saved values are what ShowForm and Load read back on the next opening.
            mGeneral.lastReportedIds = New List(Of Long)(Me.ReportDropDownObj?.usersList)
            mGeneral.lastReportedWithDemo = Me.chkWithDemo.Checked
            mGeneral.lastSettlementCurrencyId = Me.DropDownCurrencies.SelectedValue
            mGeneral.lastSettlementType = Me.DropDownType.SelectedValue
            mGeneral.lastSettlementBase = Me.DropDownBase.SelectedValue
            mGeneral.lastReportedFromDate = fDate
            mGeneral.lastReportedToDate = tDate

        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodInfo.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The first item is ALL with value 0. The other symbols follow, ordered by CurrencyTypeId
    ''' descending. Groups get a " (Group)" suffix. A group with no Currency-type child is left out,
    ''' so the list offers only groups that the request path can expand.
    ''' </summary>
    Public Sub FillCurrencies()

        Me.DropDownCurrencies.Items.Clear()

        Dim orderedDic = (From pair As KeyValuePair(Of Long, Currency) In mGeneral.symbolsDic Order By pair.Value.CurrencyTypeId Descending)

        Dim newItem As New Telerik.WinControls.UI.RadListDataItem
        newItem.Value = 0
        newItem.Text = My.Resources.GeneralStrings.ALL
        Me.DropDownCurrencies.Items.Add(newItem)

        For Each item In orderedDic
            newItem = New Telerik.WinControls.UI.RadListDataItem
            newItem.Value = item.Value.CurrencyId
            If item.Value.CurrencyTypeId = General.CurrencyType_Enum.Group Then
                ' Scans every symbol for each group through CurrencyIsChild, so the cost grows
                ' with the square of the symbol count.
                If (From child In orderedDic Where child.Value.CurrencyTypeId = General.CurrencyType_Enum.Currency AndAlso mGeneral.CurrencyIsChild(child.Value.CurrencyId, item.Value.CurrencyId)).Count = 0 Then
                    newItem = Nothing
                    Continue For
                Else
                    newItem.Text = item.Value.CurrencyName & " (Group)"
                End If
            Else
                newItem.Text = item.Value.CurrencyName
            End If
            Me.DropDownCurrencies.Items.Add(newItem)

        Next

        ' Showing ALL gives the dropdown non-empty text, which ValidateData needs before it
        ' enables the request button.
        Me.DropDownCurrencies.Text = My.Resources.GeneralStrings.ALL

    End Sub

    ''' <summary>
    ''' Binds a Key/Value dictionary through a BindingSource so that SelectedValue is the enum key
    ''' and the display is its text. Key 0 stands for ALL, and the request casts that 0 into
    ''' PosType. The DataSource is cleared first so that rebinding replaces the old list.
    ''' </summary>
    Private Sub FillTypes()

        Me.DropDownType.DataSource = Nothing

        Dim typesDic As New Dictionary(Of General.NewPosition_Enum, String)
        typesDic.Add(0, My.Resources.GeneralStrings.ALL)
        typesDic.Add(General.NewPosition_Enum.Buy, General.NewPosition_Enum.Buy.ToString())
        typesDic.Add(General.NewPosition_Enum.Sell, General.NewPosition_Enum.Sell.ToString())

        Me.DropDownType.DisplayMember = "Value"
        Me.DropDownType.ValueMember = "Key"
        Me.DropDownType.DataSource = New BindingSource(typesDic, Nothing)
        typesDic = Nothing

    End Sub

    ''' <summary>
    ''' Offers only Balance and Assets, with no ALL entry, so SettlementType is always one of these
    ''' two once an item is selected.
    ''' </summary>
    Private Sub FillBases()

        Me.DropDownBase.DataSource = Nothing

        Dim basesDic As New Dictionary(Of General.SettlementType_Enum, String)
        basesDic.Add(General.SettlementType_Enum.Balance, General.SettlementType_Enum.Balance.ToString())
        basesDic.Add(General.SettlementType_Enum.Assets, General.SettlementType_Enum.Assets.ToString())

        Me.DropDownBase.DisplayMember = "Value"
        Me.DropDownBase.ValueMember = "Key"
        Me.DropDownBase.DataSource = New BindingSource(basesDic, Nothing)
        basesDic = Nothing

    End Sub

    ''' <summary>
    ''' Wraps the users dropdown, fills all three lists and then restores saved selections.
    ''' Selections are restored after filling because SelectedValue can match only items that
    ''' already exist.
    ''' </summary>
    Private Sub frmSettlement_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.ReportDropDownObj = New ReportCheckedDropDownList(Me.DropDownRequiredUsers, True)

        Call FillCurrencies()
        Call FillTypes()
        Call FillBases()

        Me.ToggleMultiUser.ToggleSwitchElement.ToolTipText = My.Resources.GeneralStrings.MultiSingleReportNote
        ' Falls back to False when systemSettings is Nothing or holds no value.
        Me.ToggleMultiUser.Value = If(mGeneral.systemSettings?.isMultiReport, False)
        ' A previous selection is reapplied only when one has been stored.
        If mGeneral.lastSettlementType <> Nothing Then
            Me.DropDownType.SelectedValue = mGeneral.lastSettlementType
        End If
        If mGeneral.lastSettlementCurrencyId <> Nothing Then
            Me.DropDownCurrencies.SelectedValue = mGeneral.lastSettlementCurrencyId
        End If
        If mGeneral.lastSettlementBase <> Nothing Then
            Me.DropDownBase.SelectedValue = mGeneral.lastSettlementBase
        End If
    End Sub

    ''' <summary>
    ''' Writes back only while the form is visible, so setting Value during Load does not overwrite
    ''' systemSettings.
    ''' </summary>
    Private Sub ToggleMultiUser_ValueChanged(sender As Object, e As EventArgs) Handles ToggleMultiUser.ValueChanged
        Try
            If Me.Visible Then
                mGeneral.systemSettings.isMultiReport = Me.ToggleMultiUser.Value
            End If
        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: {1}", MethodInfo.GetCurrentMethod().Name, ex.Message), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the request button only when all three dropdowns show text. The TextChanged handlers
    ''' below re-run this check as the lists are filled or edited.
    ''' </summary>
    Public Sub ValidateData()

        If Me.DropDownCurrencies.Text = "" Or Me.DropDownType.Text = "" Or Me.DropDownBase.Text = "" Then
            Me.btnRequestReport.Enabled = False
        Else
            Me.btnRequestReport.Enabled = True
        End If

    End Sub

    Private Sub DropDownCurrencies_TextChanged(sender As Object, e As EventArgs) Handles DropDownCurrencies.TextChanged
        Me.ValidateData()
    End Sub

    Private Sub DropDownType_TextChanged(sender As Object, e As EventArgs) Handles DropDownType.TextChanged
        Me.ValidateData()
    End Sub

    Private Sub DropDownBase_TextChanged(sender As Object, e As EventArgs) Handles DropDownBase.TextChanged
        Me.ValidateData()
    End Sub

    Private Sub chkFromBeginning_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkFromBeginning.ToggleStateChanged
        Call DisableEnablePickers()
    End Sub

    Private Sub chkTilNow_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkTilNow.ToggleStateChanged
        Call DisableEnablePickers()
    End Sub

    ''' <summary>
    ''' A checked "from beginning" disables the from picker, and a checked "til now" disables the to
    ''' picker, since those bounds are then replaced by MinValue and MaxValue.
    ''' </summary>
    Private Sub DisableEnablePickers()
        Me.TPTrxFromTime.Enabled = Not Me.chkFromBeginning.Checked
        Me.TPTrxToTime.Enabled = Not Me.chkTilNow.Checked
    End Sub

    ''' <summary>
    ''' Captures the time before the popup is used to pick a day.
    ''' </summary>
    Private Sub TPTrxToTime_Opened(sender As Object, e As EventArgs) Handles TPTrxToTime.Opened
        Me.LastSelectedTimeSpan = Me.TPTrxToTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxToTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxToTime.Closed
        ' Keeps the newly chosen day and restores the captured time: with 09:45:10 captured and
        ' another day picked, the value becomes that day at 09:45:10, with no fraction of a
        ' second.
        Me.TPTrxToTime.Value = New Date(Me.TPTrxToTime.Value.Year, Me.TPTrxToTime.Value.Month, Me.TPTrxToTime.Value.Day, Me.LastSelectedTimeSpan.Hours, Me.LastSelectedTimeSpan.Minutes, Me.LastSelectedTimeSpan.Seconds)
    End Sub

    Private Sub TPTrxFromTime_Opened(sender As Object, e As EventArgs) Handles TPTrxFromTime.Opened
        ' Same capture for the from picker, sharing LastSelectedTimeSpan.
        Me.LastSelectedTimeSpan = Me.TPTrxFromTime.Value.TimeOfDay
    End Sub

    Private Sub TPTrxFromTime_Closed(sender As Object, args As Telerik.WinControls.UI.RadPopupClosedEventArgs) Handles TPTrxFromTime.Closed
        ' Same restore for the from picker: the chosen day with the captured hours, minutes and
        ' seconds.
        Me.TPTrxFromTime.Value = New Date(Me.TPTrxFromTime.Value.Year, Me.TPTrxFromTime.Value.Month, Me.TPTrxFromTime.Value.Day, Me.LastSelectedTimeSpan.Hours, Me.LastSelectedTimeSpan.Minutes, Me.LastSelectedTimeSpan.Seconds)
    End Sub
End Class
