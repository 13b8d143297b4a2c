Imports Telerik.WinControls.UI

''' <summary>
''' Robo pending orders: a market order of a client under a robo dealer policy that sends market orders to the dealer
''' (the seeded client16, account 100016, under policy 16: handling mode Manual on EURUSD) waits in the Chatting panel, where
''' the dealer accepts it, at the price he quotes, or rejects it; one under Time Acceptance (GBPUSD) waits in the Pending Robo
''' Orders panel until it is filled.
''' </summary>
<Collection("server")>
Public Class RoboTests
    Implements IDisposable

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        If mGeneral.vSelectedUser?.UserId <> 16 Then
            Assert.True(WaitFor(Function() mGeneral.systemIsReady))
            ' What Enter in the navigator's search box does with account 100016.
            mGeneral.SelectUser(16, False, False, Forms.frmNavigator)
            Dim selected As Func(Of Boolean) = Function() mGeneral.vSelectedUser?.UserId = 16 AndAlso mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser
            ' As in TradingTests: a first selection after a fresh login that does not end is made again.
            If Not WaitFor(selected) Then mGeneral.SelectUser(16, False, False, Forms.frmNavigator)
            Assert.True(WaitFor(selected))
        End If
    End Sub

    ''' <summary>The Chatting panel hidden again from its button, so that the other tests find the layout as they left it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.frmMDI.btnElementChattingScreenShowHide.IsChecked = True
        Forms.frmMDI.btnElementChattingScreenShowHide.PerformClick()
        Forms.frmMDI.btnElementPendingRoboOrdersShowHide.IsChecked = True
        Forms.frmMDI.btnElementPendingRoboOrdersShowHide.PerformClick()
    End Sub

    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Return ServerFixture.WaitFor(condition, 30)
    End Function

    ''' <summary>Buys one lot of EURUSD from the market ticket; returns the Chatting panel's row of the order, made current as a click on it does.</summary>
    Private Shared Function BuyAndFindPending() As GridViewRowInfo
        ' The Chatting panel, shown from its button on the ribbon.
        Forms.frmMDI.btnElementChattingScreenShowHide.IsChecked = False
        Forms.frmMDI.btnElementChattingScreenShowHide.PerformClick()
        Dim grid = Forms.frmChattingScreen.dgrdItems
        Dim before = grid.Rows.Select(Function(r) CLng(r.Cells(frmPendingPositionsColumns.Id).Value)).ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 10)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.btnBuy.PerformClick()
        Dim pending As Func(Of GridViewRowInfo) = Function() grid.Rows.FirstOrDefault(Function(r) CLng(r.Cells(frmPendingPositionsColumns.UserId).Value) = 16 AndAlso
                                                                                     Not before.Contains(CLng(r.Cells(frmPendingPositionsColumns.Id).Value)))
        Assert.True(WaitFor(Function() pending() IsNot Nothing))
        ticket.Close()
        Dim row = pending()
        Assert.Equal(General.NewOrClose_Enum._New, row.Cells(frmPendingPositionsColumns.NewOrClose).Value)
        Assert.Equal("Manual (0/0)", row.Cells(frmPendingPositionsColumns.HandlingInfo).Value)
        grid.CurrentRow = row
        grid.CurrentColumn = grid.Columns(frmPendingPositionsColumns.RequestedPriceString)
        Return row
    End Function

    ''' <summary>Waits until the order has left the Chatting panel; it never stood in the Pending Robo Orders panel.</summary>
    Private Shared Sub AssertHandled(id As Long)
        Assert.True(WaitFor(Function() Not Forms.frmChattingScreen.dgrdItems.Rows.Any(Function(r) CLng(r.Cells(frmPendingPositionsColumns.Id).Value) = id)))
        Assert.DoesNotContain(Forms.frmPendingRoboOrders.dgrdItems.Rows, Function(r) CLng(r.Cells(frmPendingPositionsColumns.Id).Value) = id)
        Assert.True(WaitFor(Function() Forms.frmChattingScreen.btnAccept.Enabled))
    End Sub

    <Fact>
    Public Sub AClientOrderWaitsForTheDealerAndAcceptOpensTheDealAtTheQuotedPrice()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        Dim row = BuyAndFindPending()
        Assert.Empty(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before))
        ' The dealer types his price in the Requested Price cell, then clicks Accept.
        row.Cells(frmPendingPositionsColumns.RequestedPriceString).Value = 1.07777D
        Forms.frmChattingScreen.btnAccept.PerformClick()
        AssertHandled(CLng(row.Cells(frmPendingPositionsColumns.Id).Value))
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Dim position = mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Single())
        Assert.Equal(10L, position.PosCurrencyId)
        Assert.Equal(1.07777D, position.PosPrice)
        Assert.Contains(Forms.FrmTrade.dgrdOpenPositions.Rows, Function(r) CStr(r.Cells(frmTradeColumns.TicketID).Value) = position.PosId)
    End Sub

    <Fact>
    Public Sub ARequoteTypedAndEndedWithEnterIsAcceptedForItsOwnOrder()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        Dim first = CLng(BuyAndFindPending().Cells(frmPendingPositionsColumns.Id).Value), second = CLng(BuyAndFindPending().Cells(frmPendingPositionsColumns.Id).Value)
        ' A double-click on the first order's Requested Price cell, the requote typed, Enter, as the keys reach the grid.
        Dim view = CurrenciesMultiEditTests.ViewOf(Forms.frmChattingScreen.dgrdItems)
        Dim col = Function(name As String) CurrenciesMultiEditTests.ColumnOf(view, name)
        Dim cell = view.GetCellDisplayRectangle(col(frmPendingPositionsColumns.RequestedPriceString), Enumerable.Range(0, view.RowCount).First(Function(i) CLng(view(col(frmPendingPositionsColumns.Id), i).Value) = first), False)
        Assert.False(cell.IsEmpty)
        view.Focus()
        For Each clicks In {1, 2}
            Dim e As New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, clicks, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
            JobSteps.Raise(view, "OnMouseDown", e)
            JobSteps.Raise(view, "OnMouseUp", e)
        Next
        Assert.True(WaitFor(Function() view.EditingControl IsNot Nothing))
        view.EditingControl.Text = "1.07777"
        Dim enter = Windows.Forms.Message.Create(view.EditingControl.Handle, &H100, New IntPtr(Windows.Forms.Keys.Enter), IntPtr.Zero)
        view.EditingControl.PreProcessMessage(enter)
        Forms.frmChattingScreen.btnAccept.PerformClick()
        AssertHandled(first)
        Assert.True(WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
        Assert.Equal(1.07777D, mGeneral.vSelectedUser.OpenPositionsDic(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Single()).PosPrice)
        ' The other order still waits; rejected, it leaves.
        Forms.frmChattingScreen.dgrdItems.CurrentRow = Forms.frmChattingScreen.dgrdItems.Rows.Single(Function(r) CLng(r.Cells(frmPendingPositionsColumns.Id).Value) = second)
        Forms.frmChattingScreen.btnReject.PerformClick()
        AssertHandled(second)
    End Sub

    <Fact>
    Public Sub RejectDropsTheOrderAndOpensNoDeal()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        Dim row = BuyAndFindPending()
        Forms.frmChattingScreen.btnReject.PerformClick()
        AssertHandled(CLng(row.Cells(frmPendingPositionsColumns.Id).Value))
        Assert.False(ServerFixture.WaitFor(Function() mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any(), 3))
    End Sub

    <Fact>
    Public Sub ATimeAcceptanceOrderWaitsInThePendingRoboOrdersPanelThenIsFilled()
        ' GBPUSD under client16's policy: Time Acceptance, two seconds. The panel, shown from its button on the ribbon.
        Forms.frmMDI.btnElementPendingRoboOrdersShowHide.IsChecked = False
        Forms.frmMDI.btnElementPendingRoboOrdersShowHide.PerformClick()
        Dim before = mGeneral.vSelectedUser.OpenPositionsDic.Keys.ToList()
        mGeneral.CreateMarketTradingInstance(General.New_Update_Enum._New, "", Nothing, 11)
        Dim ticket = Windows.Forms.Application.OpenForms.OfType(Of frmMarketTrading)().Last()
        ticket.btnBuy.PerformClick()
        Dim grid = Forms.frmPendingRoboOrders.dgrdItems
        Dim row = Function() grid.Rows.FirstOrDefault(Function(r) CLng(r.Cells(frmPendingPositionsColumns.UserId).Value) = 16)
        Assert.True(WaitFor(Function() row() IsNot Nothing))
        ticket.Close()
        Assert.Equal("Time Acceptance (2/0)", row().Cells(frmPendingPositionsColumns.HandlingInfo).Value)
        Assert.Empty(mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before))
        Assert.True(WaitFor(Function() row() Is Nothing AndAlso mGeneral.vSelectedUser.OpenPositionsDic.Keys.Except(before).Any()))
    End Sub

End Class
