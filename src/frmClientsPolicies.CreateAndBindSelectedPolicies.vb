' Builds requests that create account copier and agent commission policies from the form's inputs.
' It also fills the "selected policy" panels for currency, robo dealer and account copier
' policies. Each Fill method counts the client and office users assigned to the chosen policy and
' shows the policy's name, parent and group state. It then either asks the server for per-currency
' details that aren't loaded yet or calls the matching Bind method. Each Bind method filters the
' details into a Static and a Current dictionary and binds a grid to the Current values. The Add
' handlers read those same Current dictionaries, so the rows sent with a new policy are the ones
' last bound and edited in the grid.
Partial Public Class frmClientsPolicies
    Inherits Telerik.WinControls.UI.RadTabbedForm


    ''' <summary>
    ''' Sends a request to create an account copier policy. Its per-currency settings are copied
    ''' from the rows of CurrentAccountCopierDic, which BindSelectedAccountCopierGridView fills and
    ''' binds to dgrdAccountCopierSelectedPolicy. With no parent selected, ParentId stays 0.
    ''' </summary>
    Private Sub btnAccountCopierAdd_Click(sender As Object, e As EventArgs) Handles btnAccountCopierAdd.Click
        Dim parentID As Long = 0
        If DropDownCopierParent.SelectedValue IsNot Nothing Then
            ' SelectedValue is an Object and is converted to Long on assignment, so a selected
            ' value that isn't numeric fails here.
            parentID = DropDownCopierParent.SelectedValue
        End If

        ' IIf evaluates both branches and returns Object. A checked box makes the new entry a
        ' Group, otherwise a plain Policy.
        Dim newPolicy As New CreateAccountMirroringPolicyModel With {
            .PolicyName = txtAccountCopierPolicyName.Text,
            .ParentId = parentID,
            .PolicyTypeId = IIf(chkCopierIsGroup.Checked, PolicyTypeEnum.Group, PolicyTypeEnum.Policy)
            }
        ' Builds one detail form per row of CurrentAccountCopierDic, copying that row's fields,
        ' and leaves PolicyIds empty. The grid is bound to these same row objects, so values
        ' edited in the grid are the ones sent. An empty dictionary gives an empty detail list.
        Dim currenciesDetailsModel As New UpdateAccountMirroringPolicyModel With {
            .PolicyIds = New List(Of Long),
            .UpdateAccountMirroringPolicyDetailFormList = New DisposableList(Of UpdateAccountMirroringPolicyDetailForm)(CurrentAccountCopierDic.Values.Select(Function(x) New UpdateAccountMirroringPolicyDetailForm With {
                                                                                                                                                                     .CurrencyId = x.CurrencyId,
                                                                                                                                                                     .IsEnable = x.Enable,
                                                                                                                                                                     .IsOppositeMirrorIfCloseNotFound = x.OppositeMirrorIfCloseNotFound,
                                                                                                                                                                     .IsSameDirection = x.SameDirection,
                                                                                                                                                                     .OrdersToMirrorType = x.OrdersToMirror,
                                                                                                                                                                     .PercentageValue = x.PercentageValue,
                                                                                                                                                                     .Slippage = x.Slippage,
                                                                                                                                                                     .TypesToMirrorType = x.TypesToMirror
                                                                                                                                                                     }).ToList)
            }
        ' The form is passed as the last argument. Both models are disposed once this call
        ' returns, and only then are the copier controls frozen.
        mServer.RequestCreateAccountCopierPolicy(newPolicy, currenciesDetailsModel, Me)
        newPolicy.Dispose()
        currenciesDetailsModel.Dispose()
        FreezeUnFreezeAccountCopierControls(True)

    End Sub


    ''' <summary>
    ''' Follows the same steps as the account copier handler. The parent comes from
    ''' DropDownAgentParent (0 when nothing is selected), the group flag from chkAgentIsGroup, and
    ''' one detail form is built per row of CurrentAgentCommissionDic.
    ''' </summary>
    Private Sub btnAgentCommissionAdd_Click(sender As Object, e As EventArgs) Handles btnAgentCommissionAdd.Click
        Dim parentID As Long = 0
        If DropDownAgentParent.SelectedValue IsNot Nothing Then
            parentID = DropDownAgentParent.SelectedValue
        End If
        Dim newPolicy As New CreateAgentCommissionPolicyModel With {
            .PolicyName = txtAgentCommissionPolicyName.Text,
            .ParentId = parentID,
            .PolicyTypeId = IIf(chkAgentIsGroup.Checked, PolicyTypeEnum.Group, PolicyTypeEnum.Policy)
            }
        ' Each row's close commission type and value go into the ClosedCommission fields, and
        ' BrokerCommission becomes IsBrokerCommission.
        Dim currenciesDetailsModel As New UpdateAgentCommissionPolicyModel With {
            .PolicyIds = New List(Of Long),
            .UpdateAgentCommissionPolicyDetailFormList = New DisposableList(Of UpdateAgentCommissionPolicyDetailForm)(CurrentAgentCommissionDic.Values.Select(Function(x) New UpdateAgentCommissionPolicyDetailForm With {
                                                                                                                                                                    .ClosedCommissionType = x.CloseCommissionType,
                                                                                                                                                                    .ClosedCommissionValue = x.CloseCommissionValue,
                                                                                                                                                                    .CurrencyId = x.CurrencyId,
                                                                                                                                                                    .OpenCommissionType = x.OpenCommissionType,
                                                                                                                                                                    .OpenCommissionValue = x.OpenCommissionValue,
                                                                                                                                                                    .IsBrokerCommission = x.BrokerCommission
                                                                                                                                                                    }).ToList)
            }
        ' Keeps the same order as the copier handler: send the request, dispose both models, then
        ' freeze the controls with True.
        mServer.RequestCreateAgentCommissionPolicy(newPolicy, currenciesDetailsModel, Me)
        newPolicy.Dispose()
        currenciesDetailsModel.Dispose()
        FreezeUnFreezeAgentCommissionControls(True)
    End Sub
    ''' <summary>
    ''' Binds dgrdRoboSelectedPolicy to a filtered set of the policy's per-currency details. It also
    ''' keeps a second filtered set in StaticCurrentRoboDic that is not bound to the grid.
    ''' </summary>
    Public Sub BindSelectedRoboGridView(ByVal policy As RoboDealerPolicy)
        ' Makes two clones. StaticCurrentRoboDic is built from one and CurrentRoboDic from the
        ' other, and neither is built from the caller's object.
        Dim oPolicy As RoboDealerPolicy = DirectCast(policy.Clone, RoboDealerPolicy)
        Dim oDetailsPolicy As RoboDealerPolicy = DirectCast(policy.Clone, RoboDealerPolicy)
        Dim CurPolicy As Dictionary(Of Long, RoboDealerPolicyDetails) = oPolicy.CurrenciesPropsDic
        Dim CurDetailDic As Dictionary(Of Long, RoboDealerPolicyDetails) = oDetailsPolicy.CurrenciesPropsDic
        ' SelectedPolicyBindingSource is a single field shared by all four Bind methods. Each call
        ' replaces it, so it refers to the source of whichever grid was bound last, while grids
        ' bound earlier keep their own instance.
        SelectedPolicyBindingSource = New SafeBindingSource

        ' A detail is kept only if it is a Currency, its id is in symbolsDic, it is used or the
        ' unused-scripts setting is on, and it isn't SuperRootCurrencyID. And and AndAlso have
        ' equal precedence and group left to right. The symbolsDic lookup therefore runs only when
        ' the first two tests pass. For example, an id missing from symbolsDic makes the left part
        ' False, AndAlso skips the lookup, and the row is dropped without a KeyNotFoundException.
        Me.StaticCurrentRoboDic = CurDetailDic.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)
        Me.CurrentRoboDic = CurPolicy.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)

        If Me.CurrentRoboDic Is Nothing Or SelectedPolicyBindingSource Is Nothing Then Exit Sub
        ' An empty filtered set clears DataSource, so the grid shows no rows. Otherwise AllowNew
        ' is turned on before the Values collection is bound.
        If CurrentRoboDic.Count = 0 Then
            SelectedPolicyBindingSource.DataSource = Nothing
        Else
            SelectedPolicyBindingSource.AllowNew = True
            SelectedPolicyBindingSource.DataSource = CurrentRoboDic.Values
        End If

        Me.dgrdRoboSelectedPolicy.DataSource = Me.SelectedPolicyBindingSource
    End Sub
    ''' <summary>
    ''' Runs the same steps as BindSelectedRoboGridView for account copier details. It fills
    ''' StaticCurrentAccountCopierDic and CurrentAccountCopierDic, and btnAccountCopierAdd_Click
    ''' reads the latter.
    ''' </summary>
    Public Sub BindSelectedAccountCopierGridView(ByVal policy As AccountCopierPolicy)
        Dim oPolicy As AccountCopierPolicy = DirectCast(policy.Clone, AccountCopierPolicy)
        Dim oDetailsPolicy As AccountCopierPolicy = DirectCast(policy.Clone, AccountCopierPolicy)
        Dim CurPolicy As Dictionary(Of Long, AccountCopierPolicyDetails) = oPolicy.CurrenciesPropsDic
        Dim CurDetailDic As Dictionary(Of Long, AccountCopierPolicyDetails) = oDetailsPolicy.CurrenciesPropsDic
        SelectedPolicyBindingSource = New SafeBindingSource

        Me.StaticCurrentAccountCopierDic = CurDetailDic.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)
        ' ToDictionary keys the rows by CurrencyId and throws ArgumentException if two kept
        ' details share one.
        Me.CurrentAccountCopierDic = CurPolicy.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)

        If Me.CurrentAccountCopierDic Is Nothing Or SelectedPolicyBindingSource Is Nothing Then Exit Sub
        If CurrentAccountCopierDic.Count = 0 Then
            SelectedPolicyBindingSource.DataSource = Nothing
        Else
            SelectedPolicyBindingSource.AllowNew = True
            SelectedPolicyBindingSource.DataSource = CurrentAccountCopierDic.Values
        End If

        Me.dgrdAccountCopierSelectedPolicy.DataSource = Me.SelectedPolicyBindingSource
    End Sub
    ''' <summary>
    ''' Runs the same steps for agent commission details. It fills StaticCurrentAgentCommissionDic
    ''' and CurrentAgentCommissionDic, and btnAgentCommissionAdd_Click copies the latter.
    ''' </summary>
    Public Sub BindSelectedAgentCommissionGridView(ByVal policy As AgentCommissionPolicy)
        Dim oPolicy As AgentCommissionPolicy = DirectCast(policy.Clone, AgentCommissionPolicy)
        Dim oDetailsPolicy As AgentCommissionPolicy = DirectCast(policy.Clone, AgentCommissionPolicy)
        Dim CurPolicy As Dictionary(Of Long, AgentCommissionPolicyDetails) = oPolicy.CurrenciesPropsDic
        Dim CurDetailDic As Dictionary(Of Long, AgentCommissionPolicyDetails) = oDetailsPolicy.CurrenciesPropsDic
        SelectedPolicyBindingSource = New SafeBindingSource

        Me.StaticCurrentAgentCommissionDic = CurDetailDic.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)
        Me.CurrentAgentCommissionDic = CurPolicy.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)


        If Me.CurrentAgentCommissionDic Is Nothing Or SelectedPolicyBindingSource Is Nothing Then Exit Sub
        If CurrentAgentCommissionDic.Count = 0 Then
            SelectedPolicyBindingSource.DataSource = Nothing
        Else
            SelectedPolicyBindingSource.AllowNew = True
            SelectedPolicyBindingSource.DataSource = CurrentAgentCommissionDic.Values
        End If

        Me.dgrdAgentCommissionSelectedPolicy.DataSource = Me.SelectedPolicyBindingSource
    End Sub

    ''' <summary>
    ''' Runs the same steps for client currencies policies. It fills StaticCurrentDic and CurrentDic
    ''' and binds dgrdCurrenciesSelectedPolicy.
    ''' </summary>
    Public Sub BindSelectedCurrenciesGridView(ByVal policy As ClientCurrenciesPolicy)
        Dim oPolicy As ClientCurrenciesPolicy = DirectCast(policy.Clone, ClientCurrenciesPolicy)
        Dim oDetailsPolicy As ClientCurrenciesPolicy = DirectCast(policy.Clone, ClientCurrenciesPolicy)
        Dim CurPolicy As Dictionary(Of Long, ClientCurrenciesPolicyDetails) = oPolicy.CurrenciesPropsDic
        Dim CurDetailDic As Dictionary(Of Long, ClientCurrenciesPolicyDetails) = oDetailsPolicy.CurrenciesPropsDic
        SelectedPolicyBindingSource = New SafeBindingSource

        Me.StaticCurrentDic = CurDetailDic.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)
        Me.CurrentDic = CurPolicy.Values.Where(Function(cur) (cur.CurrencyType = CurrencyType_Enum.Currency) And (mGeneral.symbolsDic.ContainsKey(cur.CurrencyId)) AndAlso (mGeneral.systemSettings.ShowUnusedScriptsInCurrenciesPolicies OrElse mGeneral.symbolsDic(cur.CurrencyId).Used) And (cur.CurrencyId <> SuperRootCurrencyID)).ToDictionary(Function(x) x.CurrencyId)

        If Me.CurrentDic Is Nothing Or SelectedPolicyBindingSource Is Nothing Then Exit Sub
        If CurrentDic.Count = 0 Then
            SelectedPolicyBindingSource.DataSource = Nothing
        Else
            SelectedPolicyBindingSource.AllowNew = True
            SelectedPolicyBindingSource.DataSource = CurrentDic.Values
        End If

        Me.dgrdCurrenciesSelectedPolicy.DataSource = Me.SelectedPolicyBindingSource
    End Sub
    ''' <summary>
    ''' Shows a currencies policy in its panel: the assignment share in the group title, then the
    ''' name, parent and group flag. The grid is bound only for a non-group policy whose details are
    ''' already loaded.
    ''' </summary>
    Public Sub FillSelectedCurrenciesPolicy(ByVal vClientCurPolicy As ClientCurrenciesPolicy)
        ' Cleared first so that rows from the previously shown policy don't stay visible when this
        ' method exits early or skips binding.
        dgrdCurrenciesSelectedPolicy.Rows.Clear()

        Dim AllCurrenciesClientsCount As Long = 0
        Dim AssignedCurrenciesClientsCount As Long = 0

        ' Only Client and Office users count toward both totals. A user counts as assigned when
        ' its CurrenciesPolicyId equals this policy's id.
        For Each oUser As User In mGeneral.usersDictionary.Values
            If oUser.UserTypeId = General.UsersTypes_Enum.Client Or oUser.UserTypeId = General.UsersTypes_Enum.Office Then
                AllCurrenciesClientsCount += 1
                If oUser.CurrenciesPolicyId = vClientCurPolicy.PolicyId Then
                    AssignedCurrenciesClientsCount += 1
                End If
            End If
        Next

        ' Long divided by Long gives a Double, rounded to one decimal place. For example, 3
        ' assigned out of 8 gives 37.5, and the title reads "[Name - 3 … (37.5% …)]". With no
        ' client or office users the share shows 0 rather than the result of 0/0.
        GroupCurrenciesSelectedPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vClientCurPolicy.PolicyName, AssignedCurrenciesClientsCount, My.Resources.GeneralStrings.UsersAssignedToThisPolicy,
                                                       If(AllCurrenciesClientsCount > 0, Math.Round(AssignedCurrenciesClientsCount / AllCurrenciesClientsCount * 100, 1), 0), My.Resources.GeneralStrings.OfUsers)
        ' The group box keeps the id of the policy it currently shows.
        GroupCurrenciesSelectedPolicies.Tag = vClientCurPolicy.PolicyId

        txtCurrenciesPolicyName.Text = vClientCurPolicy.PolicyName
        ' A ParentId of 0 is what the Add handlers send when no parent is chosen.
        DropDownParent.SelectedValue = vClientCurPolicy.ParentId
        chkIsGroup.Checked = (vClientCurPolicy.PolicyTypeId = General.PolicyTypeEnum.Group)

        ' The multi-edit grid is hidden on every fill, whatever the policy type.
        GrpMultieditDgrd.Visible = False
        ' Group policies get no currency rows, so the cleared grid stays empty.
        If vClientCurPolicy.PolicyTypeId <> PolicyTypeEnum.Group Then
            ' When the details haven't been loaded yet, a request goes to the server and the
            ' method stops. The grid stays cleared and isn't bound during this call.
            If vClientCurPolicy.CurrenciesDetails Is Nothing Then
                mServer.RequestGetCurrenciesPolicyDetails(vClientCurPolicy.PolicyId, UsersTypes_Enum.Client, 0, Me)
                Exit Sub
            End If
            BindSelectedCurrenciesGridView(vClientCurPolicy)
        End If

    End Sub
    ''' <summary>
    ''' Runs the same steps as FillSelectedCurrenciesPolicy for a robo dealer policy. Assignment is
    ''' matched on each user's RoboDealerPolicyId, and the panel's own controls are used.
    ''' </summary>
    Public Sub FillSelectedRoboPolicy(ByVal vRoboPolicy As RoboDealerPolicy)
        dgrdRoboSelectedPolicy.Rows.Clear()

        Dim AllRoboClientsCount As Long = 0
        Dim AssignedRoboClientsCount As Long = 0

        For Each oUser As User In mGeneral.usersDictionary.Values
            If oUser.UserTypeId = General.UsersTypes_Enum.Client Or oUser.UserTypeId = General.UsersTypes_Enum.Office Then
                AllRoboClientsCount += 1
                If oUser.RoboDealerPolicyId = vRoboPolicy.PolicyId Then
                    AssignedRoboClientsCount += 1
                End If
            End If
        Next

        ' Uses the same share rule. For example, 1 assigned out of 4 client and office users shows
        ' 25, and zero users shows 0.
        GroupRoboSelectedPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vRoboPolicy.PolicyName, AssignedRoboClientsCount, My.Resources.GeneralStrings.UsersAssignedToThisPolicy,
                                                       If(AllRoboClientsCount > 0, Math.Round(AssignedRoboClientsCount / AllRoboClientsCount * 100, 1), 0), My.Resources.GeneralStrings.OfUsers)
        GroupRoboSelectedPolicies.Tag = vRoboPolicy.PolicyId

        txtRoboPolicyName.Text = vRoboPolicy.PolicyName
        DropDownRoboParent.SelectedValue = vRoboPolicy.ParentId
        chkRoboIsGroup.Checked = (vRoboPolicy.PolicyTypeId = General.PolicyTypeEnum.Group)

        ' The robo multi-edit grid is hidden on every fill.
        GrpRoboMultieditDgrd.Visible = False
        If vRoboPolicy.PolicyTypeId <> PolicyTypeEnum.Group Then
            ' Missing robo details are requested from the server, and BindSelectedRoboGridView is
            ' skipped in this call.
            If vRoboPolicy.CurrenciesDetails Is Nothing Then
                mServer.RequestGetRoboDealerPolicyDetails(vRoboPolicy.PolicyId, Me)
                Exit Sub
            End If
            BindSelectedRoboGridView(vRoboPolicy)
        End If

    End Sub
    ''' <summary>
    ''' Runs the same steps for an account copier policy, matching users on AccountCopierPolicyId.
    ''' The parent drop-down and group check box filled here are the ones btnAccountCopierAdd_Click
    ''' reads back.
    ''' </summary>
    Public Sub FillSelectedAccountCopierPolicy(ByVal vAccountCopierPolicy As AccountCopierPolicy)
        dgrdAccountCopierSelectedPolicy.Rows.Clear()

        Dim AllAccountCopierClientsCount As Long = 0
        Dim AssignedAccountCopierClientsCount As Long = 0

        For Each oUser As User In mGeneral.usersDictionary.Values
            If oUser.UserTypeId = General.UsersTypes_Enum.Client Or oUser.UserTypeId = General.UsersTypes_Enum.Office Then
                AllAccountCopierClientsCount += 1
                If oUser.AccountCopierPolicyId = vAccountCopierPolicy.PolicyId Then
                    AssignedAccountCopierClientsCount += 1
                End If
            End If
        Next

        ' Uses the same percentage rule, with 0 shown when there are no client or office users.
        GroupAccountCopierSelectedPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vAccountCopierPolicy.PolicyName, AssignedAccountCopierClientsCount, My.Resources.GeneralStrings.UsersAssignedToThisPolicy,
                                                       If(AllAccountCopierClientsCount > 0, Math.Round(AssignedAccountCopierClientsCount / AllAccountCopierClientsCount * 100, 1), 0), My.Resources.GeneralStrings.OfUsers)
        GroupAccountCopierSelectedPolicies.Tag = vAccountCopierPolicy.PolicyId

        txtAccountCopierPolicyName.Text = vAccountCopierPolicy.PolicyName
        DropDownCopierParent.SelectedValue = vAccountCopierPolicy.ParentId
        chkCopierIsGroup.Checked = (vAccountCopierPolicy.PolicyTypeId = General.PolicyTypeEnum.Group)

        ' The account copier multi-edit grid is hidden on every fill.
        GrpAccountCopierMultieditDgrd.Visible = False
        If vAccountCopierPolicy.PolicyTypeId <> PolicyTypeEnum.Group Then
            ' Missing copier details are requested from the server, and binding is skipped.
            ' CurrentAccountCopierDic then keeps whatever rows were bound before, and
            ' btnAccountCopierAdd_Click would send those.
            If vAccountCopierPolicy.CurrenciesDetails Is Nothing Then
                mServer.RequestGetAccountCopierPolicyDetails(vAccountCopierPolicy.PolicyId, Me)
                Exit Sub
            End If
            BindSelectedAccountCopierGridView(vAccountCopierPolicy)
        End If

    End Sub
End Class
