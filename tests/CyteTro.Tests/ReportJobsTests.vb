Imports System.Windows.Forms

''' <summary>
''' The reports as a dealer asks for them: the report's menu item opens its form, a click on an
''' account in the navigator adds it, Request Report fills the reports grid; and the grid's export.
''' </summary>
<Collection("server")>
Public Class ReportJobsTests

    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        AccountJobsTests.LogInAsRoot()
        ' A login of the test before may still be loading: the report rows read the users and the dealer's policy.
        Assert.True(AccountJobsTests.Until(Function() mGeneral.systemIsReady AndAlso mGeneral.loggedDealerGenericPolicy IsNot Nothing))
    End Sub

    ''' <summary>A click on the account's node in the navigator, as the tree raises it.</summary>
    Private Shared Sub ClickAccount(id As String)
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        Assert.True(AccountJobsTests.Until(Function() tree.GetNodeByName(id) IsNot Nothing))
        Dim node = tree.GetNodeByName(id)
        tree.GetType().GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
    End Sub

    ''' <summary>Opens the report from its menu item, adds the account, requests; the screen it builds.</summary>
    Private Shared Sub Report(menuItem As Telerik.WinControls.UI.RadMenuItem, form As Form, account As String, expected As General.ReportType_Enum)
        mGeneral.LastRequestedReport = General.ReportType_Enum.Settlement
        menuItem.PerformClick()
        Assert.True(form.Visible)
        ' The form starts with the accounts of the last report; a click on one already there takes it off.
        ' The reports that take clients alone take a click only on a node under the clients' root; the
        ' users details report, asked for before, hands its account on to them wherever its node sits.
        Dim users As List(Of Long) = Part(form, "ReportDropDownObj").usersList
        If Not users.Contains(CLng(account)) Then ClickAccount(account)
        Assert.True(DirectCast(Part(form, "ReportDropDownObj").usersList, List(Of Long)).Contains(CLng(account)))
        DirectCast(Part(form, "btnRequestReport"), Telerik.WinControls.UI.RadButton).PerformClick()
        ' With rows the request form closes; with none it says so.
        Dim note As Telerik.WinControls.UI.RadLabel = Part(form, "lblNote")
        Assert.True(AccountJobsTests.Until(Function() mGeneral.LastRequestedReport = expected AndAlso (Not form.Visible OrElse note.Text <> Global.CyteTro.My.Resources.GeneralStrings.GeneratingReport)), expected.ToString())
        Assert.True(Not form.Visible OrElse note.Text = Global.CyteTro.My.Resources.GeneralStrings.NoDataToDisplay, note.Text)
        form.Close()
    End Sub

    ''' <summary>A control or field of the form that the designer declares Friend.</summary>
    Private Shared Function Part(form As Form, name As String) As Object
        Const Any = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim p = form.GetType().GetProperty(name, Any)
        Return If(p IsNot Nothing, p.GetValue(form), form.GetType().GetField(name, Any).GetValue(form))
    End Function

    Private Shared Sub UsersDetails()
        Report(Forms.frmMDI.RadMenuItemUsersDetailsReport, Forms.frmUsersDetailsReport, "3", General.ReportType_Enum.UsersDetailsReport)
    End Sub

    <Fact>
    Public Sub UsersDetailsReportListsTheAccount()
        UsersDetails()
        Assert.False(Forms.frmUsersDetailsReport.Visible)
        ' The account's policies and creator by name, and the date it was opened.
        Dim row = Forms.FrmReports.dgrdReport.Rows.Single()
        For Each policy In {"StringCurrenciesPolicyName", "StringGenerecPolicyName"}
            Assert.NotEqual(Global.CyteTro.My.Resources.GeneralStrings.NoPrivPolicy, CStr(row.Cells(policy).Value))
        Next
        Assert.Equal("DLR-root", row.Cells("StringCreatedByName").Value)
        Assert.NotEmpty(CStr(row.Cells("OpenDate").Value))
    End Sub

    <Fact>
    Public Sub OrdersReportNamesTheOrdersMaker()
        ' An entry order of client1 placed by the dealer from elsewhere.
        Dim comment = "maker " & Guid.NewGuid().ToString("N"), token = LogInElsewhere("dealer", "dealer1234")("token").ToString()
        ServerCall("POST", "trading/api/v1/entryOrder", "{""entryOrderCreateForms"":[{""userId"":3,""currencyId"":10,""entryOrderType"":4,""orderAmount"":1,""price"":1.02,""comment"":""" & comment & """}]}", token)
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemOrdersReport, Forms.frmOrdersReport, "3", General.ReportType_Enum.OrdersReport)
        Assert.Equal("dealer", Forms.FrmReports.dgrdReport.Rows.Single(Function(r) CStr(r.Cells("orderComment").Value) = comment).Cells("MakerUsername").Value)
    End Sub

    <Fact>
    Public Sub MoneyTransactionsReportIsBuilt()
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemMoneyTransactionsReport, Forms.frmMoneyTransactionsReport, "3", General.ReportType_Enum.MoneyTransactionReport)
    End Sub

    ''' <summary>An admin service whose every call throws, as a call cut off on the way does.</summary>
    Private Class FailingAdminService
        Inherits Runtime.Remoting.Proxies.RealProxy
        Public Sub New()
            MyBase.New(GetType(IAdminService))
        End Sub
        Public Overrides Function Invoke(msg As Runtime.Remoting.Messaging.IMessage) As Runtime.Remoting.Messaging.IMessage
            Return New Runtime.Remoting.Messaging.ReturnMessage(New Net.Http.HttpRequestException("cut off"), DirectCast(msg, Runtime.Remoting.Messaging.IMethodCallMessage))
        End Function
    End Class

    <Fact>
    Public Sub MoneyTransactionsReportWhoseCallThrowsReleasesTheForm()
        Forms.frmMDI.RadMenuItemMoneyTransactionsReport.PerformClick()
        Dim form = Forms.frmMoneyTransactionsReport
        If Not form.ReportDropDownObj.usersList.Contains(3) Then form.ReportDropDownObj.usersList.Add(3)
        Dim service = mGeneral._LannoVia.AdminService
        mGeneral._LannoVia.AdminService = DirectCast(New FailingAdminService().GetTransparentProxy(), IAdminService)
        Try
            form.btnRequestReport.PerformClick()
            Assert.True(AccountJobsTests.Until(Function() form.btnRequestReport.Enabled), form.lblNote.Text)
        Finally
            mGeneral._LannoVia.AdminService = service
        End Try
        Assert.Equal("Unable To Get Money Transactions Report, Please Try Again Later.", form.lblNote.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub FinancialStandingReportsAreBuilt()
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemDetailedFinancialStanding, Forms.frmFinancialStandingsReport, "3", General.ReportType_Enum.FinancialStandingsReport)
        Assert.True(Forms.FrmReports.dgrdReport.Rows.Count > 0)
        Report(Forms.frmMDI.RadMenuItemFinancialStandingHistory, Forms.frmFinancialStandingsHistoryReport, "3", General.ReportType_Enum.FinancialStandingsHistoryReport)
    End Sub

    <Fact>
    Public Sub LoginJournalCashCreditAndMarketOrderReportsAreBuilt()
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemLoginHistoryReport, Forms.frmLoginHistoryReport, "3", General.ReportType_Enum.LoginHistoryReport)
        Report(Forms.frmMDI.RadMenuItemJournalReport, Forms.frmJournalReport, "3", General.ReportType_Enum.JournalReport)
        Report(Forms.frmMDI.RadMenuItemCashRequestsReport, Forms.frmCashRequestsReport, "3", General.ReportType_Enum.CashRequestsReport)
        Report(Forms.frmMDI.RadMenuItemCreditLoansReport, Forms.frmCreditLoansReport, "3", General.ReportType_Enum.CreditLoansReport)
        Report(Forms.frmMDI.RadMenuItemOpenMarketHistory, Forms.frmMarketOrderHistoryReport, "3", General.ReportType_Enum.OpenMarketHistoryReport)
    End Sub

    <Fact>
    Public Sub MarketOrderHistoryListsAFilledOrderWithItsDeal()
        ' client16's market buy of GBPUSD, sent from elsewhere, waits under its Time Acceptance (two seconds), then fills.
        Dim comment = "robo " & Guid.NewGuid().ToString("N"), token = LogInElsewhere("client16", "client1234")("token").ToString()
        ServerCall("POST", "trading/api/v1/client/trading/new/market", "[{""userId"":16,""posCurrencyId"":11,""posType"":1,""posAmount"":1,""posComment"":""" & comment & """}]", token)
        Threading.Thread.Sleep(4000)
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemOpenMarketHistory, Forms.frmMarketOrderHistoryReport, "16", General.ReportType_Enum.OpenMarketHistoryReport)
        Dim row = Forms.FrmReports.dgrdReport.Rows.Single(Function(r) CStr(r.Cells("Comment").Value) = comment)
        Assert.True(CLng(row.Cells("AcceptedOpenPositionId").Value) > 0)
    End Sub

    ''' <summary>A credit loan of client1 (account 3) sent as frmCreateUpdateCreditLoan sends it; its comment.</summary>
    Private Shared Function NewLoan() As String
        Dim comment = "loan " & Guid.NewGuid().ToString("N")
        mServer.RequestCreateCreditLoan(New NewCreditLoanModel With {.NewCreditLoanForms = New DisposableList(Of CreditLoanForm) From {New CreditLoanForm With {.Amount = 123, .Comment = comment, .UserId = 3}}}, Forms.frmCreateUpdateCreditLoan)
        Assert.True(AccountJobsTests.Until(Function() mGeneral.pendingCreditLoansDic.Values.Any(Function(l) l.Comment = comment)))
        Return comment
    End Function

    <Fact>
    Public Sub CreditLoansReportShowsTheLoansAmountAndComment()
        Dim comment = NewLoan()
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemCreditLoansReport, Forms.frmCreditLoansReport, "3", General.ReportType_Enum.CreditLoansReport)
        Assert.Equal(123D, CDec(Forms.FrmReports.dgrdReport.Rows.Single(Function(r) CStr(r.Cells("Comment").Value) = comment).Cells("Amount").Value))
    End Sub

    <Fact>
    Public Sub TransactionsReportListsACreditLoanAndUnderEntryAnEntryOrderWithItsSymbol()
        Dim comment = NewLoan()
        ' An entry order of client1 on EURUSD placed by the dealer from elsewhere.
        Dim order = "entry " & Guid.NewGuid().ToString("N"), token = LogInElsewhere("dealer", "dealer1234")("token").ToString()
        ServerCall("POST", "trading/api/v1/entryOrder", "{""entryOrderCreateForms"":[{""userId"":3,""currencyId"":10,""entryOrderType"":4,""orderAmount"":1,""price"":1.02,""comment"":""" & order & """}]}", token)
        UsersDetails()
        Report(Forms.frmMDI.RadMenuItemTransactionsReport, Forms.frmTransactionsReport, "3", General.ReportType_Enum.LiveTransactionsReport)
        Assert.Contains(Forms.FrmReports.dgrdReport.Rows, Function(r) CStr(r.Cells("comment").Value) = comment)
        ' The type Entry picked (after All) leaves the loan out and lists the entry order, named by its symbol.
        Forms.frmMDI.RadMenuItemTransactionsReport.PerformClick()
        Forms.frmTransactionsReport.DropDownTrxType.SelectedIndex = 1
        Report(Forms.frmMDI.RadMenuItemTransactionsReport, Forms.frmTransactionsReport, "3", General.ReportType_Enum.LiveTransactionsReport)
        Assert.DoesNotContain(Forms.FrmReports.dgrdReport.Rows, Function(r) CStr(r.Cells("comment").Value) = comment)
        Assert.Equal("EURUSD", Forms.FrmReports.dgrdReport.Rows.Single(Function(r) CStr(r.Cells("comment").Value) = order).Cells("currencyName").Value)
    End Sub

    <Fact>
    Public Sub JournalNamesTheActionTypeOfAnAmountUnitCreatedAndOfEveryRow()
        ' A credit loan, which no journal action type names, made first.
        NewLoan()
        Forms.frmMDI.btnElementAmountUnits.PerformClick()
        Dim name = "Journal" & Date.Now.Ticks Mod 100000
        Forms.frmAmountUnits.txtUnitName.Text = name
        Forms.frmAmountUnits.txtUnitFactor.Text = "25"
        Forms.frmAmountUnits.btnAdd.PerformClick()
        Assert.True(AccountJobsTests.Until(Function() mGeneral.amountUnitsDic.Values.Any(Function(u) u.UnitName = name)))
        Forms.frmAmountUnits.Close()
        Dim id = mGeneral.amountUnitsDic.Values.First(Function(u) u.UnitName = name).UnitId
        Report(Forms.frmMDI.RadMenuItemJournalReport, Forms.frmJournalReport, "1", General.ReportType_Enum.JournalReport)
        Assert.Equal("Create Amount Unit", Forms.FrmReports.dgrdReport.Rows.Single(Function(r) CStr(r.Cells("AffectedName").Value) = "units " & id).Cells("ActionTypeName").Value)
        Assert.All(Forms.FrmReports.dgrdReport.Rows, Sub(r) Assert.NotEqual("", CStr(r.Cells("ActionTypeName").Value)))
    End Sub

    <Fact>
    Public Sub ReportWithoutAccountAsksForOne()
        Forms.frmMDI.RadMenuItemUsersDetailsReport.PerformClick()
        Dim form = Forms.frmUsersDetailsReport
        form.ReportDropDownObj.usersList.Clear()
        form.btnRequestReport.PerformClick()
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.SelectUserFromNavigator, form.lblNote.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ReportGridIsExportedToEachFormat()
        UsersDetails()
        Dim folder = IO.Path.Combine(mGeneral.commonAppDataFolder, "exports")
        Dim items = {Forms.FrmReports.RadMenuItemExportXLSX, Forms.FrmReports.RadMenuItemExportPDF, Forms.FrmReports.RadMenuItemExportCSV, Forms.FrmReports.RadMenuItemExportTXT}
        For Each kind In {"Xlsx", "Pdf", "Csv", "Txt"}
            Dim since = Date.Now.AddSeconds(-1)
            items(Array.IndexOf({"Xlsx", "Pdf", "Csv", "Txt"}, kind)).PerformClick()
            Assert.True(AccountJobsTests.Until(Function() IO.Directory.Exists(folder) AndAlso IO.Directory.GetFiles(folder, "dgrdReport*." & kind).Any(Function(f) IO.File.GetLastWriteTime(f) >= since)), kind)
        Next
        Dim csv = IO.Directory.GetFiles(folder, "dgrdReport*.Csv").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
        Assert.Contains("client1", IO.File.ReadAllText(csv))
    End Sub

    <Fact>
    Public Sub PdfExportKeepsTheRowsLegible()
        UsersDetails()
        Dim folder = IO.Path.Combine(mGeneral.commonAppDataFolder, "exports")
        Dim since = Date.Now.AddSeconds(-1)
        Forms.FrmReports.RadMenuItemExportPDF.PerformClick()
        Assert.True(AccountJobsTests.Until(Function() IO.Directory.Exists(folder) AndAlso IO.Directory.GetFiles(folder, "dgrdReport*.Pdf").Any(Function(f) IO.File.GetLastWriteTime(f) >= since)))
        Dim pdf = IO.File.ReadAllText(IO.Directory.GetFiles(folder, "dgrdReport*.Pdf").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last())
        Assert.All(Text.RegularExpressions.Regex.Matches(pdf, "/F1 ([\d.]+) Tf").Cast(Of Text.RegularExpressions.Match)(), Sub(m) Assert.True(Val(m.Groups(1).Value) >= 6, m.Value))
        Assert.Contains("client1@localhost", pdf)
    End Sub

End Class
