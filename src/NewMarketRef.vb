Imports CyteTro.General

Public Class NewMarketRef
    Implements IDisposable

    <Newtonsoft.Json.JsonProperty("ticketId")>
    Public Property TicketId As Int64

    <Newtonsoft.Json.JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId As Int64

    ''' <summary>
    ''' Kept as a string, so the date text is stored exactly as received and is not parsed or
    ''' checked here.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("posDate")>
    Public Property PosDate As String

    <Newtonsoft.Json.JsonProperty("posAmount")>
    Public Property PosAmount As Decimal

    <Newtonsoft.Json.JsonProperty("posPrice")>
    Public Property PosPrice As Decimal

    <Newtonsoft.Json.JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal

    <Newtonsoft.Json.JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <Newtonsoft.Json.JsonProperty("posComment")>
    Public Property PosComment As String

    <Newtonsoft.Json.JsonProperty("openCommission")>
    Public Property OpenCommission As Decimal

    <Newtonsoft.Json.JsonProperty("userId")>
    Public Property UserId As Int64

    <Newtonsoft.Json.JsonProperty("refCurrencyId")>
    Public Property RefCurrencyId As Int64

    <Newtonsoft.Json.JsonProperty("contractSize")>
    Public Property ContractSize As Decimal

    <Newtonsoft.Json.JsonProperty("directCalculation")>
    Public Property DirectCalculation As Boolean

    <Newtonsoft.Json.JsonProperty("refDirectCalculation")>
    Public Property RefDirectCalculation As Boolean


    <Newtonsoft.Json.JsonProperty("requiredMargin")>
    Public Property RequiredMargin As Decimal

    <Newtonsoft.Json.JsonProperty("requiredMarginType")>
    Public Property RequiredMarginType As General.RequiredMarginType_Enum

    ''' <summary>
    ''' The property name starts in lower case, but the attribute fixes the JSON key, so renaming
    ''' the property would not change the key.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("refCurrencyPrice")>
    Public Property refCurrencyPrice As Decimal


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
