''' <summary>
''' Holds one trade-book report row, mostly as preformatted strings (amount, price, PnL, commission,
''' date) plus ticket, opening-ticket, user and currency IDs; disposing only sets a flag.
''' </summary>
Public Class TradeBookReportItem
    Implements IDisposable
    Public Property Account As String
    Public Property Username As String
    Public Property CurrencyName As String
    Public Property ParentCurrencyName As String
    Public Property TicketID As Long
    Public Property PosType As General.NewPosition_Enum
    Public Property FormattedDateTime As String
    Public Property AmountString As String
    Public Property OpenTicketID As Int64
    Public Property Price As String
    Public Property posPnlString As String
    Public Property CommissionString As String
    Public Property CurPolicy As String
    Public Property GenPolicy As String
    Public Property Parent As String
    Public Property Percentage As String
    Public Property PosComment As String
    Public Property UserID As Int64
    Public Property PosCurrencyID As Int64

    ''' <summary>
    ''' Set by the first Dispose call; no property checks it.
    ''' </summary>
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Later calls find the flag already set and do nothing; the disposing argument is ignored.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
End Class
