' Wraps a list of credit-loan forms as the JSON body under "updateCreditLoanForms" and disposes
' that list along with the model.
Imports Newtonsoft.Json

Public Class UpdateCreditLoanModel
    Implements IDisposable

    <JsonProperty("updateCreditLoanForms")>
    Public Property UpdateCreditLoanForms As DisposableList(Of CreditLoanForm)

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Disposes the list only when called through Dispose(), skips a Nothing list, and acts at most
    ''' once because _disposed is set afterwards.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                If Me.UpdateCreditLoanForms IsNot Nothing Then
                    Me.UpdateCreditLoanForms.Dispose()
                End If
            End If
            _disposed = True
        End If
    End Sub
#End Region
End Class
