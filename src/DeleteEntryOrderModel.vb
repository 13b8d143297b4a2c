Imports Newtonsoft.Json

''' <summary>
''' Request body for deleting entry orders (DELETE entryOrder).
''' </summary>
Public Class DeleteEntryOrderModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("entryOrderIds")>
    Public Property EntryOrderIds As List(Of Long)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
