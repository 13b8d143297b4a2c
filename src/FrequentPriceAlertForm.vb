''' <summary>
''' Carries a frequent price alert for Newtonsoft.Json. Every field is nullable, and null values are
''' left out when serializing, so only the fields that were set are written. Dispose only sets a
''' flag.
''' </summary>
Public Class FrequentPriceAlertForm
    Implements IDisposable

#Region "Properties"

    <Newtonsoft.Json.JsonProperty("id", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Id() As Long?

    <Newtonsoft.Json.JsonProperty("enable", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Enable() As Boolean?

    <Newtonsoft.Json.JsonProperty("currencyId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property CurrencyId() As Long?

    <Newtonsoft.Json.JsonProperty("message", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Message() As String

    <Newtonsoft.Json.JsonProperty("frequency", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property Frequency() As Integer?

    <Newtonsoft.Json.JsonProperty("userId", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property UserId() As Long?


#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Calling this again is harmless: the flag is set once, nothing is freed, and the disposing
    ''' argument changes nothing.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
