' Lists amount units in a Telerik grid, loads the clicked or current unit into the name and factor
' boxes, and sends create, update and delete requests built from those boxes. ShowForm has to run
' first: it checks the user type, binds the grid, selects the current row's unit and sets the
' button state. The selected unit's id is kept in GroupSelectedAmountUnit.Tag, which Delete and
' Update read, while amountUnitsDic maps grid unit ids to AmountUnit objects. After each request
' the three action buttons are disabled, and only ValidateData turns Add and Update back on.
Imports Telerik.WinControls.UI

Public Class frmAmountUnits


#Region "Methods"

#Region "Local Methods"

    ''' <summary>
    ''' Exits silently unless the user is a Dealer or Department type. The grid must be bound before
    ''' FillDefaultSelectedAmountUnit reads CurrentRow, and ValidateData runs last so the buttons
    ''' match the filled boxes. Show is skipped when already visible, so calling again just
    ''' refreshes the data.
    ''' </summary>
    Public Sub ShowForm()

        '****************************************************************************************
        If CheckUserTypeValidity(General.UsersTypes_Enum.Dealer) = False And CheckUserTypeValidity(General.UsersTypes_Enum.Department) = False Then
            Exit Sub
        End If
        '****************************************************************************************

        'Get Needed Data
        BindAmountUnitsGridView()
        FillDefaultSelectedAmountUnit()
        ValidateData()

        dgrdAmountUnits.AllowSearchRow = systemSettings.SearchEnabled
        dgrdAmountUnits.EnableGrouping = systemSettings.GroupingEnabled

        If Me.Visible = False Then
            Me.Show(frmMDI)
        End If

    End Sub

    Private Sub dgrdAmountUnits_CellClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAmountUnits.CellClick
        ' Negative indexes belong to non-data rows and are ignored, as are rows whose id is not in
        ' amountUnitsDic.
        If e.RowIndex > -1 Then

            'init
            Dim selectedUnit As AmountUnit = Nothing

            If amountUnitsDic.ContainsKey(dgrdAmountUnits.Rows(e.RowIndex).Cells(frmAmountUnitsColumns.UnitId).Value) Then
                selectedUnit = amountUnitsDic.Item(dgrdAmountUnits.Rows(e.RowIndex).Cells(frmAmountUnitsColumns.UnitId).Value)
            End If

            If Not selectedUnit Is Nothing Then
                FillSelectedAmountUnit(selectedUnit)
            End If

        End If
    End Sub

#End Region

