''' <summary>
''' Lets the user base money settlement on balance or assets, stores that choice in a shared global,
''' then closes and has the reports form process the settlement.
''' </summary>
Public Class frmMoneySettlement

    Public Sub ShowForm(ByVal owner As IWin32Window)

        If Me.Visible = False Then
            Me.Show(owner)
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        ' If neither option is checked, the global keeps its earlier value and settlement still
        ' runs.
        If optBalance.IsChecked Then

            globalMoneySettlementBase = General.MoneySettlementBase_Enum.Balance
        ElseIf optAssets.IsChecked Then


            globalMoneySettlementBase = General.MoneySettlementBase_Enum.Assets
        End If

        Me.Close()
        FrmReports.ProcessMoneySettlement()
    End Sub

End Class
