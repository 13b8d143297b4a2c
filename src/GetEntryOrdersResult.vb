Imports Newtonsoft.Json

''' <summary>
''' One entry order. OrderDate stays as the text received, while ExpiryDate is a Date, so parse
''' OrderDate before comparing the two. Numeric and Boolean fields read as 0 or False when absent,
''' so a stop loss or take profit price of 0 looks the same as a missing one. OrderType keeps
''' whatever value the reply supplies, even one not named in OrderType_Enum.
''' </summary>
Public Class GetEntryOrdersResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of order entry.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderId")>
    Public Property OrderID() As Long
    ''' <summary>
    ''' An order date.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderDate")>
    Public Property OrderDate() As String
    ''' <summary>
    ''' An expiry date.
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    <JsonProperty("expiryDate")>
    Public Property ExpiryDate() As Date
    ''' <summary>
    ''' An amount of order entry.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderAmount")>
    Public Property OrderAmount() As Decimal
    ''' <summary>
    ''' An price of order entry.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderPrice")>
    Public Property OrderPrice() As Decimal
    ''' <summary>
    ''' An indication of hit.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderIsHit")>
    Public Property OrderIsHit() As Boolean
    ''' <summary>
    ''' A stop loss price of order.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderSLPrice")>
    Public Property OrderSLPrice() As Decimal
    ''' <summary>
    ''' A take profit price of order.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderTPPrice")>
    Public Property OrderTPPrice() As Decimal
    ''' <summary>
    ''' A comment of order.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderComment")>
    Public Property OrderComment() As String
    ''' <summary>
    ''' An offered currency of order.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderCurrencyId")>
    Public Property OrderCurrencyId() As Long
    ''' <summary>
    ''' An order type.
    ''' </summary>
    ''' <value>OrderType_Enum</value>
    ''' <returns>OrderType_Enum</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderType")>
    Public Property OrderType() As General.OrderType_Enum

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    ''' <summary>
    ''' Only sets the disposed flag. No resources are held, and the flag is never checked elsewhere
    ''' in this class.
    ''' </summary>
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
