' Builds, sizes and lays out the market trading dialog, used either to open a new market or
' pending order or to update an existing entry order. ShowForm is the entry point. It fills the
' currency list and then the amount lists for the selected currency, and stores its arguments in
' the Global* fields. It then applies the dealer policy for new or update mode and ends with the
' theme, layout and one-click grid fills before showing the form. ResizeForm, ValidateMarketType
' and ValidateCloseType set sizes, visibility and widths from the selected tab, order type and
' close mode, and the toggle handlers rerun them. The label helpers bind price and position labels
' to live objects and color prices by tick direction.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class frmMarketTrading
    Inherits RadTabbedForm

#Region "Declarations"

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in the class can react to the currently selected
    ''' currency object.
    ''' </summary>
    Private WithEvents selectedCurrency As Currency
    ''' <summary>
    ''' Both timers start with a one-second interval; WithEvents lets Tick handlers attach through
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents OneClickFillTimer As Timer = New Timer() With {.Interval = 1000}
    Private WithEvents SLTPOneClickFillTimer As Timer = New Timer() With {.Interval = 1000}
    ''' <summary>
    ''' Assigned in New from the grids' table elements; until then they are Nothing.
    ''' </summary>
    Private WithEvents OneClickVScroll As RadScrollBarElement
    Private WithEvents SLTPOneClickVScroll As RadScrollBarElement
    Private OneClickBindingSource As SafeBindingSource = New SafeBindingSource()
    Private OneClickDic As New Dictionary(Of Decimal, OneClickRecord)
    Private SLTPOneClickBindingSource As SafeBindingSource = New SafeBindingSource()
    Private SLTPOneClickDic As New Dictionary(Of Decimal, OneClickRecord)
    Private OneClickTicks As Decimal = 1
    Private SLTPOneClickTicks As Decimal = 1

#End Region

    ''' <summary>
    ''' Grid setup has to follow InitializeComponent, because the grids and their table elements
    ''' only exist after it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AllowAero = False
        mGeneral.DisableSelectLastAddedRow(dgrdOneClick)
        mGeneral.DisableSelectLastAddedRow(dgrdSLTPOneClick)
        ' Assigning the scroll bars to WithEvents fields is what hooks any handlers declared for
        ' them.
        OneClickVScroll = Me.dgrdOneClick.TableElement.VScrollBar
        SLTPOneClickVScroll = Me.dgrdSLTPOneClick.TableElement.VScrollBar
    End Sub

#Region "Form Functions"


#Region "Printing"

    Private Sub BtnHideNote_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    ''' <summary>
    ''' Buy, positive and success controls get the blue palette and sell or negative controls get
    ''' red, with btnCloseAllByHedge set blue as well. Only the four close-step buttons change fore
    ''' color with the theme: AliceBlue when the theme is Dark and PriroVelType is not
    ''' ArkSilverView, and Black in every other case.
    ''' </summary>
    Public Sub ChangeColorsAccordingToTheme()
        btnClosePlusTen.BackColor = SystemColors.Blue
        btnClosePlusHundred.BackColor = SystemColors.Blue
        btnPlusPendingPrice.ForeColor = SystemColors.LabelsBlue
        lblPlusSL.ForeColor = SystemColors.LabelsBlue
        lblPlusTP.ForeColor = SystemColors.LabelsBlue
        btnBuy.BackColor = SystemColors.Blue
        btnSuccessOpen.BackColor = SystemColors.Blue
        btnSuccessClose.BackColor = SystemColors.Blue

        btnCloseMinusTen.BackColor = SystemColors.Red
        btnCloseMinusHundred.BackColor = SystemColors.Red
        btnMinusPendingPrice.ForeColor = SystemColors.Red
        lblMinusSL.ForeColor = SystemColors.Red
        lblMinusTP.ForeColor = SystemColors.Red
        btnSellPlace.BackColor = SystemColors.Red
        btnClose.BackColor = SystemColors.Red
        btnCloseAllByHedge.BackColor = SystemColors.Blue

        If systemSettings.vCurrentTheme = CStr(Current_Theme_Enum.Dark) Then
            If systemSettings.PriroVelType <> PriroVelEnum.ArkSilverView Then
                btnClosePlusTen.ForeColor = Color.AliceBlue
                btnClosePlusHundred.ForeColor = Color.AliceBlue
                btnCloseMinusTen.ForeColor = Color.AliceBlue
                btnCloseMinusHundred.ForeColor = Color.AliceBlue
            Else
                btnClosePlusTen.ForeColor = Color.Black
                btnClosePlusHundred.ForeColor = Color.Black
                btnCloseMinusTen.ForeColor = Color.Black
                btnCloseMinusHundred.ForeColor = Color.Black
            End If
        Else
            btnClosePlusTen.ForeColor = Color.Black
            btnClosePlusHundred.ForeColor = Color.Black
            btnCloseMinusTen.ForeColor = Color.Black
            btnCloseMinusHundred.ForeColor = Color.Black
        End If

    End Sub

