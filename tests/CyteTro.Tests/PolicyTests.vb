Imports System.Windows.Forms
Imports Telerik.WinControls.UI

''' <summary>
''' The dealers' and clients' policies as the root dealer keeps them: each kind created, updated,
''' deleted and (for the policy trees) transferred from Admin › Dealers Policies / Clients Policies,
''' and the navigator's edit-policy items, against the server stand-in. Each test makes its own policies.
''' </summary>
<Collection("server")>
Public Class PolicyTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        ' The Admin screens wait for the logged dealer's own policy ("Please wait..." before it is read).
        Assert.True(Wait(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing))
        ' The tests run on changing threads where the program has one UI thread: a closed form whose window
        ' was made on another thread is made again on this one (the form's Invoke would wait on that thread).
        If Not Forms.frmDealersPolicies.Visible Then Forms.frmDealersPolicies = Nothing
        If Not Forms.frmClientsPolicies.Visible Then Forms.frmClientsPolicies = Nothing
    End Sub

    Private Shared Function Wait(condition As Func(Of Boolean)) As Boolean
        Return TradingTests.WaitFor(condition)
    End Function

    Private Shared Function NewName(kind As String) As String
        Return $"{kind} {Date.Now.Ticks Mod 1000000}"
    End Function

    ''' <summary>The grid row whose policy name starts with the name (the grid shows "name ~ PID: (id)").</summary>
    Private Shared Function RowOf(grid As RadGridView, name As String) As GridViewRowInfo
        Return grid.Rows.FirstOrDefault(Function(r) CStr(r.Cells("PolicyName").Value).StartsWith(name & " ~"))
    End Function

    ''' <summary>The tree node whose text starts with the name.</summary>
    Friend Shared Function NodeOf(tree As RadTreeView, name As String) As RadTreeNode
        Return tree.Nodes.SelectMany(Function(n) {n}.Concat(n.Nodes).Concat(n.Nodes.SelectMany(Function(c) c.Nodes))).FirstOrDefault(Function(n) n.Text.StartsWith(name & " ~"))
    End Function

    ''' <summary>A double-click on the node, as the user opens a policy in the editor.</summary>
    Friend Shared Sub DoubleClick(tree As RadTreeView, node As RadTreeNode)
        tree.GetType().GetMethod("OnNodeMouseDoubleClick", Hidden).Invoke(tree, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
    End Sub

    ''' <summary>
    ''' The drop of one node on another (the driver can't drag): the form's own DragEnding handler, with
    ''' the confirmation answered Yes.
    ''' </summary>
    Private Shared Sub Drop(form As Form, handler As String, tree As RadTreeView, node As RadTreeNode, target As RadTreeNode)
        AccountJobsTests.Answer("Yes")
        form.GetType().GetMethod(handler, Hidden).Invoke(form, {tree, New RadTreeViewDragCancelEventArgs(node, target, DropPosition.AsChildNode)})
    End Sub

    <Fact>
    Public Sub DealerGenericPolicyIsCreatedUpdatedAndDeleted()
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Dim form = Forms.frmDealersPolicies
        Assert.True(Wait(Function() form.Visible))
        form.RadTabbedFormControls.SelectedTab = form.TabDealerGenericPolicies
        Dim grid = form.dgrdDealerGenericPolicies, name = NewName("DGP")
        form.txtGenericPolicyName.Text = name
        form.btnGenericAdd.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name) IsNot Nothing AndAlso form.btnGenericUpdate.Enabled), form.lblGenericNote.Text)
        Dim id = CLng(RowOf(grid, name).Cells("PolicyId").Value)

        ' The user ticks the new row, renames it and updates.
        RowOf(grid, name).Cells("Selected").Value = True
        form.txtGenericPolicyName.Text = name & "B"
        AccountJobsTests.Answer("Yes")
        form.btnGenericUpdate.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name & "B") IsNot Nothing AndAlso form.btnGenericDelete.Enabled))
        Assert.Equal(name & "B", mGeneral.dealerGenericPoliciesDicc(id).PolicyName)

        AccountJobsTests.Answer("Yes")
        form.btnGenericDelete.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name & "B") Is Nothing))
        Assert.False(mGeneral.dealerGenericPoliciesDicc.ContainsKey(id))
        form.Close()
    End Sub

    ''' <summary>
    ''' One policy tree's job: a policy and a group added, the policy opened (double-click), renamed and
    ''' updated, dropped on the group (transfer: it moves under the group, the server stores the new
    ''' parent), then deleted (its node leaves).
    ''' </summary>
    Private Shared Sub TreePolicyJob(form As Form, tree As RadTreeView, nameBox As RadTextBox, isGroup As RadCheckBox, add As RadButton, update As RadButton, delete As RadButton, dropHandler As String, policies As Object)
        Dim name = NewName("P"), group = NewName("G")
        nameBox.Text = name
        add.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name) IsNot Nothing AndAlso add.Enabled))
        nameBox.Text = group
        isGroup.Checked = True
        add.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, group) IsNot Nothing AndAlso add.Enabled))
        isGroup.Checked = False
        Dim id = CLng(NodeOf(tree, name).Name), groupId = CLng(NodeOf(tree, group).Name)

        DoubleClick(tree, NodeOf(tree, name))
        Assert.Equal(name, nameBox.Text)
        nameBox.Text = name & "B"
        AccountJobsTests.Answer("Yes")
        update.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name & "B") IsNot Nothing AndAlso delete.Enabled))
        Assert.Equal(name & "B", policies(id).PolicyName)

        ' Dropped on the group, the policy moves under it.
        Drop(form, dropHandler, tree, NodeOf(tree, name & "B"), NodeOf(tree, group))
        Assert.True(Wait(Function() policies(id).ParentId = groupId AndAlso NodeOf(tree, name & "B")?.Parent?.Name = CStr(groupId)))

        DoubleClick(tree, NodeOf(tree, name & "B"))
        AccountJobsTests.Answer("Yes")
        delete.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name & "B") Is Nothing AndAlso Not policies.ContainsKey(id)))
    End Sub

    Private Shared Function OpenClientsPolicies(tab As String) As frmClientsPolicies
        Forms.frmMDI.btnElementClientsPolicies.PerformClick()
        Dim form = Forms.frmClientsPolicies
        Assert.True(Wait(Function() form.Visible))
        form.RadTabbedFormControls.SelectedTab = form.Controls.Find(tab, True).OfType(Of RadTabbedFormControlTab).First()
        Return form
    End Function

    <Fact>
    Public Sub DealerCurrencyPolicyIsCreatedUpdatedTransferredAndDeleted()
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Dim form = Forms.frmDealersPolicies
        Assert.True(Wait(Function() form.Visible), Forms.frmMDI.lblNote.Text)
        TreePolicyJob(form, form.TreeViewDealerCurrencies, form.txtCurrenciesPolicyName, form.chkIsGroup, form.btnCurrenciesAdd, form.btnCurrenciesUpdate, form.btnCurrenciesDelete, "TreeViewDealerCurrencies_DragEnding", mGeneral.dealerCurrenciesPoliciesDicc)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClientCurrenciesPolicyIsCreatedUpdatedTransferredAndDeleted()
        Dim form = OpenClientsPolicies("TabClientCurrenciesPolicies")
        TreePolicyJob(form, form.TreeViewClientCurrencies, form.txtCurrenciesPolicyName, form.chkIsGroup, form.btnCurrenciesAdd, form.btnCurrenciesUpdate, form.btnCurrenciesDelete, "TreeViewClientCurrencies_DragEnding", mGeneral.clientCurrenciesPoliciesDicc)
        form.Close()
    End Sub

    <Fact>
    Public Sub RoboDealerPolicyIsCreatedUpdatedTransferredAndDeleted()
        Dim form = OpenClientsPolicies("TabRoboPolicies")
        TreePolicyJob(form, form.TreeViewRobo, form.txtRoboPolicyName, form.chkRoboIsGroup, form.btnRoboAdd, form.btnRoboUpdate, form.btnRoboDelete, "TreeViewRobo_DragEnding", mGeneral.roboDealerPoliciesDicc)
        form.Close()
    End Sub

    <Fact>
    Public Sub AccountCopierPolicyIsCreatedUpdatedTransferredAndDeleted()
        Dim form = OpenClientsPolicies("TabAccountCopierPolicies")
        TreePolicyJob(form, form.TreeViewCopier, form.txtAccountCopierPolicyName, form.chkCopierIsGroup, form.btnAccountCopierAdd, form.btnAccountCopierUpdate, form.btnAccountCopierDelete, "TreeViewCopier_DragEnding", mGeneral.AccountCopierPoliciesDicc)
        form.Close()
    End Sub

    <Fact>
    Public Sub AgentCommissionPolicyIsCreatedUpdatedTransferredAndDeleted()
        Dim form = OpenClientsPolicies("TabAgentCommissionPolicies")
        TreePolicyJob(form, form.TreeViewAgent, form.txtAgentCommissionPolicyName, form.chkAgentIsGroup, form.btnAgentCommissionAdd, form.btnAgentCommissionUpdate, form.btnAgentCommissionDelete, "TreeViewAgent_DragEnding", mGeneral.AgentCommissionPoliciesDicc)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClientGenericPolicyIsCreatedUpdatedAndDeleted()
        Dim form = OpenClientsPolicies("TabClientGenericPolicies")
        Dim grid = form.dgrdGenericPolicies, name = NewName("CGP")
        form.txtGenericPolicyName.Text = name
        form.btnGenericAdd.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name) IsNot Nothing AndAlso form.btnGenericAdd.Enabled))
        Dim id = CLng(RowOf(grid, name).Cells("PolicyId").Value)

        RowOf(grid, name).Cells("Selected").Value = True
        form.txtGenericPolicyName.Text = name & "B"
        AccountJobsTests.Answer("Yes")
        form.btnGenericUpdate.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name & "B") IsNot Nothing AndAlso form.btnGenericDelete.Enabled))
        Assert.Equal(name & "B", mGeneral.clientGenericPoliciesDicc(id).PolicyName)

        AccountJobsTests.Answer("Yes")
        form.btnGenericDelete.PerformClick()
        Assert.True(Wait(Function() RowOf(grid, name & "B") Is Nothing AndAlso Not mGeneral.clientGenericPoliciesDicc.ContainsKey(id)))
        form.Close()
    End Sub

    ''' <summary>
    ''' Dealers Policies and Clients Policies opened again from the ribbon while shown, with a filter typed: the trees are
    ''' filled again and each filter box is changed on the form's own thread only, and keeps the filter.
    ''' </summary>
    <Fact>
    Public Sub PoliciesOpenedAgainWhileShownChangeTheirFiltersOnTheFormsThread()
        Dim offThread = False
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Dim dealers = Forms.frmDealersPolicies
        Assert.True(Wait(Function() dealers.Visible AndAlso Not mGeneral.ShowFormDealerCurrenciesFormInProccess))
        dealers.txtDealerCurrenciesFilter.Text = "Root"
        AddHandler dealers.txtDealerCurrenciesFilter.TextChanged, Sub() offThread = offThread Or dealers.InvokeRequired
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Assert.True(Wait(Function() Not mGeneral.ShowFormDealerCurrenciesFormInProccess))
        Assert.False(offThread)
        Assert.Equal("Root", dealers.txtDealerCurrenciesFilter.Text)
        Assert.NotNull(NodeOf(dealers.TreeViewDealerCurrencies, "Root dealers currencies"))
        dealers.Close()

        Dim clients = OpenClientsPolicies("TabClientCurrenciesPolicies")
        Assert.True(Wait(Function() Not mGeneral.ShowFormClientCurrenciesFormInProccess))
        For Each box In {clients.txtClientCurrenciesFilter, clients.txtRoboFilter}
            box.Text = "e"
            AddHandler box.TextChanged, Sub() offThread = offThread Or clients.InvokeRequired
        Next
        Forms.frmMDI.btnElementClientsPolicies.PerformClick()
        Assert.True(Wait(Function() Not mGeneral.ShowFormClientCurrenciesFormInProccess))
        Assert.False(offThread)
        Assert.NotNull(NodeOf(clients.TreeViewClientCurrencies, "Default clients currencies"))
        clients.Close()
    End Sub

    <Fact>
    Public Sub NavigatorEditPolicyItemsOpenTheAccountsPolicy()
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        Assert.True(Wait(Function() tree.GetNodeByName("3") IsNot Nothing AndAlso tree.GetNodeByName("2") IsNot Nothing))
        ' Client 100003: its currencies policy, then its generic policy, each on its own tab.
        tree.SelectedNode = tree.GetNodeByName("3")
        Forms.frmNavigator.RadMenuItemEditClientCurrenciesPolicy.PerformClick()
        Dim clients = Forms.frmClientsPolicies
        Assert.True(Wait(Function() clients.Visible AndAlso clients.GroupCurrenciesSelectedPolicies.Text.StartsWith("[Default clients currencies")), clients.GroupCurrenciesSelectedPolicies.Text)
        Assert.Same(clients.TabClientCurrenciesPolicies, clients.RadTabbedFormControls.SelectedTab)
        clients.Close()
        Forms.frmNavigator.RadMenuItemEditClientGenericPolicy.PerformClick()
        clients = Forms.frmClientsPolicies
        Assert.True(Wait(Function() clients.Visible AndAlso clients.GroupGenericSelectedPolicies.Text.StartsWith("[Default clients policy")), clients.GroupGenericSelectedPolicies.Text)
        Assert.Same(clients.TabClientGenericPolicies, clients.RadTabbedFormControls.SelectedTab)
        clients.Close()
        ' Dealer First Dealer: its generic policy.
        tree.SelectedNode = tree.GetNodeByName("2")
        Forms.frmNavigator.RadMenuItemEditDealerGenericPolicy.PerformClick()
        Dim dealers = Forms.frmDealersPolicies
        Assert.True(Wait(Function() dealers.Visible AndAlso dealers.GroupSelectedGenericPolicies.Text.StartsWith("[Root dealers policy")), dealers.GroupSelectedGenericPolicies.Text)
        Assert.Same(dealers.TabDealerGenericPolicies, dealers.RadTabbedFormControls.SelectedTab)
        dealers.Close()
    End Sub

    <Fact>
    Public Sub EmptyNamesAndMissingSelectionsAreRefused()
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Dim dealers = Forms.frmDealersPolicies
        Assert.True(Wait(Function() dealers.Visible))
        ' No name: neither Add nor Update; no policy opened or ticked: Delete asks for one.
        dealers.txtCurrenciesPolicyName.Text = ""
        Assert.False(dealers.btnCurrenciesAdd.Enabled Or dealers.btnCurrenciesUpdate.Enabled)
        dealers.btnCurrenciesDelete.PerformClick()
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.SelectPolicy, dealers.lblCurrenciesNote.Text)
        dealers.RadTabbedFormControls.SelectedTab = dealers.TabDealerGenericPolicies
        dealers.txtGenericPolicyName.Text = ""
        Assert.False(dealers.btnGenericAdd.Enabled Or dealers.btnGenericUpdate.Enabled)
        dealers.Close()

        Dim clients = OpenClientsPolicies("TabRoboPolicies")
        For Each box In {clients.txtCurrenciesPolicyName, clients.txtGenericPolicyName, clients.txtRoboPolicyName, clients.txtAccountCopierPolicyName, clients.txtAgentCommissionPolicyName}
            box.Text = "x"
            box.Text = ""
        Next
        Assert.False(clients.btnCurrenciesAdd.Enabled Or clients.btnGenericAdd.Enabled Or clients.btnRoboAdd.Enabled Or clients.btnAccountCopierAdd.Enabled Or clients.btnAgentCommissionAdd.Enabled)
        clients.Close()

        ' No symbol opened: Copy asks for one.
        If Not Forms.frmSymbolsManager.Visible Then Forms.frmSymbolsManager = Nothing
        Forms.frmMDI.btnElementSymbolsManager.PerformClick()
        Forms.frmSymbolsManager.btnCopy.PerformClick()
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.SelectCurrency, Forms.frmSymbolsManager.lblNote.Text)
        Forms.frmSymbolsManager.Close()
    End Sub

End Class
