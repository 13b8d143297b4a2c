' Holds the values of a pending-position decision for Json.NET serialization. Every property is
' nullable, so a caller can leave any field unset. Dispose only sets a private flag.
Imports Newtonsoft.Json

Public Class AcceptPendingPositionForm
    Implements IDisposable

    ''' <summary>
    ''' Each JsonProperty sets the JSON key name and NullValueHandling.Ignore, so a property left as
    ''' Nothing produces no key at all instead of a null value.
    ''' </summary>
    <JsonProperty("accept", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Accept As Boolean?
    <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Message As String
    <JsonProperty("pendingPositionId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PendingPositionId As Long?
    <JsonProperty("type", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Type As General.NewOrClose_Enum?
    <JsonProperty("reQuote", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ReQuote As Decimal?

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub
End Class
