''' <summary>
''' Wraps a list of SouqItemForm entries sent under the JSON key multiUpdateSoukItemForm, and
''' disposing the model also disposes that list.
''' </summary>
Public Class UpdateSouqItemModel
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("multiUpdateSoukItemForm")>
    Public Property UpdateSoukItemForms As DisposableList(Of SouqItemForm)

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' The guard turns repeated Dispose calls into no-ops, so the list is disposed at most
        ' once.
        If Not _disposed Then
            If disposing Then
                ' This requires UpdateSoukItemForms to be set; a Nothing list makes this call
                ' throw.
                UpdateSoukItemForms.Dispose()
            End If
            _disposed = True
        End If
    End Sub
#End Region

End Class
