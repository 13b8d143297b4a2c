' Carries the fields of a closed market ticket as a JSON message. Newtonsoft attributes bind each
' property to a camel-case key, so serializing and deserializing use those wire names instead of
' the property names. Disposal only flips a flag and releases nothing.
Imports Newtonsoft.Json

Public Class DeleteCloseMarketRef
    Implements IDisposable

    <JsonProperty("closeTicketId")>
    Public Property CloseTicketId As Long

    <JsonProperty("openTicketId")>
    Public Property OpenTicketId As Long

    <JsonProperty("closeDate")>
    Public Property CloseDate As String

    <JsonProperty("closeAmount")>
    Public Property CloseAmount As Decimal

    <JsonProperty("closePrice")>
    Public Property ClosePrice As Decimal

    <JsonProperty("refCurrencyClosePrice")>
    Public Property RefCurrencyClosePrice As Decimal

    <JsonProperty("closeComment")>
    Public Property CloseComment As String

    <JsonProperty("closeCommission")>
    Public Property CloseCommission As Decimal

    ''' <summary>
    ''' Unlike the other keys, this one starts with a capital letter. Json.NET writes it exactly so,
    ''' and on reading it matches the key regardless of case.
    ''' </summary>
    <JsonProperty("CloseProfit")>
    Public Property CloseProfit As Decimal

    <JsonProperty("userId")>
    Public Property UserId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum


    <JsonProperty("openPrice")>
    Public Property OpenPrice As Decimal

    <JsonProperty("lastTicket")>
    Public Property LastTicket As Boolean

#Region " Dispose "
    ''' <summary>
    ''' This flag is a public property with no attribute, so it is also serialized, under the key
    ''' _disposed.
    ''' </summary>
    Public Property _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub
#End Region

End Class
