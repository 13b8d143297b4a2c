Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting currencies (DELETE currency).
''' </summary>
Public Class DeleteCurrenciesModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("currencyId")>
    Public Property CurrencyId As List(Of Long)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
