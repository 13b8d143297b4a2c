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
        Assert.True(Wait(Function() mGeneral.systemIsReady))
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
    Private Shared Function NodeOf(tree As RadTreeView, name As String) As RadTreeNode
        Return tree.Nodes.SelectMany(Function(n) {n}.Concat(n.Nodes).Concat(n.Nodes.SelectMany(Function(c) c.Nodes))).FirstOrDefault(Function(n) n.Text.StartsWith(name & " ~"))
    End Function

    ''' <summary>A double-click on the node, as the user opens a policy in the editor.</summary>
    Private Shared Sub DoubleClick(tree As RadTreeView, node As RadTreeNode)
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
        Assert.True(Wait(Function() RowOf(grid, name) IsNot Nothing AndAlso form.btnGenericUpdate.Enabled))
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

    <Fact>
    Public Sub DealerCurrencyPolicyIsCreatedUpdatedTransferredAndDeleted()
        Forms.frmMDI.btnElementDealersPolicies.PerformClick()
        Dim form = Forms.frmDealersPolicies
        Assert.True(Wait(Function() form.Visible))
        Dim tree = form.TreeViewDealerCurrencies, name = NewName("DCP"), group = NewName("DCG")
        form.txtCurrenciesPolicyName.Text = name
        form.btnCurrenciesAdd.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name) IsNot Nothing AndAlso form.btnCurrenciesAdd.Enabled), $"{form.lblCurrenciesNote.Text} {form.btnCurrenciesAdd.Enabled} {String.Join("|", tree.Nodes.SelectMany(Function(n) n.Nodes).Select(Function(n) n.Text))}")
        form.txtCurrenciesPolicyName.Text = group
        form.chkIsGroup.Checked = True
        form.btnCurrenciesAdd.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, group) IsNot Nothing AndAlso form.btnCurrenciesAdd.Enabled))
        Dim id = CLng(NodeOf(tree, name).Name), groupId = CLng(NodeOf(tree, group).Name)

        DoubleClick(tree, NodeOf(tree, name))
        Assert.Equal(name, form.txtCurrenciesPolicyName.Text)
        form.txtCurrenciesPolicyName.Text = name & "B"
        AccountJobsTests.Answer("Yes")
        form.btnCurrenciesUpdate.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name & "B") IsNot Nothing AndAlso form.btnCurrenciesDelete.Enabled))

        ' Dropped on the group, the policy moves under it.
        Drop(form, "TreeViewDealerCurrencies_DragEnding", tree, NodeOf(tree, name & "B"), NodeOf(tree, group))
        Assert.True(Wait(Function() mGeneral.dealerCurrenciesPoliciesDicc(id).ParentId = groupId AndAlso NodeOf(tree, name & "B")?.Parent?.Name = CStr(groupId)))

        DoubleClick(tree, NodeOf(tree, name & "B"))
        AccountJobsTests.Answer("Yes")
        form.btnCurrenciesDelete.PerformClick()
        Assert.True(Wait(Function() NodeOf(tree, name & "B") Is Nothing AndAlso Not mGeneral.dealerCurrenciesPoliciesDicc.ContainsKey(id)))
        form.Close()
    End Sub

End Class
