' Holds a money transfer request for JSON exchange: sender user, receiver account, amount,
' comment, second password and transfer kind, each mapped to its camelCase key. Dispose only marks
' the instance disposed, since it owns nothing disposable.
Imports Newtonsoft.Json

Public Class TransferMoneyModel
    Implements IDisposable

    Private _disposed As Boolean

    <JsonProperty("receiverAccountId")> _
    Public Property ReceiverAccountId As Long

    <JsonProperty("secondPassword")> _
    Public Property SecondPassword As String

    <JsonProperty("senderUserId")> _
    Public Property SenderUserId As Long

    ''' <summary>
    ''' Decimal keeps the amount exact; an unset value is written as 0 rather than omitted.
    ''' </summary>
    <JsonProperty("trxAmount")> _
    Public Property TrxAmount As Decimal

    <JsonProperty("trxComment")> _
    Public Property TrxComment As String

    <JsonProperty("transferType")> _
    Public Property TransferType As General.TransferMoneyType_Enum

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
