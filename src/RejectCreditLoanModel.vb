Imports Newtonsoft.Json

''' <summary>
''' Request body for rejecting credit loans (PUT creditLoan/reject), sent as the
''' rejectCreditLoanForms list.
''' </summary>
Public Class RejectCreditLoanModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("rejectCreditLoanForms")>
    Public Property RejectCreditLoanForms As DisposableList(Of CreditLoanForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        RejectCreditLoanForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
