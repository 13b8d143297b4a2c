' Lets the user pick a font for a Telerik grid and preview it before applying it. ShowForm fills
' the font-name list from the installed families, copies the grid's current font into the
' controls, stores the grid and draws a sample. Each change to a checkbox, the font name or the
' size rebuilds the sample label's font through ApplyFontOnSample, which also decides whether
' Apply is enabled. Apply then passes the sample label's font either to the stored grid or, when
' the form was opened for all forms, to ApplyFontOnAllForms, so the label carries the chosen font.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Public Class frmFontSettings
    ''' <summary>
    ''' Target grid, assigned at the end of ShowForm; Apply does nothing while it is Nothing.
    ''' </summary>
    Public requiredGridView As RadGridView
    Public ApplyAllForms As Boolean

    Public Sub ShowForm(ByVal owner As IWin32Window, ByVal gridview As RadGridView, ByVal frmName As String)
        If gridview Is Nothing Then Exit Sub
        ' True only when the caller passes the AllForms resource string as the form name; Apply
        ' then uses ApplyFontOnAllForms instead of changing one grid.
        ApplyAllForms = frmName = My.Resources.GeneralStrings.AllForms

        Dim ifc As New Drawing.Text.InstalledFontCollection()
        ' Cleared first so that reopening the form does not list each family twice.
        DropDownFontName.Items.Clear()
        For Each fontFamily As System.Drawing.FontFamily In ifc.Families

            ' Retrieved list of installed fonts is inserted into data source
            ' of the combobox
            Dim FontFamilyItem As New RadListDataItem
            FontFamilyItem.Text = fontFamily.Name
            FontFamilyItem.Value = fontFamily.Name

            DropDownFontName.Items.Add(FontFamilyItem)

        Next
        Me.Text = My.Resources.GeneralStrings.FontSettings & " (" & frmName & ")"
        ' The form is shown before the controls are loaded, and showing it again while it is
        ' visible is skipped.
        If Me.Visible = False Then Me.Show(owner)

        DropDownFontName.SelectedValue = gridview.Font.Name
        DropDownFontSize.Text = gridview.Font.Size
        chkBold.Checked = gridview.Font.Bold
        chkItalic.Checked = gridview.Font.Italic
        chkUnderline.Checked = gridview.Font.Underline
        chkStrikeout.Checked = gridview.Font.Strikeout

        requiredGridView = gridview
        ApplyFontOnSample()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnHideNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHideNote.LinkClicked
        HideNoteLabel(lblNote)
    End Sub

    Public Sub FreezeUnFreezeControls(ByVal Freeze As Boolean)
        ' Only sets Apply's state; the next change to a control runs ApplyFontOnSample, which sets
        ' it again.
        btnApply.Enabled = Not Freeze
    End Sub

    Private Sub ApplyFontOnSample()
        Try
            Dim Bold As Boolean = chkBold.Checked
            Dim Italic As Boolean = chkItalic.Checked
            Dim Underlined As Boolean = chkUnderline.Checked
            Dim strikeout As Boolean = chkStrikeout.Checked

            Dim Name As String = ""
            Dim Size As Integer = 0

            If DropDownFontName.Items.Count = 0 OrElse DropDownFontName.SelectedItem Is Nothing Then
                Name = ""
            Else
                Name = DropDownFontName.SelectedItem.Text
            End If
            ' Text that is not numeric gives a size of 0. For example, "abc" disables Apply, while
            ' the sample is still drawn at size 8.
            If Not IsNumeric(DropDownFontSize.Text) Then Size = 0 Else Size = DropDownFontSize.Text
            If IsNumeric(Size) AndAlso Size > 0 AndAlso Name.Length > 0 Then
                btnApply.Enabled = True
            Else
                btnApply.Enabled = False
            End If

            Dim myFont As FontStyle = FontStyle.Regular

            If Bold Then myFont = myFont Or FontStyle.Bold
            If Italic Then myFont = myFont Or FontStyle.Italic
            If Underlined Then myFont = myFont Or FontStyle.Underline
            If strikeout Then myFont = myFont Or FontStyle.Strikeout

            ' Fallbacks only keep the preview drawable; Apply stays disabled for an empty name or
            ' a size of 0.
            If Name = "" Then Name = "Segoe UI"
            Dim newFont As New Drawing.Font(Name, IIf(Size > 0, Size, 8), myFont)
            lblSample.Font = newFont
        Catch ex As Exception
            ' A failure while building the font, such as a conversion error, leaves the previous
            ' sample font and blocks Apply.
            btnApply.Enabled = False
        End Try
    End Sub

    Private Sub chkBold_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles chkBold.ToggleStateChanged
        ApplyFontOnSample()
    End Sub

    Private Sub chkItalic_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles chkItalic.ToggleStateChanged
        ApplyFontOnSample()
    End Sub

    Private Sub chkUnderline_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles chkUnderline.ToggleStateChanged
        ApplyFontOnSample()
    End Sub

    Private Sub chkStrikeout_ToggleStateChanged(ByVal sender As Object, ByVal args As StateChangedEventArgs) Handles chkStrikeout.ToggleStateChanged
        ApplyFontOnSample()
    End Sub

    Private Sub DropDownFontName_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles DropDownFontName.SelectedIndexChanged
        ApplyFontOnSample()
    End Sub

    Private Sub DropDownFontSize_TextChanged(sender As Object, e As EventArgs) Handles DropDownFontSize.TextChanged
        ApplyFontOnSample()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        'Apply required font
        If requiredGridView Is Nothing Then Exit Sub
        If ApplyAllForms Then
            ApplyFontOnAllForms(lblSample.Font)
        Else
            ' The sample label's font is the only record of the selection, so this applies exactly
            ' what the preview shows.
            requiredGridView.Font = lblSample.Font
        End If

        Me.Close()
    End Sub
End Class
