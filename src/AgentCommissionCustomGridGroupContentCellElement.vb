' Draws a grid group header cell as a horizontal strip holding a check box and the group's header
' text, and uses the check box to select or clear every record under that group. A click stores
' the new state in the group row's Tag, walks the child rows recursively through Toggle, and sets
' isSelected on the matching entries of frmClientsPolicies.CurrentAgentCommissionDic, keyed by
' each row's cSymbolID. SetContent runs whenever the grid binds the cell to a group row. It
' restores the check box from Tag with the handler detached, so the restore does not start a walk.
Imports Telerik.WinControls.UI

Public Class AgentCommissionCustomGridGroupContentCellElement
    Inherits GridGroupContentCellElement

#Region "DECLARES"
    ''' <summary>
    ''' These child elements are created in CreateChildElements, not in the constructor, so they
    ''' exist only after the base class builds its children.
    ''' </summary>
    Private checkBoxElement As RadCheckBoxElement
    Private textElement As LightVisualElement
    Private stack As StackLayoutElement
    Public Sub New(column As Telerik.WinControls.UI.GridViewColumn, row As Telerik.WinControls.UI.GridRowElement)
        MyBase.New(column, row)
    End Sub
#End Region

#Region "CORE"
    ''' <summary>
    ''' Returning the stock group content cell type makes the theme style this cell like the
    ''' built-in one.
    ''' </summary>
    Protected Overrides ReadOnly Property ThemeEffectiveType As Type
        Get
            Return GetType(GridGroupContentCellElement)
        End Get
    End Property

    Protected Overrides Sub CreateChildElements()
        MyBase.CreateChildElements()
        Me.checkBoxElement = New RadCheckBoxElement()
        Me.textElement = New LightVisualElement()
        Me.stack = New StackLayoutElement()

        stack.Orientation = Orientation.Horizontal
        stack.StretchHorizontally = True

        ' The check box keeps its own width while the text element takes the rest of the
        ' horizontal stack.
        checkBoxElement.StretchHorizontally = False

        AddHandler checkBoxElement.CheckStateChanged, AddressOf Me.checkBoxElement_CheckStateChanged

        textElement.TextAlignment = ContentAlignment.MiddleLeft

        Me.Children.Add(Me.stack)
        stack.Children.Add(Me.checkBoxElement)
        stack.Children.Add(Me.textElement)
    End Sub

#End Region

#Region "EVENT HANDLER"
    ''' <summary>
    ''' Tag holds the state on the row rather than on this cell, so it survives the cell being
    ''' reused for other rows. The vertical scroll value and the expanded state are captured first
    ''' and restored after the walk.
    ''' </summary>
    Private Sub checkBoxElement_CheckStateChanged(sender As Object, e As EventArgs)
        Dim groupRow = TryCast(Me.RowInfo, GridViewGroupRowInfo)
        groupRow.Tag = checkBoxElement.Checked
        Dim checkedState As Boolean = checkBoxElement.Checked

        Dim topRowIndex As Integer = Me.GridControl.TableElement.VScrollBar.Value

        Dim expandedState As Boolean = groupRow.IsExpanded
        groupRow.IsExpanded = False

        ' Every child row, whether a nested group or a data row, has its cSymbolID looked up.
        ' Nested groups are also passed to Toggle, which applies the same state at every depth.
        For index As Integer = 0 To Me.RowInfo.ChildRows.Count - 1
            Dim row As GridViewRowInfo = Me.RowInfo.ChildRows(index)
            Dim groupChildRow = TryCast(row, GridViewGroupRowInfo)
            If groupChildRow IsNot Nothing Then
                Toggle(groupChildRow, checkedState)
            End If

            ChangeScriptRecordSelection(CStr(row.Cells("cSymbolID")?.Value), checkedState)
        Next index

        groupRow.IsExpanded = expandedState

        frmClientsPolicies.GrpAgentCommissionMultieditDgrd.Visible = CheckAgentCommissionMultiEditVisibility()

        Me.GridViewElement.GridControl.TableElement.VScrollBar.Value = topRowIndex
    End Sub

    ''' <summary>
    ''' Empty ids and ids absent from the dictionary are skipped. A non-numeric id makes CLng throw,
    ''' and that error is logged rather than passed on.
    ''' </summary>
    Private Sub ChangeScriptRecordSelection(ByVal id As String, ByVal isChecked As Boolean)
        Try
            If String.IsNullOrEmpty(id) Then Exit Sub

            If Not frmClientsPolicies.CurrentAgentCommissionDic.ContainsKey(CLng(id)) Then Exit Sub
            frmClientsPolicies.CurrentAgentCommissionDic(CLng(id)).isSelected = isChecked

        Catch ex As Exception
            mGeneral.AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) _
                     & ex.Message, General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at the first row of dgrdAgentCommissionSelectedPolicy whose cSelected cell is
    ''' true, and False when there are none or no rows.
    ''' </summary>
    Private Function CheckAgentCommissionMultiEditVisibility() As Boolean
        For Each row In frmClientsPolicies.dgrdAgentCommissionSelectedPolicy.Rows
            If CBool(row.Cells("cSelected").Value) Then Return True
        Next

        Return False
    End Function

    Private Sub Toggle(ByVal groupRow As GridViewGroupRowInfo, ByVal state As Boolean)
        ' Setting Tag on sub-groups lets their cells show the new state when SetContent later
        ' binds them.
        groupRow.Tag = state

        For Each row As GridViewRowInfo In groupRow.ChildRows
            Dim groupChildRow = TryCast(row, GridViewGroupRowInfo)
            If groupChildRow IsNot Nothing Then
                Toggle(groupChildRow, state)
            End If

            ChangeScriptRecordSelection(CStr(row.Cells("cSymbolID")?.Value), state)

        Next
    End Sub

    Public Overrides Sub SetContent()
        MyBase.SetContent()
        ' Turning off the base cell's own text leaves textElement as the only place the header
        ' text is shown.
        Me.DrawText = False
        Me.textElement.Text = DirectCast(Me.RowInfo, GridViewGroupRowInfo).HeaderText
        ' The handler is detached while Checked is set from Tag. Otherwise every bind would
        ' re-walk the group and rewrite the selection. A row with no Tag shows unchecked.
        RemoveHandler checkBoxElement.CheckStateChanged, AddressOf Me.checkBoxElement_CheckStateChanged
        If Me.RowInfo.Tag IsNot Nothing Then
            Me.checkBoxElement.Checked = CBool(Me.RowInfo.Tag)
        Else
            Me.checkBoxElement.Checked = False
        End If
        AddHandler checkBoxElement.CheckStateChanged, AddressOf Me.checkBoxElement_CheckStateChanged
    End Sub
#End Region

End Class
