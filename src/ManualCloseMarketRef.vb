Imports Newtonsoft.Json

''' <summary>
''' Unlike DeleteCloseMarketRef, this record also carries openPositionCreatedDate and
''' userCurrencyBidPrice, and it has no lastTicket flag.
''' </summary>
Public Class ManualCloseMarketRef
    Implements IDisposable

    ''' <summary>
    ''' Each JsonProperty name sets the JSON key that Newtonsoft.Json reads and writes. Renaming the
    ''' property leaves the wire format unchanged, but editing the attribute string changes it.
    ''' </summary>
    <JsonProperty("openTicketId")>
    Public Property OpenTicketId As Long

    ''' <summary>
    ''' Dates are held as strings, so this class does no date parsing or checking of its own.
    ''' </summary>
    <JsonProperty("openPositionCreatedDate")>
    Public Property OpenPositionCreatedDate As String

    <JsonProperty("closeTicketId")>
    Public Property CloseTicketId As Long

    <JsonProperty("closeDate")>
    Public Property CloseDate As String

    ''' <summary>
    ''' Money and price fields use Decimal, which avoids binary floating-point rounding of values
    ''' such as 0.1.
    ''' </summary>
    <JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal

    <JsonProperty("closePrice")>
    Public Property ClosePrice As Decimal

    <JsonProperty("refCurrencyClosePrice")>
    Public Property RefCurrencyClosePrice As Decimal

    <JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal

    <JsonProperty("closeComment")>
    Public Property CloseComment As String

    <JsonProperty("closeCommission")>
    Public Property CloseCommission As Decimal

    ''' <summary>
    ''' The key is lowercase "closeProfit" here, while DeleteCloseMarketRef uses "CloseProfit".
    ''' </summary>
    <JsonProperty("closeProfit")>
    Public Property CloseProfit As Decimal

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    ''' <summary>
    ''' With Newtonsoft.Json's default settings, this enum is written as its numeric value.
    ''' </summary>
    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <JsonProperty("openPrice")>
    Public Property OpenPrice As Decimal

#Region " Dispose "
    ''' <summary>
    ''' This flag makes disposal idempotent: a second call finds it True and does nothing.
    ''' </summary>
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' None of the fields hold unmanaged resources, so disposing only sets the flag.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub
#End Region

End Class
