Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting SL/TP orders (DELETE sltp).
''' </summary>
Public Class DeleteExitOrderModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("exitOrderIds")>
    Public Property ExitOrderIds As List(Of Long)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
