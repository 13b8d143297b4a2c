Imports Newtonsoft.Json

''' <summary>
''' Request body for new money transactions (POST money/transaction), sent as the
''' newMoneyTransactionForms list.
''' </summary>
Public Class NewMoneyTransactionModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("newMoneyTransactionForms")>
    Public Property NewMoneyTransactionForms As DisposableList(Of MultiMoneyTransaction)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        NewMoneyTransactionForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
