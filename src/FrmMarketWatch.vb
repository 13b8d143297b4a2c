' Runs the market-watch quote grid. Users add a symbol by typing its name into the new row, remove
' it from the context menu, reorder rows by dragging, sort by clicking the name or expiry header,
' and filter by text; Bid and Ask cells are coloured by price direction. Scrolling, resizing,
' filtering and showing or hiding a symbol all change which rows are on screen, and each of them
' only raises the shared DoRefreshMWVisibleRecords flag. The next grid Paint clears the flag and
' rebuilds visibleMWCurrencies from the rendered rows. Dragging and header sorting both save the
' shown order through SaveShownCurrencies.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.ComponentModel
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls.UI.Export
Public Class FrmMarketWatch
    ''' <summary>
    ''' Dirty flag shared by every event that changes which rows are rendered. dgrdSymbols_Paint
    ''' consumes it, so the visible-set rebuild runs at most once per paint, however many events
    ''' raised it.
    ''' </summary>
    Public DoRefreshMWVisibleRecords As Boolean
    ''' <summary>
    ''' Keystroke buffer for the incremental name search. searchTimer_Tick empties it, so a pause in
    ''' typing starts a fresh search.
    ''' </summary>
    Private typedChars As String = ""
    ''' <summary>
    ''' Bound in the constructor to the grid's vertical scroll bar so that its ValueChanged and
    ''' Scroll events can be handled here.
    ''' </summary>
    Private WithEvents dgrdVScroll As RadScrollBarElement
    ''' <summary>
    ''' Debounce timer for the end of a scroll. Each EndScroll restarts its 200 ms interval.
    ''' </summary>
    Private WithEvents scrollTimer As New Timer()

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        SetCompanyLogo()
        ' LoadLayout runs before PerformGrouping. When grouped quotes are off, any grouping
        ' restored from the saved layout is then cleared again.
        LoadLayout()
        DisableSelectLastAddedRow(dgrdSymbols)
        scrollTimer.Interval = 200
        dgrdSymbols.MasterTemplate.NewRowText = "..."
        PerformGrouping()
        ' Assigning the WithEvents field is what attaches dgrdVScroll_ValueChanged and
        ' dgrdVScroll_Scroll.
        dgrdVScroll = dgrdSymbols.TableElement.VScrollBar

        ' Ctrl+Delete fires the remove-from-market-watch menu item.
        RadMenuItemRemoveFromMarketWatch.Shortcuts.Add(New RadShortcut(System.Windows.Forms.Keys.Control, New Keys() {System.Windows.Forms.Keys.Delete}))

        Dim gridBehavior As BaseGridBehavior
        ' The default behaviour registered for data rows is replaced by CustomGridDataRowBehavior.
        gridBehavior = TryCast(Me.dgrdSymbols.GridBehavior, BaseGridBehavior)
        gridBehavior.UnregisterBehavior(GetType(GridViewDataRowInfo))
        gridBehavior.RegisterBehavior(GetType(GridViewDataRowInfo), New CustomGridDataRowBehavior())

        ' Row drag-and-drop is handled through the preview events of the grid's
        ' RadDragDropService, not through the control's own drag events.
        Dim dragDropServiceRow As RadDragDropService = Me.dgrdSymbols.GridViewElement.GetService(Of RadDragDropService)()
        AddHandler dragDropServiceRow.PreviewDragStart, AddressOf svc_PreviewDragStart
        AddHandler dragDropServiceRow.PreviewDragDrop, AddressOf svc_PreviewDragDrop
        AddHandler dragDropServiceRow.PreviewDragOver, AddressOf svc_PreviewDragOver
    End Sub
    ''' <summary>
    ''' Whichever cell the user starts editing, editing is moved to the currency-name cell of that
    ''' row, because only the typed name is used when the row is added (see
    ''' dgrdSymbols_UserAddedRow).
    ''' </summary>
    Private Sub dgrdSymbols_CellBeginEdit(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.GridViewCellCancelEventArgs) Handles dgrdSymbols.CellBeginEdit
        If e.Column Is Nothing Or e.Row Is Nothing Then
            Exit Sub
        End If

        If Not e.Column.Name = frmMarketWatchColumns.CurrencyName Then
            e.Row.Cells(frmMarketWatchColumns.CurrencyName).BeginEdit()
        End If
    End Sub
    ''' <summary>
    ''' Each key goes to the incremental name search and may toggle column auto-sizing. The Auto
    ''' Arrange check then mirrors whether the grid is now in Fill mode.
    ''' </summary>
    Private Sub dgrdSymbols_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdSymbols.KeyDown
        SearchIntoGridViewWhenKeyDown(dgrdSymbols, searchTimer, typedChars, sender, e, frmMarketWatchColumns.CurrencyName)
        AutoSizeColumns(dgrdSymbols, e)
        RadMenuItemAutoArrange.IsChecked = (dgrdSymbols.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub
    Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick
        typedChars = String.Empty
        searchTimer.Stop()
    End Sub
    ''' <summary>
    ''' The logo is loaded only if its file exists, while the broker's company name is set in every
    ''' case.
    ''' </summary>
    Sub SetCompanyLogo()
        If System.IO.File.Exists(loginLogoPath) Then
            Me.PictureBoxCompany.BackgroundImage = LoadLogoCopy(loginLogoPath)
        End If
        Me.radLabelCompanyName.Text = SelectedBroker.CompanyName
    End Sub

    ''' <summary>
    ''' Any drag is allowed to start; where it may land is decided in svc_PreviewDragOver.
    ''' </summary>
    Private Sub svc_PreviewDragStart(sender As Object, e As PreviewDragStartEventArgs)
        e.CanStart = True
        ' If you want to attach a drag preview image for your visual effect use
        ' the e.DragPreviewImage property to set an image object.
    End Sub
    ''' <summary>
    ''' Only data-row drags are judged here: they may drop on another data row, on the empty table
    ''' area or on a summary row. Other drag instances keep the service's default CanDrop.
    ''' </summary>
    Private Sub svc_PreviewDragOver(sender As Object, e As RadDragOverEventArgs)
        If TypeOf e.DragInstance Is GridDataRowElement Then
            e.CanDrop = TypeOf e.HitTarget Is GridDataRowElement OrElse TypeOf e.HitTarget Is GridTableElement OrElse TypeOf e.HitTarget Is GridSummaryRowElement
        End If
    End Sub

    Private Sub svc_PreviewDragDrop(sender As Object, e As RadDropEventArgs)
        Try
            Dim draggedElement As GridDataRowElement = TryCast(e.DragInstance, GridDataRowElement)
            If draggedElement Is Nothing OrElse draggedElement.ElementTree Is Nothing Then
                Return
            End If
            ' Marked handled as soon as a data row is being dragged, so the service's default drop
            ' processing does not run even when a check below returns early.
            e.Handled = True

            Dim targetElement As RadItem = TryCast(e.HitTarget, RadItem)
            If targetElement Is Nothing OrElse targetElement.ElementTree Is Nothing Then
                Return
            End If

            Dim gridView As RadGridView = TryCast(targetElement.ElementTree.Control, RadGridView)
            If gridView Is Nothing Then
                Return
            End If

            Dim dragGrid = TryCast(draggedElement.ElementTree.Control, RadGridView)

            ' Rows are only reordered within the grid they came from; a drop onto another grid
            ' does nothing.
            If gridView.Equals(dragGrid) Then
                e.Handled = True
                Dim targetRowIndex As Integer

                Dim targetRow = TryCast(targetElement, GridDataRowElement)
                If targetRow IsNot Nothing Then
                    targetRowIndex = GetTargetRowIndex(targetRow, e.DropLocation)
                Else
                    ' A drop on the table area or a summary row targets RowCount, which appends
                    ' the row at the end.
                    targetRowIndex = gridView.RowCount
                End If

                ' The row that moves is the grid's first selected row.
                Dim draggedRow As GridViewRowInfo = dragGrid.SelectedRows(0)

                MoveRows(dragGrid, draggedRow, targetRowIndex)
            End If
        Catch exp As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Picks the insertion index from where the pointer sits within the target row, comparing
    ''' dropLocation.Y directly with half the row height. Example: a row 24 high gives an offset of
    ''' 12; for the row at index 3, a drop at Y=15 returns 4 (insert below) and a drop at Y=8
    ''' returns 3 (insert above).
    ''' </summary>
    Private Function GetTargetRowIndex(row As GridDataRowElement, dropLocation As Point) As Integer
        Dim dragOverRowOffset As Integer = CInt(row.Size.Height / 2)
        ' Default index is the index of the row underneath the cursor - the new row will be shifted down
        Dim targetRowIndex As Integer = row.RowInfo.Index

        If dropLocation.Y > dragOverRowOffset Then
            ' If the cursor is below the center of the row - the new row will be moved below the row underneath the cursor
            targetRowIndex += 1
        End If
        Return targetRowIndex
    End Function

    ''' <summary>
    ''' Reorders the symbol in the grid's IList data source, then refreshes dependent state.
    ''' BeginUpdate suspends redraws, and updateEnded makes EndUpdate run exactly once: after the
    ''' move, or in Finally on an early Return or an exception.
    ''' </summary>
    Private Sub MoveRows(dragGrid As RadGridView, dragRow As GridViewRowInfo, index As Integer)
        Dim updateEnded As Boolean = False
        Try
            dragGrid.BeginUpdate()
            ' Summary rows have no data item to move. The Finally block still ends the update.
            If TypeOf dragRow Is GridViewSummaryRowInfo Then
                Return
            End If

            If dragGrid.DataSource IsNot Nothing AndAlso GetType(IList).IsAssignableFrom(dragGrid.DataSource.GetType()) Then
                Dim dataList = DirectCast(dragGrid.DataSource, IList)
                ' Removing the item first shifts every later item up by one, so a target below the
                ' source is lowered by one. Example: with A,B,C,D,E,F, dragging C (index 2) below
                ' E gives target 5, which becomes 4. Removing C leaves A,B,D,E,F, and inserting at
                ' 4 gives A,B,D,E,C,F.
                If dragRow.Index < index Then
                    index -= 1
                End If

                dataList.Remove(dragRow.DataBoundItem)
                dataList.Insert(index, dragRow.DataBoundItem)
                ' Persists the new order of shown symbols.
                SaveShownCurrencies("")

                ' Colour is re-applied for the moved symbol only when its CurrencyId is present in
                ' symbolsDic.
                If Not symbolsDic Is Nothing AndAlso symbolsDic.ContainsKey(CLng(dragRow.Cells(frmMarketWatchColumns.CurrencyId).Value)) Then
                    ApplySingleScriptColor(symbolsDic.Item(CLng(dragRow.Cells(frmMarketWatchColumns.CurrencyId).Value)), False)
                End If
                ' The floating and settled summary grids are rebound only for the screens the
                ' logged dealer's policy allows.
                If Not loggedDealerGenericPolicy Is Nothing Then
                    If (loggedDealerGenericPolicy.CanSeeFloatingScreen) Then
                        BindOpenedSummaryGridView()
                    End If

                    If (loggedDealerGenericPolicy.CanSeeSettledScreen) Then
                        BindClosedSummaryGridView()
                    End If
                End If

            Else
                ' This scenario remains unhandled!
                Throw New ApplicationException("Unhandled Scenario")
            End If

            ' The update is ended before the selection is set, so the selection applies to the
            ' rows as rebuilt after the move.
            dragGrid.EndUpdate(True)
            updateEnded = True

            dragRow.IsCurrent = True
            dragRow.IsSelected = True

            ' The row now at the insertion index becomes the current row.
            Dim newRow As GridViewRowInfo = dgrdSymbols.Rows.ElementAt(index)
            If newRow IsNot Nothing Then
                newRow.IsCurrent = True
            End If
        Catch exp As Exception
            ' Errors are logged with the method name and not shown to the user.
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & exp.Message, LogType_Enum._Error, exp)
        Finally
            If Not updateEnded Then
                dragGrid.EndUpdate(True)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The new row only carries a typed name, and it is deleted in every case. The name is matched
    ''' case-insensitively against symbols of type Currency that are Used. Each match already shown
    ''' produces a message, and each hidden match is shown, which adds it through the binding
    ''' source.
    ''' </summary>
    Private Sub dgrdSymbols_UserAddedRow(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.GridViewRowEventArgs) Handles dgrdSymbols.UserAddedRow
        If e.Row Is Nothing Or symbolsDic Is Nothing Then
            Exit Sub
        End If
        Dim tempDic As Dictionary(Of Long, Currency) = symbolsDic.Values.Where(Function(Currency) UCase(Currency.CurrencyName) = UCase(e.Row.Cells(frmMarketWatchColumns.CurrencyName).Value) And Currency.CurrencyTypeId = CurrencyType_Enum.Currency And Currency.Used).ToDictionary(Function(x) x.CurrencyId)
        e.Row.Delete()
        If tempDic.Count > 0 Then
            For Each record As Currency In tempDic.Values
                If (record.IsShown) Then
                    ShowGeneralMessage(GeneralStrings.ScriptAlreadyAdded)
                Else
                    ShowHideCurrencyOnMarketWatch(record, True)
                End If
            Next
        Else
            ShowGeneralMessage(GeneralStrings.ScriptIsNotAvailableOrOfTypeGroup)
        End If
    End Sub


    ''' <summary>
    ''' Replaces the grid's built-in context menu with the market-watch menu.
    ''' </summary>
    Private Sub dgrdSymbols_ContextMenuOpening(sender As Object, e As ContextMenuOpeningEventArgs) Handles dgrdSymbols.ContextMenuOpening
        e.ContextMenu = RadContextMenuMarketWatch.DropDown
    End Sub

    ''' <summary>
    ''' Removes the symbol by the current row's CurrencyId; ids not present in symbolsDic are
    ''' ignored.
    ''' </summary>
    Private Sub RadMenuItemRemoveFromMarketWatch_Click(sender As Object, e As EventArgs) Handles RadMenuItemRemoveFromMarketWatch.Click
        If Not dgrdSymbols.CurrentRow Is Nothing Then
            Dim currencyid As Long = CLng(dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value)
            If symbolsDic.ContainsKey(currencyid) Then
                ShowHideCurrencyOnMarketWatch(symbolsDic.Item(currencyid), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the symbol's IsShown flag and adds it to, or removes it from, the grid's binding source
    ''' to match, then flags the visible set for rebuild. A Nothing currency changes nothing.
    ''' </summary>
    Sub ShowHideCurrencyOnMarketWatch(Cur As Currency, isShow As Boolean)
        If Not Cur Is Nothing Then
            Cur.IsShown = isShow
            If Cur.IsShown Then
                AddMarketWatchCurrencyToBindingSource(Cur)
            Else
                DeleteMarketWatchCurrencyFromBindingSource(Cur)
            End If
            DoRefreshMWVisibleRecords = True
        End If
    End Sub

    Private Sub dgrdSymbols_CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles dgrdSymbols.CellFormatting
        CellFormatting(sender, e)
    End Sub
    ''' <summary>
    ''' Telerik reuses cell elements while scrolling, so every cell that gets no price colour has
    ''' its local fill, gradient, back and fore colour reset; otherwise one instrument's colour would
    ''' show up on another row.
    ''' </summary>
    Sub CellFormatting(sender As Object, e As Telerik.WinControls.UI.CellFormattingEventArgs)
        ' Formatting is skipped entirely once finalizingSystem is set.
        If finalizingSystem Then
            Exit Sub
        End If
        Dim _currency As Currency = Nothing

        ' Only Bid and Ask cells of data rows (RowIndex above -1) get price colouring. Every other
        ' cell has its local style reset in the final Else branch.
        If Not e.Row Is Nothing AndAlso e.RowIndex > -1 AndAlso ((e.ColumnIndex = dgrdSymbols.Columns(frmMarketWatchColumns.Bid).Index) Or (e.ColumnIndex = dgrdSymbols.Columns(frmMarketWatchColumns.Ask).Index)) Then
            Dim tmpCurrencyId As Object = dgrdSymbols.Rows(e.RowIndex).Cells(frmMarketWatchColumns.CurrencyId).Value
            If Not symbolsDic Is Nothing AndAlso symbolsDic.ContainsKey(CLng(tmpCurrencyId)) Then
                _currency = symbolsDic.Item(CLng(tmpCurrencyId))
            End If

            If Not _currency Is Nothing Then
                If e.ColumnIndex = dgrdSymbols.Columns(frmMarketWatchColumns.Bid).Index Then
                    ' A LastBid of zero means there is no previous bid to compare, so the cell is
                    ' reset instead of coloured. Otherwise a rise (LastBid 1.1000, Bid 1.1002)
                    ' colours the cell up and sets priceUp, while an unchanged or lower bid
                    ' colours it down and sets priceDown.
                    If _currency.LastBid > 0 Then
                        e.CellElement.DrawFill = True
                        e.CellElement.GradientStyle = GradientStyles.Solid

                        If _currency.Bid > _currency.LastBid Then
                            ' IsBackgroundColoring chooses between colouring the cell background
                            ' and colouring its text.
                            If systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Blue
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeBlue
                            End If
                            ' StatusImage is updated only from the Bid column; Ask changes colour
                            ' their cell but leave the image as it is.
                            _currency.StatusImage = My.Resources.priceUp
                        Else
                            If systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Red
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeRed
                            End If
                            _currency.StatusImage = My.Resources.priceDown
                        End If
                    Else
                        e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                    End If
                ElseIf e.ColumnIndex = dgrdSymbols.Columns(frmMarketWatchColumns.Ask).Index Then
                    ' Same rule as Bid, using LastAsk and Ask; an equal price also counts as down.
                    If _currency.LastAsk > 0 Then
                        e.CellElement.DrawFill = True
                        e.CellElement.GradientStyle = GradientStyles.Solid
                        If _currency.Ask > _currency.LastAsk Then
                            If systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Blue
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeBlue
                            End If
                        Else
                            If systemSettings.IsBackgroundColoring Then
                                e.CellElement.BackColor = SystemColors.Red
                            Else
                                e.CellElement.ForeColor = SystemColors.OppositeRed
                            End If
                        End If
                    Else
                        e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                        e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                    End If
                Else
                    e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
                    e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
                End If

                _currency = Nothing

                Exit Sub
            End If
        Else
            e.CellElement.ResetValue(LightVisualElement.DrawFillProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(LightVisualElement.GradientStyleProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(VisualElement.BackColorProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(VisualElement.ForeColorProperty, ValueResetFlags.Local)
        End If
    End Sub


    ''' <summary>
    ''' Double-clicking any data row, but not a header, opens a trading window with the same
    ''' arguments as the New Position menu item.
    ''' </summary>
    Private Sub dgrdSymbols_CellDoubleClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdSymbols.CellDoubleClick
        If (e.RowIndex > -1) Then
            CreateMarketTradingInstance(New_Update_Enum._New, "", NewOrClose_Enum._New, 0)
        End If
    End Sub

    Private Sub RadMenuItemShowHideCurrencies_Click(sender As Object, e As EventArgs) Handles RadMenuItemShowHideCurrencies.Click
        frmShowHideSymbols.ShowForm()
    End Sub


    ''' <summary>
    ''' Flips the grouped-quotes setting, then syncs the menu check and the grid's grouping to it.
    ''' </summary>
    Private Sub RadMenuItemGroupedQuotes_Click(sender As Object, e As EventArgs) Handles RadMenuItemGroupedQuotes.Click
        systemSettings.IsGroupedQuotes = Not systemSettings.IsGroupedQuotes
        PerformGrouping()
    End Sub

    ''' <summary>
    ''' Grouping is only cleared when the setting is off. Turning it on just checks the menu item
    ''' and adds no grouping here.
    ''' </summary>
    Sub PerformGrouping()
        RadMenuItemGroupedQuotes.IsChecked = systemSettings.IsGroupedQuotes
        If Not systemSettings.IsGroupedQuotes Then
            ClearGroupDescriptor(dgrdSymbols)
        End If
    End Sub

    ''' <summary>
    ''' Any change of scroll position requests a rebuild of the visible set.
    ''' </summary>
    Private Sub dgrdVScroll_ValueChanged(sender As Object, e As EventArgs) Handles dgrdVScroll.ValueChanged
        DoRefreshMWVisibleRecords = True
    End Sub

    ''' <summary>
    ''' The tooltip shows the symbol's Description. IsNumeric skips rows whose id cell holds no
    ''' number.
    ''' </summary>
    Private Sub dgrdSymbols_CellMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrdSymbols.CellMouseMove
        Dim cellElement As GridCellElement = CType(sender, GridCellElement)
        If Not symbolsDic Is Nothing AndAlso Not cellElement Is Nothing AndAlso IsNumeric(cellElement.RowInfo.Cells(frmMarketWatchColumns.CurrencyId).Value) _
            AndAlso symbolsDic.ContainsKey(CLng(cellElement.RowInfo.Cells(frmMarketWatchColumns.CurrencyId).Value)) Then
            cellElement.ToolTipText = symbolsDic.Item(CLng(cellElement.RowInfo.Cells(frmMarketWatchColumns.CurrencyId).Value)).Description
        End If
    End Sub


    ''' <summary>
    ''' A right-click shows the market-watch menu at the pointer position, in grid coordinates.
    ''' </summary>
    Private Sub dgrdSymbols_MouseClick(sender As Object, e As MouseEventArgs) Handles dgrdSymbols.MouseClick
        If e.Button = MouseButtons.Right Then
            RadContextMenuMarketWatch.Show(dgrdSymbols, e.X, e.Y)
        End If
    End Sub


    ''' <summary>
    ''' A resize changes how many rows are rendered.
    ''' </summary>
    Private Sub FrmMarketWatch_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DoRefreshMWVisibleRecords = True
    End Sub

    ''' <summary>
    ''' Rebuilds visibleMWCurrencies from the grid's rendered rows, in on-screen order and without
    ''' duplicates, and calls PushVisualCurrencies on each symbol found in symbolsDic. Val turns an
    ''' empty or non-numeric id into 0, which the currencyID &gt; 0 test skips. Nothing happens
    ''' while visibleMWCurrencies is Nothing.
    ''' </summary>
    Sub RefreshMWVisibleRecords()
        Dim currencyID As Long
        If Not visibleMWCurrencies Is Nothing Then
            visibleMWCurrencies.Clear()
            For Each Row As GridRowElement In dgrdSymbols.TableElement.VisualRows
                currencyID = CLng(Val(Row.RowInfo.Cells(frmMarketWatchColumns.CurrencyId).Value))
                If currencyID > 0 AndAlso Not visibleMWCurrencies.Contains(currencyID) Then
                    visibleMWCurrencies.Add(currencyID)
                    If symbolsDic.ContainsKey(currencyID) Then
                        symbolsDic(currencyID).PushVisualCurrencies()
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared before the rebuild, so a flag raised during the rebuild stays set for
    ''' the next paint.
    ''' </summary>
    Private Sub dgrdSymbols_Paint(sender As Object, e As PaintEventArgs) Handles dgrdSymbols.Paint
        If DoRefreshMWVisibleRecords Then
            DoRefreshMWVisibleRecords = False
            RefreshMWVisibleRecords()
        End If
    End Sub

    Private Sub RadMenuItemColumnChooser_Click(sender As Object, e As EventArgs) Handles RadMenuItemColumnChooser.Click
        ShowColumnChooser()
    End Sub

    ''' <summary>
    ''' The chooser is shown only if it is not already visible; repeated clicks just set its title
    ''' and start position again.
    ''' </summary>
    Private Sub ShowColumnChooser()
        dgrdSymbols.ColumnChooser.StartPosition = FormStartPosition.CenterScreen
        dgrdSymbols.ColumnChooser.Text = GeneralStrings.ColumnChooser & " - " & GeneralStrings.Quotes
        If Not dgrdSymbols.ColumnChooser.Visible Then
            dgrdSymbols.ColumnChooser.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid layout to the market-watch layout path. Any exception is swallowed.
    ''' </summary>
    Sub SaveLayout()
        Try
            Dim layoutMWUrl As String = cLayoutsURLS.MWLayout
            dgrdSymbols.SaveLayout(layoutMWUrl)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved layout only when its file exists. Load exceptions are swallowed.
    ''' </summary>
    Sub LoadLayout()
        Try
            Dim layoutMWUrl As String = cLayoutsURLS.MWLayout
            If IO.File.Exists(layoutMWUrl) Then
                dgrdSymbols.LoadLayout(layoutMWUrl)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RadMenuItemFontSettings_Click(sender As Object, e As EventArgs) Handles RadMenuItemFontSettings.Click
        frmFontSettings.ShowForm(frmMDI, dgrdSymbols, GeneralStrings.Quotes)
    End Sub


    ''' <summary>
    ''' A UserId of 0 means no user is selected. The selected user must also be in usersDictionary,
    ''' otherwise a no-permission message is shown. currencyId stays 0 when no row is current.
    ''' </summary>
    Private Sub RadMenuItemManualNewPosition_Click(sender As Object, e As EventArgs) Handles RadMenuItemManualNewPosition.Click
        Dim currencyId As Long
        If vSelectedUser.UserId = 0 Then
            ShowGeneralMessage(GeneralStrings.SelectUserFirst)
        ElseIf usersDictionary.ContainsKey(vSelectedUser.UserId) Then
            If Not dgrdSymbols.CurrentRow Is Nothing Then
                currencyId = CLng(dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyId).Value)
            End If
            frmManualNewPosition.ShowForm(CStr(vSelectedUser.UserId), currencyId, lastSelectedUserName, New_Update_Enum._New, "")
        Else
            ShowGeneralMessage(GeneralStrings.NoPermessionOnThisUser)
        End If
    End Sub
    Private Sub RadMenuItemNewPosition_Click(sender As Object, e As EventArgs) Handles RadMenuItemNewPosition.Click
        CreateMarketTradingInstance(New_Update_Enum._New, "", NewOrClose_Enum._New, 0)
    End Sub

    ''' <summary>
    ''' Same as New Position, but passes _Entry to open a pending order.
    ''' </summary>
    Private Sub RadMenuItemNewPendingOrder_Click(sender As Object, e As EventArgs) Handles RadMenuItemNewPendingOrder.Click
        CreateMarketTradingInstance(New_Update_Enum._New, "", NewOrClose_Enum._Entry, 0)
    End Sub

    ''' <summary>
    ''' Each export item passes the whole grid and one format to ExportGridView, with an empty
    ''' string argument.
    ''' </summary>
    Private Sub RadMenuItemExportXLSX_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportXLSX.Click
        ExportGridView(dgrdSymbols, SpreadExportFormat.Xlsx, "")
    End Sub

    Private Sub RadMenuItemExportTXT_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportTXT.Click
        ExportGridView(dgrdSymbols, SpreadExportFormat.Txt, "")
    End Sub
    Private Sub RadMenuItemExportPDF_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportPDF.Click
        ExportGridView(dgrdSymbols, SpreadExportFormat.Pdf, "")
    End Sub

    Private Sub RadMenuItemExportCSV_Click(sender As Object, e As EventArgs) Handles RadMenuItemExportCSV.Click
        ExportGridView(dgrdSymbols, SpreadExportFormat.Csv, "")
    End Sub

    ''' <summary>
    ''' Opens a chart for the current row's symbol name, or with an empty name when no row is
    ''' current.
    ''' </summary>
    Private Sub RadMenuItemNewChartWindow_Click(sender As Object, e As EventArgs) Handles RadMenuItemNewChartWindow.Click
        Dim currency As String = ""
        If Not dgrdSymbols.CurrentRow Is Nothing Then
            currency = CStr(dgrdSymbols.CurrentRow.Cells(frmMarketWatchColumns.CurrencyName).Value)
        End If
        frmMDI.NewChartWindow(False, currency)
    End Sub

    ''' <summary>
    ''' Only EndScroll restarts the timer. Switching Enabled off and on restarts the 200 ms
    ''' countdown, so several scroll ends within that time lead to a single refresh.
    ''' </summary>
    Private Sub dgrdVScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles dgrdVScroll.Scroll
        If (e.Type = ScrollEventType.EndScroll) Then
            scrollTimer.Enabled = False
            scrollTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself on its first tick, raises the flag and forces a repaint
    ''' so that dgrdSymbols_Paint rebuilds the visible set.
    ''' </summary>
    Private Sub scrollTimer_Tick(sender As Object, e As EventArgs) Handles scrollTimer.Tick
        scrollTimer.Enabled = False
        DoRefreshMWVisibleRecords = True
        dgrdSymbols.Refresh()
    End Sub

    ''' <summary>
    ''' A header click on the name or expiry column rebinds the grid sorted by that property. The
    ''' direction flips relative to lastMwSortOrder: Descending becomes Ascending, and anything else
    ''' becomes Descending. The sorted order is then saved as the shown order.
    ''' </summary>
    Private Sub dgrdSymbols_CellClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdSymbols.CellClick
        If e.Row Is Nothing OrElse e.Column Is Nothing Then
            Return
        End If

        If e.Column.Name = frmMarketWatchColumns.CurrencyName AndAlso e.Row.GetType() Is GetType(GridViewTableHeaderRowInfo) Then
            BindMarketWatchGridView(True, Nothing, CType(IIf(lastMwSortOrder = SortOrder.Descending, SortOrder.Ascending, SortOrder.Descending), SortOrder), MWSortProperty.CurrencyName)
            SaveShownCurrencies("")
        ElseIf e.Column.Name = frmMarketWatchColumns.Expiry AndAlso e.Row.GetType() Is GetType(GridViewTableHeaderRowInfo) Then
            BindMarketWatchGridView(True, Nothing, CType(IIf(lastMwSortOrder = SortOrder.Descending, SortOrder.Ascending, SortOrder.Descending), SortOrder), MWSortProperty.ExpiryDate)
            SaveShownCurrencies("")
        End If

    End Sub

    ''' <summary>
    ''' Toggles auto-sizing through the shared helper, then mirrors whether the grid ended in Fill
    ''' mode.
    ''' </summary>
    Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click
        AutoSizeColumns(dgrdSymbols, Nothing)
        RadMenuItemAutoArrange.IsChecked = (dgrdSymbols.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill)
    End Sub


    ''' <summary>
    ''' Case-insensitive substring match on the symbol name; an empty filter shows every row. Hiding
    ''' rows changes what is rendered, so the flag is raised afterwards.
    ''' </summary>
    Sub FilterScripts()
        If txtFilter.Text = "" Then
            For Each Row In dgrdSymbols.Rows
                Row.IsVisible = True
            Next
        Else
            For Each Row In dgrdSymbols.Rows
                If Row.Cells(frmMarketWatchColumns.CurrencyName).Value.ToString.ToLower.Contains(txtFilter.Text.ToLower) Then
                    Row.IsVisible = True
                Else
                    Row.IsVisible = False
                End If
            Next
        End If
        DoRefreshMWVisibleRecords = True
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        FilterScripts()
    End Sub

    ''' <summary>
    ''' The images panel is visible only while the window is floating.
    ''' </summary>
    Friend Sub AdjustFrmMarketWatchWithDockState(ByVal dockState As Docking.DockState)
        Try
            If dockState = Docking.DockState.Floating Then
                ImagesPanel.Visible = True
            Else
                ImagesPanel.Visible = False
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub PictureBoxPoweredBy_Click(sender As Object, e As EventArgs) Handles PictureBoxPoweredBy.Click
        StartProcess("www.vendor.example")
    End Sub

    ''' <summary>
    ''' Toggles the host window: when docked it floats in a window covering the primary screen's
    ''' bounds, and in any other state it is docked again. Nothing happens when there is no host.
    ''' </summary>
    Private Sub RadMenuItemMinimizeMaximize_Click(sender As Object, e As EventArgs) Handles RadMenuItemMinimizeMaximize.Click
        If Not frmMDI.marketWatchHost Is Nothing Then
            If frmMDI.marketWatchHost.DockState = DockState.Docked Then
                frmMDI.DockManager.FloatWindow(frmMDI.marketWatchHost, New Rectangle(Screen.PrimaryScreen.Bounds.Location.X, Screen.PrimaryScreen.Bounds.Location.Y, Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height))
            Else
                frmMDI.marketWatchHost.DockState = DockState.Docked
            End If
        End If
    End Sub

End Class
