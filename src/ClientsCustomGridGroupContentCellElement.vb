' Draws a grid group header as a check box beside the header text, and ticking it marks every
' record under that group, nested groups included, as selected or not. The checked state lives in
' the group row's Tag, which SetContent reads back each time the element is bound to a row. A tick
' runs checkBoxElement_CheckStateChanged, which walks the group's child rows, recurses through
' Toggle into subgroups and sets isSelected on the frmClientsPolicies.CurrentDic entry keyed by
' each row's cSymbolID. Afterwards the form's multi-edit group is shown only if some row of
' dgrdCurrenciesSelectedPolicy has cSelected true.
Imports Telerik.WinControls.UI

''' <summary>
''' The clients currencies policy group header element, as the robo one.
''' </summary>
''' <remarks></remarks>
Public Class ClientsCustomGridGroupContentCellElement
    Inherits GridGroupContentCellElement
    Private checkBoxElement As RadCheckBoxElement
    Private textElement As LightVisualElement
    Private stack As StackLayoutElement

    Public Sub New(ByVal column As GridViewColumn, ByVal row As GridRowElement)
        MyBase.New(column, row)
    End Sub

    ''' <summary>
    ''' Reporting the base group cell type lets the theme style this element as an ordinary group
    ''' content cell.
    ''' </summary>
    Protected Overrides ReadOnly Property ThemeEffectiveType() As System.Type
        Get
            Return GetType(GridGroupContentCellElement)
        End Get
    End Property

    ''' <summary>
    ''' The check box and text sit side by side in a horizontal stack that fills the cell, and the
    ''' check box keeps its natural width.
    ''' </summary>
    Protected Overrides Sub CreateChildElements()
        MyBase.CreateChildElements()
        Me.checkBoxElement = New RadCheckBoxElement()
        Me.textElement = New LightVisualElement()
        Me.stack = New StackLayoutElement()
        Me.stack.Orientation = Orientation.Horizontal
        Me.stack.StretchHorizontally = True
        Me.checkBoxElement.StretchHorizontally = False
        AddHandler Me.checkBoxElement.CheckStateChanged, AddressOf checkBoxElement_CheckStateChanged
        Me.textElement.TextAlignment = Drawing.ContentAlignment.MiddleLeft
        Me.Children.Add(Me.stack)
        Me.stack.Children.Add(Me.checkBoxElement)
        Me.stack.Children.Add(Me.textElement)
    End Sub

    ''' <summary>
    ''' Tag is written first so that a later rebind through SetContent shows the new state.
    ''' </summary>
    Private Sub checkBoxElement_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim groupRow As GridViewGroupRowInfo = TryCast(MyBase.RowInfo, GridViewGroupRowInfo)
        groupRow.Tag = Me.checkBoxElement.Checked
        Dim isChecked = Me.checkBoxElement.Checked
        Dim scrollPosition = Me.GridControl.TableElement.VScrollBar.Value
        Dim expanded = groupRow.IsExpanded
        ' The group is collapsed while its children change, and its earlier expanded state and the
        ' vertical scroll position are put back afterwards, so the view stays where it was.
        groupRow.IsExpanded = False
        For i = 0 To Me.RowInfo.ChildRows.Count - 1
            Dim row = Me.RowInfo.ChildRows(i)

            Dim groupChildRow As GridViewGroupRowInfo = TryCast(row, GridViewGroupRowInfo)

            If groupChildRow IsNot Nothing Then Toggle(groupChildRow, isChecked)

            ' The cSymbolID cell value is passed as a string and becomes the dictionary key.
            ChangeScriptRecordSelection(row.Cells.Item("cSymbolID")?.Value, isChecked)

        Next

        groupRow.IsExpanded = expanded

        frmClientsPolicies.GrpMultieditDgrd.Visible = CheckMultiEditVisibility()

        Me.GridViewElement.GridControl.TableElement.VScrollBar.Value = scrollPosition
    End Sub

    Private Sub ChangeScriptRecordSelection(id As String, isChecked As Boolean)
        Try
            ' An id of Nothing or "" changes nothing. "42" becomes key 42, and an id missing from
            ' CurrentDic is skipped. Text that CLng cannot convert throws, and the error is
            ' logged.
            If String.IsNullOrEmpty(id) Then Exit Sub
            If frmClientsPolicies.CurrentDic.ContainsKey(CLng(id)) Then frmClientsPolicies.CurrentDic(CLng(id)).isSelected = isChecked

        Catch ex As Exception
            Call AddLog(String.Format("Error in {0}: ", System.Reflection.MethodBase.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Returns True as soon as one row's cSelected cell is True, so an empty grid gives False.
    ''' </summary>
    Private Function CheckMultiEditVisibility() As Boolean
        For Each row In frmClientsPolicies.dgrdCurrenciesSelectedPolicy.Rows
            If CBool(row.Cells("cSelected").Value) = True Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Works depth first: each subgroup stores the state in its Tag and passes it down before the
    ''' row's own cSymbolID is applied.
    ''' </summary>
    Private Sub Toggle(ByVal groupRow As GridViewGroupRowInfo, ByVal state As Boolean)
        groupRow.Tag = state

        For Each row In groupRow.ChildRows
            Dim groupChildRow As GridViewGroupRowInfo = TryCast(row, GridViewGroupRowInfo)
            If groupChildRow IsNot Nothing Then Toggle(groupChildRow, state)
            ChangeScriptRecordSelection(row.Cells.Item("cSymbolID")?.Value, state)
        Next
    End Sub

    ''' <summary>
    ''' The base text drawing is turned off because textElement shows the header text instead.
    ''' </summary>
    Public Overrides Sub SetContent()
        MyBase.SetContent()
        MyBase.DrawText = False
        Me.textElement.Text = CType(MyBase.RowInfo, GridViewGroupRowInfo).HeaderText
        ' The handler is detached while Checked is restored from Tag, so rebinding does not run
        ' the selection walk again. A Tag of Nothing shows as unchecked.
        RemoveHandler Me.checkBoxElement.CheckStateChanged, AddressOf checkBoxElement_CheckStateChanged
        If MyBase.RowInfo.Tag IsNot Nothing Then
            Me.checkBoxElement.Checked = CBool(MyBase.RowInfo.Tag)
        Else
            Me.checkBoxElement.Checked = False
        End If
        AddHandler Me.checkBoxElement.CheckStateChanged, AddressOf checkBoxElement_CheckStateChanged
    End Sub

End Class
