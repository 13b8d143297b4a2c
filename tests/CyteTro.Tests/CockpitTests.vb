''' <summary>
''' The Liquidation Cockpit on a selected client under an office (client3, account 100005): a rule that fires on
''' the client's open positions.
''' </summary>
<Collection("server")>
Public Class CockpitTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ProgramStart.EnsureRootLoggedIn()
        If mGeneral.vSelectedUser?.UserId <> 5 Then
            ' After a fresh login the program selects the last selected account once its loads are done; a selection
            ' made while that one runs is dropped.
            Assert.True(TradingTests.WaitFor(Function() mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
            ' What Enter in the navigator's search box does with account 100005.
            mGeneral.SelectUser(5, False, False, Forms.frmNavigator)
            Assert.True(TradingTests.WaitFor(Function() mGeneral.vSelectedUser?.UserId = 5 AndAlso mGeneral.systemIsReady AndAlso Not mGeneral.isSelectingUser))
        End If
    End Sub

    ''' <summary>The ribbon's Liquidation Cockpit with an enabled rule Total Pnl &lt; point filled in, not yet added.</summary>
    Private Shared Function NewRule(point As Decimal) As frmLiquidationCockpit
        Forms.frmLiquidationCockpit.ShowForm()
        Dim cockpit = Forms.frmLiquidationCockpit
        cockpit.DropDownParams.SelectedIndex = 2
        cockpit.DropDownOperations.SelectedIndex = 1
        cockpit.txtPoint.Text = CStr(point)
        cockpit.chkEnabled.Checked = True
        Return cockpit
    End Function

    <Fact>
    Public Sub ClosePositionsRuleClosesTheClientsDealsWhenItsPnlFallsBelowThePoint()
        ' A deal bought from the market ticket (New Position); other tests may have left the client deals of its own.
        TradingTests.BuyFromTicket(10)
        ' What the ribbon's Liquidation Cockpit opens: a rule Total Pnl < point that closes the positions, the point set
        ' 1000 above the Total P/L shown, as the client's earlier deals (a USDJPY lot that TradingTests transfers to it)
        ' move it with the prices.
        Dim point = Math.Ceiling(mGeneral.vSelectedUser.FinancialStandings.TotalPnL) + 1000
        Dim cockpit = NewRule(point)
        Assert.True(cockpit.rdClosePositions.IsChecked)
        ClickAt(cockpit, cockpit.btnAdd)
        Dim rule = cockpit.rulesDic.Values.Single(Function(r) r.Parameter = General.LiquidationRuleParam_Enum.Total_Pnl AndAlso r.Point = point)
        ' The next price fires it: the rule is spent, its hit is logged and the server closes the deals.
        Assert.True(TradingTests.WaitFor(Function() Forms.FrmTrade.dgrdOpenPositions.Rows.Count = 0))
        Assert.False(rule.Enabled)
        Assert.Contains(cockpit.dgrdLogs.Rows, Function(r) CStr(r.Cells("LogText").Value).StartsWith("Account: 100005 HIT: "))
        cockpit.DeleteRuleFromDictionary(cockpit.rulesDic.First(Function(p) p.Value Is rule).Key)
        cockpit.Close()
    End Sub

    <Fact>
    Public Sub CoverRuleOpensItsPercentageOfTheNetTradesOnItsAccountOnTheSameSide()
        ' A deal bought from the market ticket gives the client a Buy net trade of the symbol.
        TradingTests.BuyFromTicket(10)
        Dim net = Function() mGeneral.vSelectedUser.netTradeDic.Values.FirstOrDefault(Function(n) n.NetCurrencyId = 10 AndAlso n.NetType = General.NewPosition_Enum.Buy)
        Assert.True(TradingTests.WaitFor(Function() net() IsNot Nothing))
        Dim deals = Forms.FrmTrade.dgrdOpenPositions.Rows.Count
        ' Ann's positions of the symbol bought with half the client's net amount.
        Dim covers = Function()
                         Dim positions = _LannoVia.TradingService.GetOpenPositionsAsync(3)
                         Assert.True(ServerFixture.WaitFor(Function() positions.IsCompleted))
                         Return positions.Result.Data.Where(Function(p) p.PosCurrencyId = 10 AndAlso p.PosType = General.NewPosition_Enum.Buy AndAlso p.PosAmount = net().NetAmount / 2).Count()
                     End Function
        Dim before = covers()
        ' A rule Total Pnl < point that covers the client's net trades with half their amount, on the same side, on Ann's
        ' account 100003.
        Dim point = Math.Ceiling(mGeneral.vSelectedUser.FinancialStandings.TotalPnL) + 1000
        Dim cockpit = NewRule(point)
        ClickAt(cockpit, cockpit.rdCoverPositions)
        cockpit.txtAccountId.Text = "100003"
        cockpit.txtPercentage.Text = "50"
        cockpit.DropDownDirection.SelectedValue = CStr(General.CoveringDirection_Enum.Same)
        ClickAt(cockpit, cockpit.btnAdd)
        Dim rule = cockpit.rulesDic.Values.Single(Function(r) r.Parameter = General.LiquidationRuleParam_Enum.Total_Pnl AndAlso r.Point = point)
        Assert.True(TradingTests.WaitFor(Function() covers() > before))
        ' Nothing is opened on the selected client itself.
        Assert.Equal(deals, Forms.FrmTrade.dgrdOpenPositions.Rows.Count)
        cockpit.DeleteRuleFromDictionary(cockpit.rulesDic.First(Function(p) p.Value Is rule).Key)
        cockpit.Close()
    End Sub

    ''' <summary>
    ''' A user's click at the middle of control: the point lies inside the cockpit, and what lies under it there takes the
    ''' click.
    ''' </summary>
    Private Shared Sub ClickAt(cockpit As frmLiquidationCockpit, control As Windows.Forms.Control)
        Dim at As New Drawing.Point(control.Width \ 2, control.Height \ 2)
        Dim c = control
        While c IsNot cockpit
            at.Offset(c.Location)
            c = c.Parent
        End While
        Assert.True(cockpit.ClientRectangle.Contains(at), control.Name & " lies outside the form")
        Dim under As Windows.Forms.Control = cockpit
        Do While under.GetChildAtPoint(at) IsNot Nothing
            under = under.GetChildAtPoint(at)
            at.Offset(-under.Left, -under.Top)
        Loop
        JobSteps.Raise(under, "OnClick", EventArgs.Empty)
    End Sub

End Class
