Imports Newtonsoft.Json

''' <summary>
''' Request body for creating SL/TP orders (POST sltp), sent as the multiSltpOrderForm list.
''' </summary>
Public Class NewExitOrderModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("multiSltpOrderForm")>
    Public Property MultiSltpOrderForm As DisposableList(Of MultiSLTP)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        MultiSltpOrderForm?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
