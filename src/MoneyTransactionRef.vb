' Describes a money transaction as a JSON message mapped by Newtonsoft attributes. It carries the
' amount, the previous amount, the user currency bid price, a comment and the date as text.
' Disposal only sets a flag.
Imports Newtonsoft.Json

Public Class MoneyTransactionRef
    Implements IDisposable

    <JsonProperty("trxId")>
    Public Property TrxId As Long

    <JsonProperty("trxType")>
    Public Property TrxType As General.MoneyTransaction_Enum

    <JsonProperty("trxAmount")>
    Public Property TrxAmount As Decimal

    <JsonProperty("userCurrencyBidPrice")>
    Public Property UserCurrencyBidPrice As Decimal

    ''' <summary>
    ''' The wire key is spelled trxPrevousAmount, so the JSON must use that exact spelling while
    ''' code uses the property name.
    ''' </summary>
    <JsonProperty("trxPrevousAmount")>
    Public Property TrxPreviousAmount As Decimal

    <JsonProperty("trxComment")>
    Public Property TrxComment As String

    <JsonProperty("trxDate")>
    Public Property TrxDate As String

#Region " Dispose "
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
