' Holds the optional fields of a money transaction for Json.NET to serialize or fill. Properties
' are simple stores over their backing fields, and the attributes name the JSON keys and drop any
' Nothing value. Amount, type, date and user stay independent, so this class enforces no sign or
' type rule on the amount.
Imports Newtonsoft.Json

Public Class MultiMoneyTransaction
    Implements IDisposable

    Public Sub New()
    End Sub

    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property
    Private _Message As String

    <JsonProperty("trxAmount", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property TrxAmount() As System.Nullable(Of Decimal)
        Get
            Return _TrxAmount
        End Get
        Set(value As System.Nullable(Of Decimal))
            _TrxAmount = value
        End Set
    End Property
    Private _TrxAmount As System.Nullable(Of Decimal)

    <JsonProperty("trxComment", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property TrxComment() As String
        Get
            Return _TrxComment
        End Get
        Set(value As String)
            _TrxComment = value
        End Set
    End Property
    Private _TrxComment As String

    <JsonProperty("trxDate", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property TrxDate() As String
        Get
            Return _TrxDate
        End Get
        Set(value As String)
            _TrxDate = value
        End Set
    End Property
    Private _TrxDate As String

    ''' <summary>
    ''' A nullable enum lets the transaction type be absent. When it is Nothing, no "trxType" key is
    ''' written. When it is set, the enum value is written in whatever form the serializer's
    ''' settings produce.
    ''' </summary>
    <JsonProperty("trxType", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property TrxType() As System.Nullable(Of General.MoneyTransaction_Enum)
        Get
            Return _TrxType
        End Get
        Set(value As System.Nullable(Of General.MoneyTransaction_Enum))
            _TrxType = value
        End Set
    End Property
    Private _TrxType As System.Nullable(Of General.MoneyTransaction_Enum)

    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property UserId() As System.Nullable(Of Long)
        Get
            Return _UserId
        End Get
        Set(value As System.Nullable(Of Long))
            _UserId = value
        End Set
    End Property
    Private _UserId As System.Nullable(Of Long)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Sub Dispose(disposing As Boolean)
        ' Repeat calls return here. Setting the flag is the whole cleanup, and no other member
        ' looks at it.
        If _disposed Then Return

        _disposed = True
    End Sub

End Class
