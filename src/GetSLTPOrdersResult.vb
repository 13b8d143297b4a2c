Imports System
Imports Newtonsoft.Json

Public Class GetSLTPOrdersResult
    Implements IDisposable

    ''' <summary>
    ''' There is no NullValueHandling in this class. A JSON null for any Long, Decimal, Boolean,
    ''' Date or enum property makes deserialization throw, while a missing key leaves 0, False or
    ''' Date.MinValue.
    ''' </summary>
    <JsonProperty("orderId")>
    Public Property OrderID As Long

    <JsonProperty("posTicketID")>
    Public Property PosTicketID As Long

    <JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal

    <JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice As Decimal

    <JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice As Decimal

    ''' <summary>
    ''' Kept as raw text, unlike ExpiryDate, which Json.NET parses into a Date.
    ''' </summary>
    <JsonProperty("orderDate")>
    Public Property OrderDate As String

    <JsonProperty("orderIsHit")>
    Public Property OrderIsHit As Boolean

    <JsonProperty("orderCurrencyId")>
    Public Property OrderCurrencyId As Long

    <JsonProperty("orderComment")>
    Public Property OrderComment As String

    <JsonProperty("orderType")>
    Public Property OrderType As General.OrderType_Enum

    <JsonProperty("expiryDate")>
    Public Property ExpiryDate As Date

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True) '// as a public API we want to call the implementation with "disposing=1"
        GC.SuppressFinalize(Me) '// instruct the garbage collector we already disposed this object, no need to call the finalizer for it
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' Only records disposal, because nothing here is released.
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
End Class