#Region "Server Methods"

    Private Sub frmAmountUnits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgrdAmountUnits.MasterTemplate.NewRowText = "Click here to add a new amount unit"
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtUnitFactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitFactor.KeyPress
        ' Filters keystrokes only, so ValidateData still checks the whole factor text with
        ' IsNumeric.
        DontAllowLettersOnTextKeyPress(txtUnitFactor, sender, e)
    End Sub

    Private Sub BtnHideNote_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Sub FreezeUnFreezeControls(Freeze As Boolean)
        btnAdd.Enabled = Not Freeze
        btnUpdate.Enabled = Not Freeze
        btnDelete.Enabled = Not Freeze
    End Sub

    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        'DELEGATE Inputs
        Dim dProperty_Name As String = txtUnitName.Text
        'DELEGATE Inputs Validity
        Dim dUnit_Factor As Decimal = IIf(IsNumeric(txtUnitFactor.Text), txtUnitFactor.Text, 0)

        ' A non-numeric factor becomes 0, so "abc" gives 0 and "2.5" gives 2.5.
        Dim newAmountUnit As New AmountUnitModel

        newAmountUnit.UnitFactor = dUnit_Factor
        newAmountUnit.UnitName = dProperty_Name

        RequestCreateAmountUnit(newAmountUnit, Me)

        newAmountUnit.Dispose()

        ' Disables Add, Update and Delete after the request. Typing in either box re-enables Add
        ' and Update through ValidateData, but Delete stays off.
        FreezeUnFreezeControls(True)

    End Sub

    Sub FillDefaultSelectedAmountUnit()

        ' CurrentRow is Nothing when the grid has no rows, and then nothing is selected.
        If Not dgrdAmountUnits.CurrentRow Is Nothing Then
            Dim unitId As String = dgrdAmountUnits.CurrentRow.Cells(frmAmountUnitsColumns.UnitId).Value
            If amountUnitsDic.ContainsKey(unitId) Then
                Dim selectedUnit As AmountUnit = amountUnitsDic.Item(unitId)
                FillSelectedAmountUnit(selectedUnit)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The query skips ids that are DBNull or not numeric before comparing them with the unit's id,
    ''' and only the first match becomes the current row. The boxes and the group are filled even if
    ''' no row matches.
    ''' </summary>
    Public Sub FillSelectedAmountUnit(selectedUnit As AmountUnit)

        'Fill In Selected AmountUnit
        Dim row = From MyRow As GridViewRowInfo In dgrdAmountUnits.Rows
                  Where Not IsDBNull(MyRow.Cells(frmAmountUnitsColumns.UnitId).Value) _
                  AndAlso IsNumeric(MyRow.Cells(frmAmountUnitsColumns.UnitId).Value) _
                  AndAlso MyRow.Cells(frmAmountUnitsColumns.UnitId).Value = selectedUnit.UnitId

        For Each MyRow As GridViewRowInfo In row

            If MyRow Is Nothing Then Exit For

            MyRow.IsCurrent = True

            Exit For
        Next

        GroupSelectedAmountUnit.Text = "[" & selectedUnit.UnitName & "]"
        ' Delete and Update use this Tag as the selected id. While it is Nothing, they only show a
        ' note.
        GroupSelectedAmountUnit.Tag = selectedUnit.UnitId
        txtUnitName.Text = selectedUnit.UnitName
        txtUnitFactor.Text = selectedUnit.UnitFactor

    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        'Preventing
        If GroupSelectedAmountUnit.Tag Is Nothing Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectAmountUnit, False)
            Exit Sub
        End If
        ' The request and the freeze happen only when the user answers Yes.
        If Message(My.Resources.GeneralStrings.DoYouWantToDelete & " [" & GroupSelectedAmountUnit.Text & "] " & My.Resources.GeneralStrings.permanently, My.Resources.GeneralStrings.AmountUnits, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            RequestDeleteAmountUnit(GroupSelectedAmountUnit.Tag, Me)
            FreezeUnFreezeControls(True)
        End If
    End Sub

    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click

        'Preventing
        If GroupSelectedAmountUnit.Tag Is Nothing Then
            SetNote(lblNote, My.Resources.GeneralStrings.SelectAmountUnit, False)
            Exit Sub
        End If

        If Message(My.Resources.GeneralStrings.DoYouWantToUpdate & " [" & GroupSelectedAmountUnit.Text & "]  ?", My.Resources.GeneralStrings.AmountUnits, MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = Windows.Forms.DialogResult.Yes Then
            'init
            Dim originalAmountUnit As AmountUnit = Nothing

            If amountUnitsDic.ContainsKey(GroupSelectedAmountUnit.Tag) Then
                originalAmountUnit = amountUnitsDic.Item(GroupSelectedAmountUnit.Tag)
            End If

            ' The Tag id may no longer be in amountUnitsDic. In that case no request is sent and
            ' the buttons stay enabled.
            If Not originalAmountUnit Is Nothing Then
                Dim NewName As String = txtUnitName.Text
                Dim NewFactor As Decimal = IIf(IsNumeric(txtUnitFactor.Text), txtUnitFactor.Text, 0)

                Dim updateModel As New AmountUnitModel

                ' Only changed values are given to the model, and an unchanged one gets Nothing.
                ' For example, with the name "Box" unchanged and the factor changed from 12 to 24,
                ' UnitName is Nothing and UnitFactor is 24.
                updateModel.UnitName = IIf(originalAmountUnit.UnitName = NewName, Nothing, NewName)
                updateModel.UnitFactor = IIf(originalAmountUnit.UnitFactor = NewFactor, Nothing, NewFactor)

                RequestUpdateAmountUnit(originalAmountUnit.UnitId, updateModel, Me)

                updateModel.Dispose()

                FreezeUnFreezeControls(True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Add and Update are enabled only when both boxes are filled and the factor is numeric. Name
    ''' "Kg" with factor "1000" enables them, while an empty or "x" factor disables them. Delete is
    ''' not touched here.
    ''' </summary>
    Sub ValidateData()
        If txtUnitFactor.Text = String.Empty _
        Or txtUnitName.Text = String.Empty _
        Or Not IsNumeric(txtUnitFactor.Text) Then
            btnAdd.Enabled = False
            btnUpdate.Enabled = False
        Else
            btnAdd.Enabled = True
            btnUpdate.Enabled = True
        End If
    End Sub

    Private Sub txtUnitName_TextChanged(sender As Object, e As EventArgs) Handles txtUnitName.TextChanged
        ValidateData()
    End Sub

    Private Sub txtUnitFactor_TextChanged(sender As Object, e As EventArgs) Handles txtUnitFactor.TextChanged
        ValidateData()
    End Sub

#End Region

#End Region

End Class
