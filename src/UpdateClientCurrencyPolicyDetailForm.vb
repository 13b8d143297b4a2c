Imports Newtonsoft.Json

''' <summary>
''' Only CurrencyId is always sent; the commission keys are left out while they are Nothing.
''' </summary>
Public Class UpdateClientCurrencyPolicyDetailForm
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Setting only the type sends no commissionValue key, and the reverse also holds.
    ''' </summary>
    <JsonProperty("commissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CommissionType As General.CommissionType_Enum?

    <JsonProperty("commissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CommissionValue As Decimal?

    <JsonProperty("currencyId")> _
    Public Property CurrencyId As Long

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then

            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
