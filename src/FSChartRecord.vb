''' <summary>
''' Holds one user's chart sample at a moment, with balance, credit, equity, margin level and PnL
''' each kept as open, close, high and low values. Dispose only sets a flag and releases nothing.
''' </summary>
Public Class FSChartRecord
    Implements IDisposable

    Public Property UserId As Long

    Public Property DateTime As DateTime

    Public Property Milliseconds As String

    Public Property Balance As OCHL = New OCHL

    Public Property Credit As OCHL = New OCHL

    Public Property Equity As OCHL = New OCHL

    Public Property MarginLevel As OCHL = New OCHL

    Public Property PnL As OCHL = New OCHL

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class

''' <summary>
''' Plain public fields that read as zero until assigned.
''' </summary>
Public Class OCHL
    Public Open As Decimal
    Public Close As Decimal
    Public High As Decimal
    Public Low As Decimal
End Class
