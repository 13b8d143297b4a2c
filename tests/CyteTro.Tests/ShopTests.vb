Imports System.Reflection
Imports System.Windows.Forms
Imports Telerik.WinControls.UI

''' <summary>
''' The eSouq: its manager as the root dealer runs it (branches and items) and the shop's checkout as a
''' client runs it (client1 logged in: cart, branch, payment), each started from its ribbon button.
''' </summary>
<Collection("server")>
Public Class ShopTests

    ''' <summary>
    ''' Every test reaches the application's default form instances through this one shared object
    ''' rather than creating forms of its own.
    ''' </summary>
    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts by making sure the seeded
    ''' root dealer is logged in; the "server" collection keeps these tests from running alongside
    ''' the other server tests.
    ''' </summary>
    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
    End Sub

    ''' <summary>
    ''' Shorthand for the shared polling wait, with its default timeout.
    ''' </summary>
    Private Shared Function Until(condition As Func(Of Boolean)) As Boolean
        Return AccountJobsTests.Until(condition)
    End Function

    ''' <summary>What the grid raises when the user clicks (or double-clicks) a row's cell.</summary>
    Friend Shared Sub ClickRow(grid As RadGridView, row As GridViewRowInfo, Optional eventName As String = "CellClick")
        ' The row and column 1 are made current first, as a real click would leave them, so
        ' handlers that read the grid's current row see the same cell as the event arguments.
        row.IsCurrent = True
        grid.CurrentColumn = grid.Columns(1)
        ' Reads the grid's non-public delegate field, named after the event plus "Event", and
        ' invokes it directly so every subscribed handler runs without a mouse; with no subscriber
        ' the field is Nothing and the call does nothing.
        Dim handler = DirectCast(GetType(RadGridView).GetField(eventName & "Event", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(grid), [Delegate])
        handler?.DynamicInvoke(grid, New GridViewCellEventArgs(row, grid.Columns(1), Nothing))
    End Sub

    ''' <summary>A double-click of the mouse on the list's line that shows the object.</summary>
    Private Shared Sub DoubleClickLine(list As RadListView, bound As Object)
        ' Matches the line whose data item is the very object given (reference equality, not
        ' value), and throws if the list shows no such line.
        Dim line = DirectCast(list, ListView).Items.Cast(Of ListViewItem).First(Function(i) DirectCast(i.Tag, ListViewDataItem).DataBoundItem Is bound)
        ' Calls the protected double-click handler with a left-button, two-click event 5 and 2
        ' pixels inside the line's bounds, so any hit test made from the mouse position lands on
        ' that line.
        GetType(RadListView).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 2, line.Bounds.X + 5, line.Bounds.Y + 2, 0)})
    End Sub

    ''' <summary>The shop's catalogue (lvwItems) or cart (lvwOrderItems), which its designer keeps private.</summary>
    Private Shared Function List(shop As frmGaldaRix, name As String) As RadListView
        ' The list is reached by its non-public property name, so a rename in the designer breaks
        ' this lookup at run time.
        Return DirectCast(GetType(frmGaldaRix).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(shop), RadListView)
    End Function

    ''' <summary>As AccountJobsTests.Answer, keeping the message box's title.</summary>
    Private Shared Function AnswerKeepingTitle(button As String) As Func(Of String)
        ' Stays Nothing until the box has been seen; the returned function lets the caller poll
        ' for it.
        Dim title As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' The last modal form from the Windows Forms namespace is taken
                                   ' as the message box just shown.
                                   Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms")
                                   If box Is Nothing Then Return
                                   ' The timer is disposed before clicking so the next tick cannot
                                   ' act on another box while this one closes.
                                   timer.Dispose()
                                   title = box.Text
                                   ' Mnemonic ampersands are stripped so "&No" matches "No".
                                   box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                               End Sub
        timer.Start()
        Return Function() title
    End Function

    <Fact>
    Public Sub ManagerAddsUpdatesAndDeletesABranchAndAnItem()
        ' The manager's lists come from the server after login, so all three readiness flags must
        ' hold before it opens.
        Assert.True(Until(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.GaldarixIsReady))
        Forms.frmMDI.btnElementeSouqManager.PerformClick()
        Dim manager = Forms.FrmGaldaRixManager
        Assert.True(manager.Visible)
        manager.GaldaRixPageView.SelectedPage = manager.BranchesPageViewPage
        ' Mod binds tighter than &, so ticks ending in 12345 give "Branch12345": a short name that
        ' differs between runs.
        Dim name = "Branch" & Date.Now.Ticks Mod 100000
        manager.txtBranchName.Text = name
        manager.txtAddress.Text = "3 Hill Lane"
        manager.btnAdd.PerformClick()
        Assert.True(Until(Function() manager.lblNote.Text = "Done successfully" AndAlso manager.dgrdBranches.Rows.Any(Function(r) CStr(r.Cells("Name").Value) = name)))
        ' The branch is read back from the shared dictionary to learn the id the server assigned.
        Dim branch = mGeneral.souqBranchesDic.Values.First(Function(b) b.Name = name)

        ' A row click loads the branch into the editors, which the address check confirms before
        ' editing.
        ClickRow(manager.dgrdBranches, manager.dgrdBranches.Rows.First(Function(r) CStr(r.Cells("Name").Value) = name))
        Assert.Equal("3 Hill Lane", manager.txtAddress.Text)
        manager.txtBranchName.Text = name & " B"
        ' The answer is armed before the click because the confirmation box is modal and the click
        ' returns only after it closes.
        AccountJobsTests.Answer("Yes")
        manager.btnUpdate.PerformClick()
        Assert.True(Until(Function() manager.dgrdBranches.Rows.Any(Function(r) CStr(r.Cells("Name").Value) = name & " B")))

        ' An item sold in the new branch.
        manager.GaldaRixPageView.SelectedPage = manager.ItemsPageViewPage
        manager.txtItemName.Text = "Item " & name
        manager.txtCode.Text = name
        manager.txtWeight.Value = 2D
        manager.txtDescription.Text = "Two units"
        manager.txtImageUrl.Text = "none"
        ' Checking only the new branch should leave that branch as the item's single available
        ' one, as asserted below.
        DirectCast(manager.DropDownListBranches.Items.First(Function(i) CLng(i.Value) = branch.Id), RadCheckedListDataItem).Checked = True
        manager.btnAdd.PerformClick()
        Assert.True(Until(Function() mGeneral.souqItemsDic.Values.Any(Function(i) i.Name = "Item " & name)))
        Dim item = mGeneral.souqItemsDic.Values.First(Function(i) i.Name = "Item " & name)
        Assert.Equal(branch.Id, item.ListAvailableBranches.Single())

        ' Selecting the item's row loads its code back and makes it the target of the following
        ' update and delete.
        ClickRow(manager.dgrdItems, manager.dgrdItems.Rows.First(Function(r) CStr(r.Cells("Name").Value) = "Item " & name))
        Assert.Equal(name, manager.txtCode.Text)
        manager.txtWeight.Value = 3D
        AccountJobsTests.Answer("Yes")
        manager.btnUpdate.PerformClick()
        Assert.True(Until(Function() mGeneral.souqItemsDic(item.Id).Weight = 3D))

        AccountJobsTests.Answer("Yes")
        ' Deletes the item still selected by the last row click.
        manager.btnDelete.PerformClick()
        Assert.True(Until(Function() Not manager.dgrdItems.Rows.Any(Function(r) CStr(r.Cells("Name").Value) = "Item " & name)))

        manager.GaldaRixPageView.SelectedPage = manager.BranchesPageViewPage
        ClickRow(manager.dgrdBranches, manager.dgrdBranches.Rows.First(Function(r) CStr(r.Cells("Name").Value) = name & " B"))
        AccountJobsTests.Answer("Yes")
        manager.btnDelete.PerformClick()
        ' Deletion is checked in both the shared dictionary and the grid.
        Assert.True(Until(Function() Not mGeneral.souqBranchesDic.ContainsKey(branch.Id)))
        Assert.DoesNotContain(manager.dgrdBranches.Rows, Function(r) CStr(r.Cells("Name").Value) = name & " B")
        manager.Close()
    End Sub

    <Fact>
    Public Sub ClientChecksOutAWaferToABranchOfItsChoice()
        ' Client1 is expected to log in as user 3; the Finally block logs root back in so later
        ' tests start as the dealer.
        Assert.True(LogIn("client1", "client1234", 3))
        Try
            ' Standings must be loaded, since the balance is read before checkout and compared
            ' afterwards.
            Assert.True(Until(Function() mGeneral.GaldarixIsReady AndAlso Not mGeneral.isSelectingUser AndAlso mGeneral.vSelectedUser?.UserId = 3 AndAlso mGeneral.vSelectedUser.FinancialStandings IsNot Nothing))
            Assert.True(Until(Function() Forms.frmMDI.btnElementeSouq.Visibility = Telerik.WinControls.ElementVisibility.Visible))
            Forms.frmMDI.btnElementeSouq.PerformClick()
            Dim shop = Forms.frmGaldaRix
            Assert.True(shop.Visible)
            Dim balance = mGeneral.vSelectedUser.FinancialStandings.Balance
            ' Item 32 of the seeded catalogue is expected to be the gold wafer; a double-click
            ' puts it in the cart.
            DoubleClickLine(List(shop, "lvwItems"), mGeneral.souqItemsDic(32))
            Dim order = DirectCast(List(shop, "lvwOrderItems").Items.Single().DataBoundItem, OrderItem)
            Assert.Equal("Gold wafer", order.Name)

            ' The cart line's double-click offers the item's branches; a double-click picks Harbour.
            Dim timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim pick = Forms.frmGaldaRixBranchesSelect
                                       If Not pick.Visible Then Return
                                       timer.Dispose()
                                       ClickRow(pick.dgrdBranches, pick.dgrdBranches.Rows.First(Function(r) CLng(r.Cells("cBranchId").Value) = 21), "CellDoubleClick")
                                   End Sub
            ' Started before the double-click because the branch picker opens from it and the
            ' double-click returns only after the picker closes, so only the timer can answer it.
            timer.Start()
            DoubleClickLine(List(shop, "lvwOrderItems"), order)
            Assert.Equal("Harbour", order.BranchName)

            ' Paid from open positions, the client has no deal of gold to deliver: asked to trade more, the user says no.
            Assert.True(shop.optOpenPositions.IsChecked)
            ' Confirms the checkout; the server's refusal then asks whether to trade more.
            AccountJobsTests.Answer("Yes")
            shop.btnCheckout.PerformClick()
            ' Answers No to that question and keeps its title, which names the item and the
            ' reason.
            Dim asked = AnswerKeepingTitle("No")
            Assert.True(Until(Function() shop.btnCheckout.Enabled AndAlso asked() IsNot Nothing))
            Assert.Equal("Gold wafer Insufficient opened deals.", asked())
            ' A refused checkout must leave the balance unchanged.
            Assert.Equal(balance, mGeneral.vSelectedUser.FinancialStandings.Balance)

            ' Paying from free margin instead re-enables checkout.
            shop.optFreeMargin.IsChecked = True
            Assert.True(shop.btnCheckout.Enabled)
            AccountJobsTests.Answer("Yes")
            shop.btnCheckout.PerformClick()
            Assert.True(Until(Function() shop.lblNote.Text = "Done successfully"), shop.lblNote.Text)
            Assert.Empty(List(shop, "lvwOrderItems").Items)
            ' The test expects the wafer to be charged at more than 2000.
            Assert.True(Until(Function() mGeneral.vSelectedUser.FinancialStandings.Balance < balance - 2000))
            Assert.True(Until(Function() Forms.FrmHistory.dgrdHistory.Rows.Any(Function(r) CStr(r.Cells(frmHistoryColumns.Comment).Value) = "eSouq Gold wafer x1")))
            shop.Close()
        Finally
            LogInRoot()
        End Try
    End Sub

    <Fact>
    Public Sub EmptyFieldsKeepTheManagerFromAddingAndDealersFromCheckingOut()
        Assert.True(Until(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.GaldarixIsReady))
        Forms.frmMDI.btnElementeSouqManager.PerformClick()
        Dim manager = Forms.FrmGaldaRixManager
        manager.GaldaRixPageView.SelectedPage = manager.BranchesPageViewPage
        manager.txtBranchName.Text = "North"
        manager.txtAddress.Text = ""
        ' Add stays disabled while a required field on the current page is empty and is enabled
        ' once they are all filled.
        Assert.False(manager.btnAdd.Enabled)
        manager.txtAddress.Text = "1 Road"
        Assert.True(manager.btnAdd.Enabled)
        manager.GaldaRixPageView.SelectedPage = manager.ItemsPageViewPage
        manager.txtItemName.Text = "Bar"
        manager.txtCode.Text = ""
        Assert.False(manager.btnAdd.Enabled)
        manager.Close()

        ' A dealer sees the shop of the selected client (client2), with a note that only clients check out.
        If mGeneral.vSelectedUser?.UserId <> 4 Then
            ' A dealer sees the shop of whichever client is selected, so client2 (user 4) is
            ' selected first and the test waits until the selection settles.
            mGeneral.SelectUser(4, False, False, Forms.frmNavigator)
            Assert.True(TradingTests.WaitFor(Function() mGeneral.vSelectedUser?.UserId = 4 AndAlso Not mGeneral.isSelectingUser))
        End If
        Forms.frmMDI.btnElementeSouq.PerformClick()
        Dim shop = Forms.frmGaldaRix
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.CheckoutFunctionalityForClients, shop.lblNote.Text)
        DoubleClickLine(List(shop, "lvwItems"), mGeneral.souqItemsDic(32))
        Assert.Single(List(shop, "lvwOrderItems").Items)
        ' A dealer may fill the cart but cannot check out.
        Assert.False(shop.btnCheckout.Enabled)
        shop.Close()
    End Sub

    <Fact>
    Public Sub UpdateAnsweredNoLeavesTheManagersButtonsEnabled()
        Assert.True(Until(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.GaldarixIsReady))
        Forms.frmMDI.btnElementeSouqManager.PerformClick()
        Dim manager = Forms.FrmGaldaRixManager
        manager.GaldaRixPageView.SelectedPage = manager.BranchesPageViewPage
        ClickRow(manager.dgrdBranches, manager.dgrdBranches.Rows.First(Function(r) CStr(r.Cells("Name").Value) = "Harbour"))
        Assert.True(manager.btnUpdate.Enabled)
        ' Nothing is sent when the user answers No, so nothing will release the buttons later.
        AccountJobsTests.Answer("No")
        ' Answering No sends no request, so no server reply will come back to change the buttons;
        ' they must already be enabled when the click returns.
        manager.btnUpdate.PerformClick()
        Assert.True(manager.btnAdd.Enabled AndAlso manager.btnUpdate.Enabled AndAlso manager.btnDelete.Enabled)
        manager.Close()
    End Sub

End Class
