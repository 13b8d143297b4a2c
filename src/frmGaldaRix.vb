' Shows a catalogue of GaldaRix items and lets a client build a cart and check it out.
' Double-clicking a catalogue item disables it and adds a cart entry with amount 1 to both
' OrderedItemsDic and orderedItemsBindingSource. Each change to that binding source runs SumTotal,
' which rebuilds the charge and goods rows of the grouped totals grid and then re-evaluates the
' Checkout button. ShowForm must run first: it clears the cart and builds TotalsDic, and SumTotal
' does nothing while TotalsDic is empty. Checkout sends one entry per cart item and freezes the
' button through IsProccessingCheckout.
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Imports System.Linq.Expressions
Imports System.Threading

Public Class frmGaldaRix

    ''' <summary>
    ''' Binding source for the cart list. Its ListChanged event drives SumTotal, so it must always
    ''' hold the same entries as OrderedItemsDic.
    ''' </summary>
    Private orderedItemsBindingSource As SafeBindingSource = New SafeBindingSource()
    ''' <summary>
    ''' Rebuilt by BindSouqItemsGridView each time the catalogue is rebound.
    ''' </summary>
    Private itemsBindingSource As SafeBindingSource = New SafeBindingSource()
    ''' <summary>
    ''' Holds only the TotalsDic rows currently visible in dgrdTotals; SumTotal adds and removes
    ''' rows from it.
    ''' </summary>
    Private totalsBindingSource As SafeBindingSource = New SafeBindingSource()
    ''' <summary>
    ''' Keyed by catalogue item Id. Dictionary.Add throws on a repeated key, and the double-clicked
    ''' list item is disabled, so each catalogue item appears in the cart at most once.
    ''' </summary>
    Private OrderedItemsDic As Dictionary(Of Long, OrderItem) = New Dictionary(Of Long, OrderItem)
    ''' <summary>
    ''' Keyed by the total key fields below; SumTotal looks each row up by these keys.
    ''' </summary>
    Private TotalsDic As Dictionary(Of String, GaldarixTotal) = New Dictionary(Of String, GaldarixTotal)
    ''' <summary>
    ''' A single screen tip instance, refilled for whichever catalogue item is hovered.
    ''' </summary>
    Private screenTip As Telerik.WinControls.UI.RadOffice2007ScreenTipElement = New Telerik.WinControls.UI.RadOffice2007ScreenTipElement()

    ''' <summary>
    ''' Grand total from the last SumTotal run; ValidateData compares it against the user's free
    ''' margin.
    ''' </summary>
    Private totalPrice As Decimal
    ''' <summary>
    ''' True while a checkout request is in progress; ValidateData then keeps Checkout disabled.
    ''' </summary>
    Public IsProccessingCheckout As Boolean
    ''' <summary>
    ''' Set by SetPaymentMethod from the radio buttons. In OpenPositions mode, goods are left out of
    ''' the totals.
    ''' </summary>
    Public paymentMethod As General.GaldarixPaymentTypes_Enum
    ''' <summary>
    ''' These public fields are the TotalsDic keys. Changing one after InitializeTotalsList has run
    ''' would make SumTotal's lookups fail.
    ''' </summary>
    Public makingTotalKey As String = "Making"
    Public deliveryTotalKey As String = "Delivery"
    Public premiumTotalKey As String = "Premium"
    Public vatTotalKey As String = "VAT"
    Public chargesTotalKey As String = "Total Charges"
    Public goodsTotalKey As String = "Total Goods"
    Public TotalKey As String = "TOTAL"

    Public Sub New()
        InitializeComponent()
        ' The handlers are attached before any DataSource is assigned, so every visual item is
        ' created with the custom types.
        AddHandler lvwOrderItems.VisualItemCreating, AddressOf lvwOrderItems_VisualItemCreating
        AddHandler lvwItems.VisualItemCreating, AddressOf lvwItems_VisualItemCreating

        ' Assumes the default view element is a SimpleListViewElement; only the item height (80
        ' for the cart, 100 for the catalogue) is changed.
        Dim orderCustomElement As SimpleListViewElement = TryCast(lvwOrderItems.ListViewElement.ViewElement, SimpleListViewElement)
        orderCustomElement.ItemSize = New Size(20, 80)
        lvwOrderItems.AllowEdit = False

        Dim customElement As SimpleListViewElement = TryCast(lvwItems.ListViewElement.ViewElement, SimpleListViewElement)
        customElement.ItemSize = New Size(20, 100)
        lvwItems.AllowEdit = False

        AddHandler lvwItems.ItemMouseDoubleClick, AddressOf lvwItems_ItemMouseDoubleClick
        AddHandler lvwOrderItems.ItemMouseDoubleClick, AddressOf lvwOrderItems_ItemMouseDoubleClick

        ' The cart list is bound once here. The ListChanged subscription is what keeps the totals
        ' in step with every add and remove.
        lvwOrderItems.DataSource = orderedItemsBindingSource
        AddHandler orderedItemsBindingSource.ListChanged, AddressOf orderedItemsBindingSource_ListChanged
        ' The caption shows the item title first, then a small image (see
        ' lvwItems_ScreenTipNeeded).
        Me.screenTip.FooterVisible = True
        screenTip.CaptionLabel.Font = New Font("Segoe UI", 10, FontStyle.Bold)
        screenTip.CaptionLabel.ImageAlignment = ContentAlignment.MiddleLeft
        screenTip.CaptionLabel.TextImageRelation = TextImageRelation.TextBeforeImage
    End Sub

    Public Sub ShowForm()
        Try
            ' A selected user is required; UserId 0 counts the same as no user.
            If vSelectedUser Is Nothing OrElse vSelectedUser.UserId = 0 Then
                ShowGeneralMessage(My.Resources.GeneralStrings.SelectUserFirst)
                Return
            ElseIf Not mGeneral.GaldarixIsReady Or mGeneral.isSelectingUser Then
                mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)
                Return
            End If

            ' Shared flag: true only when every catalogue item has the same Script.
            mGeneral.IsGaldarixAllScriptsTheSame = GetIsGaldarixAllScriptsTheSame()

            ' ClearOrderedItems calls SumTotal. On the first show TotalsDic is still empty, so
            ' that call exits at once; InitializeTotalsList then rebuilds the rows and sums them.
            ClearOrderedItems()
            InitializeTotalsList()

            ' Image downloads run on a background thread over every catalogue item, including
            ' filtered-out ones, so the UI is not blocked. Because the thread is a background
            ' thread, it does not keep the process alive on exit.
            Dim downloaderThread As Thread = New Thread(New ThreadStart(Sub()
                                                                            For Each item As GaldaRixItem In souqItemsDic.Values
                                                                                item.DownloadImage(Me)
                                                                            Next
                                                                        End Sub)) With {
                       .IsBackground = True
                   }
            downloaderThread.Start()
            BindSouqItemsGridView()


            ' Only clients can check out, so other user types see an explanatory note instead.
            If mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client Then
                HideNoteLabel(lblNote)
            Else
                SetNote(lblNote, My.Resources.GeneralStrings.CheckoutFunctionalityForClients, False)
            End If


            ValidateData()
            ' When SelectedUserScriptSign is non-empty, it is appended after a dash with the
            ' account currency caption; otherwise only the Cart text shows.
            Me.lblCart.Text = $"{My.Resources.GeneralStrings.Cart}{IIf(mGeneral.SelectedUserScriptSign = String.Empty, String.Empty, $" - {My.Resources.GeneralStrings.AccountCurrency}: {mGeneral.SelectedUserScriptSign}")}"

            ' Shown with frmMDI as owner only when hidden, so a repeat call refreshes the form in
            ' place.
            If Not Me.Visible Then Me.Show(frmMDI)
        Catch ex As Exception
            AddLog($"Error in {System.Reflection.MethodBase.GetCurrentMethod().Name}: {ex.Message}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts distinct Script values. For scripts A, A, B the count is 2, giving False; an empty
    ''' catalogue gives 0, also False.
    ''' </summary>
    Private Function GetIsGaldarixAllScriptsTheSame() As Boolean
        Dim scriptsDic As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For Each item As GaldaRixItem In souqItemsDic.Values
            If Not scriptsDic.ContainsKey(item.Script) Then
                scriptsDic.Add(item.Script, item.Script)
            End If
        Next
        Return scriptsDic.Count = 1
    End Function

    Public Sub BindSouqItemsGridView()
        Try
            ' Skips rebinding while the system is finalizing.
            If finalizingSystem Then Return

            ' Clearing first means the list shows empty when no item passes the filter.
            itemsBindingSource.DataSource = Nothing
            ' Keeps only enabled items whose ScriptId has an entry in symbolsDic, keyed by Id.
            Dim souqItemsFilteredDic = souqItemsDic.Values.Where(Function(item) symbolsDic.ContainsKey(item.ScriptId) AndAlso item.IsEnabled).ToDictionary(Function(x) x.Id)

            If souqItemsFilteredDic.Count > 0 Then
                itemsBindingSource.AllowNew = True
                itemsBindingSource.DataSource = souqItemsFilteredDic.Values
            End If

            lvwItems.DataSource = itemsBindingSource
            souqItemsFilteredDic = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fires for any add, remove, clear or reset of the cart.
    ''' </summary>
    Private Sub orderedItemsBindingSource_ListChanged(sender As Object, e As ListChangedEventArgs)
        SumTotal()
    End Sub
    ''' <summary>
    ''' Each charge is multiplied by Amount, and VAT applies to the charges only, never to the goods
    ''' price. Example: Price 100, Premium 5, Making 10, Delivery 5, VAT 5 and Amount 2 give premium
    ''' 10, making 20, delivery 10, VAT (20 × 0.05) × 2 = 2, charges 42, goods 200 and total 242. In
    ''' OpenPositions mode the total is 42.
    ''' </summary>
    Public Sub SumTotal()
        Try 'Refreshing financial totals if totals exist
            ' Nothing to update until InitializeTotalsList has created the rows.
            If TotalsDic.Count = 0 Then Exit Sub

            Dim premiumTotal As Decimal = 0
            Dim makingTotal As Decimal = 0
            Dim deliveryTotal As Decimal = 0
            Dim vatTotal As Decimal = 0
            Dim goodsTotal As Decimal = 0

            For Each orderedItem In OrderedItemsDic.Values
                ' In OpenPositions mode goods are not paid now, so the goods sum is held at 0.
                If paymentMethod = General.GaldarixPaymentTypes_Enum.OpenPositions Then
                    goodsTotal = 0
                Else
                    goodsTotal += orderedItem.Price * orderedItem.Amount
                End If
                premiumTotal += orderedItem.Premium * orderedItem.Amount
                makingTotal += orderedItem.MakingCharges * orderedItem.Amount
                deliveryTotal += orderedItem.DeliveryCharges * orderedItem.Amount
                vatTotal += (((orderedItem.MakingCharges + orderedItem.Premium + orderedItem.DeliveryCharges) * (orderedItem.VAT / 100)) * orderedItem.Amount)
            Next

            ' A negative premium is labelled Discount and shown with its sign.
            TotalsDic(premiumTotalKey).PropertyName = IIf(premiumTotal < 0, My.Resources.GeneralStrings.Discount, My.Resources.GeneralStrings.Premium)
            TotalsDic(premiumTotalKey).Value = premiumTotal.ToString("N2")
            TotalsDic(makingTotalKey).Value = makingTotal.ToString("N2")
            TotalsDic(deliveryTotalKey).Value = deliveryTotal.ToString("N2")
            TotalsDic(vatTotalKey).Value = vatTotal.ToString("N2")
            TotalsDic(chargesTotalKey).Value = (premiumTotal + makingTotal + deliveryTotal + vatTotal).ToString("N2")
            TotalsDic(goodsTotalKey).Value = goodsTotal.ToString("N2")

            ' The goods row is shown only when goods are being paid for; it is appended at the
            ' end.
            If paymentMethod = General.GaldarixPaymentTypes_Enum.OpenPositions Then
                If totalsBindingSource.Contains(TotalsDic(goodsTotalKey)) Then totalsBindingSource.Remove(TotalsDic(goodsTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(goodsTotalKey)) Then totalsBindingSource.Add(TotalsDic(goodsTotalKey))
            End If

            ' Each charge row is shown only when its sum is non-zero. Rows are inserted at index
            ' 0, so a row added later in one pass lands above those added before it.
            If premiumTotal = 0 Then
                If totalsBindingSource.Contains(TotalsDic(premiumTotalKey)) Then totalsBindingSource.Remove(TotalsDic(premiumTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(premiumTotalKey)) Then totalsBindingSource.Insert(0, TotalsDic(premiumTotalKey))
            End If

            If makingTotal = 0 Then
                If totalsBindingSource.Contains(TotalsDic(makingTotalKey)) Then totalsBindingSource.Remove(TotalsDic(makingTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(makingTotalKey)) Then totalsBindingSource.Insert(0, TotalsDic(makingTotalKey))
            End If

            If deliveryTotal = 0 Then
                If totalsBindingSource.Contains(TotalsDic(deliveryTotalKey)) Then totalsBindingSource.Remove(TotalsDic(deliveryTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(deliveryTotalKey)) Then totalsBindingSource.Insert(0, TotalsDic(deliveryTotalKey))
            End If

            If vatTotal = 0 Then
                If totalsBindingSource.Contains(TotalsDic(vatTotalKey)) Then totalsBindingSource.Remove(TotalsDic(vatTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(vatTotalKey)) Then totalsBindingSource.Insert(0, TotalsDic(vatTotalKey))
            End If

            ' Total Charges is hidden only when all four charge sums are zero.
            If premiumTotal = 0 AndAlso makingTotal = 0 AndAlso deliveryTotal = 0 AndAlso vatTotal = 0 Then
                If totalsBindingSource.Contains(TotalsDic(chargesTotalKey)) Then totalsBindingSource.Remove(TotalsDic(chargesTotalKey))
            Else
                If Not totalsBindingSource.Contains(TotalsDic(chargesTotalKey)) Then totalsBindingSource.Add(TotalsDic(chargesTotalKey))
            End If

            ' The TOTAL row is never removed. The grand total includes goods, which are 0 in
            ' OpenPositions mode.
            totalPrice = premiumTotal + makingTotal + deliveryTotal + vatTotal + goodsTotal
            TotalsDic(TotalKey).Value = totalPrice.ToString("N2")
            ' The total may have crossed the free margin, so the button state is rechecked.
            ValidateData()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ValidateData()
        ' Checkout requires: no checkout in progress, a client login, a non-empty cart, a selected
        ' user with financial standings, and FreeMargin at least totalPrice. A margin of 242
        ' against a total of 242 enables the button.
        btnCheckout.Enabled = (Not IsProccessingCheckout _
            AndAlso mGeneral.loggedUserTypeID = General.UsersTypes_Enum.Client AndAlso OrderedItemsDic.Count > 0 _
            AndAlso vSelectedUser IsNot Nothing AndAlso vSelectedUser.FinancialStandings IsNot Nothing AndAlso vSelectedUser.FinancialStandings.FreeMargin >= totalPrice)
    End Sub

    Private Sub lvwItems_ItemMouseDoubleClick(sender As Object, e As ListViewItemEventArgs)
        Try
            ' Disabling the catalogue item blocks a second add of the same item; CancelOrderedItem
            ' and ClearOrderedItems re-enable it.
            e.Item.Enabled = False

            Dim item As GaldaRixItem = CType(e.Item.DataBoundItem, GaldaRixItem)
            ' The OrderItem receives the list item, which later cancellation uses through
            ' myListItem.
            Dim newOrderItem As OrderItem = New OrderItem(e.Item)
            newOrderItem.Amount = 1
            newOrderItem.Name = item.Name
            newOrderItem.ScriptId = item.ScriptId
            newOrderItem.Weight = item.Weight
            newOrderItem.DeliveryCharges = item.DeliveryCharges
            newOrderItem.MakingCharges = item.MakingCharges
            newOrderItem.Premium = item.Premium
            newOrderItem.VAT = item.VAT
            newOrderItem.ItemId = item.Id
            newOrderItem.ImageUrl = item.ImageUrl
            newOrderItem.ListAvailableBranches = item.ListAvailableBranches

            ' The dictionary is filled before the binding source, so the ListChanged → SumTotal
            ' run already sees the new entry.
            OrderedItemsDic.Add(newOrderItem.ItemId, newOrderItem)
            orderedItemsBindingSource.Add(newOrderItem)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvwOrderItems_ItemMouseDoubleClick(sender As Object, e As ListViewItemEventArgs)
        Try
            Dim order As OrderItem = CType(e.Item.DataBoundItem, OrderItem)
            If order IsNot Nothing Then
                ' Double-clicking a cart entry opens branch selection for that entry.
                frmGaldaRixBranchesSelect.ShowForm(order)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvwOrderItems_VisualItemCreating(ByVal sender As Object, ByVal e As ListViewVisualItemCreatingEventArgs)
        Try
            ' Custom visuals are supplied only in ListView view; other view types keep the
            ' defaults.
            If lvwOrderItems.ViewType = ListViewType.ListView Then
                e.VisualItem = New CartVisualItem()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvwItems_VisualItemCreating(ByVal sender As Object, ByVal e As ListViewVisualItemCreatingEventArgs)
        Try
            If lvwItems.ViewType = ListViewType.ListView Then
                e.VisualItem = New GaldarixVisualItem()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvwItems_ScreenTipNeeded(
            ByVal sender As Object,
            ByVal e As Telerik.WinControls.ScreenTipNeededEventArgs) Handles lvwItems.ScreenTipNeeded
        Try
            Dim visualItem As GaldarixVisualItem = TryCast(e.Item, GaldarixVisualItem)
            ' A tip is built only when the visual item carries both tags, which supply the
            ' description and code lines.
            If visualItem IsNot Nothing AndAlso visualItem.generalStackLayout.Tag IsNot Nothing _
             AndAlso visualItem.priceStackLayout.Tag IsNot Nothing AndAlso e.Item IsNot Nothing Then

                Dim simpleListViewVisualItem As SimpleListViewVisualItem = TryCast(e.Item, SimpleListViewVisualItem)
                Me.screenTip.CaptionLabel.Text = $"{visualItem.titleElement.Text}"
                Me.screenTip.MainTextLabel.Text = $"{My.Resources.GeneralStrings.Description}: {visualItem.generalStackLayout.Tag}"
                Me.screenTip.FooterTextLabel.Text = $"{My.Resources.GeneralStrings.Code}: {visualItem.priceStackLayout.Tag}"
                If visualItem.imageElement.Image IsNot Nothing Then
                    ' The old caption image is disposed after it is replaced. The new image is a
                    ' separate 24×24 bitmap, so the list item's own image is untouched.
                    Dim oldImage As Image = Me.screenTip.CaptionLabel.Image
                    Me.screenTip.CaptionLabel.Image = New Bitmap(visualItem.imageElement.Image, 24, 24)
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                End If

                simpleListViewVisualItem.ScreenTip = Me.screenTip
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvwOrderItems_ToolTipTextNeeded(sender As Object, e As Telerik.WinControls.ToolTipTextNeededEventArgs) Handles lvwOrderItems.ToolTipTextNeeded
        ' The hint is given only for item visuals, not for other elements of the list.
        If TypeOf sender Is SimpleListViewVisualItem Then
            e.ToolTipText = "Double Click to Change Branch"
        End If
        Return
    End Sub

    Private Sub frmGaldaRix_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Removes this form from the PopupForms list of each symbol used by the catalogue. When
        ' symbolsDic is Nothing, the null-conditional yields Nothing, which If treats as False.
        For Each item As GaldaRixItem In souqItemsDic.Values
            If mGeneral.symbolsDic?.ContainsKey(item.ScriptId) Then
                With mGeneral.symbolsDic?(item.ScriptId)
                    If .PopupForms.Contains(Me) Then .PopupForms.Remove(Me)
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' The entry leaves the dictionary before the binding source, so the ListChanged → SumTotal run
    ''' already excludes it.
    ''' </summary>
    Public Sub CancelOrderedItem(item As OrderItem)
        item.myListItem.Enabled = True
        OrderedItemsDic.Remove(item.ItemId)

        orderedItemsBindingSource.Remove(item)
        ' An empty cart drops its DataSource. Otherwise the list is rebuilt from the dictionary,
        ' which fires ListChanged on each add.
        If orderedItemsBindingSource.Count = 0 Then
            orderedItemsBindingSource.DataSource = Nothing
        Else
            ReaddOrderedItemsToBindingSource()
        End If

        item = Nothing
    End Sub

    Private Sub ReaddOrderedItemsToBindingSource()
        ' Clear fires ListChanged while the dictionary still holds the remaining entries, so the
        ' totals stay consistent during the rebuild.
        orderedItemsBindingSource.Clear()
        orderedItemsBindingSource.DataSource = Nothing
        For Each item In OrderedItemsDic.Values
            orderedItemsBindingSource.Add(item)
        Next
    End Sub

    Public Sub ClearOrderedItems()
        ' Catalogue items are re-enabled so they can be added again after the cart is emptied.
        For Each item In OrderedItemsDic.Values
            If item.myListItem IsNot Nothing Then
                item.myListItem.Enabled = True
            End If
        Next
        ' Clearing the binding source fires SumTotal while the dictionary is still full. The
        ' explicit SumTotal below, run after the dictionary is cleared, is what brings the totals
        ' to zero.
        orderedItemsBindingSource.Clear()
        OrderedItemsDic.Clear()
        orderedItemsBindingSource.DataSource = Nothing
        SumTotal()
    End Sub

    Private Sub btnCheckout_Click(sender As Object, e As EventArgs) Handles btnCheckout.Click
        ' Nothing is sent unless the user confirms.
        If mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToCheckoutOrderedItems, My.Resources.GeneralStrings.ESoukItems, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = DialogResult.Yes Then

            Dim currentCheckoutForm As CheckoutModel = New CheckoutModel() With {
                .MultiCheckout = New DisposableList(Of CheckoutModel.CheckoutForm)()
            }

            ' One checkout line per cart entry, carrying its branch and amount. The payment type
            ' is read from the radio button directly rather than from paymentMethod.
            For Each order In OrderedItemsDic.Values
                currentCheckoutForm.MultiCheckout.Add(New CheckoutModel.CheckoutForm() With {
                                                                .ItemId = order.ItemId,
                                                                .BranchId = order.BranchId,
                                                                .Count = order.Amount,
                                                                .PaymentType = CType(IIf(optOpenPositions.IsChecked, General.GaldarixPaymentTypes_Enum.OpenPositions, General.GaldarixPaymentTypes_Enum.FreeMargin), Integer)
                                                                                           })
            Next
            RequestCheckoutGaldarixItems(currentCheckoutForm, Me)
            ' The request is made before the model is disposed, and the controls are frozen
            ' afterwards.
            currentCheckoutForm.Dispose()
            FreezeUnFreezeCheckoutControls(True)
        End If
    End Sub

    Private Sub btnHideNote_Click(sender As Object, e As EventArgs) Handles btnHideNote.Click
        HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeCheckoutControls(Freeze As Boolean)
        ' Callers pass True when a request starts and False to re-enable checkout.
        Me.IsProccessingCheckout = Freeze
        ValidateData()
    End Sub

    Private Sub btnClose_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnClose.LinkClicked
        Close()
    End Sub

    Private Sub InitializeTotalsList()
        ' Rebuilds all seven rows with zero values, then binds them all. The SumTotal call at the
        ' end removes the rows whose sums are zero.
        TotalsDic.Clear()
        totalsBindingSource.DataSource = Nothing
        TotalsDic.Add(Me.goodsTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.TotalGoods, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Goods, True)})
        TotalsDic.Add(Me.premiumTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.Premium, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Charges, True)})
        TotalsDic.Add(Me.makingTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.Making, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Charges, True)})
        TotalsDic.Add(Me.deliveryTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.Delivery, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Charges, True)})
        TotalsDic.Add(Me.vatTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.VAT, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Charges, True)})
        TotalsDic.Add(Me.chargesTotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.TotalCharges, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Charges, True)})
        TotalsDic.Add(Me.TotalKey, New GaldarixTotal() With {.PropertyName = My.Resources.GeneralStrings.TOTAL, .Value = "0.00", .Category = GetEnumDescription(General.GaldarixTotalCategory_Enum.Total, True)})
        totalsBindingSource.DataSource = TotalsDic.Values


        dgrdTotals.DataSource = totalsBindingSource
        ' Rows are grouped by Category into goods, charges and total.
        ClearGroupDescriptor(dgrdTotals)
        AddGroupDescriptor(dgrdTotals, "Category", "")

        ' The TOTAL row is found by its category text and styled in 12-point bold red.
        Dim row = dgrdTotals.Rows.Where(Function(row1) row1.Cells("Category").Value = GetEnumDescription(General.GaldarixTotalCategory_Enum.Total, True)).First
        If row IsNot Nothing Then
            For i As Integer = 0 To row.Cells.Count - 1
                row.Cells(i).Style.Font = New Font(dgrdTotals.Font.Name, 12, FontStyle.Bold)
                row.Cells(i).Style.ForeColor = Color.Red
            Next
        End If

        SumTotal()
    End Sub

    Private Sub SetPaymentMethod()
        ' Both radio buttons route here, and the totals are recomputed for the new mode.
        If optOpenPositions.IsChecked Then
            Me.paymentMethod = General.GaldarixPaymentTypes_Enum.OpenPositions
        Else
            Me.paymentMethod = General.GaldarixPaymentTypes_Enum.FreeMargin
        End If
        SumTotal()
    End Sub

    Private Sub optFreeMargin_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optFreeMargin.ToggleStateChanged
        SetPaymentMethod()
    End Sub

    Private Sub optOpenPositions_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles optOpenPositions.ToggleStateChanged
        SetPaymentMethod()
    End Sub
End Class
