''' <summary>
''' Carries one edit to an open trade as a JSON object whose keys are fixed by the Newtonsoft
''' JsonProperty attributes, so property names can change without changing the wire format. Each
''' editable field of the position comes as a new and old pair: date, amount, price, type, comment
''' and open commission. The ticket, currency and user IDs identify the position. Dates travel as
''' plain strings and are not parsed here. Dispose holds no resources: the first call sets a private
''' flag, later calls do nothing, and the disposing argument is unused.
''' </summary>
Public Class UpdateNewMarketRef
    Implements IDisposable
#Region "serialize class"

    <Newtonsoft.Json.JsonProperty("ticketId")>
    Public Property TicketId As Long
    <Newtonsoft.Json.JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId As Long
    <Newtonsoft.Json.JsonProperty("newPosDate")>
    Public Property NewPosDate As String
    <Newtonsoft.Json.JsonProperty("oldPosDate")>
    Public Property OldPosDate As String
    <Newtonsoft.Json.JsonProperty("newPosAmount")>
    Public Property NewPosAmount As Decimal
    <Newtonsoft.Json.JsonProperty("oldPosAmount")>
    Public Property OldPosAmount As Decimal
    <Newtonsoft.Json.JsonProperty("newPosPrice")>
    Public Property NewPosPrice As Decimal
    <Newtonsoft.Json.JsonProperty("oldPosPrice")>
    Public Property OldPosPrice As Decimal
    <Newtonsoft.Json.JsonProperty("newPosType")>
    Public Property NewPosType As General.NewPosition_Enum
    <Newtonsoft.Json.JsonProperty("oldPosType")>
    Public Property OldPosType As General.NewPosition_Enum
    <Newtonsoft.Json.JsonProperty("newPosComment")>
    Public Property NewPosComment As String
    <Newtonsoft.Json.JsonProperty("oldPosComment")>
    Public Property OldPosComment As String
    <Newtonsoft.Json.JsonProperty("newPosOpenCommission")>
    Public Property NewPosOpenCommission As Decimal
    <Newtonsoft.Json.JsonProperty("oldPosOpenCommission")>
    Public Property OldPosOpenCommission As Decimal
    <Newtonsoft.Json.JsonProperty("userId")>
    Public Property UserId As Long
#End Region

#Region "Dispose handler"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
