Imports Newtonsoft.Json

Public Class TransferCurrencyModel
    Implements IDisposable

    Private _disposed As Boolean

    <JsonProperty("currencyId")> _
    Public Property CurrencyId As Long

    ''' <summary>
    ''' The JSON key comes from this attribute, not the property name, so keep its spelling exactly
    ''' as written.
    ''' </summary>
    <JsonProperty("toTarentCurrencyID")> _
    Public Property ToTarentCurrencyId As Long


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        ' This guard makes repeated Dispose calls do nothing.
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
