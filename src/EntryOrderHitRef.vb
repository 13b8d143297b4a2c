' Holds the data of a hit entry order, with each property mapped to a JSON key by Newtonsoft
' attributes. OrderPrice and OrderHitPrice are separate fields, so both prices travel side by
' side.
Imports Newtonsoft.Json

Public Class EntryOrderHitRef
    Implements IDisposable

    <JsonProperty("orderId")>
    Public Property OrderId As Long

    <JsonProperty("orderCurrencyId")>
    Public Property OrderCurrencyId As Long

    <JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal

    <JsonProperty("orderPrice")>
    Public Property OrderPrice As Decimal

    <JsonProperty("orderHitPrice")>
    Public Property OrderHitPrice As Decimal

    <JsonProperty("orderType")>
    Public Property OrderType As General.OrderType_Enum

    <JsonProperty("userId")>
    Public Property UserId As Long

#Region " Dispose "
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Sets the flag on the first call only; later calls do nothing, and the disposing argument is
    ''' not read.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then

            Me._disposed = True
        End If
    End Sub
#End Region

End Class
