''' <summary>
''' Offers the unprocessed, unexpired files in settledPositionsPath for choosing, reporting through
''' the shared settlementDialogResult and requestedSettledPositionsPath. With no such file it
''' returns Cancel and an empty path. With one file it returns OK at once. With several files it
''' shows itself modally, and a submit sets the chosen path and OK.
''' </summary>
Public Class frmSettlementPicker

    Sub ShowForm()

        Me.DropDownFiles.Items.Clear()

        ' When the folder is missing, neither shared value is changed.
        If System.IO.Directory.Exists(settledPositionsPath) Then

            Dim files() As String = System.IO.Directory.GetFiles(settledPositionsPath)

            For Each f In files
                Dim fi As New System.IO.FileInfo(f)
                ' The name check ignores case, and the path is reassigned for each kept file, so
                ' the last one stays.
                If Not fi.Name.ToLower.Contains("processed") AndAlso Not fi.Name.ToLower.Contains("expired") Then
                    requestedSettledPositionsPath = f
                    Me.DropDownFiles.Items.Add(fi.Name)
                End If
            Next

            If Me.DropDownFiles.Items.Count = 0 Then

                settlementDialogResult = Windows.Forms.DialogResult.Cancel
                requestedSettledPositionsPath = ""

                Exit Sub

            End If

            ' The path already holds the only file from the loop.
            If Me.DropDownFiles.Items.Count = 1 Then

                settlementDialogResult = Windows.Forms.DialogResult.OK

                Exit Sub

            End If

            ' With several files both are cleared, so only a submit sets the path and the OK.
            requestedSettledPositionsPath = ""
            settlementDialogResult = Windows.Forms.DialogResult.Cancel

            DropDownFiles.SelectedIndex = 0

            If Not Me.Visible Then
                Me.ShowDialog(frmMDI)
            End If

        End If

    End Sub

    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        ' Plain concatenation, so settledPositionsPath must end with a separator.
        requestedSettledPositionsPath = settledPositionsPath + DropDownFiles.Text

        settlementDialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' This closes the modal dialog, and settlementDialogResult stays Cancel as ShowForm left
        ' it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
