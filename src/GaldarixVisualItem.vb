' Builds a Telerik list-view row that displays one bound GaldaRixItem and keeps its price current.
' CreateChildElements builds the element tree; SynchronizeProperties refills it from the bound
' item each time it runs. The price label's Text is data-bound to the currency's ask property, and
' its TextChanged handler turns each raw ask into a weighted price and writes it back. The fields
' myData, selectedCurrency and lastPrice carry state between synchronisation and those event
' handlers. Clicking the picture opens it in a browser form, and the item's ImageDownloaded event
' refreshes the picture when it arrives.
Imports Telerik.WinControls.UI

''' <summary>
''' List row for one GaldaRixItem: title and charge rows on the left, picture and live price on the
''' right. The price is the bound ask string of the item's currency times the item's weight.
''' </summary>
Public Class GaldarixVisualItem
    Inherits SimpleListViewVisualItem
    ''' <summary>
    ''' Root horizontal layout holding the title column and the price row; SynchronizeProperties
    ''' puts the item description in its Tag.
    ''' </summary>
    Public generalStackLayout As StackLayoutElement
    ''' <summary>
    ''' Holds the picture and the price side by side; SynchronizeProperties puts the item code in
    ''' its Tag.
    ''' </summary>
    Public priceStackLayout As StackLayoutElement
    Public titleElement As LightVisualElement
    ''' <summary>
    ''' Declared WithEvents so imageElement_Click receives clicks on the picture.
    ''' </summary>
    Public WithEvents imageElement As LightVisualElement
    Dim premiumElement As LightVisualElement
    Dim deliveryChargesElement As LightVisualElement
    Dim makingChargesElement As LightVisualElement
    Dim vatElement As LightVisualElement
    Dim weightElement As LightVisualElement
    Dim scriptElement As LightVisualElement
    ''' <summary>
    ''' Declared WithEvents so priceElement_TextChanged can rework each ask value pushed in by the
    ''' data binding.
    ''' </summary>
    Private WithEvents priceElement As LightVisualElement
    Dim titleStackLayout As StackLayoutElement
    Dim stackLayoutDesc1 As StackLayoutElement
    Dim stackLayoutDesc2 As StackLayoutElement
    Dim stackLayoutDesc3 As StackLayoutElement


    ''' <summary>
    ''' Currency looked up by the item's ScriptId, or Nothing when symbolsDic has no entry; the
    ''' price handler does nothing while it is Nothing.
    ''' </summary>
    Dim selectedCurrency As Currency
    ''' <summary>
    ''' Last weighted price written to priceElement, kept so the handler can tell its own write-back
    ''' from a new ask value.
    ''' </summary>
    Dim lastPrice As Decimal
    ''' <summary>
    ''' Reassigned on every synchronisation, so ImageDownloaded is only handled for the item this
    ''' row currently shows.
    ''' </summary>
    Private WithEvents myData As GaldaRixItem

    ''' <summary>
    ''' Every element except the picture sets ShouldHandleMouseInput False and
    ''' NotifyParentOnMouseInput True, so clicks pass up to the row for selection; any exception
    ''' while building is swallowed.
    ''' </summary>
    Protected Overrides Sub CreateChildElements()

        Try
            MyBase.CreateChildElements()

            '---------------------------------------------------------------------------------------------------------------
            'title stack layout
            titleStackLayout = New StackLayoutElement()
            titleStackLayout.Orientation = Orientation.Vertical
            titleStackLayout.ShouldHandleMouseInput = False
            titleStackLayout.NotifyParentOnMouseInput = True
            titleStackLayout.StretchHorizontally = True

            'title
            titleElement = New LightVisualElement()
            titleElement.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Bold)
            titleElement.TextAlignment = Drawing.ContentAlignment.TopLeft
            titleElement.StretchHorizontally = True
            titleElement.ShouldHandleMouseInput = False
            titleElement.NotifyParentOnMouseInput = True

            stackLayoutDesc1 = New StackLayoutElement()
            stackLayoutDesc1.Orientation = Orientation.Horizontal
            stackLayoutDesc1.ShouldHandleMouseInput = False
            stackLayoutDesc1.NotifyParentOnMouseInput = True
            stackLayoutDesc1.StretchHorizontally = True

            stackLayoutDesc2 = New StackLayoutElement()
            stackLayoutDesc2.Orientation = Orientation.Horizontal
            stackLayoutDesc2.ShouldHandleMouseInput = False
            stackLayoutDesc2.NotifyParentOnMouseInput = True
            stackLayoutDesc2.StretchHorizontally = True

            stackLayoutDesc3 = New StackLayoutElement()
            stackLayoutDesc3.Orientation = Orientation.Horizontal
            stackLayoutDesc3.ShouldHandleMouseInput = False
            stackLayoutDesc3.NotifyParentOnMouseInput = True
            stackLayoutDesc3.StretchHorizontally = True

            premiumElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}
            deliveryChargesElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}

            makingChargesElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}
            vatElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}
            weightElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}
            scriptElement =
                New LightVisualElement() With {.StretchHorizontally = True,
                                               .Font = New Drawing.Font("Segoe UI", 7, FontStyle.Regular),
                                               .TextAlignment = Drawing.ContentAlignment.TopLeft,
                                               .ShouldHandleMouseInput = False,
                                               .NotifyParentOnMouseInput = True}

            ' Charge lines are paired into three rows: script with delivery, making charges with
            ' VAT, weight with premium; SynchronizeProperties collapses the first two rows when
            ' both members are hidden.
            stackLayoutDesc1.Children.Add(scriptElement)
            stackLayoutDesc1.Children.Add(deliveryChargesElement)

            stackLayoutDesc2.Children.Add(makingChargesElement)
            stackLayoutDesc2.Children.Add(vatElement)

            stackLayoutDesc3.Children.Add(weightElement)
            stackLayoutDesc3.Children.Add(premiumElement)

            ' Child order sets the vertical order: title first, then the three description rows.
            titleStackLayout.Children.Add(titleElement)
            titleStackLayout.Children.Add(stackLayoutDesc1)
            titleStackLayout.Children.Add(stackLayoutDesc2)
            titleStackLayout.Children.Add(stackLayoutDesc3)

            '---------------------------------------------------------------------------------------------------------------
            'price stack layout 
            priceStackLayout = New StackLayoutElement()
            priceStackLayout.Orientation = Orientation.Horizontal
            priceStackLayout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            priceStackLayout.ShouldHandleMouseInput = False
            priceStackLayout.NotifyParentOnMouseInput = True
            priceStackLayout.StretchHorizontally = True
            priceStackLayout.StretchVertically = True

            priceElement = New LightVisualElement()
            priceElement.Font = New Drawing.Font("Segoe UI", 12, FontStyle.Bold)
            priceElement.TextAlignment = Drawing.ContentAlignment.TopRight
            priceElement.StretchHorizontally = True
            priceElement.ShouldHandleMouseInput = False
            priceElement.NotifyParentOnMouseInput = True

            'add image text and images to the layout 
            imageElement = New LightVisualElement() With {.StretchHorizontally = True, .ShouldHandleMouseInput = True, .NotifyParentOnMouseInput = True}

            ' Added before the price so the picture sits to the left of the price in the
            ' horizontal row.
            priceStackLayout.Children.Add(imageElement)
            priceStackLayout.Children.Add(priceElement)

            '---------------------------------------------------------------------------------------------------------------
            'general stacklayout

            'Add the StackLayoutElement to the visual item
            generalStackLayout = New StackLayoutElement()
            generalStackLayout.Orientation = Orientation.Horizontal
            generalStackLayout.ShouldHandleMouseInput = False
            generalStackLayout.NotifyParentOnMouseInput = True
            generalStackLayout.StretchHorizontally = True

            'Add the StackLayout to the visual element
            generalStackLayout.Children.Add(titleStackLayout)
            generalStackLayout.Children.Add(priceStackLayout)

            Me.Children.Add(generalStackLayout)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes texts, visibilities, picture and price binding from the bound item; Me.Text is
    ''' cleared so the base item's own text is not drawn alongside the custom elements.
    ''' </summary>
    Protected Overrides Sub SynchronizeProperties()

        Try

            MyBase.SynchronizeProperties()
            Me.Text = ""


            'Get a reference to the item data for the current visual item
            myData = TryCast(Me.Data.DataBoundItem, GaldaRixItem)

            'If we have a null reference exit 
            If myData Is Nothing Then Exit Sub

            'Set the label text in the StackLayoutElement
            titleElement.Text = myData.Name

            ' A negative premium is labelled with the Discount resource and a positive one with
            ' Premium; the value keeps its sign, e.g. -5 shows as "Discount: -5".
            premiumElement.Text = String.Format("{0}: {1}", IIf(myData.Premium < 0, My.Resources.GeneralStrings.Discount,
                                                                My.Resources.GeneralStrings.Premium), myData.Premium)
            deliveryChargesElement.Text = String.Format("{0}: {1}", My.Resources.GeneralStrings.DeliveryCharges, myData.DeliveryCharges)
            makingChargesElement.Text = String.Format("{0}: {1}", My.Resources.GeneralStrings.MakingCharges, myData.MakingCharges)
            vatElement.Text = String.Format("{0}: {1}", My.Resources.GeneralStrings.VAT, myData.VAT)
            weightElement.Text = String.Format("{0}: {1}", My.Resources.GeneralStrings.Weight, myData.Weight)
            scriptElement.Text = String.Format("{0}: {1}", My.Resources.GeneralStrings.Script, myData.Script)
            ' String.Format with "{0}" turns a Nothing description or code into an empty string.
            generalStackLayout.Tag = String.Format("{0}", myData.Description)

            priceStackLayout.Tag = String.Format("{0}", myData.Code)
            ' Weight is the multiplier the price handler reads from Tag; it is set before the
            ' binding below so that any TextChanged raised by binding already finds it.
            priceElement.Tag = myData.Weight

            imageElement.Image = myData.imageElement

            'visibilities
            If myData.Premium = 0 Then
                premiumElement.Visibility = ElementVisibility.Collapsed
            Else
                premiumElement.Visibility = ElementVisibility.Visible
            End If

            If myData.DeliveryCharges = 0 Then
                deliveryChargesElement.Visibility = ElementVisibility.Collapsed
            Else
                deliveryChargesElement.Visibility = ElementVisibility.Visible
            End If

            If myData.MakingCharges = 0 Then
                makingChargesElement.Visibility = ElementVisibility.Collapsed
            Else
                makingChargesElement.Visibility = ElementVisibility.Visible
            End If

            If myData.VAT = 0 Then
                vatElement.Visibility = ElementVisibility.Collapsed
            Else
                vatElement.Visibility = ElementVisibility.Visible
            End If

            ' The script line is shown only when mGeneral reports that the items do not all share
            ' one script.
            If mGeneral.IsGaldarixAllScriptsTheSame Then
                scriptElement.Visibility = ElementVisibility.Collapsed
            Else
                scriptElement.Visibility = ElementVisibility.Visible
            End If

            ' Row one collapses only when both of its lines are hidden, i.e. scripts are all the
            ' same and delivery is zero.
            If mGeneral.IsGaldarixAllScriptsTheSame AndAlso myData.DeliveryCharges = 0 Then
                stackLayoutDesc1.Visibility = ElementVisibility.Collapsed
            Else
                stackLayoutDesc1.Visibility = ElementVisibility.Visible
            End If

            ' Row two collapses only when both making charges and VAT are zero.
            If myData.MakingCharges = 0 AndAlso myData.VAT = 0 Then
                stackLayoutDesc2.Visibility = ElementVisibility.Collapsed
            Else
                stackLayoutDesc2.Visibility = ElementVisibility.Visible
            End If


            'selected currency
            lastPrice = 0
            ' The Contains check registers frmGaldaRix with the currency at most once, even though
            ' rows are synchronised repeatedly.
            If symbolsDic.ContainsKey(myData.ScriptId) Then
                selectedCurrency = symbolsDic.Item(myData.ScriptId)
                If Not selectedCurrency.PopupForms.Contains(frmGaldaRix) Then selectedCurrency.PopupForms.Add(frmGaldaRix)
                MapPricesLabels(priceElement, selectedCurrency, "AskString")
            Else
                selectedCurrency = Nothing
                MapPricesLabels(priceElement, Nothing, "AskString")
            End If

        Catch ex As Exception

            'If something goes wrong, and it shouldn't then do nothing.
        End Try
    End Sub

    ''' <summary>
    ''' Clears old bindings first so a reused row stops following the previous currency, and blanks
    ''' the text so no stale price shows; with no currency the label stays empty.
    ''' </summary>
    Private Sub MapPricesLabels(lbl As LightVisualElement, currency As Currency, propName As String)
        lbl.DataBindings.Clear()
        lbl.Text = String.Empty
        If currency Is Nothing Then
            lbl.Text = String.Empty
            Exit Sub
        End If

        ' Binds the label's Text to the named property of the currency, so later changes to that
        ' property reach the label and raise TextChanged.
        lbl.DataBindings.Add("Text", currency, propName)
    End Sub

    ''' <summary>
    ''' Opens only when a picture is loaded; the form navigates to ImageUrl and is sized to the
    ''' image plus a 50 pixel margin when it is larger than that in both directions.
    ''' </summary>
    Private Sub OpenImageInBrowser()

        'check if we can open
        If myData IsNot Nothing AndAlso imageElement IsNot Nothing AndAlso imageElement.Image IsNot Nothing Then

            Dim frmSource As New frmNewsBrowser
            frmSource.Text = myData.Name
            frmSource.WebBrowserNews.Navigate(myData.ImageUrl)
            frmSource.WebBrowserNews.IsWebBrowserContextMenuEnabled = False
            frmSource.TopMost = True

            ' Example: a default form of 800x600 with a 400x300 image becomes 450x350; a 900x300
            ' image fails the width test and the form opens maximized.
            If frmSource.Width > myData?.realImageSize.Width + 50 AndAlso frmSource.Height > myData?.realImageSize.Height + 50 Then
                frmSource.Size = New Size(myData.realImageSize.Width + 50, myData.realImageSize.Height + 50)
                frmSource.WindowState = FormWindowState.Normal
            Else
                frmSource.WindowState = FormWindowState.Maximized
            End If

            frmSource.Show()

        End If


    End Sub

    ''' <summary>
    ''' The binding writes the raw ask; the handler multiplies it by the weight, runs it through
    ''' FormatPriceDigits and writes it back, which raises TextChanged again.
    ''' </summary>
    Private Sub priceElement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles priceElement.TextChanged
        'Check if we have price change
        If selectedCurrency IsNot Nothing AndAlso priceElement.Tag IsNot Nothing AndAlso IsNumeric(priceElement.Text) AndAlso CDec(priceElement.Text) <> lastPrice Then
            ' Example: ask "1950.50" with weight 2 gives 3901.00 before FormatPriceDigits; that
            ' result is stored so the next call recognises it.
            lastPrice = selectedCurrency.FormatPriceDigits(CDec(priceElement.Text) * CDec(priceElement.Tag))
            priceElement.Text = lastPrice
        End If
    End Sub

    ''' <summary>
    ''' Clicks reach here because the picture is the one element that handles its own mouse input.
    ''' </summary>
    Private Sub imageElement_Click(sender As Object, e As EventArgs) Handles imageElement.Click
        OpenImageInBrowser()
    End Sub

    ''' <summary>
    ''' The picture may download after synchronisation; this fills it in for the current item, since
    ''' myData is rebound on each sync.
    ''' </summary>
    Private Sub myData_ImageDownloaded() Handles myData.ImageDownloaded
        If myData IsNot Nothing Then
            imageElement.Image = myData.imageElement
        End If
    End Sub

    ''' <summary>
    ''' Returning the base type makes themes apply their SimpleListViewVisualItem styling to this
    ''' subclass.
    ''' </summary>
    Protected Overrides ReadOnly Property ThemeEffectiveType() As Type
        Get
            Return GetType(SimpleListViewVisualItem)
        End Get
    End Property
End Class
