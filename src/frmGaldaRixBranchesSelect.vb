' Lets the user pick a branch for an order item by double-clicking a grid row. The grid lists the
' item's available branch ids that also appear in souqBranchesDic, and the chosen id is written
' back to the item. ShowForm must run first, since it sets myData for both the binding and the
' double-click.
Imports Telerik.WinControls.UI

Public Class frmGaldaRixBranchesSelect
    Public myData As OrderItem

    Public Sub ShowForm(ByVal orderItem As OrderItem)
        myData = orderItem
        Me.Text = String.Format("{0} (Double Click to Select)", orderItem.Name)

        BindBranchesGridView()

        ' A form that is already visible is only rebound, not shown again.
        If Me.Visible = False Then Me.ShowDialog(frmMDI)
    End Sub

    Public Sub BindBranchesGridView()
        ' Exit if the system is currently being shutdown.
        If finalizingSystem = True Then
            Exit Sub
        End If

        Dim _branches As New Dictionary(Of Long, GaldaRixBranch)
        Dim _bs As New SafeBindingSource


        For Each mBranchId As Long In myData.ListAvailableBranches
            ' Ids absent from souqBranchesDic are skipped, as is every id when the dictionary is
            ' Nothing.
            If souqBranchesDic?.ContainsKey(mBranchId) Then
                _branches.Add(mBranchId, souqBranchesDic?(mBranchId))
            End If
        Next

        If _branches.Count = 0 Then
            _bs.DataSource = Nothing
        Else
            _bs.AllowNew = True
            _bs.DataSource = _branches.Values
        End If

        dgrdBranches.DataSource = _bs
    End Sub

    Private Sub dgrdBranches_CellDoubleClick(sender As Object, e As GridViewCellEventArgs) Handles dgrdBranches.CellDoubleClick
        Try
            ' A negative row index is ignored, so only data rows set the branch.
            If e.RowIndex > -1 AndAlso myData IsNot Nothing Then
                myData.BranchId = CLng(e.Row.Cells("cBranchId").Value)
                Me.Close()
            End If

        Catch ex As Exception
            AddLog(System.Reflection.MethodBase.GetCurrentMethod().Name, LogType_Enum._Error, ex)
        End Try
    End Sub
End Class
