' Builds a popup panel that holds a checkable, filterable tree of office and client accounts and a
' second view that splits a trading amount across the checked clients. Checking nodes updates
' clientsDic through NodeCheckedChanged, and HandleDistributionConceptChanges then sets the
' editor's text and DistributionDictionary from how many clients are checked. With more than one
' client checked, the distribute button swaps in the distribution group, where the chosen type
' fills LocalDistDictionary and the grid. Confirming copies those amounts into
' DistributionDictionary and closes the popup. InitializeTreeView must run first, because it sets
' dropDown, container and marketTradingForm, which the later handlers use.
Imports Telerik.WinControls.UI

Public Class AccountsTreeViewDropDown

    ''' <summary>
    ''' Tri-state mode with AutoCheckChildNodes means checking an office node also checks its
    ''' descendants, and each of them raises NodeCheckedChanged. Node names hold user ids, so
    ''' lookups by id go through GetNodeByName.
    ''' </summary>
    Public WithEvents TreeViewAccounts As RadTreeView = New RadTreeView() With {
        .CheckBoxes = True,
        .Dock = DockStyle.Fill,
        .ImageList = frmNavigator.ImageList1,
        .AutoCheckChildNodes = True,
        .TriStateMode = True,
        .SortOrder = SortOrder.Ascending,
        .ShowLines = True
    }

    ''' <summary>
    ''' Its text is copied straight into the tree's Filter on every change.
    ''' </summary>
    Public WithEvents txtFilter As RadTextBox = New RadTextBox() With {
        .Dock = DockStyle.Top,
        .ShowNullText = True,
        .NullText = My.Resources.GeneralStrings.SearchByAccountName,
        .ShowClearButton = True
    }

    ''' <summary>
    ''' Hidden until SetClientsDictionariy finds more than one checked client.
    ''' </summary>
    Public WithEvents btnDistribute As RadButton = New RadButton() With {
        .Dock = DockStyle.Bottom,
        .Text = My.Resources.GeneralStrings.DistributePositionOnSelectedUsers,
        .Visible = False
    }

    ''' <summary>
    ''' Both groups are docked Fill in the same container, and the button handlers keep exactly one
    ''' of them visible.
    ''' </summary>
    Public WithEvents generalGroup As RadGroupBox = New RadGroupBox() With {.Dock = DockStyle.Fill, .Visible = True}
    Public WithEvents distributionGroup As RadGroupBox = New RadGroupBox() With {.Dock = DockStyle.Fill, .Visible = False}
    Public WithEvents dgrdDistribution As RadGridView = New RadGridView() With {.Dock = DockStyle.Fill, .AllowAddNewRow = False, .AllowDeleteRow = False, .AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill, .AllowEditRow = False, .ReadOnly = True, .ShowGroupPanel = False, .ShowRowHeaderColumn = False, .AllowRowResize = False}
    Public WithEvents dropDownDistributionType As RadDropDownList = New RadDropDownList() With {.Dock = DockStyle.Top, .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList, .DropDownAnimationEnabled = False, .Font = New Drawing.Font("Tahoma", 8, Drawing.FontStyle.Bold)}
    Public WithEvents btnConfirmDistribution As RadButton = New RadButton() With {.Dock = DockStyle.Bottom, .Text = My.Resources.GeneralStrings.Confirm}
    Public WithEvents btnCloseDistribution As RadButton = New RadButton() With {.Dock = DockStyle.Bottom, .Text = My.Resources.GeneralStrings.Close}

    Public dropDown As RadPopupEditor
    Public container As RadPopupContainer
    Public marketTradingForm As frmMarketTrading
    ''' <summary>
    ''' The result read by callers: empty when no client is checked, Nothing while several are
    ''' checked but unconfirmed, and one item with Amount -1 when a single client is checked.
    ''' </summary>
    Public DistributionDictionary As Dictionary(Of Int64, DistributionItem) = New Dictionary(Of Int64, DistributionItem)
    ''' <summary>
    ''' Working amounts rebuilt by each CalculateDistribution run; they become the result only when
    ''' confirmed.
    ''' </summary>
    Private LocalDistDictionary As Dictionary(Of Int64, DistributionItem) = New Dictionary(Of Int64, DistributionItem)
    Private DistributionBindingSource As SafeBindingSource = New SafeBindingSource()
    ''' <summary>
    ''' Checked users of Client type, keyed by id; office nodes never enter it.
    ''' </summary>
    Private clientsDic As Dictionary(Of Int64, User) = New Dictionary(Of Int64, User)

    ''' <summary>
    ''' Binds the three distribution types, with the enum value as the key and its description as
    ''' the text shown.
    ''' </summary>
    Public Sub FillDistributionTypes()
        Try
            ' Clearing the source first lets the display and value members be set before the new
            ' binding is attached.
            dropDownDistributionType.DataSource = Nothing
            Dim _Dictionary As Dictionary(Of General.DistributionType_Enum, String) = New Dictionary(Of General.DistributionType_Enum, String)
            _Dictionary.Add(General.DistributionType_Enum.ExactDistribution, mGeneral.GetEnumDescription(General.DistributionType_Enum.ExactDistribution, True))
            _Dictionary.Add(General.DistributionType_Enum.EqualDistribution, mGeneral.GetEnumDescription(General.DistributionType_Enum.EqualDistribution, True))
            _Dictionary.Add(General.DistributionType_Enum.EquityDistribution, mGeneral.GetEnumDescription(General.DistributionType_Enum.EquityDistribution, True))
            dropDownDistributionType.DisplayMember = "Value"
            dropDownDistributionType.ValueMember = "Key"
            dropDownDistributionType.DataSource = New BindingSource(_Dictionary, Nothing)
            _Dictionary = Nothing
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub TreeViewAccounts_NodeCheckedChanged(sender As Object, e As TreeNodeCheckedEventArgs) Handles TreeViewAccounts.NodeCheckedChanged
        If e.Node IsNot Nothing Then
            ' The node name is the user id as text, converted to Int64 for the call.
            SetClientsDictionariy(e.Node.Name, e.Node.Checked)
        End If
        ' Runs on every check change, including the cascaded changes from a parent node, so the
        ' editor text follows the current selection.
        HandleDistributionConceptChanges()
    End Sub

    ''' <summary>
    ''' Unchecking removes the id whether or not it was a client. With two checked clients the
    ''' distribute button shows; dropping back to one hides it.
    ''' </summary>
    Private Sub SetClientsDictionariy(userId As Int64, isChecked As Boolean)
        If isChecked Then
            Dim _clientNode As User = Nothing
            ' With no users dictionary, the null-conditional gives Nothing, which If treats as
            ' false, so nothing is added.
            If mGeneral.usersDictionary?.ContainsKey(userId) Then
                _clientNode = mGeneral.usersDictionary?(userId)
                If (Not Me.clientsDic.ContainsKey(_clientNode.Id)) AndAlso _clientNode.UserTypeId = General.UsersTypes_Enum.Client Then
                    Me.clientsDic.Add(_clientNode.Id, _clientNode)
                End If
            End If
            _clientNode = Nothing

        ElseIf Me.clientsDic.ContainsKey(userId) Then
            Me.clientsDic.Remove(userId)
        End If
        Me.btnDistribute.Visible = (Me.clientsDic.Count > 1)
    End Sub

    ''' <summary>
    ''' Chooses among three cases by clientsDic's count. A single client also has its type checked
    ''' again against the shared users dictionary.
    ''' </summary>
    Public Sub HandleDistributionConceptChanges()
        Try
            If Me.clientsDic.Count = 0 Then
                Me.dropDown.Text = My.Resources.GeneralStrings.NotAssigned
                Me.DistributionDictionary = New Dictionary(Of Int64, DistributionItem)
            ElseIf Me.clientsDic.Count > 1 Then
                Me.dropDown.Text = My.Resources.GeneralStrings.MultiNodes
                ' Nothing here means no distribution is confirmed yet; only the confirm button
                ' sets a multi-client result.
                Me.DistributionDictionary = Nothing
            Else
                Me.DistributionDictionary = New Dictionary(Of Int64, DistributionItem)
                Dim _currentUser As User = Nothing
                If mGeneral.usersDictionary?.ContainsKey(Me.clientsDic.First.Value.Id) Then
                    _currentUser = mGeneral.usersDictionary?(Me.clientsDic.First.Value.Id)
                    If _currentUser.UserTypeId = General.UsersTypes_Enum.Client Then
                        Me.dropDown.Text = mGeneral.GetUserNodeName(Me.clientsDic.First.Value.Id, False, True)
                        Me.DistributionDictionary.Add(_currentUser.Id, New DistributionItem() With {.UserId = _currentUser.Id, .Amount = -1})
                    Else
                        Me.dropDown.Text = My.Resources.GeneralStrings.NotAssigned
                    End If
                    _currentUser = Nothing
                End If
            End If
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}", General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub txtFilter_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyUp
        ' Down arrow in the filter box moves focus into the tree.
        If e.KeyCode = Keys.Down Then
            Me.TreeViewAccounts.Focus()
        End If
    End Sub

    Private Sub TreeViewAccounts_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewAccounts.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            ' Up arrow on the first root node returns focus to the filter box, so keyboard users
            ' can move between the two.
            If Me.TreeViewAccounts.SelectedNode IsNot Nothing AndAlso
                Me.TreeViewAccounts.SelectedNode.Parent Is Nothing AndAlso
                Me.TreeViewAccounts.SelectedNode.Index = 0 Then

                Me.txtFilter.Focus()
            End If
        End If
    End Sub

    Private Sub txtFilter_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFilter.KeyPress
        ' Clearing the text also raises TextChanged, which removes the tree filter.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.txtFilter.Clear()
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        Me.TreeViewAccounts.Filter = Me.txtFilter.Text
    End Sub

    ''' <summary>
    ''' Adds a user after first making sure its parent chain is in the tree, and returns True when
    ''' the user is already present. For example, if user 5 has parent 3 and node 3 is missing, then
    ''' user 3 is added first (as a root when its ParentId equals its own Id), and the recursive
    ''' call then places 5 under it.
    ''' </summary>
    Public Function FillUserIntoTree(vUser As User) As Boolean
        Dim _result As Boolean = False
        If mGeneral.usersDictionary Is Nothing Then
            _result = False
            Exit Function
        End If

        'Exit if already exists
        If Me.TreeViewAccounts.GetNodeByName(vUser.Id) IsNot Nothing Then
            Return True
        End If

        'Check if parent exists
        Dim _parentNode As RadTreeNode = Me.TreeViewAccounts.GetNodeByName(vUser.ParentId)

        'Parent does not exists! Check if it is the admin
        If _parentNode Is Nothing Then
            ' A user who is its own parent is treated as a top-level account.
            If vUser.ParentId = vUser.Id Then
                _result = FillNode(Nothing, vUser)
            Else
                'Try to add parent
                If mGeneral.usersDictionary.ContainsKey(vUser.ParentId) Then
                    If FillUserIntoTree(mGeneral.usersDictionary(vUser.ParentId)) Then
                        _result = FillUserIntoTree(vUser)
                    End If
                Else
                    ' A parent that is missing from the users dictionary makes this user a root
                    ' node instead.
                    _result = FillNode(Nothing, vUser)
                End If
            End If
            Return _result
        End If

        _result = FillNode(_parentNode, vUser)
        Return _result
    End Function

    ''' <summary>
    ''' Only Client and Office users get nodes, and their image key depends on the connection state;
    ''' any other type, or a closing application, returns False. That False also stops the children
    ''' of such a parent from being added.
    ''' </summary>
    Public Function FillNode(ParentNode As RadTreeNode, vUser As User) As Boolean
        Dim _result As Boolean = False
        If mGeneral.IsClosing Then Return False

        If vUser.UserTypeId = General.UsersTypes_Enum.Client Then
            If ParentNode Is Nothing Then
                Me.TreeViewAccounts.Nodes.Add(vUser.Id, mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected, "AccountConnected", "Account"))
            Else
                ParentNode.Nodes.Add(vUser.Id, mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected, "AccountConnected", "Account"))
            End If
            _result = True
        ElseIf vUser.UserTypeId = General.UsersTypes_Enum.Office Then
            If ParentNode Is Nothing Then
                Me.TreeViewAccounts.Nodes.Add(vUser.Id, mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected, "OfficeConnected", "Office"))
            Else
                ParentNode.Nodes.Add(vUser.Id, mGeneral.GetUserNodeName(vUser.Id, False, True), IIf(vUser.Connected, "OfficeConnected", "Office"))
            End If
            _result = True
        End If
        Return _result
    End Function

    ''' <summary>
    ''' Reads the amount text from the trading form. A missing form, a non-numeric text or a
    ''' conversion error all give 0.
    ''' </summary>
    Private Function GetTradingAmount() As Decimal
        Try
            If Me.marketTradingForm Is Nothing Then Return 0
            If IsNumeric(marketTradingForm.DropDownAmount.Text) Then Return CDec(marketTradingForm.DropDownAmount.Text)
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub btnDistribute_Click(sender As Object, e As EventArgs) Handles btnDistribute.Click
        Me.distributionGroup.Visible = True
        Me.generalGroup.Visible = False
        ' Computes the split as soon as the view opens, using the currently selected type.
        CalculateDistribution()
    End Sub

    Private Sub btnCloseDistribution_Click(sender As Object, e As EventArgs) Handles btnCloseDistribution.Click
        Me.distributionGroup.Visible = False
        Me.generalGroup.Visible = True
    End Sub

    Private Sub btnConfirmDistribution_Click(sender As Object, e As EventArgs) Handles btnConfirmDistribution.Click
        Me.distributionGroup.Visible = False
        Me.generalGroup.Visible = True
        ' A copy, so that later recalculations, which clear LocalDistDictionary, leave the
        ' confirmed amounts unchanged.
        Me.DistributionDictionary = New Dictionary(Of Long, DistributionItem)(Me.LocalDistDictionary)
        Me.dropDown.Popup.ClosePopup(RadPopupCloseReason.AppFocusChange)
    End Sub

    Private Sub dropDownDistributionType_SelectedIndexChanged(sender As Object, e As Data.PositionChangedEventArgs) _
 Handles dropDownDistributionType.SelectedIndexChanged
        CalculateDistribution()
    End Sub


    ''' <summary>
    ''' Shows the loading text and disables confirming while a calculation runs, so a half-built
    ''' dictionary cannot be confirmed.
    ''' </summary>
    Private Sub SetConfirmButtonUI(isEnable As Object)
        If CBool(isEnable) Then
            btnConfirmDistribution.Text = My.Resources.GeneralStrings.Confirm
        Else
            btnConfirmDistribution.Text = My.Resources.GeneralStrings.Loading
        End If
        btnConfirmDistribution.Enabled = CBool(isEnable)
    End Sub

    ''' <summary>
    ''' Resets the binding on each call. An empty LocalDistDictionary leaves the source without
    ''' data, so the grid shows no rows.
    ''' </summary>
    Public Sub BindDistributionUsers()
        If mGeneral.finalizingSystem Then Return
        DistributionBindingSource.DataSource = Nothing
        If LocalDistDictionary.Count > 0 Then
            DistributionBindingSource.AllowNew = True
            DistributionBindingSource.DataSource = LocalDistDictionary.Values
        End If
        dgrdDistribution.DataSource = DistributionBindingSource
        dgrdDistribution.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Async Sub: callers cannot await it, and errors are only logged. It rebuilds the control
    ''' hierarchy, waits for the tree to fill, and then checks the globally selected user. That
    ''' check goes through NodeCheckedChanged, which fills clientsDic and the editor text.
    ''' </summary>
    Public Async Sub InitializeTreeView(container As RadPopupContainer, dropDown As RadPopupEditor,
                                  marketTradingForm As frmMarketTrading)
        Try
            Me.dropDown = dropDown
            Me.container = container
            Me.marketTradingForm = marketTradingForm
            container.Controls.Clear()
            generalGroup.Controls.Clear()
            distributionGroup.Controls.Clear()

            generalGroup.Controls.Add(Me.txtFilter)
            generalGroup.Controls.Add(Me.TreeViewAccounts)
            generalGroup.Controls.Add(Me.btnDistribute)
            ' Brings the Fill-docked tree to the front, so it takes only the space left by the top
            ' and bottom docked controls.
            Me.TreeViewAccounts.BringToFront()


            distributionGroup.Controls.Add(Me.dropDownDistributionType)
            distributionGroup.Controls.Add(Me.dgrdDistribution)
            distributionGroup.Controls.Add(Me.btnConfirmDistribution)
            distributionGroup.Controls.Add(Me.btnCloseDistribution)
            dgrdDistribution.BringToFront()

            container.Controls.Add(Me.generalGroup)
            container.Controls.Add(Me.distributionGroup)

            Await FillAccountsTree(marketTradingForm)
            Dim _selectedNode As RadTreeNode = Nothing
            If mGeneral.vSelectedUser IsNot Nothing Then
                _selectedNode = Me.TreeViewAccounts.GetNodeByName(mGeneral.vSelectedUser.UserId)
            End If
            If _selectedNode IsNot Nothing Then
                _selectedNode.Checked = True
                _selectedNode.Selected = True
            End If

            ' Binding the types comes last, after the tree and the checked client are in place.
            FillDistributionTypes()
        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}", General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The body is handed to a worker task and then marshalled back to the caller form's UI thread,
    ''' so the tree work itself runs on the UI thread. BeginUpdate and EndUpdate batch the redraw.
    ''' The Finally restores the cursor and the filter box even if a user fails to insert.
    ''' </summary>
    Public Async Function FillAccountsTree(callerForm As Form) As Task 'Move accounts from the user list into the treeview
        Try
            Await Task.Run(Sub()
                               Extensions.InvokeIfRequired(callerForm, Sub()
                                                                           Me.TreeViewAccounts.UseWaitCursor = True
                                                                           Me.TreeViewAccounts.Nodes.Clear()
                                                                           Me.txtFilter.Enabled = False
                                                                           Me.TreeViewAccounts.BeginUpdate()
                                                                           Try
                                                                               For Each _User As User In mGeneral.usersDictionary.Values
                                                                                   ' Only clients and offices are inserted here,
                                                                                   ' although FillUserIntoTree can still pull in their
                                                                                   ' parents.
                                                                                   If _User.UserTypeId = General.UsersTypes_Enum.Client Or _User.UserTypeId = General.UsersTypes_Enum.Office Then
                                                                                       FillUserIntoTree(_User)
                                                                                   End If
                                                                               Next
                                                                           Finally
                                                                               Me.TreeViewAccounts.EndUpdate()
                                                                               Me.TreeViewAccounts.UseWaitCursor = False
                                                                               Me.txtFilter.Enabled = True
                                                                           End Try
                                                                       End Sub)
                           End Sub)


        Catch ex As Exception
            mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}", General.LogType_Enum._Error, ex)
        End Try
    End Function

    ''' <summary>
    ''' Async Sub: the confirm button stays disabled until the whole calculation ends. Each run
    ''' clears LocalDistDictionary and rebuilds it for the selected type from clientsDic and the
    ''' current trading amount.
    ''' </summary>
    Private Async Sub CalculateDistribution()
        If dropDownDistributionType.SelectedValue Is Nothing Then Return
        SetConfirmButtonUI(False)
        LocalDistDictionary.Clear()
        Dim _tradingAmount As Decimal = GetTradingAmount()
        Select Case dropDownDistributionType.SelectedValue
            Case General.DistributionType_Enum.ExactDistribution
                For Each _User As User In clientsDic.Values
                    ' Exact: every checked client gets the full amount, rounded to two decimals.
                    ' For example, 1.5 with three clients gives 1.5 each.
                    LocalDistDictionary.Add(_User.Id, New DistributionItem() With {.UserId = _User.Id, .Amount = mGeneral.MathRound(_tradingAmount, 2, True)})
                Next
                BindDistributionUsers()
            Case General.DistributionType_Enum.EqualDistribution
                For Each _User As User In clientsDic.Values
                    ' Equal: the amount is divided by the client count. For example, 10 over 3
                    ' clients is 3.333…, which is passed to MathRound with two decimals.
                    LocalDistDictionary.Add(_User.Id, New DistributionItem() With {.UserId = _User.Id, .Amount = mGeneral.MathRound(_tradingAmount / clientsDic.Count, 2, True)})
                Next
                BindDistributionUsers()
            Case General.DistributionType_Enum.EquityDistribution
                Dim _usersIds As List(Of Int64) = New List(Of Int64)
                _usersIds = Me.clientsDic.Select(Function(x) x.Value.Id).ToList
                Dim _usersStandings As MultiRows(Of FinancialStandingsReportItem) = Nothing
                Try
                    ' A failed request is logged and leaves the standings Nothing, so the grid
                    ' comes out empty.
                    _usersStandings = Await mGeneral._LannoVia.TradingService.GetFinancialStandingsReportAsync(_usersIds, True, False)
                Catch ex As Exception
                    mGeneral.AddLog($"{System.Reflection.MethodBase.GetCurrentMethod.Name}", General.LogType_Enum._Error, ex)
                End Try
                If _usersStandings IsNot Nothing AndAlso _usersStandings.Success AndAlso _usersStandings.Data IsNot Nothing Then
                    ' Only positive equity of checked clients counts toward the total, and a zero
                    ' total skips the allocation.
                    Dim totalEquity As Decimal = _usersStandings.Data.Where(Function(x) x.Equity > 0 AndAlso clientsDic.ContainsKey(x.UserId)).Sum(Function(x) x.Equity)
                    If totalEquity <> 0 Then
                        For Each userStanding As FinancialStandingsReportItem In _usersStandings.Data
                            ' For example, equities of 300 and 100 with an amount of 8 give 6 and
                            ' 2. A zero equity passes this test but yields 0, which the positive
                            ' check below drops.
                            If userStanding.Equity >= 0 AndAlso clientsDic.ContainsKey(userStanding.UserId) Then
                                ' If the report holds several rows for the same user, only the
                                ' first row is used.
                                If LocalDistDictionary.ContainsKey(userStanding.UserId) Then Continue For 'Avoid possible equity updates
                                Dim _amount = mGeneral.MathRound(((userStanding.Equity / totalEquity) * _tradingAmount), 2, True) 'If use total clients could add all equity
                                If (_amount > 0) Then
                                    LocalDistDictionary.Add(userStanding.UserId, New DistributionItem() With {.UserId = userStanding.UserId, .Amount = _amount})
                                End If
                            End If
                        Next
                    End If
                End If
                BindDistributionUsers()
                _usersIds = Nothing
        End Select
        ' Runs for every type, including after a failed equity request.
        SetConfirmButtonUI(True)
    End Sub

End Class
