' Lets a dealer delete and update four kinds of policy from this form: client currencies, robo
' dealer, account copier and agent commission. Every delete and update handler starts the same
' way. It takes the ids of the checked tree nodes, skipping the root node, and if none are checked
' it falls back to the policy id stored in the section's group box Tag. After a Yes/No
' confirmation, it disables the section's buttons and passes the ids or an update model to
' mServer. Update handlers send only the per-currency rows that DiffProperties reports as changed,
' plus a new name when exactly one policy is targeted. FillSelectedAgentCommissionPolicy shows one
' agent commission policy and sets the Tag those handlers read.
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Imports System.Drawing
Imports System.Threading.Tasks
Imports Newtonsoft.Json

Partial Public Class frmClientsPolicies
  Inherits Telerik.WinControls.UI.RadTabbedForm

#Region "AgentCommission Policy"

  ''' <summary>
  ''' Shows one agent commission policy in its section. It computes the assignment summary, fills
  ''' the name, parent and group controls, and stores the policy id in the group box Tag.
  ''' Per-currency details are loaded only for non-group policies.
  ''' </summary>
  Public Sub FillSelectedAgentCommissionPolicy(ByVal vAgentCommissionPolicy As AgentCommissionPolicy)
    ' Rows are cleared first, so the grid never keeps the previous policy's details while this
    ' policy's details are requested or rebound.
    dgrdAgentCommissionSelectedPolicy.Rows.Clear()

    ' mTotalUsers counts every Client or Office user. mSelectedPoliciesUsers counts those of them
    ' holding at least one entry for this policy.
    Dim mTotalUsers As Long = 0
    Dim mSelectedPoliciesUsers As Long = 0

    ' Users of any other type are left out of both counts, so they change neither the numerator
    ' nor the denominator of the percentage.
    For Each mUser As User In mGeneral.usersDictionary.Values
      If mUser.UserTypeId = General.UsersTypes_Enum.Client Or mUser.UserTypeId = General.UsersTypes_Enum.Office Then

        mTotalUsers += 1

        For Each mUserCommissionPolicy As UserAgentCommissionPolicyAccountDTOS In mUser.UserAgentCommissionPolicyAccountDTOS
          If mUserCommissionPolicy.AgentCommissionPolicyId = vAgentCommissionPolicy.PolicyId Then

            mSelectedPoliciesUsers += 1
            ' Leaving after the first match counts a user once, even with several entries for the
            ' same policy. The selected count therefore never exceeds the total.
            Exit For
          End If
        Next

      End If
    Next

    ' The percentage is rounded to one decimal. For example, 3 of 7 eligible users gives 3 / 7 *
    ' 100 = 42.857…, shown as 42.9. The mTotalUsers > 0 guard shows 0 when there are no eligible
    ' users, instead of dividing by zero.
    GroupAgentCommissionSelectedPolicies.Text = String.Format("[{0} - {1} {2} ({3}% {4})]", vAgentCommissionPolicy.PolicyName, mSelectedPoliciesUsers, My.Resources.GeneralStrings.UsersAssignedToThisPolicy, If(mTotalUsers > 0, Math.Round(mSelectedPoliciesUsers / mTotalUsers * 100, 1), 0), My.Resources.GeneralStrings.OfUsers)
    ' The delete and update handlers read this Tag when no tree nodes are checked. The update
    ' handler also uses it to find the original policy and detect a name change.
    GroupAgentCommissionSelectedPolicies.Tag = vAgentCommissionPolicy.PolicyId
    txtAgentCommissionPolicyName.Text = vAgentCommissionPolicy.PolicyName
    DropDownAgentParent.SelectedValue = vAgentCommissionPolicy.ParentId
    chkAgentIsGroup.Checked = vAgentCommissionPolicy.PolicyTypeId = General.PolicyTypeEnum.Group

    ' The multi-edit grid group is hidden each time a single policy is shown.
    GrpAgentCommissionMultieditDgrd.Visible = False

    ' Group policies get no per-currency detail grid here. A non-group policy either has its
    ' details requested from the server or, if they are already loaded, has them bound straight
    ' away.
    If vAgentCommissionPolicy.PolicyTypeId <> General.PolicyTypeEnum.Group Then
      If vAgentCommissionPolicy.CurrenciesDetails Is Nothing Then
        ' CurrenciesDetails being Nothing means the details are not loaded yet. They are requested
        ' rather than bound, and the grid stays cleared in the meantime.
        mServer.RequestGetAgentCommissionPolicyDetails(vAgentCommissionPolicy.PolicyId, Me)
      Else
        BindSelectedAgentCommissionGridView(vAgentCommissionPolicy)
      End If
    End If
  End Sub
#End Region

#Region "Events of Left Side Buttons [ Delete Button ]"

  ''' <summary>
  ''' Deletes client currency policies. The targets are the checked tree nodes or, with none
  ''' checked, the single policy held in the group Tag. With neither, a warning note is shown and
  ''' nothing is sent.
  ''' </summary>
  Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnCurrenciesDelete.Click

    Dim mPoliciesList As List(Of Long) = GetSelectedCurrenciesPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupCurrenciesSelectedPolicies.Tag Is Nothing Then
        SetCurrenciesNote(My.Resources.GeneralStrings.SelectPolicy, False)
        Exit Sub
      End If
      ' The Tag is an Object and is converted to Long implicitly when added. Other sections do the
      ' same conversion with an explicit CType.
      mPoliciesList.Add(GroupCurrenciesSelectedPolicies.Tag)
    End If

    ' The confirmation text is built from the target ids and the permissioned policy dictionary.
    ' Only a Yes answer goes on to freeze the buttons and send the request.
    If (mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedClientCurrenciesPoliciesDicc) & "] " & My.Resources.GeneralStrings.permanently & " ?", My.Resources.GeneralStrings.ClientCurrenciesPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then

      ' The buttons are disabled before the request starts, so another add, update or delete
      ' cannot be issued for this section while it runs.
      FreezeUnFreezeCurrenciesControls(True)
      ' The delete request runs on a thread-pool task, so the UI thread is not blocked. The lambda
      ' captures mPoliciesList, so the list must not be changed after this point.
      Dim mTask = New Task(Sub() mServer.RequestDeleteCurrenciesPolicy(mPoliciesList, Me))
      mTask.Start()

    End If

  End Sub

