
''' <summary>
''' The navigator as root sees it: client accounts in Office hierarchies under "Accounts", and the
''' jobs that start from a client node there, and the dealers made and edited from its New / Edit Dealer items.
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

    <Fact>
    Public Sub DealerAndDepartmentAreCreatedEditedAndShownInTheTree()
        Dim last = JobSteps.NewName("Dealer")
        Dim dealer = NewDealer("Dan", last, False), department = NewDealer("Sales", last, True)
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        ' Read back in the edit form (the department from the menu, the dealer by a double-click), the dealer's last name changed.
        tree.SelectedNode = Node(department)
        Forms.frmNavigator.MenuItemEditDealer.PerformClick()
        Dim form = Forms.frmNewEditDealer
        Assert.True(ServerFixture.WaitFor(Function() form.Visible AndAlso form.txtLastName.Text = last AndAlso form.chkDepartment.Checked AndAlso form.txtClientsTree.Text.Contains("Main Office")))
        form.btnCancel.PerformClick()
        JobSteps.Raise(tree, "OnNodeMouseDoubleClick", New Windows.Forms.TreeNodeMouseClickEventArgs(Node(dealer), Windows.Forms.MouseButtons.Left, 2, 0, 0))
        form = Forms.frmNewEditDealer
        Assert.True(ServerFixture.WaitFor(Function() form.Visible AndAlso form.txtLastName.Text = last AndAlso form.txtDealersTree.Text.Contains("First Dealer") AndAlso Not mGeneral.ShowFormNewEditDealerFormInProccess))
        form.txtLastName.Text = last & "B"
        form.btnSubmit.PerformClick()
        ' The form closes on the server's answer, which may come after the tree's reflection.
        Assert.True(ServerFixture.WaitFor(Function() Node(dealer).Text.StartsWith($"Dan {last}B ") AndAlso Not form.Visible))
        ' Both ticked in the navigator and multi-edited.
        Node(dealer).Checked = True
        Node(department).Checked = True
        Forms.frmNavigator.MenuItemMultiEditDealer.PerformClick()
        form = Forms.frmNewEditDealer
        Assert.True(ServerFixture.WaitFor(Function() form.Visible AndAlso Not mGeneral.ShowFormNewEditDealerFormInProccess))
        form.DropDownMultiEdit.Items.Cast(Of Telerik.WinControls.UI.RadCheckedListDataItem).First(Function(i) i.Value Is form.txtLastName).Checked = True
        form.txtLastName.Text = "Desk"
        form.btnSubmit.PerformClick()
        Assert.True(ServerFixture.WaitFor(Function() Node(dealer).Text.StartsWith("Dan Desk ") AndAlso Node(department).Text.StartsWith("Sales Desk ")))
        Node(dealer).Checked = False
        Node(department).Checked = False
    End Sub

    ''' <summary>
    ''' A dealer (or department) under Root Dealer from the navigator's New Dealer item, with Main Office's clients and
    ''' First Dealer's dealers picked by clicks on their nodes while the form is open; its node's name.
    ''' </summary>
    Private Shared Function NewDealer(first As String, last As String, department As Boolean) As String
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        tree.SelectedNode = Node("1")
        Forms.frmNavigator.MenuItemNewDealer.PerformClick()
        Dim form = Forms.frmNewEditDealer
        Assert.True(ServerFixture.WaitFor(Function() form.Visible AndAlso Not mGeneral.ShowFormNewEditDealerFormInProccess))
        For Each picked In {"6", "2"}
            JobSteps.Raise(tree, "OnNodeMouseClick", New Windows.Forms.TreeNodeMouseClickEventArgs(Node(picked), Windows.Forms.MouseButtons.Left, 1, 0, 0))
        Next
        form.txtFirstName.Text = first
        form.txtLastName.Text = last
        form.txtUsername.Text = (first & last).ToLower()
        form.txtPassword.Text = "dealer1234"
        form.DropDownCountry.Text = "Jordan"
        form.chkDepartment.Checked = department
        ' Submit lies in the form, where a user's click reaches it.
        Assert.True(form.ClientRectangle.Contains(form.btnSubmit.Bounds))
        form.btnSubmit.PerformClick()
        Dim made = Function() mGeneral.usersDictionary.Values.FirstOrDefault(Function(u) u.FirstName = first AndAlso u.LastName = last)
        Assert.True(ServerFixture.WaitFor(Function() made() IsNot Nothing AndAlso Node(CStr(made().Id)) IsNot Nothing), form.lblNote.Text)
        Return CStr(made().Id)
    End Function

End Class
