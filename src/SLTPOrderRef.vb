' Carries an order's ids, position type, amount, price levels, dates, currencies, comment, user
' and order type as an object mapped to JSON. Its keys end in an upper-case ID, as in orderID and
' userID, unlike the orderId and userId keys of the order hit object. Json.NET writes these exact
' spellings, so code reading the output must match them. Dispose only sets a flag.
Imports CyteTro.General

Public Class SLTPOrderRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("orderID")>
    Public Property OrderID As Int64

    <Newtonsoft.Json.JsonProperty("posTicketID")>
    Public Property PosTicketID As Int64

    <Newtonsoft.Json.JsonProperty("posTypeId")>
    Public Property PosTypeId As General.NewPosition_Enum

    <Newtonsoft.Json.JsonProperty("orderAmount")>
    Public Property OrderAmount As Decimal

    <Newtonsoft.Json.JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice As Decimal

    <Newtonsoft.Json.JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice As Decimal

    <Newtonsoft.Json.JsonProperty("orderDate")>
    Public Property OrderDate As String

    ''' <summary>
    ''' OrderDate and OrderHitDate stay raw strings, but this is a Date, so Json.NET must parse the
    ''' incoming value. A missing key leaves it at the default Date value.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("expiryDate")>
    Public Property ExpiryDate As Date

    <Newtonsoft.Json.JsonProperty("orderCurrencyID")>
    Public Property OrderCurrencyID As Int64

    <Newtonsoft.Json.JsonProperty("referenceCurrencyID")>
    Public Property ReferenceCurrencyID As Int64

    <Newtonsoft.Json.JsonProperty("orderComment")>
    Public Property OrderComment As String

    <Newtonsoft.Json.JsonProperty("userID")>
    Public Property UserID As Int64

    <Newtonsoft.Json.JsonProperty("orderType")>
    Public Property OrderType As General.OrderType_Enum

    <Newtonsoft.Json.JsonProperty("orderHitDate")>
    Public Property OrderHitDate As String

#Region " DISPOSE PATTERN "

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)

        If Me._disposed Then
            Return
        End If

        Me._disposed = True
    End Sub

#End Region

End Class
