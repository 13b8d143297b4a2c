<Serializable>
Public Class DisposableList(Of T As IDisposable)
    Inherits List(Of T)
    Implements IDisposable

    Private _disposed As Boolean = False

    Public Sub New(ByVal list As IEnumerable(Of T))
        MyBase.New(list)
    End Sub

    Public Sub New()
    End Sub

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Items are disposed on the calling thread, so all are released when Dispose returns.
    ''' Nothing entries are skipped, and repeat calls do nothing.
    ''' </summary>
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                For Each item As T In Me
                    If item IsNot Nothing Then
                        item.Dispose()
                    End If
                Next
            End If
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
