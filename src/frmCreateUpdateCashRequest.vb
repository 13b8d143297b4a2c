''' <summary>
''' Collects an amount, comment, branch and user, then either creates a new cash request or edits
''' one held in vSelectedUser.CashRequestsDic. ShowForm fills the drop-downs, picks the mode and
''' stores it in btnAdd.Tag. BtnAdd_Click later reads that tag to send either a create model or an
''' update model through mServer. ValidateData runs after every input change and keeps btnAdd
''' disabled until a user, a branch, a positive numeric amount and a non-empty comment are present.
''' Once a request is sent, FreezeUnFreezeControls disables the button.
''' </summary>
Public Class frmCreateUpdateCashRequest
    ''' <summary>
    ''' Key of the request being edited. It is set only in ShowForm's update branch and read only by
    ''' the update path of BtnAdd_Click, so it keeps its last value after the form is reopened in
    ''' create mode.
    ''' </summary>
    Public UpdatedId As Long

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            ' The tag set by ShowForm chooses the mode. A tag matching neither constant sends
            ' nothing, but the button is still frozen below.
            If btnAdd.Tag = cGeneralStrings.Add Then
                Dim model As New NewCashRequestModel()
                model.CreateCashRequestForms = New DisposableList(Of CashRequestForm)
                Dim CashRequestForm As New CashRequestForm
                ' CDec depends on ValidateData having already required numeric text greater than
                ' zero before btnAdd could be enabled.
                CashRequestForm.Amount = CDec(txtAmount.Text)
                CashRequestForm.Comment = txtComment.Text
                CashRequestForm.BranchId = DropDownBranches.SelectedValue
                CashRequestForm.UserId = DropDownUsers.SelectedValue

                model.CreateCashRequestForms.Add(CashRequestForm)
                mServer.RequestCreateCashRequest(model, Me)
                model.Dispose()
            ElseIf btnAdd.Tag = cGeneralStrings.Update Then
                Dim cashRequest As CashRequest = Nothing
                ' The request is looked up again instead of reusing what ShowForm read, so one
                ' removed from the dictionary since the form opened produces a note rather than an
                ' update.
                If vSelectedUser.CashRequestsDic.ContainsKey(Me.UpdatedId) Then
                    cashRequest = vSelectedUser.CashRequestsDic.Item(Me.UpdatedId)
                End If

                If cashRequest Is Nothing Then
                    SetNote(Me.lblNote, My.Resources.GeneralStrings.ItemNotAvailable, False)
                    Exit Sub
                End If

                Dim model As New UpdateCashRequestModel()
                model.UpdateCashRequestFormList = New DisposableList(Of CashRequestForm)
                ' A field gets a value only when it differs from the stored request, and Nothing
                ' otherwise. For example, a stored amount of 100 with 100 typed passes Nothing,
                ' while 150 typed passes 150. RequestId is always sent, and UserId is never set.
                Dim cashRequestForm As New CashRequestForm With
                    {
                        .Amount = IIf(cashRequest.Amount = CDec(txtAmount.Text), Nothing, CDec(txtAmount.Text)),
                        .Comment = IIf(cashRequest.Comment = txtComment.Text, Nothing, txtComment.Text),
                        .BranchId = IIf(cashRequest.BranchId = DropDownBranches.SelectedValue, Nothing, DropDownBranches.SelectedValue),
                        .RequestId = cashRequest.RequestId
                    }
                model.UpdateCashRequestFormList.Add(cashRequestForm)

                mServer.RequestUpdateCashRequest(model, Me)
                model.Dispose()
            End If

            ' Runs after either request is sent. btnAdd stays disabled until the next input change
            ' lets ValidateData re-enable it.
            FreezeUnFreezeControls(True)
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(Me.lblNote)
    End Sub

    Sub ShowForm(ByVal UserId As Long, Optional ByVal vId As Long = 0)

        Try
            ' While isSelectingUser is true, ShowForm returns without touching the form.
            If isSelectingUser = True Then
                Exit Sub
            End If

            ' Each dictionary entry pairs a drop-down with the user id to preselect in it.
            FillUsers(New Dictionary(Of Telerik.WinControls.UI.RadDropDownList, Long) From {{Me.DropDownUsers, UserId}})
            FillBranches()

            If vId = 0 Then

                ' Create mode clears the text boxes but leaves the branch selection as
                ' FillBranches bound it.
                Me.Text = My.Resources.GeneralStrings.NewCashRequest & " - " & My.Resources.GeneralStrings.User & " (" & lastSelectedUserName & ")"
                btnAdd.Tag = cGeneralStrings.Add
                DropDownUsers.Enabled = True
                txtAmount.Text = String.Empty
                txtComment.Text = String.Empty

            Else
                Dim cashRequest As CashRequest = Nothing
                If vSelectedUser.CashRequestsDic.ContainsKey(vId) Then
                    cashRequest = vSelectedUser.CashRequestsDic.Item(vId)
                End If

                If cashRequest Is Nothing Then
                    ShowGeneralMessage(My.Resources.GeneralStrings.ItemNotAvailable)
                    Exit Sub
                End If

                ' Filling these controls raises their change handlers, and each of those calls
                ' ValidateData.
                txtAmount.Text = cashRequest.Amount
                txtComment.Text = cashRequest.Comment
                DropDownBranches.SelectedValue = cashRequest.BranchId
                UpdatedId = vId

                Me.Text = My.Resources.GeneralStrings.UpdateCashRequest & " (" & UpdatedId & ") " & My.Resources.GeneralStrings.User & " (" & lastSelectedUserName & ")"
                btnAdd.Tag = cGeneralStrings.Update
                DropDownUsers.Enabled = False

            End If

            ' Sets the button state for the prepared fields. The form is shown with frmMDI as
            ' owner only when it is not already visible, so a second ShowForm call reuses the open
            ' window.
            ValidateData()
            If Not Me.Visible Then
                Me.Show(frmMDI)
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try

    End Sub

    Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
    End Sub

    Sub ValidateData()
        Try
            ' OrElse short-circuits, so the comparison with 0 runs only on numeric text. Any
            ' exception is logged and leaves the button state unchanged.
            If DropDownUsers.SelectedValue Is Nothing OrElse DropDownBranches.SelectedValue Is Nothing OrElse Not IsNumeric(txtAmount.Text) OrElse txtAmount.Text <= 0 OrElse txtComment.Text = "" Then
                btnAdd.Enabled = False
            Else
                btnAdd.Enabled = True
            End If
        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Sub DropDownUsers_TextChanged(sender As Object, e As EventArgs) Handles DropDownUsers.TextChanged
        ValidateData()
    End Sub

    Private Sub DropDownBranches_SelectedValueChanged(sender As Object, e As EventArgs) Handles DropDownBranches.SelectedValueChanged
        ValidateData()
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ValidateData()
    End Sub

    Private Sub txtComment_TextChanged(sender As Object, e As EventArgs) Handles txtComment.TextChanged
        ValidateData()
    End Sub

    Sub FillBranches()
        ' Unbinding first means that with no branches the list stays empty instead of showing
        ' stale entries.
        Me.DropDownBranches.DataSource = Nothing

        ' Copies the entries of souqBranchesDic so the binding does not hold the shared dictionary
        ' itself.
        Dim TmpDic As New Dictionary(Of Long, GaldaRixBranch)(souqBranchesDic)

        If TmpDic.Count = 0 Then
            TmpDic = Nothing
            Exit Sub
        End If

        ' The BindingSource exposes KeyValuePair items, so both member paths go through Value to
        ' reach Name and Id.
        Me.DropDownBranches.DisplayMember = "Value.Name"
        Me.DropDownBranches.ValueMember = "Value.Id"
        Me.DropDownBranches.DataSource = New BindingSource(TmpDic, Nothing)
        TmpDic = Nothing
    End Sub

End Class
