' Describes an entry order as a JSON message whose keys are fixed by Newtonsoft attributes. It
' includes the amount, price, stop-loss and take-profit prices, type, comment and the user it
' belongs to. Disposal only sets a flag.
Imports Newtonsoft.Json

Public Class EntryOrderRef
    Implements IDisposable

    <JsonProperty("orderID")>
    Public Property OrderID As Long

    <JsonProperty("orderCurrencyID")>
    Public Property OrderCurrencyID As Long

    ''' <summary>
    ''' This date is kept as a string, so its text passes through unparsed, unlike ExpiryDate, which
    ''' Json.NET converts to a DateTime.
    ''' </summary>
    <JsonProperty("orderDate")>
    Public Property OrderDate As String

    <JsonProperty("expiryDate")>
    Public Property ExpiryDate As DateTime

    <JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal

    <JsonProperty("orderPrice")>
    Public Property OrderPrice As Decimal

    <JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice As Decimal

    <JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice As Decimal

    <JsonProperty("orderType")>
    Public Property OrderType As General.OrderType_Enum

    <JsonProperty("orderComment")>
    Public Property OrderComment As String

    <JsonProperty("userID")>
    Public Property UserID As Long

    <JsonProperty("orderHitDate")>
    Public Property OrderHitDate As String

#Region " Dispose "
    ''' <summary>
    ''' The flag is a private field, so it stays out of the serialized JSON.
    ''' </summary>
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
#End Region

End Class
