Imports Newtonsoft.Json

''' <summary>
''' One open position. PosAmount and PosClosedAmount are separate figures from the reply, and
''' nothing here derives the remaining amount from them. Absent numeric fields read as 0, an absent
''' PosDate reads as the default Date, and PosType keeps whatever value the reply supplies.
''' </summary>
Public Class GetOpenPositionsResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of position.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("ticketID")>
    Public Property TicketId() As Long
    ''' <summary>
    ''' An amount of position.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("posAmount")>
    Public Property PosAmount() As Decimal
    ''' <summary>
    ''' An closed amount of position.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("posClosedAmount")>
    Public Property PosClosedAmount() As Decimal
    ''' <summary>
    ''' A comment of position.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("posComment")>
    Public Property PosComment() As String
    ''' <summary>
    ''' An open commission of position.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("openCommission")>
    Public Property OpenCommission() As Decimal
    ''' <summary>
    ''' A refrence currency bid price.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice() As Decimal
    ''' <summary>
    ''' An identifier of position currency.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId() As Long
    ''' <summary>
    ''' An beginning date of position.
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    <JsonProperty("posDate")>
    Public Property PosDate() As Date
    ''' <summary>
    ''' A price of position.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("posPrice")>
    Public Property PosPrice() As Decimal

    ''' <summary>
    ''' Maps "refCurrencyPrice". As a Decimal it reads as 0 when the reply omits it, the same as a
    ''' genuine zero price.
    ''' </summary>
    <JsonProperty("refCurrencyPrice")>
    Public Property refCurrencyPrice() As Decimal

    ''' <summary>
    ''' A type of position.
    ''' </summary>
    ''' <value>NewPosition_Enum</value>
    ''' <returns>NewPosition_Enum</returns>
    ''' <remarks></remarks>
    <JsonProperty("posType")>
    Public Property PosType() As General.NewPosition_Enum

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    ''' <summary>
    ''' Only sets the disposed flag, and no member checks it, so the properties stay readable after
    ''' disposal.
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
