' Shows the selected user's pending orders in a Telerik grid and turns user actions on it into
' cancel, update and go-to-market requests. Row values are read from grid cells by
' frmOrdersColumns index, while full Order objects are looked up in vSelectedUser.OrdersDic by the
' order id cell. SLTP orders are gathered into a DeleteExitOrderModel and entry orders into a
' DeleteEntryOrderModel, each gated by loggedDealerGenericPolicy before being sent. A shared
' DoRefreshVisibleOrders flag, raised by scrolling, resizing and a debounce timer, is consumed in
' the grid's Paint handler, which rebuilds visibleOrders from the rows on screen. The grid layout
' is loaded in the constructor and written back by SaveLayout.
Imports System.IO

Public Class frmOrders
  Inherits Telerik.WinControls.UI.RadForm

  ''' <summary>
  ''' Debounce timer for scrolling: it is restarted on each EndScroll and, after its interval,
  ''' raises one refresh of the visible orders.
  ''' </summary>
  Private WithEvents scrollTimer As New Timer

  ''' <summary>
  ''' Raised by scrolling, resizing and the scroll timer, and cleared only in dgrdOrders_Paint, so
  ''' several triggers between two paints lead to a single RefreshVisibleOrders call.
  ''' </summary>
  Public DoRefreshVisibleOrders As Boolean

  ''' <summary>
  ''' Holds the grid's vertical scroll bar element so its ValueChanged and Scroll events can be
  ''' handled; it is assigned in the constructor, and those handlers receive nothing until then.
  ''' </summary>
  Private WithEvents dgrdVScroll As Telerik.WinControls.UI.RadScrollBarElement

  'Timer Used to manage the fast typing without lost chars
  Dim typedChars As String = ""
  ''' <summary>
  ''' typedChars accumulates keys for the quick search in the KeyDown handler; each searchTimer tick
  ''' clears it, so a pause in typing starts a new search string.
  ''' </summary>
  Private WithEvents searchTimer As New Timer

  ''' <summary>
  ''' Order matters: LoadLayout and the scroll bar lookup both need dgrdOrders, which exists only
  ''' after InitializeComponent has run.
  ''' </summary>
  Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    LoadLayout()

    DisableSelectLastAddedRow(dgrdOrders)

    ' 200 ms is the quiet period after a scroll ends before the visible orders are refreshed.
    scrollTimer.Interval = 200

    'Initializing the dgrdVScroll object
    dgrdVScroll = dgrdOrders.TableElement.VScrollBar

  End Sub

  ''' <summary>
  ''' Replaces the grid's default menu with RadContextMenuOrders and decides which order actions to
  ''' show for the current row. A row counts as an order only if its OrderType cell is numeric;
  ''' otherwise all three actions are collapsed.
  ''' </summary>
  Private Sub dgrdOrders_ContextMenuOpening(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.ContextMenuOpeningEventArgs) Handles dgrdOrders.ContextMenuOpening

    e.ContextMenu = RadContextMenuOrders.DropDown

    If dgrdOrders.CurrentRow IsNot Nothing AndAlso IsNumeric(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderType).Value) Then

      ' All three actions start visible; the policy and Robo checks below then narrow this down.
      RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
      RadMenuItemCancelChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
      RadMenuItemGoToMarket.Visibility = Telerik.WinControls.ElementVisibility.Visible

      Dim ot As OrderType_Enum = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderType).Value

      ' When no policy object is loaded, no permission filtering happens and only the Robo rule
      ' below can hide items.
      If loggedDealerGenericPolicy IsNot Nothing Then

        ' Update visibility depends on the order kind: SLTP needs CanManagePosition, entry orders
        ' need CanUpdateDeleteEntryOrder, and other types keep the default.
        If ot = OrderType_Enum.SLTP Then
          If loggedDealerGenericPolicy.CanManagePosition Then
            RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
          Else
            RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
          End If
        ElseIf IsEntryOrder(ot) Then
          If loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
            RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Visible
          Else
            RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
          End If
        End If

        ' Cancel stays available if the dealer holds either permission, since a ticked selection
        ' may mix both kinds and CancelChecked checks each kind on its own.
        If Not loggedDealerGenericPolicy.CanManagePosition And Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then
          RadMenuItemCancelChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Else
          RadMenuItemCancelChecked.Visibility = Telerik.WinControls.ElementVisibility.Visible
        End If

      End If

      ' Robo orders can still be cancelled here but are never offered for update or go-to-market,
      ' whatever the permissions.
      If ot = OrderType_Enum.Robo Then
        RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        RadMenuItemGoToMarket.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
      End If

    Else

      RadMenuItemUpdateOrder.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
      RadMenuItemCancelChecked.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
      RadMenuItemGoToMarket.Visibility = Telerik.WinControls.ElementVisibility.Collapsed

    End If


  End Sub

  ''' <summary>
  ''' Any scroll-bar movement only raises the flag; the refresh itself waits for the next paint.
  ''' </summary>
  Private Sub dgrdVScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles dgrdVScroll.ValueChanged

    DoRefreshVisibleOrders = True

  End Sub

  ''' <summary>
  ''' Opens the editor for the current row's order: SLTP orders go to frmExitOrder with their open
  ''' ticket id, entry orders to CreateMarketTradingInstance in update mode. Permissions for this
  ''' path are applied when the menu opens, by hiding the item.
  ''' </summary>
  Private Sub RadMenuItemUpdateOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemUpdateOrder.Click

    Dim tmpOrder As Order = Nothing

    If dgrdOrders.CurrentRow IsNot Nothing Then

      ' The id cell is the key into OrdersDic; a missing id, or one not in the dictionary, makes
      ' the click do nothing.
      Dim oid As String = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value

      If oid IsNot Nothing Then

        If vSelectedUser.OrdersDic.ContainsKey(oid) Then

          tmpOrder = vSelectedUser.OrdersDic(oid)

          ' A key that maps to Nothing is reported to the user instead of being ignored silently.
          If tmpOrder Is Nothing Then ShowGeneralMessage(My.Resources.GeneralStrings.OrderNotAvailable) : Exit Sub

          If tmpOrder.OrderType = OrderType_Enum.SLTP Then

            Dim tkt As String = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OpenTicketId).Value

            frmExitOrder.ShowForm(tkt, lastSelectedUserName, New_Update_Enum._Update, oid)

          ElseIf IsEntryOrder(tmpOrder.OrderType) Then

            CreateMarketTradingInstance(New_Update_Enum._Update, oid, NewOrClose_Enum._New, 0)

          End If

        End If

      End If

    End If


  End Sub

  Private Sub RadMenuItemCancelChecked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemCancelChecked.Click

    CancelChecked()

  End Sub

  ''' <summary>
  ''' Cancels every row whose IsSelected box is ticked, or the current row if none is ticked, after
  ''' one Yes/No confirmation. Ids are split by type, SLTP into exit-order deletion and entry types
  ''' into entry-order deletion; other types are skipped.
  ''' </summary>
  Public Sub CancelChecked()

    ' Both a current row and a current column are required, since the fallback below reads the
    ' current row's cells.
    If dgrdOrders.CurrentRow Is Nothing Or dgrdOrders.CurrentColumn Is Nothing Then Exit Sub

    Dim de As New DeleteExitOrderModel With {.ExitOrderIds = New List(Of Long)}

    Dim en As New DeleteEntryOrderModel With {.EntryOrderIds = New List(Of Long)}

    ' Any answer other than Yes ends the method before any row is read.
    If Message(My.Resources.GeneralStrings.DoYouWantToCancelChecked, My.Resources.GeneralStrings.CancelCheckedOrders,
               MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) <> Windows.Forms.DialogResult.Yes Then
      Exit Sub
    End If

    Dim lst As New List(Of Telerik.WinControls.UI.GridViewRowInfo)

    'First check if there are selected entries orders
    lst = dgrdOrders.Rows.Where(Function(T) T.Cells(frmOrdersColumns.IsSelected).Value = True).ToList

    ' Example: with three ticked rows, two SLTP and one entry order, de gets two ids and en gets
    ' one, and two separate requests follow.
    If lst.Count > 0 Then

      For Each row In lst

        If row.Cells(frmOrdersColumns.IsSelected).Value Then

          Dim ot As OrderType_Enum = row.Cells(frmOrdersColumns.OrderType).Value

          If ot = OrderType_Enum.SLTP Then
            de.ExitOrderIds.Add(row.Cells(frmOrdersColumns.OrderId).Value)
          ElseIf IsEntryOrder(ot) Then
            en.EntryOrderIds.Add(row.Cells(frmOrdersColumns.OrderId).Value)
          End If

        End If

      Next

    Else

      ' No ticked rows: fall back to the current row, which is cancelled only if it is an SLTP or
      ' entry order.
      Dim ot As OrderType_Enum = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderType).Value

      If ot = OrderType_Enum.SLTP Then
        de.ExitOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
      ElseIf IsEntryOrder(ot) Then
        en.EntryOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
      End If

    End If

    ' Exit deletions are sent first, and a missing policy object means no restriction. Lacking
    ' CanManagePosition only shows a message; the entry orders below are still handled.
    If de.ExitOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the exit orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then
        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManagePosition)
      Else
        RequestDeleteExitOrder(de, False, Nothing, Me)
        de.Dispose()
      End If
    End If

    ' Without CanUpdateDeleteEntryOrder a message is shown and the method ends; exit orders have
    ' already been dealt with above.
    If en.EntryOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the entry orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing Then
        If Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteEntry) : Exit Sub
      End If
      RequestDeleteEntryOrder(en, False, Nothing, Me)
      en.Dispose()
    End If


  End Sub

  ''' <summary>
  ''' Uses the same type split and permission checks as CancelChecked, but the caller picks the
  ''' scope: True collects every grid row, False only the current row. Declining the prompt leaves
  ''' both lists empty, so no request is sent.
  ''' </summary>
  Public Sub CancelCurrent(ByVal allOrders As Boolean)

    If dgrdOrders.CurrentRow Is Nothing Or dgrdOrders.CurrentColumn Is Nothing Then Exit Sub

    Dim de As New DeleteExitOrderModel With {.ExitOrderIds = New List(Of Long)}

    Dim en As New DeleteEntryOrderModel With {.EntryOrderIds = New List(Of Long)}

    If allOrders Then

      If Message(String.Format("{0}?", My.Resources.GeneralStrings.DoYouWantToCancelAllOrders), My.Resources.GeneralStrings.CancelOrders,
                 MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
        ' Walks dgrdOrders.Rows, so rows scrolled off screen are cancelled too; types other than
        ' SLTP and entry orders are skipped.
        For Each row In dgrdOrders.Rows

          Dim ot As OrderType_Enum = row.Cells(frmOrdersColumns.OrderType).Value

          If ot = OrderType_Enum.SLTP Then
            de.ExitOrderIds.Add(row.Cells(frmOrdersColumns.OrderId).Value)
          ElseIf IsEntryOrder(ot) Then
            en.EntryOrderIds.Add(row.Cells(frmOrdersColumns.OrderId).Value)
          End If

        Next
      End If

    Else

      If Message(My.Resources.GeneralStrings.DoYouWantToCancelOrder, My.Resources.GeneralStrings.CancelOrders,
                 MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
        Dim ot As OrderType_Enum = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderType).Value

        If ot = OrderType_Enum.SLTP Then
          de.ExitOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
        ElseIf IsEntryOrder(ot) Then
          en.EntryOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
        End If
      End If

    End If

    If de.ExitOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the exit orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then
        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManagePosition)
      Else
        RequestDeleteExitOrder(de, False, Nothing, Me)
        de.Dispose()
      End If
    End If

    If en.EntryOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the entry orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing Then
        If Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteEntry) : Exit Sub
      End If
      RequestDeleteEntryOrder(en, False, Nothing, Me)
      en.Dispose()
    End If

  End Sub

  ''' <summary>
  ''' Turns the current row's order into an immediate market action. An SLTP order is deleted
  ''' together with a market close of its open ticket; an entry order is deleted together with a new
  ''' market position in its direction. Ticked rows play no part here.
  ''' </summary>
  Public Sub GoToMarket()

    If dgrdOrders.CurrentRow Is Nothing Or dgrdOrders.CurrentColumn Is Nothing Then Exit Sub

    Dim de As New DeleteExitOrderModel With {.ExitOrderIds = New List(Of Long)}

    Dim en As New DeleteEntryOrderModel With {.EntryOrderIds = New List(Of Long)}

    Dim dr As Windows.Forms.DialogResult = Message(My.Resources.GeneralStrings.DoYouWantToGoToMarket, My.Resources.GeneralStrings.GoToMarket, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)

    ' The type is read whatever the answer; on No both lists stay empty and no request follows.
    Dim ot As OrderType_Enum = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderType).Value

    If dr = Windows.Forms.DialogResult.Yes Then

      If ot = OrderType_Enum.SLTP Then
        de.ExitOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
      ElseIf IsEntryOrder(ot) Then
        en.EntryOrderIds.Add(dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value)
      End If

    End If

    If de.ExitOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the exit orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then
        ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessionToManagePosition)
      Else

        ' The close reuses the order's amount and comment and targets the open ticket the order
        ' belongs to.
        Dim cm As New CloseMarketModel With {.MultiCloseMarket = New DisposableList(Of MultiCloseOpenPosition)}

        Dim m As New MultiCloseOpenPosition

        m.OpenTicketId = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OpenTicketId).Value
        m.CloseAmount = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.Amount).Value
        m.CloseComment = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.Comment).Value

        ' Client price and its timestamp are filled only when the selected user's open positions
        ' contain the ticket; otherwise they keep their defaults. The last argument is True for
        ' this close and False for the new position below.
        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OpenPositionsDic.ContainsKey(m.OpenTicketId) Then

          'GetClient_ExecutionPrice: creating a market close positon, if the User put a manual Price I should pass it
          m.ClientPrice = GetClientExecutionPrice(vSelectedUser.OpenPositionsDic(m.OpenTicketId).PosType, vSelectedUser.OpenPositionsDic(m.OpenTicketId).PosCurrencyId, True)
          m.LastPriceDateTime = GetClientExecutionPriceLastRefresh(vSelectedUser.OpenPositionsDic(m.OpenTicketId).PosCurrencyId)

        End If

        cm.MultiCloseMarket.Add(m)

        ' The exit deletion and the market close go out in one call, with True marking that cm is
        ' to be used.
        RequestDeleteExitOrder(de, True, cm, Me)
        de.Dispose()
        cm.Dispose()
        m = Nothing

      End If

    End If

    If en.EntryOrderIds.Count > 0 Then
      'Check if the userP has the permission to manage the entry orders before sending the request
      If loggedDealerGenericPolicy IsNot Nothing Then
        If Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then ShowGeneralMessage(My.Resources.GeneralStrings.NoPermessiontoDeleteEntry) : Exit Sub
      End If

      Dim nmm As New NewMarketModel With {.MultiNewMarketForm = New DisposableList(Of MultiNewOpenPosition)}

      Dim m As New MultiNewOpenPosition

      m.UserId = vSelectedUser.UserId
      m.PosCurrencyId = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.CurrencyId).Value
      m.PosAmount = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.Amount).Value
      m.PosComment = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.Comment).Value
      ' Direction follows the entry type: BuyLimit and BuyStop open a Buy, and every other entry
      ' type opens a Sell. For example a SellLimit order becomes a Sell market position with the
      ' same currency, amount and comment.
      m.PosType = IIf(ot = OrderType_Enum.BuyLimit Or ot = OrderType_Enum.BuyStop, NewPosition_Enum.Buy, NewPosition_Enum.Sell)

      m.ClientPrice = GetClientExecutionPrice(m.PosType, m.PosCurrencyId, False)
      m.LastPriceDateTime = GetClientExecutionPriceLastRefresh(m.PosCurrencyId)

      nmm.MultiNewMarketForm.Add(m)

      ' The entry deletion and the new market position go out in one call, with True marking that
      ' nmm is to be used.
      RequestDeleteEntryOrder(en, True, nmm, Me)
      en.Dispose()
      nmm.Dispose()

    End If

  End Sub

  ''' <summary>
  ''' Writes the grid's layout to cLayoutsURLS.OrdersLayout; every exception is swallowed, so
  ''' callers never see a failed write.
  ''' </summary>
  Public Sub SaveLayout()
    Try
      Dim layoutFilePath As String = cLayoutsURLS.OrdersLayout
      dgrdOrders.SaveLayout(layoutFilePath)
    Catch ex As Exception

    End Try


  End Sub


  ''' <summary>
  ''' Restores a saved layout only when the file exists; on any error the designer layout stays in
  ''' place.
  ''' </summary>
  Public Sub LoadLayout()

    Try
      Dim layoutFilePath As String = cLayoutsURLS.OrdersLayout
      If File.Exists(layoutFilePath) Then
        dgrdOrders.LoadLayout(layoutFilePath)
      End If
    Catch ex As Exception

    End Try

  End Sub

  Private Sub RadMenuItemFontSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemFontSettings.Click

    frmFontSettings.ShowForm(frmMDI, dgrdOrders, My.Resources.GeneralStrings.Orders)

  End Sub

  ''' <summary>
  ''' Rebuilds visibleOrders from VisualRows, the rows the grid is currently drawing, and calls
  ''' PushVisualOrders on each matching Order. It returns early when no user is selected or the list
  ''' has not been created.
  ''' </summary>
  Public Sub RefreshVisibleOrders()

    If vSelectedUser Is Nothing Or visibleOrders Is Nothing Then Exit Sub

    visibleOrders.Clear()

    For Each tmpRow In dgrdOrders.TableElement.VisualRows
      'Populating visibleOrders with the ids of all the records showed on the screen
      Dim oid As String = tmpRow.RowInfo.Cells(frmOrdersColumns.OrderId).Value

      ' Blank or missing ids and duplicates are skipped, so each on-screen order is pushed once
      ' per refresh at most.
      If oid IsNot Nothing AndAlso oid.Trim <> "" Then
        If Not visibleOrders.Contains(oid) Then
          visibleOrders.Add(oid)
          If vSelectedUser.OrdersDic.ContainsKey(oid) Then
            vSelectedUser.OrdersDic(oid).PushVisualOrders()
          End If
        End If
      End If

    Next

  End Sub

  ''' <summary>
  ''' A resize can change which rows are drawn, so the visible set is refreshed on the next paint.
  ''' </summary>
  Private Sub frmOrders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    DoRefreshVisibleOrders = True

  End Sub

  ''' <summary>
  ''' The flag is cleared before refreshing, so many triggers collapse into one refresh per paint.
  ''' </summary>
  Private Sub dgrdOrders_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgrdOrders.Paint

    If DoRefreshVisibleOrders Then

      DoRefreshVisibleOrders = False
      RefreshVisibleOrders()

    End If

  End Sub

  ''' <summary>
  ''' Colours only the CurrentPrice cell, by price direction, when EnablePnlPricesColoring is on and
  ''' the system is not finalizing. The grid reuses cell elements while scrolling, so every other
  ''' path resets the local fill and colour values; otherwise a reused element would keep the colour
  ''' of the cell it showed before.
  ''' </summary>
  Private Sub dgrdOrders_CellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles dgrdOrders.CellFormatting

    If Not finalizingSystem AndAlso systemSettings.EnablePnlPricesColoring Then

      If e.Row IsNot Nothing AndAlso e.RowIndex > -1 AndAlso e.ColumnIndex = dgrdOrders.Columns(frmOrdersColumns.CurrentPrice).Index Then

        Dim oid = dgrdOrders.Rows(e.RowIndex).Cells(frmOrdersColumns.OrderId).Value

        Dim tmpOrder As Order = Nothing

        If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OrdersDic.ContainsKey(oid) Then
          tmpOrder = vSelectedUser.OrdersDic(oid)
        End If

        If tmpOrder IsNot Nothing Then

          If e.ColumnIndex = dgrdOrders.Columns(frmOrdersColumns.CurrentPrice).Index Then

            ' A last price of zero or less means there is nothing to compare with, so the cell is
            ' reset instead of coloured.
            If tmpOrder.OrderLastCurrentPrice > 0 Then

              e.CellElement.DrawFill = True

              e.CellElement.GradientStyle = Telerik.WinControls.GradientStyles.Solid

              ' A rising price is blue and anything else, including an unchanged price, is red;
              ' IsBackgroundColoring picks background or text colour. Example: current 1.2050 over
              ' last 1.2040 gives blue, and 1.2040 over 1.2040 gives red.
              If tmpOrder.OrderCurrentPrice > tmpOrder.OrderLastCurrentPrice Then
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

              e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)
              e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
              e.CellElement.ResetValue(Telerik.WinControls.VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
              e.CellElement.ResetValue(Telerik.WinControls.VisualElement.ForeColorProperty, Telerik.WinControls.ValueResetFlags.Local)

            End If

          Else

            e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.CellElement.ResetValue(Telerik.WinControls.VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.CellElement.ResetValue(Telerik.WinControls.VisualElement.ForeColorProperty, Telerik.WinControls.ValueResetFlags.Local)

          End If

          tmpOrder = Nothing
          ' Returning here means the resets below run only when no Order was found for the row.
          Exit Sub

        End If

        e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.VisualElement.ForeColorProperty, Telerik.WinControls.ValueResetFlags.Local)

      Else

        e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.UI.LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
        e.CellElement.ResetValue(Telerik.WinControls.VisualElement.ForeColorProperty, Telerik.WinControls.ValueResetFlags.Local)

      End If

    End If

  End Sub

  Private Sub RadMenuItemColumnChooser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemColumnChooser.Click

    Me.ShowColumnChooser()

  End Sub

  Private Sub ShowColumnChooser()

    dgrdOrders.ColumnChooser.StartPosition = FormStartPosition.CenterScreen

    dgrdOrders.ColumnChooser.Text = My.Resources.GeneralStrings.ColumnChooser & " - " & My.Resources.GeneralStrings.Orders

    ' Shown only when not already visible, so repeated clicks do not open it again.
    If Not dgrdOrders.ColumnChooser.Visible Then dgrdOrders.ColumnChooser.Show(Me)

  End Sub

  Private Sub dgrdOrders_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdOrders.MouseClick

    If e.Button = Windows.Forms.MouseButtons.Right Then
      ' Opens the order menu at the click point, in grid coordinates.
      RadContextMenuOrders.Show(dgrdOrders, e.X, e.Y)
    End If

  End Sub

  ''' <summary>
  ''' Adds an underline to the bold Tahoma 8 text of lblCancelSelected while the mouse is over it
  ''' and removes it on leave.
  ''' </summary>
  Private Sub HoverCancelAll(isHover As Boolean)

    If isHover Then
      Dim fs As New FontStyle
      fs = FontStyle.Regular
      fs = fs Or FontStyle.Underline
      fs = fs Or FontStyle.Bold
      Dim fn As New Font("Tahoma", 8, fs)
      SetCancelSelectedFont(fn)
    Else
      Dim fs As New FontStyle
      fs = FontStyle.Regular
      fs = fs Or FontStyle.Bold
      Dim fn As New Font("Tahoma", 8, fs)
      SetCancelSelectedFont(fn)
    End If

  End Sub

  ''' <summary>
  ''' The font currently set on lblCancelSelected, kept so it can be disposed when it is replaced.
  ''' </summary>
  Private cancelSelectedFont As Font

  ''' <summary>
  ''' Each hover creates a new Font; the label takes the new one before the old one is disposed, so
  ''' the label never holds a disposed font and only one of these fonts stays alive.
  ''' </summary>
  Private Sub SetCancelSelectedFont(fn As Font)

    Dim oldFont As Font = cancelSelectedFont
    cancelSelectedFont = fn
    lblCancelSelected.Font = fn
    If oldFont IsNot Nothing Then oldFont.Dispose()

  End Sub

  Private Sub lblCancelSelected_MouseEnter(sender As Object, e As EventArgs) Handles lblCancelSelected.MouseEnter

    HoverCancelAll(True)

  End Sub

  Private Sub lblCancelSelected_MouseLeave(sender As Object, e As EventArgs) Handles lblCancelSelected.MouseLeave

    HoverCancelAll(False)

  End Sub

  Private Sub LblCancelSelected_Click(sender As Object, e As EventArgs) Handles lblCancelSelected.Click

    CancelChecked()

  End Sub

  ''' <summary>
  ''' Double-clicking a data row opens the same editors as Update Order, but checks permissions
  ''' itself: without CanManagePosition an SLTP order is not opened, and without
  ''' CanUpdateDeleteEntryOrder an entry order is not. Header rows have RowIndex -1 and are ignored.
  ''' </summary>
  Private Sub dgrdOrders_CellDoubleClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdOrders.CellDoubleClick

    If e.RowIndex > -1 Then

      Dim tmpOrder As Order = Nothing

      If dgrdOrders.CurrentRow IsNot Nothing Then

        Dim oid As String = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value

        If oid IsNot Nothing Then

          If vSelectedUser.OrdersDic.ContainsKey(oid) Then

            tmpOrder = vSelectedUser.OrdersDic(oid)

            If tmpOrder Is Nothing Then ShowGeneralMessage(My.Resources.GeneralStrings.OrderNotAvailable) : Exit Sub

            If tmpOrder.OrderType = OrderType_Enum.SLTP Then

              'Check if the userP has the permission to manage the Positions before opening the OID
              If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanManagePosition Then Exit Sub
              Dim tkt As String = dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OpenTicketId).Value
              frmExitOrder.ShowForm(tkt, lastSelectedUserName, New_Update_Enum._Update, oid)

            ElseIf IsEntryOrder(tmpOrder.OrderType) Then

              'Check if the userP has the permission to update or delete the Entry Order before opening the OID
              If loggedDealerGenericPolicy IsNot Nothing AndAlso Not loggedDealerGenericPolicy.CanUpdateDeleteEntryOrder Then Exit Sub
              CreateMarketTradingInstance(New_Update_Enum._Update, oid, NewOrClose_Enum._New, 0)

            End If

          End If

        End If

      End If

    End If

  End Sub

  ''' <summary>
  ''' Each export item calls ExportGridView in the same way, differing only in SpreadExportFormat.
  ''' </summary>
  Private Sub RadMenuItemExportXLSX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemExportXLSX.Click

    ExportGridView(dgrdOrders, Telerik.WinControls.Export.SpreadExportFormat.Xlsx, "")

  End Sub

  Private Sub RadMenuItemExportTXT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemExportTXT.Click

    ExportGridView(dgrdOrders, Telerik.WinControls.Export.SpreadExportFormat.Txt, "")

  End Sub

  Private Sub RadMenuItemExportPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemExportPDF.Click

    ExportGridView(dgrdOrders, Telerik.WinControls.Export.SpreadExportFormat.Pdf, "")

  End Sub

  Private Sub RadMenuItemExportCSV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadMenuItemExportCSV.Click

    ExportGridView(dgrdOrders, Telerik.WinControls.Export.SpreadExportFormat.Csv, "")

  End Sub


  ''' <summary>
  ''' Key handling runs in a fixed order: quick search on the Currency column, Space ticks the
  ''' IsSelected cell, columns are auto-sized, and the Auto Arrange check mark is then synced to
  ''' whether the mode is Fill.
  ''' </summary>
  Private Sub dgrdOrders_KeyDown(sender As Object, e As KeyEventArgs) Handles dgrdOrders.KeyDown

    'Calling Fast Search-
    SearchIntoGridViewWhenKeyDown(dgrdOrders, searchTimer, typedChars, sender, e, frmOrdersColumns.Currency)
    'Selecting The CheckBox Column Filed
    If e.KeyCode = Keys.Space Then
      FocusOnCheckBoxCell(dgrdOrders, frmOrdersColumns.IsSelected)
    End If
    'AutoSize Columns when arrow and shift keys have been used
    AutoSizeColumns(dgrdOrders, e)
    'AutoSize Columns CheckBox Menu Opening
    RadMenuItemAutoArrange.IsChecked = (dgrdOrders.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill)

  End Sub

  Private Sub searchTimer_Tick(sender As Object, e As EventArgs) Handles searchTimer.Tick

    ' Resetting the type chars variable and stopping the timer
    typedChars = String.Empty
    searchTimer.Stop()

  End Sub

  ''' <summary>
  ''' Only EndScroll restarts the timer; switching Enabled off and on resets the countdown, so a
  ''' burst of scrolls gives one tick 200 ms after the last.
  ''' </summary>
  Private Sub dgrdVScroll_Scroll(sender As Object, e As ScrollEventArgs) Handles dgrdVScroll.Scroll

    If e.Type = Windows.Forms.ScrollEventType.EndScroll Then
      scrollTimer.Enabled = False
      scrollTimer.Enabled = True
    End If

  End Sub

  ''' <summary>
  ''' Disabled first so it fires once per scroll burst; Refresh forces a repaint, and the Paint
  ''' handler is where the raised flag is acted on.
  ''' </summary>
  Private Sub scrollTimer_Tick(sender As Object, e As EventArgs) Handles scrollTimer.Tick

    scrollTimer.Enabled = False

    DoRefreshVisibleOrders = True

    dgrdOrders.Refresh()

  End Sub


  Private Sub RadMenuItemAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemAutoArrange.Click

    ' Called with Nothing for the key arguments; the check mark then reflects whether the
    ' resulting mode is Fill.
    AutoSizeColumns(dgrdOrders, Nothing)
    RadMenuItemAutoArrange.IsChecked = (dgrdOrders.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill)

  End Sub


  Private Sub RadMenuItemGoToMarket_Click(sender As Object, e As EventArgs) Handles RadMenuItemGoToMarket.Click

    GoToMarket()

  End Sub

End Class
