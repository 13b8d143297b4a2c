' Shows the selected user's net deals in a grid and drives actions on the row the user picks. The
' constructor restores a saved grid layout and pins the summary row. A context menu, shown by the
' grid's menu event or by right-click, opens font and column settings, exports the grid, and turns
' the current row into close, hedge or transfer requests. Close and hedge read their positions
' from `vSelectedUser`'s dictionaries, filtered by the row's currency and side. Key presses feed a
' grid search whose typed text is kept in `typedChars` and cleared when `searchTimer` ticks.
Imports Telerik.WinControls.UI

Public Class frmNetTrade
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Load Layout.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdNetDeals)

        ' Reads SummaryRows(0) after LoadLayout, so at least one summary row must exist by then or
        ' this line throws. Fixed bottom pinning keeps the totals visible while the rows scroll.
        dgrdNetDeals.MasterView.SummaryRows(0).PinPosition = PinnedRowPosition.Bottom
        dgrdNetDeals.MasterTemplate.BottomPinnedRowsMode = GridViewBottomPinnedRowsMode.Fixed
    End Sub


#Region " Save load layout "

    ''' <summary>
    ''' Any failure while writing the layout is swallowed, so saving never interrupts the caller.
    ''' </summary>
    Sub SaveLayout()
        Try
            Dim layoutURL As String = cLayoutsURLS.NTLayout
            dgrdNetDeals.SaveLayout(layoutURL)
        Catch ex As Exception
        End Try
    End Sub

    Sub LoadLayout()
        Try
            Dim layoutURL As String = cLayoutsURLS.NTLayout
            ' With no saved file the designer layout stays; a failing load is also swallowed and
            ' leaves the grid as it was.
            If IO.File.Exists(layoutURL) Then
                Me.dgrdNetDeals.LoadLayout(layoutURL)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " ContextMenu actions "

    Private Sub dgrdNetTrade_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdNetDeals.ContextMenuOpening
        ' Replaces the grid's built-in menu with the form's own menu, so both opening routes show
        ' the same items.
        e.ContextMenu = Me.RadContextMenuNetTrade.DropDown
    End Sub

#Region " Open Windows "
    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdNetDeals, My.Resources.GeneralStrings.NetDeals)
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub
    Private Sub ShowColumnChooser()
        dgrdNetDeals.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdNetDeals.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.NetDeals
        ' Title and position are reset on every call, but Show runs only when the chooser is
        ' hidden, so repeated clicks don't open it twice.
        If Not dgrdNetDeals.ColumnChooser.Visible Then dgrdNetDeals.ColumnChooser.Show(Me)
    End Sub

    Private Sub dgrdNetDeals_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdNetDeals.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RadContextMenuNetTrade.Show(dgrdNetDeals, e.X, e.Y)
        End If
    End Sub

#End Region

#Region " Export "
    ''' <summary>
    ''' The four export handlers differ only in the format passed to the shared export helper.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdNetDeals, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")
    End Sub
    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdNetDeals, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")
    End Sub
    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdNetDeals, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")
    End Sub
    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdNetDeals, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")
    End Sub
#End Region

    Private Sub RadMenuItemCloseAll_Click(sender As Object, e As EventArgs) Handles RadMenuItemCloseAll.Click
        Dim amountToClose As Decimal
        If dgrdNetDeals.CurrentRow IsNot Nothing Then
            frmAmountSelector.ShowForm(dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.CurrencyId).Value, dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.Amount).Value, amountToClose)

            ' amountToClose starts at zero, so if the selector leaves it unchanged, nothing is
            ' confirmed or sent.
            If amountToClose <> 0D Then
                If Message((My.Resources.GeneralStrings.DoYouWantToClose & String.Format(" {0} {1} {2} ", amountToClose, My.Resources.GeneralStrings.Lots, My.Resources.GeneralStrings._Of)) & dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.SymbolName).Value & " - " & dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.BuySell).Value.ToString & "?", My.Resources.GeneralStrings.ClosePositions, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Takes the user's open positions with the row's currency and side, sorted by
                    ' PosDate and keyed by PosId; a repeated PosId makes ToDictionary throw.
                    Dim netTradeOpenPositions = vSelectedUser.OpenPositionsDic.Values.Where(Function(position) position.PosCurrencyId = dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.CurrencyId).Value And position.PosType = dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.BuySell).Value).OrderBy(Function(x) x.PosDate).ToDictionary(Function(x) x.PosId)
                    Dim closeMarketModel As New CloseMarketModel With
                        {
                            .MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)
                        }
                    ' Spreads the requested amount across the positions in enumeration order.
                    ' Example: 5 lots over positions of 3 and 4 closes 3 in full, leaves 2, then
                    ' closes 2 of the 4 and stops. If the positions hold less than requested, each
                    ' is closed in full and the rest is dropped.
                    For Each position In netTradeOpenPositions.Values
                        Dim localClosingAmount As Decimal
                        If position.PosOpenAmount >= amountToClose Then
                            localClosingAmount = amountToClose
                            amountToClose = 0D
                        Else
                            localClosingAmount = position.PosOpenAmount
                            amountToClose = amountToClose - position.PosOpenAmount
                        End If
                        closeMarketModel.MultiCloseMarket.Add(New MultiCloseOpenPosition With
                                                                  {
                                                                      .OpenTicketId = position.PosId,
                                                                      .CloseAmount = localClosingAmount,
                                                                      .CloseComment = "",
                                                                      .ClientPrice = GetClientExecutionPrice(position.PosType, position.PosCurrencyId, True),
                                                                      .LastPriceDateTime = GetClientExecutionPriceLastRefresh(position.PosCurrencyId)
                                                                  })
                        If amountToClose = 0D Then Exit For
                    Next
                    ' Nothing is sent when no position matched. The model is disposed after the
                    ' request call either way.
                    If closeMarketModel.MultiCloseMarket.Count > 0 Then
                        RequestCreateMarketClosePosition(closeMarketModel, Nothing, Me, Nothing)
                    End If
                    closeMarketModel.Dispose()
                End If
            End If
        End If
    End Sub

    Private Sub RadMenuItemHedgeSelected_Click(sender As Object, e As EventArgs) Handles RadMenuItemHedgeSelected.Click
        Dim buySell As General.NewPosition_Enum
        If dgrdNetDeals.CurrentRow IsNot Nothing Then
            If Message(My.Resources.GeneralStrings.DoYouWantToHedge & " " & dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.SymbolName).Value & " ?", My.Resources.GeneralStrings.HedgePositions, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Keys the net entries for the row's currency as "currency_type", so two entries
                ' with the same type make ToDictionary throw.
                Dim netTradeOpenPositions = vSelectedUser.netTradeDic.Values.Where(Function(position) position.NetCurrencyId = dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.CurrencyId).Value).ToDictionary(Function(x) x.NetCurrencyId & "_" & x.NetType)
                Dim currencyId As Long = 0
                Dim totalHedgeAmount As Decimal = 0D
                ' Only the first entry with a nonzero NetNHAmount is used. Its absolute value
                ' becomes the hedge size, on the opposite side. Example: a Buy entry with
                ' NetNHAmount -2.5 gives a Sell of 2.5.
                For Each position In netTradeOpenPositions.Values
                    currencyId = position.NetCurrencyId
                    If position.NetNHAmount <> 0D Then
                        totalHedgeAmount = Math.Abs(position.NetNHAmount)
                        buySell = IIf(position.NetType = General.NewPosition_Enum.Buy, General.NewPosition_Enum.Sell, General.NewPosition_Enum.Buy)
                        Exit For
                    End If
                Next
                ' When every matching entry has a zero NetNHAmount, or none match, no order is
                ' built.
                If totalHedgeAmount <> 0D Then
                    Dim newMarketModel As New NewMarketModel With
                        {
                            .MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)
                        }
                    Dim newMarketForm As New MultiNewOpenPosition
                    newMarketForm.UserId = vSelectedUser.UserId
                    newMarketForm.PosCurrencyId = currencyId
                    newMarketForm.PosAmount = totalHedgeAmount
                    newMarketForm.PosComment = "Net Deals Hedge"
                    newMarketForm.PosType = buySell
                    ' Passes False to the price helper, where the close path passes True, so
                    ' opening and closing prices are asked for differently.
                    newMarketForm.ClientPrice = GetClientExecutionPrice(newMarketForm.PosType, newMarketForm.PosCurrencyId, False)
                    newMarketForm.LastPriceDateTime = GetClientExecutionPriceLastRefresh(newMarketForm.PosCurrencyId)
                    newMarketModel.MultiNewMarketForm.Add(newMarketForm) : newMarketForm = Nothing
                    If newMarketModel.MultiNewMarketForm.Count > 0 Then
                        RequestCreateNewMarketPosition(newMarketModel, Nothing, Me, Nothing, Nothing)
                    End If
                    newMarketModel.Dispose()
                End If
            End If
        End If
    End Sub

    Private Sub RadMenuItemTransferPosition_Click(sender As Object, e As EventArgs) Handles RadMenuItemTransferPosition.Click
        If dgrdNetDeals.CurrentRow IsNot Nothing Then
            ' Builds the same "currency_side" key format that the hedge handler uses for net
            ' entries.
            Dim key = String.Format("{0}_{1}", dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.CurrencyId).Value, dgrdNetDeals.CurrentRow.Cells(frmNetTradeColumns.BuySell).Value)
            ' The null-conditional passes Nothing as the user id when no user is selected instead
            ' of throwing.
            frmTransferMoney.ShowForm(vSelectedUser?.UserId, 0, key)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Holds the characters typed so far for the grid search; it is shared by KeyDown and the timer
    ''' tick.
    ''' </summary>
    Dim typedChars As String = ""
    Private WithEvents searchTimer As New Timer
    ''' <summary>
    ''' Each key press goes to the search helper with the timer and typed text, then to column
    ''' auto-sizing. The menu check mark is then synced to whether the grid is now in Fill mode.
    ''' </summary>
    Private Sub dgrdNetDeals_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdNetDeals.KeyDown
        SearchIntoGridViewWhenKeyDown(dgrdNetDeals, searchTimer, typedChars, sender, e, frmNetTradeColumns.SymbolName)
        AutoSizeColumns(dgrdNetDeals, e)
        RadMenuItemAutoArrange.IsChecked = dgrdNetDeals.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick
        ' Clearing the buffer and stopping the timer means the next key press starts a new search
        ' rather than extending the old one.
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub

    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        ' Passes Nothing as the key argument, so the helper runs without a key event, and the
        ' check mark is synced the same way as in KeyDown.
        AutoSizeColumns(dgrdNetDeals, Nothing)
        RadMenuItemAutoArrange.IsChecked = dgrdNetDeals.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill
    End Sub
End Class