#End Region

    Public Sub ShowForm(ByVal Name As String, ByVal marketWatchCurrencyId As Long, ByVal AddOrUpdate As New_Update_Enum,
                        Optional ByVal localUpdatedorderId As String = "",
                        Optional ByVal newOrClose As NewOrClose_Enum = Nothing)
        ' While a user is being selected the call is ignored, and nothing is filled or shown.
        If isSelectingUser Then Exit Sub

        ' Button geometry and the date picker settings are taken only while the form is hidden, so
        ' repeated calls on an open form do not overwrite them.
        If Me.Visible = False Then
            btnBuyLocation = btnBuy.Location
            btnSellLocation = btnSellPlace.Location
            btnBuySize = btnBuy.Size
            btnSellSize = btnSellPlace.Size
            'set the close on click the set time button in the date picker 
            Me.TPExpiration.DateTimePickerElement.ShowTimePicker = True
            Me.TPExpiration.DateTimePickerElement.CalendarSize = New Size(400, 300)
        End If

        Me.TabbedFormControl.SelectedTab = TabEnterMarket
        ' With a single user the user drop-down is hidden and the currency drop-down takes its
        ' place. The width is doubled only while the two Left values still differ, so a second
        ' call does not double it again. For example, 150 becomes 300 on the first call and stays
        ' 300 afterwards.
        If usersDictionary.Count = 1 Then
            DropDownUsers.Visible = False
            If DropDownCurrencies.Left <> DropDownUsers.Left Then
                DropDownCurrencies.Width *= 2
            End If
            DropDownCurrencies.Left = DropDownUsers.Left
        Else
            DropDownUsers.Text = lastSelectedUserName
        End If

        ' Currencies are filled first because the amount range depends on the currency then
        ' selected. With no selection, FillAmounts receives 0 and normally falls back to its 0 to
        ' 100 defaults.
        FillCurrencies(marketWatchCurrencyId)
        FillAmounts(IIf(DropDownCurrencies.SelectedValue Is Nothing, 0, DropDownCurrencies.SelectedValue))

        DropDownAmount.Select()
        ' Arguments are kept in form-level fields so other handlers can read them after this call
        ' returns.
        GlobalName = Name
        GlobalMarketWatchCurrencyId = marketWatchCurrencyId
        GlobalAddOrUpdate = AddOrUpdate
        GlobalLocalUpdatedorderId = localUpdatedorderId
        GlobalNewOrClose = newOrClose

        ' Without a dealer policy, position management is allowed.
        If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then
            canManagePosition = False
        Else
            canManagePosition = True
        End If

        If AddOrUpdate = New_Update_Enum._New Then
            Me.Text = My.Resources.GeneralStrings.NewMarketTrading & " (" & Name & ")"
            btnSellPlace.Tag = cGeneralStrings.Add
            DropDownCurrencies.Enabled = True
            DropDownUsers.Enabled = True
            optMarket.Enabled = True
            optPendingOrder.Enabled = True
            optBuyLimit.Enabled = True
            optBuyStop.Enabled = True
            optSellLimit.Enabled = True
            optSellStop.Enabled = True
            FillExpirationDate(Date.MinValue)
            ' The form jumps to the exit tab only when a close is requested, that tab is visible
            ' and the position exists in the selected user's open positions. The close amount is
            ' then prefilled with the position's full open amount.
            If newOrClose = NewOrClose_Enum._Close And TabExitMarket.Item.Visibility = ElementVisibility.Visible _
              And vSelectedUser.OpenPositionsDic.ContainsKey(localUpdatedorderId) Then
                Me.TabbedFormControl.SelectedTab = TabExitMarket
                DropDownTicketId.SelectedValue = localUpdatedorderId
                DropDownCloseAmount.Text = vSelectedUser.OpenPositionsDic.Item(localUpdatedorderId).PosOpenAmount
                DropDownCloseAmount.Select()
            ElseIf newOrClose = NewOrClose_Enum._Entry Then
                optPendingOrder.IsChecked = True
            End If

            ' Permission matrix. With only entry orders allowed, the close tab and market option
            ' are removed and pending is forced. With only market positions allowed, pending is
            ' disabled and market is forced. With neither, a message is shown and the form is
            ' abandoned. With both, nothing changes.
            If loggedDealerGenericPolicy IsNot Nothing Then
                If Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    HideCloseTab()
                    optMarket.Enabled = False
                    optPendingOrder.IsChecked = True
                ElseIf Not loggedDealerGenericPolicy.CanOpenEntryOrder And loggedDealerGenericPolicy.CanOpenCloseMarketPosition Then
                    optPendingOrder.Enabled = False
                    optMarket.IsChecked = True
                ElseIf Not loggedDealerGenericPolicy.CanOpenCloseMarketPosition And Not loggedDealerGenericPolicy.CanOpenEntryOrder Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToDealWithMarketTrading)
                    ' A hidden form is simply left unshown, and a visible one is closed; either
                    ' way none of the layout tail below runs.
                    If Me.Visible = False Then
                        Exit Sub
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
        Else

            ' Update mode needs CanUpdateDeleteEntryOrder; without it the same hide-or-close exit
            ' as above applies.
            If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
                ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToUpdateEntry)
                If Me.Visible = False Then
                    Exit Sub
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If

            UpdatedOrderId = localUpdatedorderId
            Dim entryOrder As Order = Nothing
            If vSelectedUser.OrdersDic.ContainsKey(UpdatedOrderId) Then
                entryOrder = vSelectedUser.OrdersDic.Item(UpdatedOrderId)

            End If

            ' An order id missing from OrdersDic ends the call silently, before the title, layout
            ' and Show steps.
            If entryOrder Is Nothing Then
                Exit Sub
            End If

            ' In update mode the currency, user and order type cannot be changed. Only the radio
            ' matching the stored order type is checked, and the fields are loaded from the order.
            Me.Text = My.Resources.GeneralStrings.UpdateEntryOrder & " (" & entryOrder.OrderId & ") " & My.Resources.GeneralStrings.User & " (" & Name & ")"
            btnSellPlace.Tag = cGeneralStrings.Update
            DropDownCurrencies.Enabled = False
            DropDownUsers.Enabled = False
            optPendingOrder.IsChecked = True
            optMarket.Enabled = False
            HideCloseTab()
            optBuyLimit.Enabled = False
            optBuyStop.Enabled = False
            optSellLimit.Enabled = False
            optSellStop.Enabled = False

            Select Case entryOrder.OrderType
                Case OrderType_Enum.BuyLimit : optBuyLimit.IsChecked = True
                Case OrderType_Enum.BuyStop : optBuyStop.IsChecked = True
                Case OrderType_Enum.SellLimit : optSellLimit.IsChecked = True
                Case OrderType_Enum.SellStop : optSellStop.IsChecked = True
            End Select
            DropDownCurrencies.SelectedValue = entryOrder.OrderCurrencyId
            DropDownAmount.Text = entryOrder.OrderAmount
            txtEntryPrice.Text = entryOrder.OrderPrice
            txtSL.Text = entryOrder.OrderSl
            txtTP.Text = entryOrder.OrderTp
            txtComment.Text = entryOrder.OrderComment
            FillExpirationDate(entryOrder.ExpiryDate)
        End If

        ' The shared tail runs in both modes. The one-click grids are filled only when the saved
        ' setting expands their panels, and Show with frmMDI as owner happens only for a hidden
        ' form.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        ChangeColorsAccordingToTheme()
        ApplyFormTopMost(Me)
        ResizeForm()
        ConfigureCanBuyCanSell()
        ApplyQtyInsteadOfAmount()
        ApplySelectedTradingType()
        PanelMode.IsExpanded = systemSettings.OneClickExpanded
        PanelCloseMode.IsExpanded = systemSettings.OneClickExpanded
        If systemSettings.OneClickExpanded Then
            FillOneClickPrices()
            FillSLTPOneClickPrices()
        End If
        If Me.Visible = False Then
            Me.Show(My.Forms.frmMDI)
        End If

        ' Font sizing runs after the fields have been filled, so it reflects the current price
        ' text length.
        ControlLabelFontSize(lblAskPrice)
        ControlLabelFontSize(lblBidPrice)
    End Sub

    ''' <summary>
    ''' On the entry tab, height is 421 for market and 555 for pending, and width is 900 with the
    ''' one-click panel expanded or 465 collapsed. The exit tab always uses a height of 555. On any
    ''' other tab W and H stay 0, so the size is left unchanged.
    ''' </summary>
    Public Sub ResizeForm()
        Dim W As Integer
        Dim H As Integer
        If (Me.TabbedFormControl IsNot Nothing AndAlso Me.TabbedFormControl.SelectedTab IsNot Nothing) Then
            If Me.TabbedFormControl.SelectedTab Is TabEnterMarket Then
                If optMarket.IsChecked = True Then
                    H = 421
                Else
                    H = 555
                End If
                If PanelMode.IsExpanded Then
                    W = 900
                Else
                    W = 465
                End If
            ElseIf Me.TabbedFormControl.SelectedTab Is TabExitMarket Then
                H = 555
                If PanelCloseMode.IsExpanded Then
                    W = 900
                Else
                    W = 465
                End If
            End If
            If W > 0 Then Me.Width = W
            If H > 0 Then Me.Height = H
            Call ValidateCloseType()
        End If

    End Sub

    ''' <summary>
    ''' Disables both order buttons and sets the processing flag together, so a second submit cannot
    ''' start while one is in progress.
    ''' </summary>
    Public Sub FreezeUnFreezeEnterMarketControls(ByVal Freeze As Boolean)
        btnSellPlace.Enabled = Not Freeze
        btnBuy.Enabled = Not Freeze
        Me.IsProccessingMarket = Freeze
    End Sub

    Public Sub FreezeUnFreezeExitMarketControls(ByVal Freeze As Boolean)
        btnClose.Enabled = Not Freeze
        btnCloseAllByHedge.Enabled = Not Freeze
        Me.IsProccessingClose = Freeze
    End Sub

    ''' <summary>
    ''' The current selection is remembered before the data source is cleared. Only currencies of
    ''' type Currency that are marked Used and are not SuperRootCurrencyID are listed. An empty
    ''' result leaves the drop-down unbound.
    ''' </summary>
    Public Sub FillCurrencies(Optional ByVal currencyId As Long = 0)
        Dim SelectedcurrencyId As Long = 0
        If DropDownCurrencies.Items.Count > 0 And DropDownCurrencies.SelectedValue IsNot Nothing Then
            SelectedcurrencyId = DropDownCurrencies.SelectedValue
        End If
        DropDownCurrencies.DataSource = Nothing
        Dim Dic As Dictionary(Of Long, Currency) = (From Cur In symbolsDic
                                                    Where Cur.Value.CurrencyTypeId = CurrencyType_Enum.Currency And
                                                          Cur.Value.Used = True _
                                                      And Cur.Value.CurrencyId <> SuperRootCurrencyID _
                                                     ).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        If Dic.Count = 0 Then
            Dic = Nothing
            Exit Sub
        End If
        ' The member paths go through the dictionary's KeyValuePair, hence the "Value." prefix.
        DropDownCurrencies.DisplayMember = "Value.CurrencyName"
        DropDownCurrencies.ValueMember = "Value.CurrencyId"
        DropDownCurrencies.DataSource = New BindingSource(Dic, Nothing)
        ' The requested id is selected first, but an earlier selection still present wins. For
        ' example, with a previous id of 5 and a requested id of 7, both listed, 5 ends up
        ' selected. A previous selection that has disappeared triggers the currency-changed note
        ' instead.
        If Dic.ContainsKey(currencyId) Then
            DropDownCurrencies.SelectedValue = currencyId
        End If

        If SelectedcurrencyId <> 0 Then
            If Dic.ContainsKey(SelectedcurrencyId) Then
                DropDownCurrencies.SelectedValue = SelectedcurrencyId
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.CurrencyWasChanged, False)
            End If
        End If
        Dic = Nothing
    End Sub

    ''' <summary>
    ''' Without a policy entry for the currency, the range defaults to 0 to 100. The chosen limits
    ''' are also stored in currentCurrencyMinPD and currentCurrencyMaxPD.
    ''' </summary>
    Public Sub FillAmounts(ByVal currencyId As Long)
        Dim currentCurrencyMinimumAmountPD As Decimal = 0
        Dim currentCurrencyMaximumAmountPD As Decimal = 100
        Dim policy As ClientCurrenciesPolicy
        policy = vSelectedUser.CurrencyPolicy
        Dim selectedCurrencyPolicyDetails As ClientCurrenciesPolicyDetails
        If policy.CurrenciesPropsDic.ContainsKey(currencyId) Then
            selectedCurrencyPolicyDetails = policy.CurrenciesPropsDic.Item(currencyId)
            currentCurrencyMinimumAmountPD = selectedCurrencyPolicyDetails.MinimumAmountPerDeal
            currentCurrencyMaximumAmountPD = selectedCurrencyPolicyDetails.MaximumAmountPerDeal
        End If

        DropDownAmount.Items.Clear()
        DropDownCloseAmount.Items.Clear()

        ' Fractions from 0.1 to 0.9 come first, and rounding each step keeps v on exact tenths so
        ' the loop stops after 0.9. For example, a range of 0.5 to 3 yields 0.5, 0.6, 0.7, 0.8,
        ' 0.9, 1, 2 and 3.
        Dim v As Double = 0.1
        While v <= 0.9
            If currentCurrencyMinimumAmountPD <= v And currentCurrencyMaximumAmountPD >= v Then
                DropDownAmount.Items.Add(v)
                DropDownCloseAmount.Items.Add(v)
            End If
            v = Math.Round(v + 0.1, 1)
        End While

        Dim I As Integer = 1
        While I <= 100
            If currentCurrencyMinimumAmountPD <= I And currentCurrencyMaximumAmountPD >= I Then
                DropDownAmount.Items.Add(I)
                DropDownCloseAmount.Items.Add(I)
            End If
            I += 1
        End While
        ' The default amount is the policy minimum, or 0.1 when the minimum is 0.
        If currentCurrencyMinimumAmountPD <> 0 Then
            DropDownAmount.Text = currentCurrencyMinimumAmountPD
            DropDownCloseAmount.Text = currentCurrencyMinimumAmountPD
        Else
            DropDownAmount.Text = 0.1
            DropDownCloseAmount.Text = 0.1
        End If
        Me.currentCurrencyMinPD = currentCurrencyMinimumAmountPD
        Me.currentCurrencyMaxPD = currentCurrencyMaximumAmountPD
    End Sub

    ''' <summary>
    ''' Market mode hides the pending groups and narrows the sell button to 200 so buy can sit
    ''' beside it; buy stays hidden while the success button is shown. SL/TP is hidden only when the
    ''' broker hides it and the logged user is Client or Office.
    ''' </summary>
    Private Sub ValidateMarketType()
        If optMarket.IsChecked = True Then
            grpPendingType.Visible = False
            grpPendingPrice.Visible = False
            grpSL.Visible = False
            grpTP.Visible = False
            btnSellPlace.Width = 200
            btnSellPlace.Text = My.Resources.GeneralStrings.SellByMarket
            If btnSuccessOpen.Visible = False Then
                btnBuy.Visible = True
            End If

            If SelectedBroker IsNot Nothing AndAlso SelectedBroker.HideSLTP AndAlso (loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office) Then
                grpMarketSLTP.Visible = False
            Else
                grpMarketSLTP.Visible = True
            End If
        ElseIf optPendingOrder.IsChecked Then
            grpPendingType.Visible = True
            grpPendingPrice.Visible = True
            If SelectedBroker Is Nothing OrElse Not SelectedBroker.HideSLTP OrElse Not (loggedUserTypeID = UsersTypes_Enum.Client Or loggedUserTypeID = UsersTypes_Enum.Office) Then
                grpSL.Visible = True
                grpTP.Visible = True
            End If
            btnSellPlace.Width = 421
            btnSellPlace.Text = My.Resources.GeneralStrings.PlaceOrder
            btnBuy.Visible = False
            grpMarketSLTP.Visible = False
        End If
        ConfigureCanBuyCanSell()
    End Sub

    ''' <summary>
    ''' Normal close hides the hedge controls and widens the ticket drop-down to twice the hedged
    ''' width plus 3 (150 gives 303). It also places the open ticket info 75 left of the hedged
    ''' info. Close by hedge shows both tickets side by side and narrows btnClose to 200.
    ''' </summary>
    Private Sub ValidateCloseType()

        If optNormalClose.IsChecked Then
            DropDownHedgedTicketId.Visible = False
            grpHedgedTicketInfo.Visible = False
            grpClosePrices.Visible = True
            btnClose.Text = My.Resources.GeneralStrings.CloseByMarket
            btnCloseAllByHedge.Visible = False
            btnClose.Width = 411
            DropDownTicketId.Width = DropDownHedgedTicketId.Width * 2 + 3
            grpOpenTicketInfo.Left = grpHedgedTicketInfo.Left - 75
        ElseIf optCloseByHedge.IsChecked Then
            DropDownHedgedTicketId.Visible = True
            grpHedgedTicketInfo.Visible = True
            grpClosePrices.Visible = False
            btnClose.Text = My.Resources.GeneralStrings.CloseByHedge
            btnClose.Width = 200
            If btnSuccessClose.Visible = False Then
                btnCloseAllByHedge.Visible = True
            End If
            DropDownTicketId.Width = DropDownHedgedTicketId.Width
            grpOpenTicketInfo.Left = 75
        End If

    End Sub

    ''' <summary>
    ''' Switching the order mode revalidates visibility and input, then resizes, because the market
    ''' and pending heights differ.
    ''' </summary>
    Private Sub OptMarket_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles optMarket.ToggleStateChanged
        Call ValidateMarketType()
        Call ValidateData()
        Call ResizeForm()
    End Sub

    Private Sub OptPending_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles optPendingOrder.ToggleStateChanged
        Call ValidateMarketType()
        Call ValidateData()
        Call ResizeForm()
    End Sub

    ''' <summary>
    ''' Existing bindings are cleared first, because adding a second binding to the same Text
    ''' property makes WinForms throw. A null currency leaves the label blank, and only the ask and
    ''' bid labels are re-sized by text length.
    ''' </summary>
    Private Sub MapPricesLabels(ByVal lbl As RadLabel, ByVal currency As Currency, ByVal propName As String)
        lbl.DataBindings.Clear()
        If currency Is Nothing Then
            lbl.Text = String.Empty
        Else
            lbl.DataBindings.Add("Text", currency, propName)
        End If
        If lbl Is lblAskPrice Or lbl Is lblBidPrice Then
            ControlLabelFontSize(lbl)
        End If

    End Sub

    ''' <summary>
    ''' Text longer than 7 characters uses 16 pt and shorter text uses 20 pt, keeping the family and
    ''' style. For example, "1.23456" stays at 20 while "1.234567" drops to 16.
    ''' </summary>
    Private Sub ControlLabelFontSize(ByVal lbl As RadLabel)
        If lbl.Text.Length > 7 Then
            lbl.Font = New Font(lbl.Font.Name, 16, lbl.Font.Style)
        Else
            lbl.Font = New Font(lbl.Font.Name, 20, lbl.Font.Style)
        End If
    End Sub

    ''' <summary>
    ''' Clears old bindings before rebinding, and a null position blanks the label.
    ''' </summary>
    Private Sub MapPositionsLabels(ByVal lbl As RadLabel, ByVal position As OpenPosition, ByVal propName As String)
        lbl.DataBindings.Clear()
        If position Is Nothing Then
            lbl.Text = String.Empty
            Exit Sub
        End If
        lbl.DataBindings.Add("Text", position, propName)

    End Sub

    ''' <summary>
    ''' Blue only when Bid rose above LastBid; an unchanged or falling price shows red. Nothing
    ''' changes without a selected currency.
    ''' </summary>
    Public Sub BidPricesColoring()
        If selectedCurrency Is Nothing Then Exit Sub
        If selectedCurrency.Bid > selectedCurrency.LastBid Then
            lblBidPrice.ForeColor = SystemColors.LabelsBlue
        Else
            lblBidPrice.ForeColor = SystemColors.Red
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Ask against LastAsk: blue on a rise, red otherwise.
    ''' </summary>
    Public Sub AskPricesColoring()
        If selectedCurrency Is Nothing Then Exit Sub
        If selectedCurrency.Ask > selectedCurrency.LastAsk Then
            lblAskPrice.ForeColor = SystemColors.LabelsBlue
        Else
            lblAskPrice.ForeColor = SystemColors.Red
        End If
    End Sub

#End Region

End Class
