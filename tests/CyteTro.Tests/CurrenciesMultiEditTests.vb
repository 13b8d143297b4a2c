Imports System.Windows.Forms
Imports Telerik.WinControls.UI

''' <summary>
''' The multi-edit of a client currencies policy in Admin › Clients Policies: rows ticked in the policy's
''' grid show the multi-edit group, a value entered there fills the ticked rows, Update stores them on the
''' server and the policy opened again shows them. The clicks and keys go to the grid's view as the user's do.
''' </summary>
<Collection("server")>
Public Class CurrenciesMultiEditTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        Assert.True(TradingTests.WaitFor(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing))
        If Not Forms.frmClientsPolicies.Visible Then Forms.frmClientsPolicies = Nothing
    End Sub

    Friend Shared Function ViewOf(grid As RadGridView) As DataGridView
        Return DirectCast(GetType(RadGridView).GetField("View", Hidden).GetValue(grid), DataGridView)
    End Function

    Friend Shared Function ColumnOf(view As DataGridView, name As String) As Integer
        Return view.Columns.Cast(Of DataGridViewColumn).First(Function(c) DirectCast(c.Tag, GridViewColumn).Name = name).Index
    End Function

    ''' <summary>
    ''' A left click on a shown cell. On a check box, Mono's view takes the content click from the screen's
    ''' mouse position, so the click on the box is raised as the content click it makes.
    ''' </summary>
    Private Shared Sub ClickCell(view As DataGridView, row As Integer, column As Integer)
        Dim r = view.GetCellDisplayRectangle(column, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        view.Focus()
        Raise(view, "OnMouseDown", e)
        Raise(view, "OnMouseUp", e)
        If TypeOf view(column, row) Is DataGridViewCheckBoxCell Then Raise(view, "OnCellContentClick", New DataGridViewCellEventArgs(column, row))
        Pump()
    End Sub

    ''' <summary>Lets the form's queued work (the grid's syncs and editors) run.</summary>
    Private Shared Sub Pump()
        Dim until = Date.Now.AddMilliseconds(300)
        TradingTests.WaitFor(Function() Date.Now > until)
    End Sub


    ''' <summary>
    ''' Adds a client currencies policy named prefix and a number in Admin › Clients Policies and opens it, its details
    ''' read from the server and bound; the policy's name.
    ''' </summary>
    Private Shared Function AddAndOpenPolicy(prefix As String) As String
        Forms.frmMDI.btnElementClientsPolicies.PerformClick()
        Dim form = Forms.frmClientsPolicies, tree = form.TreeViewClientCurrencies, grid = form.dgrdCurrenciesSelectedPolicy
        Assert.True(TradingTests.WaitFor(Function() form.Visible))
        form.RadTabbedFormControls.SelectedTab = form.TabClientCurrenciesPolicies
        Dim name = $"{prefix} {Date.Now.Ticks Mod 1000000}"
        form.txtCurrenciesPolicyName.Text = name
        form.btnCurrenciesAdd.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() PolicyTests.NodeOf(tree, name) IsNot Nothing AndAlso form.btnCurrenciesAdd.Enabled), form.lblCurrenciesNote.Text)
        PolicyTests.DoubleClick(tree, PolicyTests.NodeOf(tree, name))
        Dim id = CLng(form.GroupCurrenciesSelectedPolicies.Tag), view = ViewOf(grid)
        ' The details are read from the server, then bound.
        Assert.True(TradingTests.WaitFor(Function() mGeneral.clientCurrenciesPoliciesDicc(id).CurrenciesDetails IsNot Nothing AndAlso view.RowCount > 0 AndAlso grid.Rows.All(Function(r) form.CurrentDic.ContainsValue(r.DataBoundItem))))
        Return name
    End Function

    <Fact>
    Public Sub TickedSymbolsTakeTheMultiEditValueAndTheServerStoresIt()
        Dim name = AddAndOpenPolicy("ME")
        Dim form = Forms.frmClientsPolicies, tree = form.TreeViewClientCurrencies, grid = form.dgrdCurrenciesSelectedPolicy
        Dim id = CLng(form.GroupCurrenciesSelectedPolicies.Tag), view = ViewOf(grid)
        Pump()
        Dim symbolAt = Function(symbol As String) Enumerable.Range(0, view.RowCount).First(Function(i) CStr(view(ColumnOf(view, "cSymbolName"), i).Value) = symbol)

        ' EURUSD and GBPUSD ticked: the multi-edit group shows.
        ClickCell(view, symbolAt("EURUSD"), ColumnOf(view, "cSelected"))
        ClickCell(view, symbolAt("GBPUSD"), ColumnOf(view, "cSelected"))
        Assert.True(form.GrpMultieditDgrd.Visible)

        ' Open commission value 7 entered in the multi-edit row (F2, typed, Enter) fills the ticked rows.
        Dim multi = ViewOf(form.dgrdMultiedit)
        ClickCell(multi, 0, ColumnOf(multi, "cOpenCommissionValue"))
        Raise(multi, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.True(TradingTests.WaitFor(Function() multi.Controls.OfType(Of ComboBox).Any()))
        Dim editor = multi.Controls.OfType(Of ComboBox).First()
        editor.Text = "7"
        Raise(editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Dim shown = Function(symbol As String) grid.Rows.First(Function(r) CStr(r.Cells("cSymbolName").Value) = symbol).Cells("cOpenCommissionValue").Value
        Assert.Equal({7D, 7D, 0D}, {shown("EURUSD"), shown("GBPUSD"), shown("USDJPY")}.Select(Function(v) CDec(v)))

        AccountJobsTests.Answer("Yes")
        form.btnCurrenciesUpdate.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() form.lblCurrenciesNote.Text = "Policy Updated Successfully." AndAlso form.btnCurrenciesUpdate.Enabled))
        Dim stored = Task.Run(Function() mGeneral._LannoVia.AdminService.GetCurrenciesPolicyDetailsAsync(Of ClientCurrenciesPolicyDetails)(id)).Result.Data
        Assert.Equal({7D, 7D, 0D}, {10L, 11L, 12L}.Select(Function(c) stored.First(Function(d) d.CurrencyId = c).OpenCommissionValue))

        ' Opened again, the policy shows them again and no multi-edit group.
        PolicyTests.DoubleClick(tree, PolicyTests.NodeOf(tree, name))
        Assert.False(form.GrpMultieditDgrd.Visible)
        Assert.Equal({7D, 7D, 0D}, {shown("EURUSD"), shown("GBPUSD"), shown("USDJPY")}.Select(Function(v) CDec(v)))
        AccountJobsTests.Answer("Yes")
        form.btnCurrenciesDelete.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() Not mGeneral.clientCurrenciesPoliciesDicc.ContainsKey(id)))
        form.Close()
    End Sub

    <Fact>
    Public Sub SpreadTypedPastTheIntegerRangeIsTakenAsZero()
        AddAndOpenPolicy("SP")
        Dim form = Forms.frmClientsPolicies, grid = form.dgrdCurrenciesSelectedPolicy
        Dim id = CLng(form.GroupCurrenciesSelectedPolicies.Tag), view = ViewOf(grid)
        form.DropDownParams.SelectedValue = General.ParametersTypes_Enum.Spread
        Pump()
        Dim row = Enumerable.Range(0, view.RowCount).First(Function(i) CStr(view(ColumnOf(view, "cSymbolName"), i).Value) = "EURUSD")

        ' A spread of 3000000000 typed in EURUSD's cell (F2, typed, Enter) is past the whole numbers the cell takes: it reads 0.
        ClickCell(view, row, ColumnOf(view, "cSpread"))
        Raise(view, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.True(TradingTests.WaitFor(Function() view.Controls.OfType(Of ComboBox).Any()))
        Dim editor = view.Controls.OfType(Of ComboBox).First()
        editor.Text = "3000000000"
        Raise(editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.False(view.Controls.OfType(Of ComboBox).Any())
        Assert.Equal(0D, CDec(grid.Rows.First(Function(r) CStr(r.Cells("cSymbolName").Value) = "EURUSD").Cells("cSpread").Value))

        AccountJobsTests.Answer("Yes")
        form.btnCurrenciesDelete.PerformClick()
        Assert.True(TradingTests.WaitFor(Function() Not mGeneral.clientCurrenciesPoliciesDicc.ContainsKey(id)))
        form.Close()
    End Sub

End Class
