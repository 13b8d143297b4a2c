Imports Newtonsoft.Json

''' <summary>
''' Request body for creating frequent price alerts (POST frequentAlerts), sent as the
''' frequentAlertCreateForms list.
''' </summary>
Public Class NewFrequentPriceAlertModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("frequentAlertCreateForms")>
    Public Property FrequentAlertCreateForms As DisposableList(Of FrequentPriceAlertForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        FrequentAlertCreateForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
