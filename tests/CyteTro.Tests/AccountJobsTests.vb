Imports System.Windows.Forms

''' <summary>
''' The account and money jobs of the back office as a dealer runs them: each starts from the form's
''' ShowForm or the menu item's handler and its button, against the server stand-in, logged in as root.
''' </summary>
<Collection("server")>
Public Class AccountJobsTests

    ''' <summary>
    ''' My.Forms makes a new form whenever its property is read while the old instance is Nothing or
    ''' disposed, so a test that reads a form after it closed gets a fresh one.
    ''' </summary>
    Private Shared ReadOnly Forms As Global.CyteTro.My.MyProject.MyForms = Global.CyteTro.My.MyProject.Forms

    Public Sub New()
        ' Each test's constructor logs in first, and xUnit runs the tests of the "server"
        ' collection one at a time, so every test starts as root even if an earlier test changed
        ' the session.
        LogInAsRoot()
    End Sub

    ''' <summary>As SessionTests' constructor, waiting with Until.</summary>
    Friend Shared Sub LogInAsRoot()
        ' Ensure comes first, and the login is skipped when root, user 1, is already logged in.
        ProgramStart.Ensure()
        If mGeneral.loggedUserID <> 1 Then
            If Forms.frmMDI.IsDisposed Then Forms.frmMDI = Nothing
            Forms.frmMDI.Show()
            Dim login = Forms.frmLogin
            ' Credentials are sent only once the login form is visible and has put a note, the
            ' sign this code takes that the form is ready for them.
            Assert.True(Until(Function() login.Visible AndAlso login.lblNote.Text <> ""))
            mServer.RequestConnectSystem(login, "root", "root1234")
            ' The result is not asserted here, so when the wait runs out after 10 seconds, the
            ' test's own waits fail instead.
            Until(Function() mGeneral.loggedUserID = 1 AndAlso mGeneral.systemIsReady)
        End If
    End Sub

    ''' <summary>
    ''' ServerFixture.WaitFor with the market watch grid out of sight. Application.DoEvents returns only
    ''' once the queue is empty, and with live prices the market watch never empties it: each Bid cell's
    ''' formatting sets Currency.StatusImage to a new image from My.Resources, which notifies, which
    ''' repaints the grid, which formats the cell again. A grid out of sight is not painted.
    ''' </summary>
    Friend Shared Function Until(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        ' Any caller that waits for a server answer goes through here, and the Finally shows the
        ' grid again even when WaitFor throws.
        Dim grid = Forms.FrmMarketWatch.dgrdSymbols
        grid.Visible = False
        Try
            Return ServerFixture.WaitFor(condition, seconds)
        Finally
            grid.Visible = True
        End Try
    End Function

    ''' <summary>Answers the next message box with the given button, as a user would, once it shows.</summary>
    Friend Shared Sub Answer(button As String)
        ' A WinForms Timer ticks on the UI thread, so it still fires while the modal box runs its
        ' own loop. Answer must be called before the click that opens the box, because
        ' PerformClick does not return until the box closes.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' The namespace test skips the program's own modal forms, which
                                   ' live in other namespaces, and LastOrDefault takes the most
                                   ' recently opened box.
                                   Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms")
                                   If box Is Nothing Then Return
                                   ' Disposing before the click stops another tick from firing
                                   ' while the click's handler runs.
                                   timer.Dispose()
                                   ' The ampersand is removed so that a mnemonic caption such as
                                   ' "&Yes" matches "Yes". First throws when the box has no such
                                   ' button.
                                   box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub AmountUnitIsAddedUpdatedAndDeleted()
        Forms.frmMDI.btnElementAmountUnits.PerformClick()
        Dim units = Forms.frmAmountUnits
        ' Mod binds tighter than &, so only the last five digits of the ticks are kept: ticks
        ' ending in 638421 give "Unit38421".
        Dim name = "Unit" & Date.Now.Ticks Mod 100000
        units.txtUnitName.Text = name
        units.txtUnitFactor.Text = "25"
        units.btnAdd.PerformClick()
        Assert.True(Until(Function() units.lblNote.Text = "Amount Unit Created Successfully." AndAlso mGeneral.amountUnitsDic.Values.Any(Function(u) u.UnitName = name)))
        Dim unit = mGeneral.amountUnitsDic.Values.First(Function(u) u.UnitName = name)
        Assert.True(units.dgrdAmountUnits.Rows.Any(Function(r) r.Cells(frmAmountUnitsColumns.UnitName).Value = name))

        ' The unit is loaded into the form as if it had been picked in the grid, so Update and
        ' Delete act on it.
        units.FillSelectedAmountUnit(unit)
        units.txtUnitFactor.Text = "50"
        Answer("Yes")
        units.btnUpdate.PerformClick()
        Assert.True(Until(Function() unit.UnitFactor = 50))

        Answer("Yes")
        units.btnDelete.PerformClick()
        Assert.True(Until(Function() Not mGeneral.amountUnitsDic.ContainsKey(unit.UnitId)))
        Assert.False(units.dgrdAmountUnits.Rows.Any(Function(r) r.Cells(frmAmountUnitsColumns.UnitName).Value = name))

        ' With no name the unit can't be added.
        units.txtUnitName.Text = ""
        Assert.False(units.btnAdd.Enabled)
        units.Close()
    End Sub

    ''' <summary>Selects the account's node in the navigator and clicks the menu item, as its context menu does.</summary>
    Private Shared Sub OnAccount(id As String, item As Telerik.WinControls.UI.RadMenuItem)
        ' Nodes are named by account id, so the wait also covers an account the server has only
        ' just created.
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        Assert.True(Until(Function() tree.GetNodeByName(id) IsNot Nothing))
        tree.SelectedNode = tree.GetNodeByName(id)
        item.PerformClick()
    End Sub

    ''' <summary>
    ''' Shared across this class's tests, so one client is made and reused, and a new one is made
    ''' when it has left usersDictionary.
    ''' </summary>
    Private Shared ownClient As User

    ''' <summary>An account of these tests' own for the money jobs, so the seeded accounts keep their money.</summary>
    Private Shared Function OwnAccount() As String
        If ownClient Is Nothing OrElse Not mGeneral.usersDictionary.ContainsKey(ownClient.Id) Then ownClient = NewClient()
        Return CStr(ownClient.Id)
    End Function

    <Fact>
    Public Sub MoneyTransactionsOfEachTypeAreSent()
        Dim account = OwnAccount()
        ' Each kind opens the form again from the menu, because a booked transaction closes the
        ' form.
        For Each kind In {"Deposit", "Withdraw", "CreditIn", "CreditOut"}
            OnAccount(account, Forms.frmNavigator.MenuItemMoneyTransactions)
            ' A form that closed is made anew.
            Dim money = Forms.frmMoneyTransactions
            Assert.True(money.Visible, kind)
            ' The radio button is fetched by name through reflection, because its name comes from
            ' the loop's kind, such as "optCreditIn".
            Dim opt As Telerik.WinControls.UI.RadRadioButton = money.GetType().GetProperty("opt" & kind, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(money)
            opt.IsChecked = True
            ' An empty amount can't be sent.
            money.txtAmount.Text = ""
            Assert.False(money.btnAdd.Enabled)
            money.txtAmount.Text = "7"
            money.btnAdd.PerformClick()
            ' The form closes once the server has booked it.
            Assert.True(Until(Function() Not money.Visible), kind & ": " & money.lblNote.Text)
        Next
    End Sub

    <Fact>
    Public Sub MoneyTransactionIsUpdatedFromTheHistory()
        ' A deposit of its own, then the account selected with a double click as the navigator takes it.
        Dim account = OwnAccount()
        OnAccount(account, Forms.frmNavigator.MenuItemMoneyTransactions)
        Dim money = Forms.frmMoneyTransactions
        money.optDeposit.IsChecked = True
        money.txtAmount.Text = "11"
        money.txtComment.Text = "to update"
        money.btnAdd.PerformClick()
        Assert.True(Until(Function() Not money.Visible), money.lblNote.Text)
        Dim tree = Forms.frmNavigator.TreeViewAccounts
        ' The protected override is invoked through reflection, so RadTreeView raises
        ' NodeMouseDoubleClick just as a real double click with the left button on the account's
        ' node would (two clicks at 0, 0).
        tree.GetType().GetMethod("OnNodeMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeNodeMouseClickEventArgs(tree.GetNodeByName(account), MouseButtons.Left, 2, 0, 0)})
        Dim history = Forms.frmHistory.dgrdHistory
        ' The wait covers the selection of the user finishing and the history grid loading the
        ' deposit made above.
        Assert.True(Until(Function() mGeneral.vSelectedUser?.UserId = CLng(account) AndAlso Not mGeneral.isSelectingUser AndAlso history.Rows.Any(Function(r) CStr(r.Cells(frmHistoryColumns.Comment).Value) = "to update")))
        ' Making the row current is what the update menu item then acts on.
        history.Rows.First(Function(r) CStr(r.Cells(frmHistoryColumns.Comment).Value) = "to update").IsCurrent = True
        Forms.frmHistory.RadMenuItemUpdateTransaction.PerformClick()
        money = Forms.frmMoneyTransactions
        Assert.True(money.Visible)
        money.txtAmount.Text = "12"
        money.btnAdd.PerformClick()
        Assert.True(Until(Function() money.lblNote.Text = "Money Transaction Updated Successfully."), money.lblNote.Text)
        money.Close()
    End Sub

    <Fact>
    Public Sub MoneyIsTransferredUntilThereIsNotEnough()
        ' The call ensures ownClient exists, since it is the receiver of the money sent from
        ' account 3.
        OwnAccount()
        OnAccount("3", Forms.frmNavigator.MenuItemTransferMoneyFrom)
        Dim transfer = Forms.frmTransferMoney
        Assert.True(transfer.Visible)
        transfer.optBalance.IsChecked = True
        transfer.txtReceiverAccId.Text = CStr(ownClient.AccountId)
        transfer.txtSecondPassword.Text = "1003"
        transfer.txtAmount.Text = "3"
        transfer.btnAdd.PerformClick()
        Assert.True(Until(Function() transfer.lblNote.Text = "Money Transferred Successfully."), transfer.lblNote.Text)
        ' The amount is far above the balance left after the first transfer, so the server refuses
        ' it.
        transfer.txtAmount.Text = "999999999"
        transfer.btnAdd.PerformClick()
        Assert.True(Until(Function() transfer.lblNote.Text = "Not enough money."), transfer.lblNote.Text)
        transfer.Close()
    End Sub

    <Fact>
    Public Sub WithdrawalBeyondTheBalanceSaysNotEnoughMoney()
        OnAccount(OwnAccount(), Forms.frmNavigator.MenuItemMoneyTransactions)
        Dim money = Forms.frmMoneyTransactions
        money.optWithdraw.IsChecked = True
        money.txtAmount.Text = "999999999"
        money.btnAdd.PerformClick()
        Assert.True(Until(Function() money.lblNote.Text = "Not enough money."), money.lblNote.Text)
        money.Close()
    End Sub

    <Fact>
    Public Sub FinancialStandingsAreReset()
        Dim account = OwnAccount()
        Answer("Yes")
        OnAccount(account, Forms.frmNavigator.RadMenuItemResetFinancialStandings)
        Assert.True(Until(Function() Forms.frmMDI.lblNote.Text = Global.CyteTro.My.Resources.GeneralStrings.ResettingFinancialStandingValues), Forms.frmMDI.lblNote.Text)
    End Sub

    <Fact>
    Public Sub HistoryIsHiddenAndShownAgain()
        Dim history = Forms.frmShowHideHistory
        Dim account = OwnAccount()
        ' The history is first hidden and then shown, each pass opening the form again from the
        ' menu.
        For Each show In {False, True}
            OnAccount(account, Forms.frmNavigator.RadMenuItemHideHistory)
            Assert.True(history.Visible)
            history.chkFromBeginning.Checked = True
            history.chkTilNow.Checked = True
            If show Then history.optShow.IsChecked = True Else history.optHide.IsChecked = True
            ' The note is cleared so that the second pass cannot match the success note left by
            ' the first.
            history.lblNote.Text = ""
            history.btnSubmit.PerformClick()
            Assert.True(Until(Function() history.lblNote.Text = "History Records Visibility Updated Successfully."), history.lblNote.Text)
        Next
        history.Close()
    End Sub

    <Fact>
    Public Sub AnnounceNoteAndMailAreSentAndAskForTheirFields()
        ' The item as the menu names it.
        OnAccount("4", Forms.frmNavigator.RadContextMenuClients.Items.OfType(Of Telerik.WinControls.UI.RadMenuItem).First(Function(i) i.Text = "Client Office Announce Note"))
        Dim note = Forms.frmAnnounceNote
        note.txtSubject.Text = "Notice"
        note.txtBody.Text = ""
        ' An empty body keeps Announce disabled, which is checked here before the body is filled.
        Assert.False(note.btnAnnounce.Enabled)
        note.txtBody.Text = "Markets close early today."
        note.btnAnnounce.PerformClick()
        Assert.True(Until(Function() note.lblNote.Text = "Announce Note Sent Successfully."), note.lblNote.Text)
        note.Close()

        Forms.frmMDI.btnElementSendMail.PerformClick()
        Dim mail = Forms.frmMailEditor
        mail.txtUsernames.Text = ""
        mail.btnSend.PerformClick()
        ' The assert runs without waiting, since the missing names are reported by the form before
        ' anything reaches the server.
        Assert.Equal(Global.CyteTro.My.Resources.GeneralStrings.PleaseEnterUsernames, mail.lblNote.Text)
        mail.txtUsernames.Text = "client2"
        mail.txtSubject.Text = "Statement"
        mail.btnSend.PerformClick()
        Assert.True(Until(Function() mail.lblNote.Text = "Mail Sent Successfully"), mail.lblNote.Text)
        mail.Close()
    End Sub

    <Fact>
    Public Sub AnnounceNoteReachesItsAccount()
        ' Sent to the logged dealer's own node, the one account whose screen these tests see.
        OnAccount("1", Forms.frmNavigator.MenuItemDealerDepartmentAnnounceNote)
        Dim note = Forms.frmAnnounceNote
        note.txtSubject.Text = "Desk notice"
        note.txtBody.Text = "Markets close early today."
        note.btnAnnounce.PerformClick()
        ' The lookup is run again on each poll, because the message window opens only when the
        ' note comes back from the server.
        Dim shown = Function() Application.OpenForms.OfType(Of frmMultiMessage).FirstOrDefault(Function(f) f.Text = "Desk notice")
        Assert.True(Until(Function() shown() IsNot Nothing))
        shown().Close()
        note.Close()
    End Sub

    <Fact>
    Public Sub PolicyIsOverriddenOnTheSubtree()
        ' The note is cleared so that the wait cannot match a note left by an earlier test.
        Forms.frmMDI.lblNote.Text = ""
        Answer("Yes")
        OnAccount("2", Forms.frmNavigator.RadMenuItemOverrideDealerGenericPolicy)
        Assert.True(Until(Function() Forms.frmMDI.lblNote.Text = "Override Policy Done Successfully."), Forms.frmMDI.lblNote.Text)
    End Sub

    <Fact>
    Public Sub AccountNumberIsCopied()
        OnAccount("3", Forms.frmNavigator.RadMenuItemCopyAccount)
        Assert.Equal($"{Global.CyteTro.My.Resources.GeneralStrings.Account} 100003 {Global.CyteTro.My.Resources.GeneralStrings.CopiedToTheClipboard}", Forms.frmMDI.lblNote.Text)
        Assert.Equal("100003", Clipboard.GetText())
    End Sub

    ''' <summary>A new client under the dealer, made from the navigator's New Account item as a dealer makes one.</summary>
    Private Shared Function NewClient() As User
        ' Six hex digits of a new Guid make the name unique across runs, and its lower case serves
        ' as the username.
        Dim first = "Del" & Guid.NewGuid().ToString("N").Substring(0, 6)
        OnAccount("2", Forms.frmNavigator.MenuItemNewAccount)
        Dim form = Forms.frmNewEditClient
        ' Submit is attempted only after the form is visible and all three policy drop-downs have
        ' text.
        Assert.True(Until(Function() form.Visible AndAlso form.DropDownCurrencyPolicy.Text <> "" AndAlso form.DropDownRoboPolicy.Text <> "" AndAlso form.DropDownAccountCopierPolicy.Text <> ""))
        form.txtFirstName.Text = first
        form.txtUsername.Text = first.ToLower()
        form.txtPassword.Text = "client1234"
        form.DropDownCountry.Text = "Jordan"
        Assert.True(form.btnSubmit.Enabled)
        form.btnSubmit.PerformClick()
        ' The wait lasts until the new user is in usersDictionary and has a node in the navigator,
        ' so OnAccount can find that node afterwards.
        Assert.True(Until(Function() mGeneral.usersDictionary.Values.Any(Function(u) u.FirstName = first) AndAlso Forms.frmNavigator.TreeViewAccounts.GetNodeByName(CStr(mGeneral.usersDictionary.Values.First(Function(u) u.FirstName = first).Id)) IsNot Nothing), form.lblNote.Text)
        Return mGeneral.usersDictionary.Values.First(Function(u) u.FirstName = first)
    End Function

    <Fact>
    Public Sub AccountsAreDisconnectedDeletedAndHardDeleted()
        Dim client = NewClient()
        Forms.frmMDI.lblNote.Text = ""
        OnAccount(CStr(client.Id), Forms.frmNavigator.MenuItemClientsDisconnectSession)
        ' Assert.False passes only when no note appears within 10 seconds, so this step always
        ' takes the full wait.
        Assert.False(Until(Function() Forms.frmMDI.lblNote.Text <> ""), Forms.frmMDI.lblNote.Text)

        Answer("Yes")
        OnAccount(CStr(client.Id), Forms.frmNavigator.MenuItemDeleteAccount)
        ' A deleted account's node leaves the navigator, which is what the wait looks for.
        Assert.True(Until(Function() Forms.frmNavigator.TreeViewAccounts.GetNodeByName(CStr(client.Id)) Is Nothing))

        Dim other = NewClient()
        OnAccount(CStr(other.Id), Forms.frmNavigator.MenuItemHardDeleteAccount)
        Dim hard = Forms.frmHardDelete
        Assert.True(hard.Visible)
        ' The designer declares the button Private.
        Dim button As Telerik.WinControls.UI.RadButton = GetType(frmHardDelete).GetProperty("btnHardDelete", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(hard)
        hard.txtPassword.Text = "wrong"
        ' With the wrong password the hard delete button stays disabled.
        Assert.False(button.Enabled)
        hard.txtPassword.Text = "root1234"
        Answer("Yes")
        button.PerformClick()
        Assert.True(Until(Function() Forms.frmNavigator.TreeViewAccounts.GetNodeByName(CStr(other.Id)) Is Nothing))
        hard.Close()
    End Sub

End Class
