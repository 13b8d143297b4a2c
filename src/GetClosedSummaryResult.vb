' Maps a JSON object of closing figures onto typed properties through Json.NET attributes, each
' bound to the key named in its attribute. Dispose follows the standard pattern, and a flag makes
' repeat calls harmless.
Imports Newtonsoft.Json

Public Class GetClosedSummaryResult
    Implements IDisposable
    <JsonProperty("posTypeId")>
    Public Property PosTypeId() As General.NewPosition_Enum
    <JsonProperty("closeAmount")>
    Public Property CloseAmount() As Decimal
    <JsonProperty("posPrice")>
    Public Property PosPrice() As Decimal
    <JsonProperty("closePrice")>
    Public Property ClosePrice() As Decimal
    <JsonProperty("closeCommission")>
    Public Property CloseCommission() As Decimal
    <JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId() As Long
    <JsonProperty("closeForId")>
    Public Property CloseForId() As Long
    <JsonProperty("closeProfit")>
    Public Property CloseProfit() As Decimal
    ''' <summary>
    ''' This is Nullable, so a JSON null or a missing key leaves it as Nothing, which stays distinct
    ''' from a price of 0. The other Decimal properties fall back to 0 when their key is absent.
    ''' </summary>
    <JsonProperty("closeRefCurrencyPrice")>
    Public Property CloseRefCurrencyPrice() As Nullable(Of Decimal)

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        ' The flag is set once, so a second Dispose call skips this block entirely.
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
