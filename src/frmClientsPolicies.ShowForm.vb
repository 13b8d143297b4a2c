' Opens the clients-policies window for dealer or department users and fills all of its policy
' sections. A re-entry flag, ShowFormClientCurrenciesFormInProccess, is set at entry and cleared
' on every exit path. The method first checks readiness, configuration and tab visibility. It then
' selects the tab that matches the requested policy type and binds the generic section. The
' currencies, robo, account copier and agent commission sections each start their tree fill on a
' background task, while columns, default selection, parent dropdown and multi-edit row are
' prepared on the UI thread. All tree tasks are awaited before the buttons, window state, dropdown
' widths and notes are adjusted and the form is shown.
Imports System.ComponentModel
Imports System.Drawing
Imports Newtonsoft.Json
Imports StackExchange.Redis
Imports System.Web
Imports System.Linq
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

Partial Public Class frmClientsPolicies

    Public Async Sub ShowForm(ByVal owner As IWin32Window, Optional ByVal selectedGenericPolicyId As Int64 = 0, Optional selectedCurrenciesPolicyId As Int64 = 0,
                                    Optional selectedRoboPolicyId As Int64 = 0, Optional selectedAccountCopierPolicyId As Int64 = 0, Optional selectedAgentCommissionPolicyId As List(Of Int64) = Nothing,
                                    Optional ByVal policyType As General.ClientPoliciesEnum = General.ClientPoliciesEnum.CurrenciesPolicy)
        ' A second call while one is still running returns at once, including while the Await
        ' below has yielded the UI thread.
        If ShowFormClientCurrenciesFormInProccess Then Exit Sub

        ShowFormClientCurrenciesFormInProccess = True

        ' Only dealer or department users get past this point; any other user gets no message,
        ' only the flag reset and a return.
        If Not CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) And Not CheckUserTypeValidity(General.UsersTypes_Enum.Department) Then
            ShowFormClientCurrenciesFormInProccess = False
            Exit Sub
        End If

        ' Because Or is used rather than OrElse, all five Configure calls run even after one
        ' fails. Any failure, or a system that is not ready, shows a please-wait message instead
        ' of the form.
        If Not systemIsReady Or Not ConfigureClientGenericPolicyForm() Or Not ConfigureClientCurrenciesPolicyForm() Or Not ConfigureRoboPolicyForm() _
        Or Not ConfigureAccountCopierPolicyForm() Or Not ConfigureAgentCommissionPolicyForm() Then
            Call ShowGeneralMessage(My.Resources.GeneralStrings.PleaseWait)

            ShowFormClientCurrenciesFormInProccess = False
            Exit Sub
        End If

        ' With all five policy tabs hidden there is nothing to show, so the method returns
        ' silently.
        If Me.TabClientGenericPolicies.Item.Visibility <> ElementVisibility.Visible And Me.TabClientCurrenciesPolicies.Item.Visibility <> ElementVisibility.Visible _
            And Me.TabRoboPolicies.Item.Visibility <> ElementVisibility.Visible _
            And Me.TabAccountCopierPolicies.Item.Visibility <> ElementVisibility.Visible And Me.TabAgentCommissionPolicies.Item.Visibility <> ElementVisibility.Visible Then

            ShowFormClientCurrenciesFormInProccess = False
            Exit Sub
        End If

        ' Each branch selects the requested tab if it is visible, otherwise the first visible tab
        ' in tab order. For example, RoboPolicy with the robo tab hidden and the generic tab first
        ' and visible selects the generic tab. A policyType matching no branch leaves the current
        ' selection as it was.
        If policyType = General.ClientPoliciesEnum.GenericPolicy Then
            If Me.TabClientGenericPolicies.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = Me.TabClientGenericPolicies
            Else
                For Each tab As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
                    If tab.Item.Visibility = ElementVisibility.Visible Then
                        Me.TabbedFormControl.SelectedTab = tab

                        Exit For
                    End If
                Next
            End If
        ElseIf policyType = General.ClientPoliciesEnum.CurrenciesPolicy Then
            If Me.TabClientCurrenciesPolicies.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = Me.TabClientCurrenciesPolicies
            Else
                For Each tab As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
                    If tab.Item.Visibility = ElementVisibility.Visible Then
                        Me.TabbedFormControl.SelectedTab = tab

                        Exit For
                    End If
                Next
            End If
        ElseIf policyType = General.ClientPoliciesEnum.RoboPolicy Then
            If Me.TabRoboPolicies.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = Me.TabRoboPolicies
            Else
                For Each tab As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
                    If tab.Item.Visibility = ElementVisibility.Visible Then
                        Me.TabbedFormControl.SelectedTab = tab

                        Exit For
                    End If
                Next
            End If
        ElseIf policyType = General.ClientPoliciesEnum.AccountCopierPolicy Then
            If Me.TabAccountCopierPolicies.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = Me.TabAccountCopierPolicies
            Else
                For Each tab As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
                    If tab.Item.Visibility = ElementVisibility.Visible Then
                        Me.TabbedFormControl.SelectedTab = tab

                        Exit For
                    End If
                Next
            End If
        ElseIf policyType = General.ClientPoliciesEnum.AgentCommissionPolicy Then
            If Me.TabAgentCommissionPolicies.Item.Visibility = ElementVisibility.Visible Then
                Me.TabbedFormControl.SelectedTab = Me.TabAgentCommissionPolicies
            Else
                For Each tab As RadTabbedFormControlTab In Me.TabbedFormControl.Tabs
                    If tab.Item.Visibility = ElementVisibility.Visible Then
                        Me.TabbedFormControl.SelectedTab = tab

                        Exit For
                    End If
                Next
            End If
        End If

        ' Collects the background tree-fill tasks so they can be awaited together below.
        Dim taskList As New List(Of Task)

        Call BindClientGenericPoliciesGridView(selectedGenericPolicyId)

        ' Columns are looked up by header name, so vClientGenericSelectedPolicyTable must contain
        ' these exact column names by the time it is bound.
        Me.dgrdGenericSelectedPolicy.DataSource = vClientGenericSelectedPolicyTable

        dgrdGenericSelectedPolicy.Columns("Privilege ID").IsVisible = False
        dgrdGenericSelectedPolicy.Columns("Privilege").HeaderTextAlignment = ContentAlignment.MiddleLeft
        dgrdGenericSelectedPolicy.Columns("Enabled?").HeaderTextAlignment = ContentAlignment.MiddleLeft
        dgrdGenericSelectedPolicy.Columns("Privilege").ReadOnly = True

        dgrdGenericPolicies.BestFitColumns()

        ' These lookup dropdowns are filled before the default generic policy is selected and
        ' validated.
        FillGMTOffset(Me.DropDownGMTOffset)
        FillHedgingCalculationTypes()
        FillCloseCalculationTypesOnCloseByHedge()
        FillCloseCalculationTypesOnCloseSameDay()
        FillLiquidationTypes()
        FillMarginCallTypes()

        ResetGenericMenus()

        FillDefaultSelectedGenericPolicy(selectedGenericPolicyId)
        ValidateGenericData()

        ' The tree fill runs on a thread-pool thread, capturing selectedCurrenciesPolicyId, while
        ' the rest of this section is set up on the UI thread.
        taskList.Add(Task.Run(Sub() FillClientCurrenciesTree(selectedCurrenciesPolicyId)))

        Call MapColumnsWithDataSources()
        FillDefaultSelectedCurrenciesPolicy(selectedCurrenciesPolicyId)
        ' Only entries of policy type Group from the permissioned dictionary are offered as
        ' parents.
        Call PolicyGrouping.FillParentsInsideDropDown(Me.DropDownParent, permessionedClientCurrenciesPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))

        FillMultiEditRow()

        ValidateCurrenciesData()

        ' The robo, account copier and agent commission sections are filled only when their enable
        ' flags are set; otherwise they add no task.
        If EnableRobo Then
            taskList.Add(Task.Run(Sub() FillRoboTree(selectedRoboPolicyId)))

            Call MapRoboColumnsWithDataSources()
            FillDefaultSelectedRoboPolicy(selectedRoboPolicyId)
            Call PolicyGrouping.FillParentsInsideDropDown(Me.DropDownRoboParent, permessionedRoboDealerPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))

            FillRoboMultiEditRow()

            ValidateRoboData()
        End If

        If EnableAccountCopier Then
            taskList.Add(Task.Run(Sub() FillCopierTree(selectedAccountCopierPolicyId)))

            Call MapAccountCopierColumnsWithDataSources()
            FillDefaultSelectedAccountCopierPolicy(selectedAccountCopierPolicyId)
            Call PolicyGrouping.FillParentsInsideDropDown(Me.DropDownCopierParent, permessionedAccountCopierPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))

            FillAccountCopierMultiEditRow()

            ValidateAccountCopierData()
        End If

        If EnableAgentCommission Then
            taskList.Add(Task.Run(Sub() FillAgentTree(selectedAgentCommissionPolicyId)))

            Call MapAgentCommissionColumnsWithDataSources()
            ' The whole list goes to FillAgentTree, but only its first id is used as the default
            ' selection. A list that is Nothing or empty gives 0.
            Dim firstAgentPolicyId As Int64 = 0
            If selectedAgentCommissionPolicyId IsNot Nothing AndAlso selectedAgentCommissionPolicyId.Count > 0 Then
                firstAgentPolicyId = selectedAgentCommissionPolicyId.First
            End If
            FillDefaultSelectedAgentCommissionPolicy(firstAgentPolicyId)
            Call PolicyGrouping.FillParentsInsideDropDown(Me.DropDownAgentParent, permessionedAgentCommissionPoliciesDicc.Where(Function(item) item.Value.PolicyTypeId = General.PolicyTypeEnum.Group).ToDictionary(Function(p) p.Key, Function(p) p.Value))

            FillAgentCommissionMultiEditRow()

            ValidateAgentCommissionData()
        End If

        ' The UI thread is released here. The in-process flag stays set, so re-entry is still
        ' blocked until the end. A load that throws is logged here, so the form is still shown and
        ' the flag cleared below.
        Try
            Await Task.WhenAll(taskList)
        Catch ex As Exception
            ' The exception is logged with the method name and the message, and execution
            ' continues so the form still opens.
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

        ' Grouping button text is updated for all four sections whatever the enable flags, and
        ' only after every tree task has finished.
        Me.ChangeEnableGroupingBtnText()
        Me.ChangeRoboEnableGroupingBtnText()
        Me.ChangeAccountCopierEnableGroupingBtnText()
        Me.ChangeAgentCommissionEnableGroupingBtnText()

        ' Restores the maximized or normal state from saved settings when they exist; otherwise
        ' the window state is left unchanged.
        If mGeneral.systemSettings IsNot Nothing Then
            Me.WindowState = IIf(mGeneral.systemSettings.ClientsPoliciesIsMaximized, FormWindowState.Maximized, FormWindowState.Normal)
        End If

        ' RadTabbedFormControlTab1 is collapsed on every call, whatever the visibility checks
        ' above found.
        Me.RadTabbedFormControlTab1.Item.Visibility = ElementVisibility.Collapsed
        Me.ApplyCommissionAsPremium()
        ' Each dropdown list opens at twice the control's width; a 150-pixel control gets a
        ' 300-pixel list.
        Me.DropDownOpenCommissionHedge.DropDownListElement.DropDownWidth = Me.DropDownOpenCommissionHedge.Width * 2
        Me.DropDownOpenCommissionSameDay.DropDownListElement.DropDownWidth = Me.DropDownOpenCommissionSameDay.Width * 2
        Me.DropDownCloseCommissionHedge.DropDownListElement.DropDownWidth = Me.DropDownCloseCommissionHedge.Width * 2
        Me.DropDownCloseCommissionSameDay.DropDownListElement.DropDownWidth = Me.DropDownCloseCommissionSameDay.Width * 2
        Me.DropDownHedgeCalcType.DropDownListElement.DropDownWidth = Me.DropDownHedgeCalcType.Width * 2

        ' Every section's note is reset to the same text, with the same False flag.
        Call Me.SetCurrenciesNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)
        Call Me.SetGenericNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)
        Call Me.SetRoboNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)
        Call Me.SetAccountCopierNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)
        Call Me.SetAgentCommissionNote(My.Resources.GeneralStrings.IfYouEditAnyPolicy, False)

        ' Show(owner) runs only for a live, hidden form. Calling again on a visible form reloads
        ' its data without showing it again.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then Call Me.Show(owner)

        ' Clearing the flag last keeps re-entry blocked through the whole load, including the
        ' awaited part.
        ShowFormClientCurrenciesFormInProccess = False
    End Sub

End Class
