Imports Newtonsoft.Json

''' <summary>
''' Request body for accepting credit loans partially (PUT creditLoan/accept/partially), sent as the
''' acceptCreditLoanPartiallyForms list.
''' </summary>
Public Class PartialAcceptCreditLoanModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("acceptCreditLoanPartiallyForms")>
    Public Property AcceptCreditLoanPartiallyForms As DisposableList(Of CreditLoanForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        AcceptCreditLoanPartiallyForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
