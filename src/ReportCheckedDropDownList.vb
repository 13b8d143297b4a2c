' Keeps a Telerik checked drop-down of users and a list of selected user ids (usersList) in step.
' The constructor fills the drop-down from lastReportedIds, optionally keeping only client and
' office users. AddItem is the shared path that records an id and then adds or re-checks its item.
' When the user checks or unchecks an item, the ItemCheckedChanged handler updates usersList, and
' the public Add/Remove functions let other code change the selection the same way.
Imports Telerik.WinControls.UI

Public Class ReportCheckedDropDownList
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on dropDown_ItemCheckedChanged follows whatever
    ''' control the constructor assigns.
    ''' </summary>
    Public WithEvents dropDown As RadCheckedDropDownList
    ''' <summary>
    ''' Selected user ids; every Add is preceded by a Contains check, so an id appears at most once.
    ''' </summary>
    Public usersList As New List(Of Long)
    ''' <summary>
    ''' Kept from the constructor so later AddUserItemToReportDropDown calls filter users the same
    ''' way the initial bind did.
    ''' </summary>
    Private _clientsOfficesOnly As Boolean

    Public Sub New(dropDown As RadCheckedDropDownList, clientsOfficesOnly As Boolean)
        Me.dropDown = dropDown
        Me._clientsOfficesOnly = clientsOfficesOnly
        ' Must run after dropDown is assigned, since binding clears and fills that control.
        BindReportsRequiredUsersDropDown(clientsOfficesOnly)
    End Sub
    ''' <summary>
    ''' A second item with the same Value only re-checks the existing entry, so repeated ids never
    ''' create duplicate rows.
    ''' </summary>
    Private Sub AddItem(newItem As RadCheckedListDataItem)
        Try
            ' Non-numeric or missing values are skipped, because CLng below would throw on them.
            If newItem Is Nothing OrElse Not IsNumeric(newItem.Value) Then
                Return
            End If
            If (Not usersList.Contains(CLng(newItem.Value))) Then
                usersList.Add(CLng(newItem.Value))
            End If
            Dim existingItem = DirectCast(dropDown.Items.Where(Function(x) x.Value = newItem.Value).FirstOrDefault, RadCheckedListDataItem)
            If (existingItem Is Nothing) Then
                dropDown.Items.Add(newItem)
            Else
                existingItem.Checked = True
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub BindReportsRequiredUsersDropDown(ByVal ClientsOfficesOnly As Boolean)
        Try
            ' Only the control's items are cleared here; usersList is not reset by this method.
            dropDown.Items.Clear()
            For Each userId In lastReportedIds
                ' With the filter on, a user whose GetUserType is neither Client nor Office is
                ' skipped entirely, neither listed nor recorded.
                If ClientsOfficesOnly Then
                    Dim userType = GetUserType(userId)
                    If userType = General.UsersTypes_Enum.Client OrElse userType = General.UsersTypes_Enum.Office Then
                        AddItem(New RadCheckedListDataItem() With {.Value = userId, .Text = GetUserNodeName(userId, False, True), .Checked = True})
                    End If
                Else
                    AddItem(New RadCheckedListDataItem() With {.Value = userId, .Text = GetUserNodeName(userId, False, True), .Checked = True})
                End If
            Next
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub
    Private Sub dropDown_ItemCheckedChanged(sender As Object, e As RadCheckedListDataItemEventArgs) Handles dropDown.ItemCheckedChanged
        Try
            ' Guards CLng the same way AddItem does.
            If e.Item Is Nothing OrElse Not IsNumeric(e.Item.Value) Then
                Return
            End If
            ' Checking adds and unchecking removes; the Contains checks make repeated events for
            ' the same state harmless.
            If e.Item.Checked Then
                If (Not usersList.Contains(CLng(e.Item.Value))) Then
                    usersList.Add(CLng(e.Item.Value))
                End If
            Else
                If usersList.Contains(CLng(e.Item.Value)) Then
                    usersList.Remove(CLng(e.Item.Value))
                End If
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user ends up recorded in usersList by this call.
    ''' </summary>
    Public Function AddUserItemToReportDropDown(userId As Long) As Boolean
        Try
            ' Not applies after the comparison, so this reads Not (isMultiReport = True); outside
            ' multi-report mode the selection is reset to this one user.
            If Not systemSettings?.isMultiReport = True Then
                ' A new list replaces the old one, so a reference to the previous usersList held
                ' elsewhere keeps its old contents.
                usersList = New List(Of Long)
                dropDown.Items.Clear()
                AddItem(New RadCheckedListDataItem() With {.Value = userId, .Text = GetUserNodeName(userId, False, True), .Checked = True})
                Return True
            Else
                ' An id already selected falls through to Return False, the same result as a user
                ' rejected by the filter.
                If Not usersList.Contains(userId) Then
                    If _clientsOfficesOnly Then
                        Dim userType = GetUserType(userId)
                        If userType = General.UsersTypes_Enum.Client OrElse userType = General.UsersTypes_Enum.Office Then
                            AddItem(New RadCheckedListDataItem() With {.Value = userId, .Text = GetUserNodeName(userId, False, True), .Checked = True})
                        End If
                    Else
                        AddItem(New RadCheckedListDataItem() With {.Value = userId, .Text = GetUserNodeName(userId, False, True), .Checked = True})
                    End If
                    ' Reports whether AddItem actually recorded the id; a filtered-out user gives
                    ' False.
                    Return usersList.Contains(userId)
                End If
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Unchecks the matching item rather than deleting it, so the user stays listed and can be
    ''' checked again. Returns False when the id was not selected.
    ''' </summary>
    Public Function RemoveUserItemFromReportDropDown(userId As Long) As Boolean
        Try
            If usersList.Contains(userId) Then
                usersList.Remove(userId)
                Dim existingItem = DirectCast(dropDown.Items.Where(Function(x) x.Value = userId).FirstOrDefault, RadCheckedListDataItem)
                If existingItem IsNot Nothing Then
                    existingItem.Checked = False
                End If
                Return True
            End If
        Catch ex As Exception
            AddLog(String.Format("Error in {0}: ", System.Reflection.MethodInfo.GetCurrentMethod.Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try
        Return False
    End Function
End Class
