' Describes a price alert as a JSON object for Newtonsoft.Json, with an empty Dispose pattern
' beside it. Every property is nullable (Message is a String), and each is marked
' NullValueHandling.Ignore, so unset fields are left out of the output. A partly filled object
' therefore sends only the fields that were set. Dispose only sets a flag and releases nothing,
' which lets callers use instances in Using blocks.
Imports Newtonsoft.Json

Public Class PriceAlertForm
    Implements IDisposable
    <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Id() As Long?
    <JsonProperty("enable", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Enable() As Boolean?
    <JsonProperty("alertConditionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AlertConditionType() As General.AlertConditionType_Enum?
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId() As Long?
    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Message() As String
    <JsonProperty("price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Price() As Decimal?
    <JsonProperty("symbolType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property SymbolType() As General.AlertPriceType_Enum?
    <JsonProperty("userId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UserId() As Long?
    <JsonProperty("hitDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property HitDate() As Date?

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by the first Dispose call, so any later call returns at once.
    ''' </summary>
    Private _disposed As Boolean

    ' Public implementation of Dispose pattern callable by consumers.
    Public Sub Dispose() _
     Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Protected Sub Dispose(disposing As Boolean)
        ' A repeated Dispose is a no-op instead of running the body again.
        If _disposed Then
            Return
        End If

        _disposed = True
    End Sub
#End Region
End Class
