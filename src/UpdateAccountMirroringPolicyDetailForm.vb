' Describes one per-currency row of an account mirroring policy update. CurrencyId is always
' written to JSON, while every other setting is nullable and marked NullValueHandling.Ignore, so a
' property left as Nothing is dropped from the output and only the options actually set are sent.
' Dispose only flips the _disposed flag.
Imports Newtonsoft.Json

Public Class UpdateAccountMirroringPolicyDetailForm
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Non-nullable, so it is written as 0 when never assigned.
    ''' </summary>
    <JsonProperty("currencyId")> _
    Public Property CurrencyId As Long

    ''' <summary>
    ''' Boolean? gives three states: True, False, or Nothing, which removes the key instead of
    ''' sending false.
    ''' </summary>
    <JsonProperty("isEnable", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property IsEnable As Boolean?

    <JsonProperty("isOppositeMirrorIfCloseNotFound", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property IsOppositeMirrorIfCloseNotFound As Boolean?

    <JsonProperty("isSameDirection", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property IsSameDirection As Boolean?

    <JsonProperty("ordersToMirrorType", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property OrdersToMirrorType As General.OrdersToMirror?

    <JsonProperty("percentageValue", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PercentageValue As Decimal?

    <JsonProperty("slippage", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property Slippage As Decimal?

    <JsonProperty("typesToMirrorType", NullValueHandling:=NullValueHandling.Ignore)>  _
    Public Property TypesToMirrorType As General.TypesToMirror?

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then

            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub
    

End Class
