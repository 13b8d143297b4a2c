' Maps keyboard shortcuts to actions in the main window and its forms by implementing the Telerik
' shortcut provider interface. The shortcut collection is bound to this instance.
' OnShortcutsChanged registers the provider with the global RadShortcutManager once the collection
' holds any shortcut, and unregisters it when the collection becomes empty, using the registered
' flag to track which state it is in. When a shortcut fires, OnShortcut compares the upper-cased
' display text with fixed key names and then opens forms, shows panels or clicks toolbar buttons.
' Most actions apply only in the PriroVel view type, and no shortcut acts without a tokenID or
' while the system is locked.
Imports Telerik.WinControls
Imports Telerik.WinControls.Export
Imports System.ComponentModel
Imports Telerik.WinControls.UI

''' <summary>
''' Holds no state except its shortcut collection and registration flag. Every action goes through
''' module-level forms, settings and the selected user.
''' </summary>
Public Class SystemShortcuts
    Implements Telerik.WinControls.IShortcutProvider

#Region "Private Fields"
    ''' <summary>
    ''' Passing Me as the owner ties the collection to this provider.
    ''' </summary>
    Private _shortcuts As RadShortcutCollection = New Telerik.WinControls.RadShortcutCollection(Me)
    ''' <summary>
    ''' Records whether this instance is currently added to RadShortcutManager, so that add and
    ''' remove each run only once per change between empty and non-empty.
    ''' </summary>
    Private registered As Boolean
#End Region


#Region "Constructors"


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Every partial (not yet complete) shortcut is marked handled, without checking which keys
    ''' were pressed.
    ''' </summary>
    Public Sub OnPartialShortcut(ByVal e As PartialShortcutEventArgs) Implements Telerik.WinControls.IShortcutProvider.OnPartialShortcut
        e.Handled = True
    End Sub

    Public Sub OnShortcut(ByVal e As Telerik.WinControls.ShortcutEventArgs) Implements Telerik.WinControls.IShortcutProvider.OnShortcut
        ' Any exception ends the handler and its message is shown, so a failing shortcut is
        ' reported.
        Try
            ' While tokenID is empty every shortcut is ignored, including those that do not depend
            ' on the settings.
            If tokenID = "" Then Exit Sub

            ' This check comes before any key comparison, so a locked system ignores every
            ' shortcut.
            If systemIsLocked Then Exit Sub

            ' Keys are matched by the shortcut's upper-cased display text, so each literal must
            ' match that text exactly. A key whose text matches no branch does nothing.
            If e.Shortcut.GetDisplayText.ToUpper = "ALT+L" Then
                frmMDI.btnElementLand.PerformClick()
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "CTRL+L" Then
                frmMDI.btnElementTakeOff.PerformClick()
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "CTRL+O" Then
                frmOptions.ShowForm(frmMDI)
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "CTRL+R" Then
                frmMDI.ResetInterface()
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F1" Or e.Shortcut.GetDisplayText.ToUpper = "ADD" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then
                    ShowPriroVelTradingForm(NewPosition_Enum.Buy, 0, 0) '01/10/2018
                ElseIf e.Shortcut.GetDisplayText.ToUpper = "F1" And systemSettings IsNot Nothing Then
                    StartProcess(systemSettings.HelpDesk)
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F4" Then
                ' Panel shortcuts follow one pattern: show the panel, focus it and tick its
                ' toolbar button so the button matches the visible panel. Unlike F3, F5, F7, F8
                ' and ALT+F6, this branch leaves the panel's dock state unchanged.
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.marketWatchHost IsNot Nothing Then
                        frmMDI.marketWatchHost.Show()
                        frmMDI.marketWatchHost.Select()
                        frmMDI.btnElementMarketWatchShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F8" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.tradeHost IsNot Nothing Then
                        ' Setting Floating before Show makes the panel appear as a floating
                        ' window, whatever its previous docked position.
                        frmMDI.tradeHost.DockState = Docking.DockState.Floating
                        frmMDI.tradeHost.Show()
                        frmMDI.tradeHost.Select()
                        frmMDI.btnElementTradeShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "ALT+F6" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.netTradeHost IsNot Nothing Then
                        frmMDI.netTradeHost.DockState = Docking.DockState.Floating
                        frmMDI.netTradeHost.Show()
                        frmMDI.netTradeHost.Select()
                        frmMDI.btnElementNetTradeShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "SHIFT+F2" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    ' Edits the order on the current row of the orders grid. The row's OrderId
                    ' cell is the key into the selected user's order dictionary. A missing row, a
                    ' Nothing key or an unknown key does nothing.
                    If vSelectedUser IsNot Nothing AndAlso vSelectedUser.OrdersDic IsNot Nothing Then
                        Dim key As String
                        Dim ord As Order = Nothing
                        If frmOrders.dgrdOrders.CurrentRow Is Nothing Then Exit Sub    '26-04-2017
                        key = frmOrders.dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OrderId).Value
                        If key IsNot Nothing Then
                            If vSelectedUser.OrdersDic.ContainsKey(key) Then
                                ord = vSelectedUser.OrdersDic(key)
                                ' A key that is present with a Nothing value is reported to the
                                ' user instead of being ignored like a missing key.
                                If ord Is Nothing Then
                                    ShowGeneralMessage(My.Resources.GeneralStrings.OrderNotAvailable)
                                    Exit Sub
                                End If

                                ' SLTP orders open the exit form in update mode for the open
                                ' ticket on the same row. Limit and stop orders reopen the trading
                                ' form for their currency and order id. Any other order type is
                                ' ignored.
                                If ord.OrderType = OrderType_Enum.SLTP Then
                                    Dim OpenTicketNumber As String
                                    OpenTicketNumber = frmOrders.dgrdOrders.CurrentRow.Cells(frmOrdersColumns.OpenTicketId).Value
                                    frmExitOrder.ShowForm(OpenTicketNumber, lastSelectedUserName, New_Update_Enum._Update, key)
                                ElseIf ord.OrderType = OrderType_Enum.BuyLimit Or ord.OrderType = OrderType_Enum.BuyStop Or ord.OrderType = OrderType_Enum.SellLimit Or ord.OrderType = OrderType_Enum.SellStop Then
                                    ' The side comes from the order type: for example, a BuyStop
                                    ' order gives Buy and a SellLimit order gives Sell.
                                    ShowPriroVelTradingForm(IIf(ord.OrderType = OrderType_Enum.BuyLimit Or ord.OrderType = OrderType_Enum.BuyStop, NewPosition_Enum.Buy, NewPosition_Enum.Sell), ord.OrderCurrencyId, ord.OrderId)
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "SHIFT+F3" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    ' SHIFT+F3 and SHIFT+F1 both cancel the grid's current order. They differ only
                    ' in the Boolean passed to CancelCurrent: True here, False for SHIFT+F1.
                    frmOrders.CancelCurrent(True)
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F2" Or e.Shortcut.GetDisplayText.ToUpper = "SUBTRACT" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '10/10/2018
                    ShowPriroVelTradingForm(NewPosition_Enum.Sell, 0, 0)
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "CTRL+F6" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then
                    SaveShownCurrencies("") '2019.04.23
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F3" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.entryOrdersHost IsNot Nothing Then
                        ' Same floating-show-focus-tick pattern as F8, applied to the entry orders
                        ' panel.
                        frmMDI.entryOrdersHost.DockState = Docking.DockState.Floating
                        frmMDI.entryOrdersHost.Show()
                        frmMDI.entryOrdersHost.Select()
                        frmMDI.btnElementEntryOrdersShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F7" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.historyHost IsNot Nothing Then
                        frmMDI.historyHost.DockState = Docking.DockState.Floating
                        frmMDI.historyHost.Show()
                        frmMDI.historyHost.Select()
                        frmMDI.btnElementHistoryShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F5" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    If frmMDI.navigatorHost IsNot Nothing Then
                        frmMDI.navigatorHost.DockState = Docking.DockState.Floating
                        frmMDI.navigatorHost.Show()
                        frmMDI.navigatorHost.Select()
                        frmMDI.btnElementNavigatorShowHide.IsChecked = True
                    End If
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "SHIFT+F1" Then
                If systemSettings IsNot Nothing AndAlso systemSettings.PriroVelType = PriroVelEnum.PriroVel Then '04/10/2018
                    frmOrders.CancelCurrent(False)
                End If
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "F9" Then
                ' F9, INS and CTRL+M act in any view type, not only PriroVel.
                CreateMarketTradingInstance(New_Update_Enum._New, "", NewOrClose_Enum._New, 0)
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "INS" Then
                frmShowHideSymbols.ShowForm()
            ElseIf e.Shortcut.GetDisplayText.ToUpper = "CTRL+M" Then
                frmMDI.btnElementManualNewPos.PerformClick()
            End If

        Catch ex As Exception
            ShowGeneralMessage(ex.Message)

        End Try
    End Sub

    Public Sub OnShortcutsChanged() Implements IShortcutProvider.OnShortcutsChanged
        ' Registration follows the collection's count. The first shortcut registers this provider
        ' with the global manager, and removing the last one unregisters it. Repeated changes in
        ' the same state leave registration as it is.
        If Me._shortcuts.Count > 0 Then
            If Not Me.registered Then
                RadShortcutManager.Instance.AddShortcutProvider(Me)
                Me.registered = True
            End If
        Else
            If Me.registered Then
                RadShortcutManager.Instance.RemoveShortcutProvider(Me)
                Me.registered = False
            End If
        End If
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The property is read-only, but the returned collection is not: callers change shortcuts
    ''' through it instead of replacing it.
    ''' </summary>
    Public ReadOnly Property Shortcuts() As Telerik.WinControls.RadShortcutCollection Implements Telerik.WinControls.IShortcutProvider.Shortcuts
        Get
            Return Me._shortcuts
        End Get
    End Property

#End Region


End Class


#Region "Supporting classes"

#End Region