#End Region

#Region "Events of Top Side Buttons [ Update Button ]"

  ''' <summary>
  ''' Shows a status note in the currencies section. IsSuccess chooses between the success colours
  ''' with the success image and the failure colours with the warning image. The label stays visible
  ''' once shown.
  ''' </summary>
  Public Sub SetCurrenciesNote(ByVal Text As String, ByVal IsSuccess As Boolean)
    lblCurrenciesNote.Text = Text
    lblCurrenciesNote.Visible = True

    If (IsSuccess) Then
      lblCurrenciesNote.BackColor = SystemColors.SuccessBackcolor
      lblCurrenciesNote.ForeColor = SystemColors.SuccessForecolor
      lblCurrenciesNote.Image = My.Resources.Success
    Else
      lblCurrenciesNote.BackColor = SystemColors.FailureBackcolor
      lblCurrenciesNote.ForeColor = SystemColors.FailureForecolor
      lblCurrenciesNote.Image = My.Resources.Warning
    End If
  End Sub

  ''' <summary>
  ''' Updates client currency policies. It resolves the targets like the delete handler, then
  ''' collects only the edited per-currency rows. It sends an update only if some row changed or the
  ''' single shown policy's name was edited.
  ''' </summary>
  Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles btnCurrenciesUpdate.Click

    Dim mPoliciesList As List(Of Long) = GetSelectedCurrenciesPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupCurrenciesSelectedPolicies.Tag Is Nothing Then
        SetCurrenciesNote(My.Resources.GeneralStrings.SelectPolicy, False)
        Exit Sub
      End If
      mPoliciesList.Add(GroupCurrenciesSelectedPolicies.Tag)
    End If

    ' Holds one form per changed currency. Unchanged currencies are never sent.
    Dim mUpdateClientCurrencyPolicyDetailForm As New DisposableList(Of UpdateClientCurrencyPolicyDetailForm)

    ' Each edited row in CurrentDic is compared with the entry that has the same CurrencyId in
    ' StaticCurrentDic. Rows with no matching entry in StaticCurrentDic are skipped entirely.
    For Each mClientCurrenciesPolicyDetails As ClientCurrenciesPolicyDetails In CurrentDic.Values
      If StaticCurrentDic.ContainsKey(mClientCurrenciesPolicyDetails.CurrencyId) Then
        Dim mConclusionClass As ClientCurrenciesPolicyDetailsConclusion = mClientCurrenciesPolicyDetails.DiffProperties(StaticCurrentDic(mClientCurrenciesPolicyDetails.CurrencyId))

        ' A Nothing result from DiffProperties is treated as "no change" for that currency.
        If (mConclusionClass IsNot Nothing) Then
          ' Copies every field of the diff result into the request form. LimitOffset is converted
          ' to Long? to match the form's type.
          mUpdateClientCurrencyPolicyDetailForm.Add(New UpdateClientCurrencyPolicyDetailForm() With {.CurrencyId = mConclusionClass.currencyId, .Visible = mConclusionClass.visible, .BuyOnly = mConclusionClass.buyOnly, .SellOnly = mConclusionClass.sellOnly, .CloseCommissionType = mConclusionClass.closeCommissionType, .ClosedCommissionValue = mConclusionClass.closedCommissionValue, .EntryAutoBroker = mConclusionClass.entryAutoBroker, .LimitOffset = CType(mConclusionClass.limitOffset, Long?), .MarketAutoBroker = mConclusionClass.marketAutoBroker, .MaximumAmountPerDeal = mConclusionClass.maximumAmountPerDeal, .MaximumQuantity = mConclusionClass.maximumQuantity, .MaximumValue = mConclusionClass.maximumValue, .Percentage = mConclusionClass.percentage, .MinimumAmountPerDeal = mConclusionClass.minimumAmountPerDeal, .OpenCommissionType = mConclusionClass.openCommissionType, .OpenCommissionValue = mConclusionClass.openCommissionValue, .IntraDayCommissionType = mConclusionClass.intraDayCommissionTypeId, .IntraDayCommissionValue = mConclusionClass.intraDayCommissionValue, .RequiredMargin = mConclusionClass.requiredMargin, .RequiredMarginType = mConclusionClass.requiredMarginType, .Spread = mConclusionClass.spread, .SpreadBalance = mConclusionClass.spreadBalance, .SpreadType = mConclusionClass.spreadType, .StopOffset = mConclusionClass.stopOffset, .LimitOffsetType = mConclusionClass.limitOffsetTypeId, .StopOffsetType = mConclusionClass.stopOffsetTypeId})
        End If

      End If
    Next


    ' The original policy is found through the group Tag, not the checked list. It is used only to
    ' tell whether the name in the text box differs from the saved name.
    Dim mOriginalClientCurrenciesPolicy As ClientCurrenciesPolicy = Nothing
    If mGeneral.clientCurrenciesPoliciesDicc.ContainsKey(GroupCurrenciesSelectedPolicies.Tag) Then
      mOriginalClientCurrenciesPolicy = mGeneral.clientCurrenciesPoliciesDicc(GroupCurrenciesSelectedPolicies.Tag)
    End If

    ' An update goes ahead when at least one currency row changed or the shown policy was renamed.
    ' For example, with no row changes and the name unchanged, the "change any value" note is
    ' shown instead.
    If (mUpdateClientCurrencyPolicyDetailForm.Count > 0 Or (mOriginalClientCurrenciesPolicy IsNot Nothing AndAlso mOriginalClientCurrenciesPolicy.PolicyName <> txtCurrenciesPolicyName.Text)) Then

      If (mGeneral.Message(My.Resources.GeneralStrings.DoYouWantToUpdate & " [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedClientCurrenciesPoliciesDicc) & "] ?", My.Resources.GeneralStrings.ClientCurrenciesPolicies, MessageBoxButtons.YesNo, RadMessageIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then

        ' PolicyName is Nothing when several policies are targeted, so one name is never applied
        ' to all of them. It is also Nothing when the original policy was not found or the name is
        ' unchanged. For example, two checked ids with an edited name send only the detail
        ' changes. The detail forms are copied into a new list for the model.
        Dim mUpdate As New UpdateClientCurrenciesPolicyModel() With {.PolicyIds = mPoliciesList, .PolicyName = If(mPoliciesList.Count > 1 OrElse mOriginalClientCurrenciesPolicy Is Nothing, Nothing, IIf(mOriginalClientCurrenciesPolicy.PolicyName = txtCurrenciesPolicyName.Text, Nothing, txtCurrenciesPolicyName.Text)), .UpdateClientCurrencyPolicyDetailForm = New DisposableList(Of UpdateClientCurrencyPolicyDetailForm)(mUpdateClientCurrencyPolicyDetailForm)}
        ' With no changed rows, the detail list is sent as Nothing rather than as an empty list,
        ' so a rename-only update carries no detail section.
        If mUpdateClientCurrencyPolicyDetailForm.Count = 0 Then
          mUpdate.UpdateClientCurrencyPolicyDetailForm = Nothing
        End If
        ' This call is made directly rather than in a Task. The model is disposed as soon as the
        ' call returns, so it must not be used after that.
        mServer.RequestUpdateClientCurrenciesPolicy(mUpdate, Me, General.New_Update_Enum._Update)
        mUpdate.Dispose()

        ' Unlike delete, the buttons are frozen after the request call.
        FreezeUnFreezeCurrenciesControls(True)

      End If
    Else
      SetCurrenciesNote(My.Resources.GeneralStrings.ChangeAnyValue, False)
    End If

  End Sub


#End Region

#Region "Get Selected Policies Ids"

  ''' <summary>
  ''' Returns the ids of the checked currency policy nodes. The root node is skipped because it is
  ''' not a policy. Each node Name is converted to Long, so every other node needs a numeric Name.
  ''' An empty list makes the handlers fall back to the group Tag.
  ''' </summary>
  Public Function GetSelectedCurrenciesPolicyIds() As List(Of Long)

    Dim mResult As New List(Of Long)

    For Each mNode As RadTreeNode In TreeViewClientCurrencies.CheckedNodes

      If mNode Is ClientCurrenciesRootNode Then
        Continue For
      End If

      mResult.Add(mNode.Name)

    Next

    Return mResult

  End Function

  ''' <summary>
  ''' Returns the checked robo dealer policy ids, skipping RoboRootNode. Each node Name is converted
  ''' to Long.
  ''' </summary>
  Public Function GetSelectedRoboPolicyIds() As List(Of Long)

    Dim mResult As New List(Of Long)

    For Each mNode As RadTreeNode In TreeViewRobo.CheckedNodes

      If mNode Is RoboRootNode Then
        Continue For
      End If

      mResult.Add(mNode.Name)

    Next

    Return mResult

  End Function

  ''' <summary>
  ''' Returns the checked account copier policy ids, skipping CopierRootNode. Each node Name is
  ''' converted to Long.
  ''' </summary>
  Public Function GetSelectedAccountCopierPolicyIds() As List(Of Long)

    Dim mResult As New List(Of Long)

    For Each mNode As RadTreeNode In TreeViewCopier.CheckedNodes

      If mNode Is CopierRootNode Then
        Continue For
      End If

      mResult.Add(mNode.Name)

    Next

    Return mResult

  End Function

  ''' <summary>
  ''' Returns the checked agent commission policy ids, skipping AgentRootNode. Each node Name is
  ''' converted to Long.
  ''' </summary>
  Public Function GetSelectedAgentCommissionPolicyIds() As List(Of Long)

    Dim mResult As New List(Of Long)

    For Each mNode As RadTreeNode In TreeViewAgent.CheckedNodes

      If mNode Is AgentRootNode Then
        Continue For
      End If

      mResult.Add(mNode.Name)

    Next

    Return mResult

  End Function

#End Region

#Region "Freeze & UnFreeze Sections Controls"

  ''' <summary>
  ''' Freeze = True disables the section's buttons and False enables them. Each button is changed
  ''' only when the logged dealer's generic policy grants the matching right. Otherwise, and when no
  ''' generic policy is loaded, the button keeps its current state.
  ''' </summary>
  Public Sub FreezeUnFreezeCurrenciesControls(ByVal Freeze As Boolean)
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateClientCurrencyPolicy Then btnCurrenciesAdd.Enabled = Not Freeze
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then btnCurrenciesUpdate.Enabled = Not Freeze
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteClientCurrencyPolicy Then btnCurrenciesDelete.Enabled = Not Freeze
  End Sub

  ''' <summary>
  ''' Works the same way for the robo dealer buttons. The create right governs Add, and the
  ''' update/delete right governs both Update and Delete.
  ''' </summary>
  Public Sub FreezeUnFreezeRoboControls(ByVal Freeze As Boolean)
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanCreateRoboDealerPolicy Then btnRoboAdd.Enabled = Not Freeze
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then btnRoboUpdate.Enabled = Not Freeze
    If mGeneral.loggedDealerGenericPolicy IsNot Nothing AndAlso mGeneral.loggedDealerGenericPolicy.CanUpdateDeleteRoboDealerPolicy Then btnRoboDelete.Enabled = Not Freeze
  End Sub

#End Region

#Region "Events of Left Side Robo Dealer Delete Button"

  ''' <summary>
  ''' Deletes robo dealer policies: checked nodes, or else the group Tag, then confirmation, freeze,
  ''' and a background request. The Tag is converted explicitly with CType, and the prompt texts are
  ''' fixed English strings.
  ''' </summary>
  Private Sub btnRoboDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRoboDelete.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedRoboPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupRoboSelectedPolicies.Tag Is Nothing Then
        SetRoboNote(My.Resources.GeneralStrings.SelectPolicy, False)
        Exit Sub
      End If
      mPoliciesList.Add(CType(GroupRoboSelectedPolicies.Tag, Long))
    End If
    If mGeneral.Message("Do you want to delete [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedRoboDealerPoliciesDicc) & "] permanently?", "Delete Robo Dealer Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
      FreezeUnFreezeRoboControls(True)
      ' The request runs off the UI thread. mPoliciesList is captured by the lambda.
      Dim mTask = New Task(Sub() mServer.RequestDeleteRoboDealerPolicy(mPoliciesList, Me))
      mTask.Start()
    End If
  End Sub

#End Region

#Region "Events of Left Side Account Copier Delete Button"

  ''' <summary>
  ''' Deletes account copier policies with the same target fallback, confirmation and background
  ''' request as the other delete handlers.
  ''' </summary>
  Private Sub btnAccountCopierDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAccountCopierDelete.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedAccountCopierPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupAccountCopierSelectedPolicies.Tag Is Nothing Then
        SetAccountCopierNote(My.Resources.GeneralStrings.SelectPolicy, False)
        Exit Sub
      End If
      mPoliciesList.Add(CType(GroupAccountCopierSelectedPolicies.Tag, Long))
    End If
    If mGeneral.Message("Do you want to delete [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedAccountCopierPoliciesDicc) & "] permanently?", "Delete Account Copier Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
      FreezeUnFreezeAccountCopierControls(True)
      Dim mTask = New Task(Sub() mServer.RequestDeleteAccountCopierPolicy(mPoliciesList, Me))
      mTask.Start()
    End If
  End Sub

#End Region

#Region "Events of Left Side Agent Commission Delete Button"

  ''' <summary>
  ''' Deletes agent commission policies. When nothing is checked, the target comes from the Tag set
  ''' by FillSelectedAgentCommissionPolicy.
  ''' </summary>
  Private Sub btnAgentCommissionDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgentCommissionDelete.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedAgentCommissionPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupAgentCommissionSelectedPolicies.Tag Is Nothing Then
        SetAgentCommissionNote(My.Resources.GeneralStrings.SelectPolicy, False)
        Exit Sub
      End If
      mPoliciesList.Add(CType(GroupAgentCommissionSelectedPolicies.Tag, Long))
    End If
    If mGeneral.Message("Do you want to delete [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedAgentCommissionPoliciesDicc) & "] permanently?", "Delete Agent Commission Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
      FreezeUnFreezeAgentCommissionControls(True)
      Dim mTask = New Task(Sub() mServer.RequestDeleteAgentCommissionPolicy(mPoliciesList, Me))
      mTask.Start()
    End If
  End Sub

#End Region

#Region "Events of Top Side Robo Dealer Update Button"

  ''' <summary>
  ''' Updates robo dealer policies. Rows in CurrentRoboDic are compared with the entries for the
  ''' same CurrencyId in StaticCurrentRoboDic, and only changed rows are sent.
  ''' </summary>
  Private Sub btnRoboUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRoboUpdate.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedRoboPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupRoboSelectedPolicies.Tag Is Nothing Then
        SetRoboNote("Please Select Required Policy", False)
        Exit Sub
      End If
      mPoliciesList.Add(CType(GroupRoboSelectedPolicies.Tag, Long))
    End If

    Dim mUpdateRoboDealerPolicyDetailFormList As New DisposableList(Of UpdateRoboDealerPolicyDetailForm)

    For Each mRoboDealerPolicyDetails As RoboDealerPolicyDetails In CurrentRoboDic.Values
      If StaticCurrentRoboDic.ContainsKey(mRoboDealerPolicyDetails.CurrencyId) Then
        ' A Nothing result means the currency's handling settings are unchanged, and that currency
        ' is not sent.
        Dim mConclusionClass As RoboDealerPolicyDetailsConclusion = mRoboDealerPolicyDetails.DiffProperties(StaticCurrentRoboDic(mRoboDealerPolicyDetails.CurrencyId))
        If mConclusionClass IsNot Nothing Then
          mUpdateRoboDealerPolicyDetailFormList.Add(New UpdateRoboDealerPolicyDetailForm() With {.CurrencyId = mConclusionClass.currencyId, .LimitHandlingMarkup = mConclusionClass.limitHandlingMarkup, .LimitHandlingMode = mConclusionClass.limitHandlingMode, .LimitHandlingValue = mConclusionClass.limitHandlingValue, .MarketHandlingMarkup = mConclusionClass.marketHandlingMarkup, .MarketHandlingMode = mConclusionClass.marketHandlingMode, .MarketHandlingValue = mConclusionClass.marketHandlingValue, .StopHandlingMarkup = mConclusionClass.stopHandlingMarkup, .StopHandlingMode = mConclusionClass.stopHandlingMode, .StopHandlingValue = mConclusionClass.stopHandlingValue})
        End If
      End If
    Next

    Dim mOriginalRoboDealerPolicy As RoboDealerPolicy = Nothing
    If mGeneral.roboDealerPoliciesDicc.ContainsKey(GroupRoboSelectedPolicies.Tag) Then
      mOriginalRoboDealerPolicy = mGeneral.roboDealerPoliciesDicc(GroupRoboSelectedPolicies.Tag)
    End If

    ' Needs at least one changed row, or a name that differs from the original policy's name.
    ' Otherwise the "change any value" note is shown.
    If (mUpdateRoboDealerPolicyDetailFormList.Count > 0 Or (mOriginalRoboDealerPolicy IsNot Nothing AndAlso mOriginalRoboDealerPolicy.PolicyName <> txtRoboPolicyName.Text)) Then
      If mGeneral.Message("Do you want to Update [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedRoboDealerPoliciesDicc) & "] ?", "Update Robo Dealer Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
        ' PolicyName is Nothing for multiple targets, an unknown original policy or an unchanged
        ' name. Otherwise it holds the text box value.
        Dim mUpdateRoboDealerPolicyModel = New UpdateRoboDealerPolicyModel() With {.PolicyIds = mPoliciesList, .PolicyName = If(mPoliciesList.Count > 1 OrElse mOriginalRoboDealerPolicy Is Nothing, Nothing, IIf(mOriginalRoboDealerPolicy.PolicyName = txtRoboPolicyName.Text, Nothing, txtRoboPolicyName.Text)), .UpdateRoboDealerPolicyDetailFormList = New DisposableList(Of UpdateRoboDealerPolicyDetailForm)(mUpdateRoboDealerPolicyDetailFormList)}
        ' A rename-only update sends Nothing instead of an empty detail list.
        If mUpdateRoboDealerPolicyDetailFormList.Count = 0 Then
          mUpdateRoboDealerPolicyModel.UpdateRoboDealerPolicyDetailFormList = Nothing
        End If
        mServer.RequestUpdateRoboDealerPolicy(mUpdateRoboDealerPolicyModel, Me, General.New_Update_Enum._Update)
        ' The model is disposed once the request call returns.
        mUpdateRoboDealerPolicyModel.Dispose()
        FreezeUnFreezeRoboControls(True)
      End If
    Else
      SetRoboNote("Please change any value.", False)
    End If
  End Sub

#End Region

#Region "Events of Top Side Account Copier Update Button"

  ''' <summary>
  ''' Updates account copier policies. It follows the same steps as the robo dealer update but
  ''' compares rows from CurrentAccountCopierDic with StaticCurrentAccountCopierDic.
  ''' </summary>
  Private Sub btnAccountCopierUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAccountCopierUpdate.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedAccountCopierPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupAccountCopierSelectedPolicies.Tag Is Nothing Then
        SetAccountCopierNote("Please Select Required Policy", False)
        Exit Sub
      Else
        mPoliciesList.Add(CType(GroupAccountCopierSelectedPolicies.Tag, Long))
      End If
    End If
    ' This section builds a plain List. It is copied into a DisposableList only when the update
    ' model is created.
    Dim mUpdateAccountMirroringPolicyDetailFormList As New List(Of UpdateAccountMirroringPolicyDetailForm)
    For Each mAccountMirroringPolicyDetails As AccountCopierPolicyDetails In CurrentAccountCopierDic.Values
      If StaticCurrentAccountCopierDic.ContainsKey(mAccountMirroringPolicyDetails.CurrencyId) Then
        Dim mConclusionClass As AccountCopierPolicyDetailsConclusion = mAccountMirroringPolicyDetails.DiffProperties(StaticCurrentAccountCopierDic(mAccountMirroringPolicyDetails.CurrencyId))
        If mConclusionClass IsNot Nothing Then
          ' Copies every mirroring setting from the diff result into the request form, keyed by
          ' CurrencyId.
          mUpdateAccountMirroringPolicyDetailFormList.Add(New UpdateAccountMirroringPolicyDetailForm() With {.CurrencyId = mConclusionClass.currencyId, .IsEnable = mConclusionClass.isEnable, .IsOppositeMirrorIfCloseNotFound = mConclusionClass.isOppositeMirrorIfCloseNotFound, .IsSameDirection = mConclusionClass.isSameDirection, .OrdersToMirrorType = mConclusionClass.ordersToMirrorType, .PercentageValue = mConclusionClass.percentageValue, .Slippage = mConclusionClass.slippage, .TypesToMirrorType = mConclusionClass.typesToMirrorType})
        End If
      End If
    Next
    Dim mOriginalAccountCopierPolicy As AccountCopierPolicy = Nothing
    If mGeneral.AccountCopierPoliciesDicc.ContainsKey(GroupAccountCopierSelectedPolicies.Tag) Then
      mOriginalAccountCopierPolicy = mGeneral.AccountCopierPoliciesDicc(GroupAccountCopierSelectedPolicies.Tag)
    End If
    ' Goes ahead on any changed row or on a name change for the shown policy. Otherwise the
    ' "change any value" note is shown.
    If (mUpdateAccountMirroringPolicyDetailFormList.Count > 0 Or (mOriginalAccountCopierPolicy IsNot Nothing AndAlso mOriginalAccountCopierPolicy.PolicyName <> txtAccountCopierPolicyName.Text)) Then
      If mGeneral.Message("Do you want to Update [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedAccountCopierPoliciesDicc) & "] ?", "Update Account Copier Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
        ' The name rule matches the other sections: it is sent only for a single target whose
        ' original policy is known and whose name was edited.
        Dim mUpdateAccountPlicyModel = New UpdateAccountMirroringPolicyModel() With {.PolicyIds = mPoliciesList, .PolicyName = If(mPoliciesList.Count > 1 OrElse mOriginalAccountCopierPolicy Is Nothing, Nothing, IIf(mOriginalAccountCopierPolicy.PolicyName = txtAccountCopierPolicyName.Text, Nothing, txtAccountCopierPolicyName.Text)), .UpdateAccountMirroringPolicyDetailFormList = New DisposableList(Of UpdateAccountMirroringPolicyDetailForm)(mUpdateAccountMirroringPolicyDetailFormList)}
        If mUpdateAccountMirroringPolicyDetailFormList.Count = 0 Then
          mUpdateAccountPlicyModel.UpdateAccountMirroringPolicyDetailFormList = Nothing
        End If
        mServer.RequestUpdateAccountCopierPolicy(mUpdateAccountPlicyModel, Me, General.New_Update_Enum._Update)
        ' The model is disposed right after the request call, and then the section is frozen.
        mUpdateAccountPlicyModel.Dispose()

        FreezeUnFreezeAccountCopierControls(True)
      End If
    Else
      SetAccountCopierNote("Please change any value.", False)
    End If
  End Sub

#End Region

#Region "Events of Top Side AgentCommission Update Button"

  ''' <summary>
  ''' Updates agent commission policies. It compares rows from CurrentAgentCommissionDic with
  ''' StaticCurrentAgentCommissionDic, sends only the changed currencies, and handles a name change
  ''' the same way as the other sections.
  ''' </summary>
  Private Sub btnAgentCommissionUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgentCommissionUpdate.Click
    Dim mPoliciesList As List(Of Long) = GetSelectedAgentCommissionPolicyIds()
    If mPoliciesList.Count = 0 Then
      If GroupAgentCommissionSelectedPolicies.Tag Is Nothing Then
        SetAgentCommissionNote("Please Select Required Policy", False)
        Exit Sub
      End If
      ' The Tag is added with an implicit conversion to Long, as in the currencies handlers.
      mPoliciesList.Add(GroupAgentCommissionSelectedPolicies.Tag)
    End If

    Dim mUpdateAgentCommissionPolicyDetailFormList As New DisposableList(Of UpdateAgentCommissionPolicyDetailForm)

    For Each mAgentCommissionPolicyDetails As AgentCommissionPolicyDetails In CurrentAgentCommissionDic.Values
      If StaticCurrentAgentCommissionDic.ContainsKey(mAgentCommissionPolicyDetails.CurrencyId) Then
        Dim mConclusionClass As AgentCommissionPolicyDetailsConclusion = mAgentCommissionPolicyDetails.DiffProperties(StaticCurrentAgentCommissionDic(mAgentCommissionPolicyDetails.CurrencyId))
        If mConclusionClass IsNot Nothing Then
          ' Each changed currency carries its open and closed commission type and value and the
          ' IsBrokerCommission flag.
          mUpdateAgentCommissionPolicyDetailFormList.Add(New UpdateAgentCommissionPolicyDetailForm() With {.CurrencyId = mConclusionClass.currencyId, .ClosedCommissionType = mConclusionClass.closedCommissionType, .ClosedCommissionValue = mConclusionClass.closedCommissionValue, .OpenCommissionType = mConclusionClass.openCommissionType, .OpenCommissionValue = mConclusionClass.openCommissionValue, .IsBrokerCommission = mConclusionClass.isBrokerCommission})
        End If
      End If
    Next

    Dim mOriginalCommissionGroupPolicy As AgentCommissionPolicy = Nothing
    If mGeneral.AgentCommissionPoliciesDicc.ContainsKey(GroupAgentCommissionSelectedPolicies.Tag) Then
      mOriginalCommissionGroupPolicy = mGeneral.AgentCommissionPoliciesDicc(GroupAgentCommissionSelectedPolicies.Tag)
    End If

    If (mUpdateAgentCommissionPolicyDetailFormList.Count > 0 Or (mOriginalCommissionGroupPolicy IsNot Nothing AndAlso mOriginalCommissionGroupPolicy.PolicyName <> txtAgentCommissionPolicyName.Text)) Then
      If mGeneral.Message("Do you want to Update [" & mGeneral.GetPoliciesCheckedNodesConfirmationText(mPoliciesList, mGeneral.permessionedAgentCommissionPoliciesDicc) & "] ?", "Update Agent Commission Policy", MessageBoxButtons.YesNo, RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then

        ' PolicyName is Nothing unless exactly one policy is targeted, the original policy is
        ' known and its name differs from the text box.
        Dim mUpdateAgentCommissionPolicyModel = New UpdateAgentCommissionPolicyModel() With {.PolicyIds = mPoliciesList, .PolicyName = If(mPoliciesList.Count > 1 OrElse mOriginalCommissionGroupPolicy Is Nothing, Nothing, IIf(mOriginalCommissionGroupPolicy.PolicyName = txtAgentCommissionPolicyName.Text, Nothing, txtAgentCommissionPolicyName.Text)), .UpdateAgentCommissionPolicyDetailFormList = New DisposableList(Of UpdateAgentCommissionPolicyDetailForm)(mUpdateAgentCommissionPolicyDetailFormList)}

        ' An empty detail list becomes Nothing, so a rename-only request carries no detail
        ' section.
        If mUpdateAgentCommissionPolicyDetailFormList.Count = 0 Then
          mUpdateAgentCommissionPolicyModel.UpdateAgentCommissionPolicyDetailFormList = Nothing
        End If
        mServer.RequestUpdateAgentCommissionPolicy(mUpdateAgentCommissionPolicyModel, Me, General.New_Update_Enum._Update)
        ' The model is disposed after the request call returns, and then the section's controls
        ' are frozen.
        mUpdateAgentCommissionPolicyModel.Dispose()
        FreezeUnFreezeAgentCommissionControls(True)
      End If
    Else
      SetAgentCommissionNote("Please change any value.", False)
    End If
  End Sub

#End Region

End Class
