Imports Newtonsoft.Json

''' <summary>
''' Request body for new cash requests (POST cashRequest), sent as the createCashRequestForms list.
''' </summary>
Public Class NewCashRequestModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("createCashRequestForms")>
    Public Property CreateCashRequestForms As DisposableList(Of CashRequestForm)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        CreateCashRequestForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
