' Draws a Telerik grid group header as a check box next to the header text, and uses that check
' box to select or clear every record under the group. Checking stores the state in the group
' row's Tag and walks the child rows, recursing into nested groups. Matching entries in
' frmClientsPolicies.CurrentAccountCopierDic are marked by their cSymbolID cell. The multi-edit
' panel is then shown if any selected-policy row is ticked. SetContent restores the check box from
' the Tag whenever the element is bound to a group row.
Imports Telerik.WinControls.UI
Public Class AccountCopierCustomGridGroupContentCellElement
    Inherits GridGroupContentCellElement

#Region "Fields"
    Private checkBoxElement As RadCheckBoxElement
    Private textElement As LightVisualElement
    Private stack As StackLayoutElement
#End Region

    Public Sub New(column As GridViewColumn, row As GridRowElement)
        MyBase.New(column, row)
    End Sub

    ''' <summary>
    ''' Reports the base group cell type, so the theme styles this cell like a standard group
    ''' content cell.
    ''' </summary>
    Protected Overrides ReadOnly Property ThemeEffectiveType As System.Type
        Get
            Return GetType(GridGroupContentCellElement)
        End Get
    End Property

    Protected Overrides Sub CreateChildElements()
        MyBase.CreateChildElements()

        Me.checkBoxElement = New RadCheckBoxElement()
        Me.textElement = New LightVisualElement()
        Me.stack = New StackLayoutElement()
        ' The stack lays the check box and text side by side. The check box does not stretch, so
        ' the text takes the remaining width.
        Me.stack.Orientation = Orientation.Horizontal
        Me.stack.StretchHorizontally = True
        Me.checkBoxElement.StretchHorizontally = False


        AddHandler checkBoxElement.CheckStateChanged, AddressOf checkBoxElement_CheckStateChanged
        Me.textElement.TextAlignment = ContentAlignment.MiddleLeft


        Me.Children.Add(Me.stack)

        Me.stack.Children.Add(Me.checkBoxElement)
        Me.stack.Children.Add(Me.textElement)
    End Sub

    Private Sub checkBoxElement_CheckStateChanged(sender As Object, e As EventArgs)
        Dim currentRow As GridViewGroupRowInfo = TryCast(Me.RowInfo, GridViewGroupRowInfo)
        ' The state is kept on the row info rather than the element, because SetContent reads it
        ' back from there when redrawing.
        currentRow.Tag = checkBoxElement.Checked
        Dim isChecked As Boolean = checkBoxElement.Checked
        ' The scroll value and expanded state are read first. The group is collapsed while its
        ' children change, then the expanded state and scroll value are written back afterwards.
        Dim VScrollBarValue = Me.GridControl.TableElement.VScrollBar.Value
        Dim State = currentRow.IsExpanded
        currentRow.IsExpanded = False
        For ctr = 0 To Me.RowInfo.ChildRows.Count - 1
            Dim r As GridViewRowInfo = Me.RowInfo.ChildRows(ctr)
            Dim g As GridViewGroupRowInfo = TryCast(r, GridViewGroupRowInfo)
            If g IsNot Nothing Then
                Toggle(g, isChecked)
            End If
            ChangeScriptRecordSelection(r.Cells("cSymbolID")?.Value, isChecked)
        Next
        currentRow.IsExpanded = State
        frmClientsPolicies.GrpAccountCopierMultieditDgrd.Visible = CheckAccountCopierMultiEditVisibility()
        Me.GridViewElement.GridControl.TableElement.VScrollBar.Value = VScrollBarValue
    End Sub
    Private Sub ChangeScriptRecordSelection(id As String, isChecked As Boolean)
        Try
            ' Nothing or an empty id means there is no record to mark. A non-numeric id makes CLng
            ' throw, which is caught and logged below.
            If String.IsNullOrEmpty(id) Then
                Exit Sub
            End If
            With frmClientsPolicies
                ' Dictionary keys are Long, so the cell text is converted before lookup. Ids
                ' missing from the dictionary are ignored.
                If .CurrentAccountCopierDic.ContainsKey(CLng(id)) Then
                    .CurrentAccountCopierDic(CLng(id)).isSelected = isChecked
                End If
            End With
        Catch ex As Exception
            AddLog("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    Private Function CheckAccountCopierMultiEditVisibility() As Boolean
        With frmClientsPolicies
            For Each r As GridViewRowInfo In .dgrdAccountCopierSelectedPolicy.Rows
                ' Returns True at the first ticked row. An empty grid, or a Nothing cell value
                ' (which converts to False), gives False.
                If r.Cells("cSelected").Value Then
                    Return True
                End If
            Next
            Return False
        End With
    End Function

    Private Sub Toggle(ByVal groupRow As GridViewGroupRowInfo, ByVal state As Boolean)
        ' Setting Tag on each nested group makes its check box show the same state when it is
        ' drawn.
        groupRow.Tag = state
        For Each r As GridViewRowInfo In groupRow.ChildRows
            Dim g As GridViewGroupRowInfo = TryCast(r, GridViewGroupRowInfo)
            If g IsNot Nothing Then
                Toggle(g, state)
            End If
            ChangeScriptRecordSelection(r.Cells("cSymbolID")?.Value, state)
        Next
    End Sub

    Public Overrides Sub SetContent()
        MyBase.SetContent()
        ' The header text is shown by textElement, so the base cell's own text drawing is turned
        ' off.
        Me.DrawText = False
        Me.textElement.Text = CType(Me.RowInfo, GridViewGroupRowInfo).HeaderText
        ' The handler is removed while the check box is set from the Tag, so binding a row does
        ' not rerun the selection walk. A Tag of Nothing is shown as unchecked.
        RemoveHandler Me.checkBoxElement.CheckStateChanged, New EventHandler(AddressOf checkBoxElement_CheckStateChanged)
        If Me.RowInfo.Tag IsNot Nothing Then
            Me.checkBoxElement.Checked = CBool(Me.RowInfo.Tag)
        Else
            Me.checkBoxElement.Checked = False
        End If
        AddHandler Me.checkBoxElement.CheckStateChanged, New EventHandler(AddressOf checkBoxElement_CheckStateChanged)
    End Sub

End Class
