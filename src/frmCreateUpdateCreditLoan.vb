' Runs a dialog that creates a new credit loan or edits an existing one for a user. ShowForm must
' be called first. It fills the user and branch lists and stores Add or Update in the submit
' button's Tag. In update mode it also loads the stored loan's values. It then starts a one-second
' timer that keeps refreshing the loan allowance note. Each input change re-runs ValidateData to
' enable or disable submit. Submitting builds a one-item request model, hands it with this form to
' mServer, then disables submit.
Imports Telerik.WinControls.UI

Public Class frmCreateUpdateCreditLoan
    ''' <summary>
    ''' Key into mGeneral.vSelectedUser.CreditLoansDic for the loan being edited; set by ShowForm in
    ''' update mode and read again on submit.
    ''' </summary>
    Public UpdatedId As Long

    ''' <summary>
    ''' Enabled by ShowForm and disabled on FormClosing, so the allowance note is recomputed only
    ''' while the form is open.
    ''' </summary>
    Public WithEvents LoanTimer As New Timer With {.Interval = 1000}

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            ' The mode comes from the Tag that ShowForm set; ValidateData keeps the button
            ' disabled unless txtAmount is numeric, so CDec normally succeeds here.
            If (btnAdd.Tag = cGeneralStrings.Add) Then
                Dim mNewCreditLoanModel As New NewCreditLoanModel With {.NewCreditLoanForms = New DisposableList(Of CreditLoanForm)()}
                Dim mCreditLoanForm As New CreditLoanForm
                mCreditLoanForm.Amount = CDec(Me.txtAmount.Text)
                mCreditLoanForm.Comment = Me.txtComment.Text
                mCreditLoanForm.BranchId = Me.DropDownBranches.SelectedValue
                mCreditLoanForm.UserId = Me.DropDownUsers.SelectedValue
                mNewCreditLoanModel.NewCreditLoanForms.Add(mCreditLoanForm)
                mServer.RequestCreateCreditLoan(mNewCreditLoanModel, Me)
                ' The model is disposed as soon as the request call returns.
                mNewCreditLoanModel.Dispose()
            ElseIf (Me.btnAdd.Tag = cGeneralStrings.Update) Then
                Dim mCreditLoan As CreditLoan = Nothing
                ' The loan is looked up again at submit time because it may have left the
                ' dictionary since the form opened; Exit Sub then skips the freeze, so the button
                ' stays enabled.
                If mGeneral.vSelectedUser.CreditLoansDic.ContainsKey(Me.UpdatedId) Then
                    mCreditLoan = mGeneral.vSelectedUser.CreditLoansDic(Me.UpdatedId)
                End If
                If mCreditLoan Is Nothing Then
                    mGeneral.SetNote(lblNote, My.Resources.GeneralStrings.ItemNotAvailable, False)
                    Exit Sub
                End If
                Dim mUpdateCreditLoanModel As New UpdateCreditLoanModel With {.UpdateCreditLoanForms = New DisposableList(Of CreditLoanForm)()}
                ' Only changed fields are sent, with unchanged ones left as Nothing: stored Amount
                ' 500 with text "500" sends Nothing, text "750" sends 750. IIf evaluates both
                ' branches, so CDec(txtAmount.Text) runs either way. UserId is not set, matching
                ' the disabled user dropdown in update mode.
                Dim mCreditLoanForm As New CreditLoanForm With {.Amount = IIf(mCreditLoan.Amount = CDec(Me.txtAmount.Text), Nothing, CDec(Me.txtAmount.Text)), .Comment = IIf(mCreditLoan.Comment = Me.txtComment.Text, Nothing, Me.txtComment.Text), .BranchId = IIf(mCreditLoan.BranchId = Me.DropDownBranches.SelectedValue, Nothing, Me.DropDownBranches.SelectedValue), .RequestId = mCreditLoan.RequestId}
                mUpdateCreditLoanModel.UpdateCreditLoanForms.Add(mCreditLoanForm)
                mServer.RequestUpdateCreditLoan(mUpdateCreditLoanModel, Me)
                mUpdateCreditLoanModel.Dispose()
            End If
            ' Submit stays disabled after a request is sent until FreezeUnFreezeControls(False) is
            ' called.
            FreezeUnFreezeControls(True)
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        mGeneral.HideNoteLabel(Me.lblNote)
    End Sub

    Public Sub ShowForm(ByVal UserId As Long, Optional ByVal vId As Long = 0)
        Try
            ' While a user is being selected the call does nothing and the form is not shown.
            If mGeneral.isSelectingUser Then

            Else
                mGeneral.FillUsers(New Dictionary(Of RadDropDownList, Long) From {{Me.DropDownUsers, UserId}})
                FillBranches()
                FillLoanPercentageNote()

                ' A vId of 0 means a new loan; any other value must be a key of the selected
                ' user's CreditLoansDic.
                If vId = 0 Then
                    Me.Text = My.Resources.GeneralStrings.NewCreditLoan & " - " & My.Resources.GeneralStrings.User & " (" & mGeneral.lastSelectedUserName & ")"
                    Me.btnAdd.Tag = cGeneralStrings.Add
                    Me.DropDownUsers.Enabled = True
                    Me.txtAmount.Text = String.Empty
                    Me.txtComment.Text = String.Empty
                Else
                    Dim mCreditLoan As CreditLoan = Nothing
                    If mGeneral.vSelectedUser.CreditLoansDic.ContainsKey(vId) Then
                        mCreditLoan = mGeneral.vSelectedUser.CreditLoansDic(vId)
                    End If
                    If mCreditLoan Is Nothing Then
                        mGeneral.ShowGeneralMessage(My.Resources.GeneralStrings.ItemNotAvailable)
                        Exit Sub
                    End If
                    Me.txtAmount.Text = mCreditLoan.Amount
                    Me.txtComment.Text = mCreditLoan.Comment
                    Me.DropDownBranches.SelectedValue = mCreditLoan.BranchId
                    Me.UpdatedId = vId
                    Me.Text = My.Resources.GeneralStrings.UpdateCreditLoan & " (" & Me.UpdatedId & ") " & My.Resources.GeneralStrings.User & " (" & mGeneral.lastSelectedUserName & ")"
                    Me.btnAdd.Tag = cGeneralStrings.Update
                    Me.DropDownUsers.Enabled = False
                End If
                ' Sets the button state for the values just loaded before the form becomes
                ' visible.
                ValidateData()
                LoanTimer.Enabled = True
                ' Repeated calls reuse the already open form instead of showing it again.
                If Not Me.Visible Then Me.Show(My.Forms.frmMDI)
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub FillLoanPercentageNote()
        ' The note is computed from vSelectedUser, so it needs both that user's standings and a
        ' chosen dropdown value.
        If mGeneral.vSelectedUser IsNot Nothing AndAlso mGeneral.vSelectedUser.FinancialStandings IsNot Nothing AndAlso Me.DropDownUsers.SelectedValue IsNot Nothing Then
            Dim vUser As User = mGeneral.GetUserById(mGeneral.vSelectedUser.UserId)
            If vUser IsNot Nothing Then
                Dim TotalCurrentUsed As Decimal = 0
                ' Sums the signed market value of open positions. Each is amount × contract size ×
                ' Bid for buys or Ask otherwise, negated for sells and rounded to 2 places. For
                ' example, a buy of 2 × 100000 at Bid 1.1 adds 220000.
                For Each mOpenPosition As OpenPosition In mGeneral.vSelectedUser.OpenPositionsDic.Values
                    If mOpenPosition.currency IsNot Nothing Then
                        Dim mVALUE As Decimal = mOpenPosition.PosOpenAmount * mOpenPosition.currency.ContractSize * IIf(mOpenPosition.PosType = General.NewPosition_Enum.Buy, mOpenPosition.currency.Bid, mOpenPosition.currency.Ask)
                        If mOpenPosition.PosType = General.NewPosition_Enum.Sell Then mVALUE *= -1
                        TotalCurrentUsed += mGeneral.MathRound(mVALUE, 2, False)
                    End If
                Next
                ' Allowance is used value × percentage / 100 minus existing credit: 220000 at 10%
                ' with credit 5000 gives 17000. A result of zero or below is shown as 0.
                Dim vAmount As Decimal = (TotalCurrentUsed * (vUser.CreditLoanPercentage / 100)) - mGeneral.vSelectedUser.FinancialStandings.Credit
                Me.lblLoanPercentageNote.Text = String.Format("{0} {1} {2}", My.Resources.GeneralStrings.YouCanLoanUpTo, IIf(vAmount > 0, mGeneral.FormatMoneyString(vAmount), mGeneral.FormatMoneyString(0)), vUser.ScriptSign)
                vUser = Nothing
            End If
        End If
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        Me.btnAdd.Enabled = Not Freeze
    End Sub

    Public Sub ValidateData()
        Try
            ' Both dropdowns need a value and the amount must be numeric and above zero; "abc" or
            ' "0" disables the button.
            If Me.DropDownUsers.SelectedValue Is Nothing OrElse Me.DropDownBranches.SelectedValue Is Nothing OrElse Not IsNumeric(Me.txtAmount.Text) OrElse CDbl(Me.txtAmount.Text) <= 0 Then
                btnAdd.Enabled = False
            Else
                btnAdd.Enabled = True
            End If
        Catch ex As Exception
            mGeneral.AddLog(System.Reflection.MethodBase.GetCurrentMethod.Name, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub DropDownBranches_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownBranches.SelectedValueChanged
        ValidateData()
    End Sub

    Private Sub DropDownUsers_TextChanged(sender As Object, e As EventArgs) Handles DropDownUsers.TextChanged
        ValidateData()
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownUsers_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownUsers.SelectedValueChanged
        If DropDownUsers.Items.Count > 0 Then
            If DropDownUsers.SelectedValue IsNot Nothing Then
                ' The note describes vSelectedUser only, so it is hidden when another user is
                ' chosen.
                Me.lblLoanPercentageNote.Visible = (mGeneral.vSelectedUser?.UserId = Me.DropDownUsers.SelectedValue)
            End If
        End If
    End Sub

    Private Sub LoanTimer_Tick(sender As Object, e As EventArgs) Handles LoanTimer.Tick
        ' Recomputed every second because Bid and Ask prices on open positions change.
        FillLoanPercentageNote()
    End Sub

    Private Sub frmCreateUpdateCreditLoan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.LoanTimer.Enabled = False
    End Sub

    Public Sub FillBranches()
        ' Unbinding first clears the old list; with no branches the dropdown stays empty and
        ' ValidateData keeps submit disabled.
        Me.DropDownBranches.DataSource = Nothing
        Dim mBranchesDic As New Dictionary(Of Long, GaldaRixBranch)(mGeneral.souqBranchesDic)
        If mBranchesDic.Count = 0 Then
            mBranchesDic = Nothing : Exit Sub
        End If
        ' Items bind as KeyValuePairs of the copied dictionary, so the display and value members
        ' reach into each pair's Value.
        Me.DropDownBranches.DisplayMember = "Value.Name"
        Me.DropDownBranches.ValueMember = "Value.Id"
        Me.DropDownBranches.DataSource = New BindingSource(mBranchesDic, Nothing)
        mBranchesDic = Nothing
    End Sub
End Class
