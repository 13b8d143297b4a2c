Public Class BroadcastedScript
    Implements IDisposable

    Private disposedValue As Boolean

    ''' <summary>
    ''' Numeric fields start at zero and TickTime at Date.MinValue until a tick is assigned.
    ''' </summary>
    Public Property ID As Long = 0
    Public Property Bid As Decimal = 0
    Public Property Ask As Decimal = 0
    Public Property High As Decimal = 0
    Public Property Low As Decimal = 0
    Public Property LastPrice As Decimal = 0
    Public Property Open As Decimal = 0
    Public Property Close As Decimal = 0
    Public Property TickTime As Date = Date.MinValue

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Private _disposed As Boolean
    ''' <summary>
    ''' Only records disposal. There is nothing to release, so repeated calls do nothing more.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' Mark as disposed
            _disposed = True
        End If
    End Sub
End Class
