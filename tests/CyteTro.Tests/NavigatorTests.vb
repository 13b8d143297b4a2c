
''' <summary>
''' The navigator as root sees it: client accounts in Office hierarchies under "Accounts", and the
''' jobs that start from a client node there.
''' </summary>
<Collection("server")>
Public Class NavigatorTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        Dim session As New SessionTests()
        Assert.True(ServerFixture.WaitFor(Function() mGeneral.systemIsReady AndAlso Forms.frmNavigator.TreeViewAccounts.GetNodeByName("3") IsNot Nothing))
    End Sub

    Private Shared Function Node(name As String) As Telerik.WinControls.UI.RadTreeNode
        Return Forms.frmNavigator.TreeViewAccounts.GetNodeByName(name)
    End Function

    <Fact>
    Public Sub ClientsSitUnderAccountsInTheirOffices()
        Dim navigator = Forms.frmNavigator
        Assert.Same(navigator.ClientsNode, Node("3").RootNode)
        Assert.Same(navigator.ClientsNode, Node("6").Parent)
        Assert.Same(navigator.DealersNode, Node("2").RootNode)
        ' The start-up loads ask for the first account tree under Accounts, the root office.
        Assert.Equal("6", mGeneral.GetFirstClientsNode()?.Name)
    End Sub

    <Fact>
    Public Sub RightClickOnADealerOpensTheDealersMenuForThatDealer()
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        tree.SelectedNode = Node("3")
        ' The right button's press and the control's MouseClick, in the order Mono raises them.
        Node("2").EnsureVisible()
        Dim bounds = Node("2").Bounds
        Dim e As New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2, 0)
        Raise(tree, "OnMouseDown", e)
        Raise(tree, "OnMouseClick", e)
        Assert.True(Forms.frmNavigator.RadContextMenuDealers.DropDown.Visible)
        Forms.frmNavigator.RadContextMenuDealers.DropDown.Close()
        Forms.frmNavigator.MenuItemEditDealer.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Forms.frmNewEditDealer.Visible AndAlso Forms.frmNewEditDealer.Text.Contains("First Dealer")))
        Forms.frmNewEditDealer.Close()
    End Sub

    <Fact>
    Public Sub NewCreditLoanShowsItsRequestDate()
        Dim model As New NewCreditLoanModel With {.NewCreditLoanForms = New DisposableList(Of CreditLoanForm) From {New CreditLoanForm With {.Amount = 123, .Comment = "navigator test", .UserId = 5}}}
        mServer.RequestCreateCreditLoan(model, Forms.frmCreateUpdateCreditLoan)
        Dim grid = Forms.frmPendingCreditLoans.dgrdItems
        Assert.True(ServerFixture.WaitFor(Function() grid.Rows.Any(Function(r) CStr(r.Cells("Comment").Value) = "navigator test")))
        Dim row = grid.Rows.First(Function(r) CStr(r.Cells("Comment").Value) = "navigator test")
        Assert.NotEqual("", If(CStr(row.Cells("RequestDate").Value), ""))
    End Sub

End Class
