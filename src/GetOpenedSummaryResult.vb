' Maps a JSON object of opening figures onto typed properties through Json.NET attributes: a
' position type, an amount, a price, a commission and two ids. Dispose is guarded by a flag.
Imports Newtonsoft.Json

Public Class GetOpenedSummaryResult
    Implements IDisposable
    <JsonProperty("posTypeId")>
    Public Property PosTypeId() As General.NewPosition_Enum
    ''' <summary>
    ''' This is a non-nullable Decimal, so a missing key leaves 0, but a JSON null makes Json.NET
    ''' fail while deserializing.
    ''' </summary>
    <JsonProperty("posOpenAmount")>
    Public Property PosOpenAmount() As Decimal
    <JsonProperty("posPrice")>
    Public Property PosPrice() As Decimal
    <JsonProperty("openCommission")>
    Public Property OpenCommission() As Decimal
    <JsonProperty("posCurrencyId")>
    Public Property PosCurrencyId() As Long
    <JsonProperty("openForId")>
    Public Property OpenForId() As Long

    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then

            End If

            _disposed = True
        End If
    End Sub
End Class
