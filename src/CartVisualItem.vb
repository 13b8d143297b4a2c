''' <summary>
''' Shows one OrderItem as a cart row in a Telerik simple list view: a left column with name, branch
''' and a live price, and a right row of minus, amount and plus controls. CreateChildElements builds
''' the element tree once, and SynchronizeProperties runs on each binding. It fills the labels,
''' stores the item's weight in priceElement.Tag and binds priceElement.Text to the matching
''' Currency's AskString. Each price change from that binding reaches priceElement_TextChanged,
''' which multiplies it by the weight, rewrites the label and copies the result into the OrderItem's
''' Price. The plus and minus buttons change the bound item's Amount, and reaching zero through
''' minus cancels the item on frmGaldaRix.
''' </summary>
Public Class CartVisualItem
    Inherits Telerik.WinControls.UI.SimpleListViewVisualItem

    Private minusButtonElement As Telerik.WinControls.UI.RadButtonElement
    Private plusButtonElement As Telerik.WinControls.UI.RadButtonElement
    Private branchElement As Telerik.WinControls.UI.LightVisualElement
    Private titleElement As Telerik.WinControls.UI.LightVisualElement
    Private WithEvents priceElement As Telerik.WinControls.UI.LightVisualElement
    Private amountElement As Telerik.WinControls.UI.RadLabelElement
    Private titleStackLayout As Telerik.WinControls.UI.StackLayoutElement
    Private buttonsStackLayout As Telerik.WinControls.UI.StackLayoutElement
    Private generalStackLayout As Telerik.WinControls.UI.StackLayoutElement

    ''' <summary>
    ''' Currency whose AskString feeds priceElement. It is Nothing when the item's ScriptId is not
    ''' in symbolsDic, and then priceElement_TextChanged exits at its first check.
    ''' </summary>
    Private selectedCurrency As Currency
    ''' <summary>
    ''' Holds the last scaled price written into priceElement.Text.
    ''' </summary>
    Dim lastPrice As Decimal
    ''' <summary>
    ''' True only while priceElement_TextChanged writes its own result back into priceElement.Text;
    ''' the Finally there clears it even if that write throws.
    ''' </summary>
    Private writingPrice As Boolean

    ''' <summary>
    ''' The OrderItem taken from Data.DataBoundItem on each SynchronizeProperties, and the button
    ''' and price handlers write to it. It is Nothing until binding, or when the bound item is not
    ''' an OrderItem, and each handler checks for that first.
    ''' </summary>
    Private myData As OrderItem

    Protected Overrides Sub CreateChildElements()
        Try
            MyBase.CreateChildElements()

            Me.titleStackLayout = New Telerik.WinControls.UI.StackLayoutElement()
            Me.titleStackLayout.Orientation = System.Windows.Forms.Orientation.Vertical
            ' Layout and text elements pass mouse input up to the list item so a click on them
            ' selects the row; the two buttons keep the defaults so they get their own Click.
            Me.titleStackLayout.ShouldHandleMouseInput = False
            Me.titleStackLayout.NotifyParentOnMouseInput = True
            Me.titleStackLayout.StretchHorizontally = True

            Me.titleElement = New Telerik.WinControls.UI.LightVisualElement()
            Me.titleElement.Font = New System.Drawing.Font("Segoe UI", 12.0!, Drawing.FontStyle.Bold)
            Me.titleElement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
            Me.titleElement.StretchHorizontally = True
            Me.titleElement.ShouldHandleMouseInput = False
            Me.titleElement.NotifyParentOnMouseInput = True

            Me.branchElement = New Telerik.WinControls.UI.LightVisualElement()
            Me.branchElement.Font = New System.Drawing.Font("Segoe UI", 10.0!, Drawing.FontStyle.Underline)
            Me.branchElement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
            Me.branchElement.StretchHorizontally = True
            Me.branchElement.ShouldHandleMouseInput = False
            Me.branchElement.NotifyParentOnMouseInput = True

            Me.priceElement = New Telerik.WinControls.UI.LightVisualElement()
            Me.priceElement.StretchHorizontally = True
            Me.priceElement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
            Me.priceElement.ShouldHandleMouseInput = False
            Me.priceElement.NotifyParentOnMouseInput = True

            Me.titleStackLayout.Children.Add(Me.titleElement)
            Me.titleStackLayout.Children.Add(Me.branchElement)
            Me.titleStackLayout.Children.Add(Me.priceElement)

            Me.buttonsStackLayout = New Telerik.WinControls.UI.StackLayoutElement()
            Me.buttonsStackLayout.Orientation = System.Windows.Forms.Orientation.Horizontal
            Me.buttonsStackLayout.ShouldHandleMouseInput = False
            Me.buttonsStackLayout.NotifyParentOnMouseInput = True
            Me.buttonsStackLayout.StretchHorizontally = True
            Me.buttonsStackLayout.StretchVertically = True

            Me.minusButtonElement = New Telerik.WinControls.UI.RadButtonElement()
            Me.minusButtonElement.Text = "-"
            Me.minusButtonElement.Margin = New Padding(15)
            Me.minusButtonElement.Font = New System.Drawing.Font("Segoe UI", 10.0!, Drawing.FontStyle.Bold)
            AddHandler Me.minusButtonElement.Click, AddressOf minusButtonElement_Click

            Me.buttonsStackLayout.Children.Add(Me.minusButtonElement)

            Me.amountElement = New Telerik.WinControls.UI.RadLabelElement()
            Me.amountElement.Margin = New Padding(15)
            Me.amountElement.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
            Me.buttonsStackLayout.Children.Add(Me.amountElement)

            Me.plusButtonElement = New Telerik.WinControls.UI.RadButtonElement()
            Me.plusButtonElement.Margin = New Padding(15)
            Me.plusButtonElement.Text = "+"
            Me.plusButtonElement.Font = New System.Drawing.Font("Segoe UI", 10.0!, Drawing.FontStyle.Bold)
            AddHandler Me.plusButtonElement.Click, AddressOf plusButtonElement_Click
            Me.buttonsStackLayout.Children.Add(Me.plusButtonElement)

            Me.generalStackLayout = New Telerik.WinControls.UI.StackLayoutElement()
            Me.generalStackLayout.Orientation = System.Windows.Forms.Orientation.Horizontal
            Me.generalStackLayout.ShouldHandleMouseInput = False
            Me.generalStackLayout.NotifyParentOnMouseInput = True
            Me.generalStackLayout.StretchHorizontally = True
            ' The text column is added first, so it takes the left side and the buttons sit to its
            ' right.
            Me.generalStackLayout.Children.Add(titleStackLayout)
            Me.generalStackLayout.Children.Add(buttonsStackLayout)
            Me.Children.Add(Me.generalStackLayout)
        Catch ex As Exception

        End Try
    End Sub


    Private Sub plusButtonElement_Click(sender As Object, e As EventArgs)
        Try
            If myData Is Nothing Then
                Return
            End If

            ' Only the model changes here; amountElement shows the new count when the item next
            ' goes through SynchronizeProperties.
            myData.Amount += 1
        Catch ex As Exception

        End Try
    End Sub

    Private Sub minusButtonElement_Click(sender As Object, e As EventArgs)
        Try
            If myData Is Nothing Then
                Return
            End If

            myData.Amount -= 1

            ' Zero is tested after the decrement, so pressing minus at an Amount of 1 cancels the
            ' item instead of leaving a zero-quantity row.
            If myData.Amount = 0 Then
                frmGaldaRix.CancelOrderedItem(myData)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Sub SynchronizeProperties()
        Try
            MyBase.SynchronizeProperties()

            ' Clears the base item's own text so only the child elements are drawn.
            Me.Text = ""

            myData = TryCast(Me.Data.DataBoundItem, OrderItem)
            If myData Is Nothing Then
                Return
            End If

            titleElement.Text = myData.Name
            amountElement.Text = myData.Amount.ToString
            branchElement.Text = myData.BranchName
            ' The weight is kept in Tag as the multiplier priceElement_TextChanged applies. It is
            ' set before the binding below because adding a binding may push the current value,
            ' and so raise TextChanged, at once.
            priceElement.Tag = myData.Weight

            If symbolsDic.ContainsKey(myData.ScriptId) Then
                ' selectedCurrency is assigned before MapPricesLabels for the same reason: the
                ' first bound value is scaled only if the handler already sees a currency.
                selectedCurrency = symbolsDic(myData.ScriptId)

                ' Many cart rows and rebinds can share one Currency, so frmGaldaRix is registered in
                ' PopupForms at most once.
                If Not selectedCurrency.PopupForms.Contains(frmGaldaRix) Then
                    selectedCurrency.PopupForms.Add(frmGaldaRix)
                End If

                MapPricesLabels(priceElement, selectedCurrency, "AskString")
            Else
                selectedCurrency = Nothing
                MapPricesLabels(priceElement, Nothing, "AskString")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MapPricesLabels(lbl As Telerik.WinControls.UI.LightVisualElement, currency As Currency, propName As String)
        ' SynchronizeProperties can run many times on one item, so earlier bindings are removed
        ' first; otherwise the label would follow every currency it had been bound to.
        lbl.DataBindings.Clear()

        If currency Is Nothing Then
            ' With no currency the label is left blank instead of bound.
            lbl.Text = String.Empty
            Exit Sub
        End If

        lbl.DataBindings.Add("Text", currency, propName)
    End Sub

    Private Sub priceElement_TextChanged(sender As Object, e As EventArgs) Handles priceElement.TextChanged
        ' Each guard exits without touching myData.Price: no currency, no weight, or text that
        ' does not parse as a number, such as the empty text set when no currency matches.
        If selectedCurrency Is Nothing Then
            Exit Sub
        End If

        If priceElement.Tag Is Nothing Then
            Exit Sub
        End If

        If IsNumeric(priceElement.Text) = False Then
            Exit Sub
        End If

        ' Writing Text below raises this handler again. That pass sees writingPrice set and stops
        ' here instead of multiplying by the weight a second time.
        If writingPrice Then
            Exit Sub
        End If

        ' Example: an ask text of 1.25 with a weight of 3 gives 3.75, which FormatPriceDigits then
        ' shapes to the currency's digits before it is shown and stored.
        lastPrice = selectedCurrency.FormatPriceDigits(CDec(priceElement.Text) * CDec(priceElement.Tag))
        writingPrice = True
        Try
            ' The Decimal becomes text on assignment, and that text is numeric again, which is why
            ' the writingPrice guard above is needed.
            priceElement.Text = lastPrice
        Finally
            writingPrice = False
        End Try

        ' Price receives the weighted value, not the raw ask, so the order carries the price for
        ' its weight.
        If myData IsNot Nothing Then
            myData.Price = lastPrice
        End If
    End Sub

    ''' <summary>
    ''' Returns the base type so the theme styles this item as a plain SimpleListViewVisualItem
    ''' instead of looking for settings registered for CartVisualItem.
    ''' </summary>
    Protected Overrides ReadOnly Property ThemeEffectiveType() As Type
        Get
            Return GetType(Telerik.WinControls.UI.SimpleListViewVisualItem)
        End Get
    End Property
End Class
