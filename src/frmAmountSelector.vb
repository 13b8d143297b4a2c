''' <summary>
''' Modal dialog for choosing an amount of a currency up to the amount currently held. ShowForm
''' fills the text box and title, blocks on ShowDialog, then returns the submitted value through the
''' ByRef argument. Each text change re-runs validation, which gates the Submit button.
''' </summary>
Public Class frmAmountSelector

    Private vRequiredAmount, vCurrentAmount As Decimal

    Public Sub ShowForm(ByVal currencyId As Long, ByVal currentAmount As Decimal, ByRef requiredAmount As Decimal)

        Dim vCurrency As Currency = GetCurrencyById(currencyId)
        ' When no currency matches the id, no dialog is shown and requiredAmount keeps the
        ' caller's value.
        If Not vCurrency Is Nothing Then

            vRequiredAmount = requiredAmount
            vCurrentAmount = currentAmount

            txtAmount.Text = currentAmount
            Me.Text = String.Format("{0} - {1}: {2}", vCurrency.CurrencyName, My.Resources.GeneralStrings.MaxQuantity, currentAmount)
            vCurrency = Nothing

            If Not Me.Visible Then
                Me.ShowDialog(frmMDI)
            End If

            ' Runs after the dialog closes; if Submit was never clicked, the caller's original
            ' value comes back.
            requiredAmount = vRequiredAmount

        End If

    End Sub

    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        vRequiredAmount = CDec(txtAmount.Text)
        Me.Close()
    End Sub

    Private Sub ValidateData()
        ' OrElse skips the comparison for non-numeric text, so typing 12 with a current amount of
        ' 10 disables Submit.
        If Not IsNumeric(txtAmount.Text) OrElse txtAmount.Text > vCurrentAmount Then
            btnSubmit.Enabled = False
        Else
            btnSubmit.Enabled = True
        End If
    End Sub

    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        ValidateData()
    End Sub
End Class
