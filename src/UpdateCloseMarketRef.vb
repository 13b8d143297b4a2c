' Carries one edit to a closed trade as a JSON object whose keys are fixed by the JsonProperty
' attributes, so renaming a property leaves its serialized name unchanged. Each close field comes
' as a new and old pair. The last four properties give the trade's context. Disposal holds no
' resources and only flips a flag.
Imports Newtonsoft.Json

Public Class UpdateCloseMarketRef
    Implements IDisposable
#Region "serialize class"
    <JsonProperty("openTicketId")>
    Public Property OpenTicketId As Long
    <JsonProperty("closeTicketId")>
    Public Property CloseTicketId As Long
    <JsonProperty("newCloseDate")>
    Public Property NewCloseDate As String
    <JsonProperty("oldCloseDate")>
    Public Property OldCloseDate As String
    <JsonProperty("newCloseAmount")>
    Public Property NewCloseAmount As Decimal
    <JsonProperty("oldCloseAmount")>
    Public Property OldCloseAmount As Decimal
    <JsonProperty("newClosePrice")>
    Public Property NewClosePrice As Decimal
    <JsonProperty("oldClosePrice")>
    Public Property OldClosePrice As Decimal
    <JsonProperty("newRefCurrencyClosePrice")>
    Public Property NewRefCurrencyClosePrice As Decimal
    <JsonProperty("oldRefCurrencyClosePrice")>
    Public Property OldRefCurrencyClosePrice As Decimal
    <JsonProperty("newCloseComment")>
    Public Property NewCloseComment As String
    <JsonProperty("oldCloseComment")>
    Public Property OldCloseComment As String
    <JsonProperty("newCloseCommission")>
    Public Property NewCloseCommission As Decimal
    <JsonProperty("oldCloseCommission")>
    Public Property OldCloseCommission As Decimal
    <JsonProperty("newCloseProfit")>
    Public Property NewCloseProfit As Decimal
    <JsonProperty("oldCloseProfit")>
    Public Property OldCloseProfit As Decimal


    ''' <summary>
    ''' Unlike the paired fields above, these carry one value each and describe the user and
    ''' position rather than the edit itself.
    ''' </summary>
    <JsonProperty("userId")>
    Public Property UserId As Long
    <JsonProperty("currencyId")>
    Public Property CurrencyId As Long
    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum
    <JsonProperty("openPrice")>
    Public Property OpenPrice As Decimal
#End Region

#Region "Dispose"
    'Implement IDisposable. 
    Private __disposed As Boolean

    ''' <summary>
    ''' This property is public and writable, so outside code can read or reset the flag that
    ''' Dispose(Boolean) checks.
    ''' </summary>
    Public Property _disposed As Boolean
        Get
            Return __disposed
        End Get
        Set(ByVal value As Boolean)
            __disposed = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing argument is not read. The first call sets the flag, and later calls do
    ''' nothing.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
