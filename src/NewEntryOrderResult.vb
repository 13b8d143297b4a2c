' Maps a JSON object for an entry order onto typed properties through Json.NET attributes: user
' and currency ids, an order type, an amount, a price, two further order prices, a comment and a
' message.
Imports Newtonsoft.Json

Public Class NewEntryOrderResult
    Implements IDisposable
    <JsonProperty("userId")>
    Public Property UserId() As Long
    <JsonProperty("currencyId")>
    Public Property CurrencyId() As Long
    ''' <summary>
    ''' The order type is a plain Long rather than an enum, so any number is accepted as given.
    ''' </summary>
    <JsonProperty("entryOrderType")>
    Public Property EntryOrderType() As Long
    <JsonProperty("orderAmount")>
    Public Property OrderAmount() As Decimal
    <JsonProperty("price")>
    Public Property Price() As Decimal
    ''' <summary>
    ''' These two prices are Strings while Price is a Decimal, so they are kept as text and are not
    ''' checked as numbers here.
    ''' </summary>
    <JsonProperty("orderSLPrice")>
    Public Property OrderSlPrice() As String
    <JsonProperty("orderTPPrice")>
    Public Property OrderTpPrice() As String
    <JsonProperty("comment")>
    Public Property Comment() As String
    <JsonProperty("message")>
    Public Property Message() As String

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        ' SuppressFinalize tells the runtime not to run a finalizer for this object once it has
        ' been disposed explicitly.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
