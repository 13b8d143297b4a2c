Imports System.Windows.Forms
Imports Telerik.WinControls.UI

''' <summary>
''' Admin › Symbols Manager as the root dealer runs it: a symbol created from another's values, shown in
''' the tree and in the market watch's show/hide list, updated, copied, transferred to another group and
''' deleted, against the server stand-in. The test makes its own symbols.
''' </summary>
<Collection("server")>
Public Class SymbolsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        Assert.True(TradingTests.WaitFor(Function() mGeneral.systemIsReady))
        ' As in PolicyTests: closed forms whose windows were made on another thread are made again on this one.
        If Not Forms.frmSymbolsManager.Visible Then Forms.frmSymbolsManager = Nothing
        If Not Forms.frmShowHideSymbols.Visible Then Forms.frmShowHideSymbols = Nothing
    End Sub

    Private Shared Function NodesOf(tree As RadTreeView, name As String) As List(Of RadTreeNode)
        Dim all As New List(Of RadTreeNode)
        Dim walk As Action(Of IEnumerable(Of RadTreeNode)) = Sub(nodes)
                                                                 For Each n In nodes
                                                                     all.Add(n)
                                                                     walk(n.Nodes)
                                                                 Next
                                                             End Sub
        walk(tree.Nodes)
        Return all.Where(Function(n) n.Text.StartsWith(name & " ~")).ToList()
    End Function

    ''' <summary>A double-click on the symbol's node: the editor shows its properties.</summary>
    Private Shared Sub Open(form As frmSymbolsManager, id As Long)
        Dim node = form.TreeViewSymbols.GetNodeByName(CStr(id))
        form.TreeViewSymbols.GetType().GetMethod("OnNodeMouseDoubleClick", Hidden).Invoke(form.TreeViewSymbols, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0)})
    End Sub

    ''' <summary>The user types the value into the property's row of the editor.</summary>
    Private Shared Sub SetProperty(form As frmSymbolsManager, key As String, value As String)
        form.dgrdSelectedSymbol.Rows.First(Function(r) CStr(r.Cells("Privilege ID").Value) = key).Cells("Value").Value = value
    End Sub

    ''' <summary>Adds a symbol named name from symbol 10's values in the manager; its id.</summary>
    Private Shared Function AddSymbol(form As frmSymbolsManager, name As String) As Long
        Open(form, 10)
        SetProperty(form, "currencyName", name)
        form.btnAdd.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() NodesOf(form.TreeViewSymbols, name).Count = 1 AndAlso form.btnAdd.Enabled), form.lblNote.Text)
        Return CLng(NodesOf(form.TreeViewSymbols, name)(0).Name)
    End Function

    <Fact>
    Public Sub SymbolIsCreatedUpdatedCopiedTransferredAndDeleted()
        Forms.frmMDI.btnElementSymbolsManager.PerformClick()
        Dim form = Forms.frmSymbolsManager, tree = form.TreeViewSymbols
        Dim name = "SY" & Date.Now.Ticks Mod 100000
        Dim id = AddSymbol(form, name)
        Assert.Equal(name, mGeneral.symbolsDic(id).CurrencyName)

        ' The market watch's Show/Hide Symbols lists it.
        Forms.FrmMarketWatch.RadMenuItemShowHideCurrencies.PerformClick()
        Assert.Single(NodesOf(Forms.frmShowHideSymbols.TreeViewSymbols, name))
        Forms.frmShowHideSymbols.Close()

        Open(form, id)
        SetProperty(form, "description", name & " desc")
        AccountJobsTests.Answer("Yes")
        form.btnUpdate.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() mGeneral.symbolsDic(id).Description = name & " desc" AndAlso form.btnUpdate.Enabled), form.lblNote.Text)

        AccountJobsTests.Answer("Yes")
        form.btnCopy.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() NodesOf(tree, name).Count = 2 AndAlso form.btnAdd.Enabled), form.lblNote.Text)
        Dim copy = NodesOf(tree, name).Select(Function(n) CLng(n.Name)).First(Function(c) c <> id)

        ' The copy dropped on the Metals group (the driver can't drag): the form's own drop handler.
        AccountJobsTests.Answer("Yes")
        form.GetType().GetMethod("TreeViewSymbols_DragEnding", Hidden).Invoke(form, {tree, New RadTreeViewDragCancelEventArgs(tree.GetNodeByName(CStr(copy)), tree.GetNodeByName("3"), DropPosition.AsChildNode)})
        Assert.True(TradingTests.WaitFor(Function() mGeneral.symbolsDic(copy).ParentId = 3 AndAlso tree.GetNodeByName(CStr(copy))?.Parent?.Name = "3"), form.lblNote.Text)

        For Each symbol In {id, copy}
            Open(form, symbol)
            AccountJobsTests.Answer("Yes")
            form.btnDelete.PerformClick()
            Assert.True(TradingTests.WaitFor(Function() Not mGeneral.symbolsDic.ContainsKey(symbol) AndAlso tree.GetNodeByName(CStr(symbol)) Is Nothing AndAlso form.btnDelete.Enabled), form.lblNote.Text)
        Next
        form.Close()
    End Sub

    <Fact>
    Public Sub SymbolLeftAloneTickedAfterAMultiEditIsUpdatedWithItsOwnValues()
        Forms.frmMDI.btnElementSymbolsManager.PerformClick()
        Dim form = Forms.frmSymbolsManager, tree = form.TreeViewSymbols
        Dim name = "SM" & Date.Now.Ticks Mod 100000
        Dim id = AddSymbol(form, name)

        ' Ticked with another symbol the editor turns to multi-edit; that one unticked, the update is of this one alone.
        tree.GetNodeByName(CStr(id)).Checked = True
        tree.GetNodeByName("11").Checked = True
        tree.GetNodeByName("11").Checked = False
        SetProperty(form, "description", name & " desc")
        AccountJobsTests.Answer("Yes")
        form.btnUpdate.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() mGeneral.symbolsDic(id).Description = name & " desc" AndAlso form.btnUpdate.Enabled), form.lblNote.Text)
        Assert.Equal(name, mGeneral.symbolsDic(id).CurrencyName)

        tree.GetNodeByName(CStr(id)).Checked = False
        Open(form, id)
        AccountJobsTests.Answer("Yes")
        form.btnDelete.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() Not mGeneral.symbolsDic.ContainsKey(id) AndAlso form.btnDelete.Enabled), form.lblNote.Text)
        form.Close()
    End Sub

End Class
