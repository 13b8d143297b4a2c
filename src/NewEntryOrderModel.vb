Imports Newtonsoft.Json

''' <summary>
''' Request body for creating entry orders (POST entryOrder), sent as the entryOrderCreateForms
''' list.
''' </summary>
Public Class NewEntryOrderModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("entryOrderCreateForms")>
    Public Property EntryOrderCreateForms As DisposableList(Of MultiEntry)

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        EntryOrderCreateForms?.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
