Imports Newtonsoft.Json

''' <summary>
''' Request body for new credit loan requests (POST creditLoan), sent as the newCreditLoanForms
''' list.
''' </summary>
Public Class NewCreditLoanModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("newCreditLoanForms")>
    Public Property NewCreditLoanForms As DisposableList(Of CreditLoanForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        NewCreditLoanForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
