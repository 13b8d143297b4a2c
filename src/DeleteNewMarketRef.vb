' Describes an opened market ticket to delete as a JSON message mapped by Newtonsoft attributes.
' It also carries the string entries of the related close records. Dispose only marks the instance
' and releases nothing.
Imports Newtonsoft.Json

Public Class DeleteNewMarketRef
    Implements IDisposable

    <JsonProperty("ticketId")>
    Public Property TicketId As Long

    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <JsonProperty("posOpenAmount")>
    Public Property PosOpenAmount As Decimal

    <JsonProperty("openPrice")>
    Public Property OpenPrice As Decimal

    <JsonProperty("openCommission")>
    Public Property OpenCommission As Decimal

    ''' <summary>
    ''' The list has no initializer, so it stays Nothing when the key is absent from the JSON.
    ''' </summary>
    <JsonProperty("deleteCloseMarketingReflections")>
    Public Property DeleteCloseMarketingReflections As List(Of String)

    <JsonProperty("lastTicket")>
    Public Property LastTicket As Boolean

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub

End Class
