''' <summary>
''' Wraps a list of SouqBranchForm entries sent under the JSON key multiUpdateBranchForm, and
''' disposing the model also disposes that list.
''' </summary>
Public Class UpdateSouqBranchModel
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("multiUpdateBranchForm")>
    Public Property UpdateBranchForms As DisposableList(Of SouqBranchForm)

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
                ' This requires UpdateBranchForms to be set; a Nothing list makes this call throw.
                UpdateBranchForms.Dispose()
            End If
            _disposed = True
        End If
    End Sub
#End Region

End Class
