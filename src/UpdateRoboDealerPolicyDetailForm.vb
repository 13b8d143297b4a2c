''' <summary>
''' Holds request data that Newtonsoft.Json serializes: a required currency id plus three parallel
''' groups (limit, market, stop), each made of a mode, a value and a markup. Every group field is
''' dropped from the JSON while it is null. Dispose only marks the instance as disposed, because no
''' field owns anything to release.
''' </summary>
Public Class UpdateRoboDealerPolicyDetailForm
    Implements IDisposable

    ''' <summary>
    ''' This property is not nullable and has no NullValueHandling, so it is always written; an
    ''' instance that was never assigned sends 0.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("currencyId")>
    Public Property CurrencyId As Long

    ''' <summary>
    ''' Each group field here is omitted while null, so setting only LimitHandlingMode produces JSON
    ''' with just currencyId and limitHandlingMode.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("limitHandlingMarkup", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property LimitHandlingMarkup As Long?

    <Newtonsoft.Json.JsonProperty("limitHandlingMode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property LimitHandlingMode As General.RoboHandling_Enum?

    <Newtonsoft.Json.JsonProperty("limitHandlingValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property LimitHandlingValue As Long?

    <Newtonsoft.Json.JsonProperty("marketHandlingMarkup", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property MarketHandlingMarkup As Long?

    <Newtonsoft.Json.JsonProperty("marketHandlingMode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property MarketHandlingMode As General.RoboHandling_Enum?

    <Newtonsoft.Json.JsonProperty("marketHandlingValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property MarketHandlingValue As Long?

    <Newtonsoft.Json.JsonProperty("stopHandlingMarkup", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property StopHandlingMarkup As Long?

    <Newtonsoft.Json.JsonProperty("stopHandlingMode", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property StopHandlingMode As General.RoboHandling_Enum?

    <Newtonsoft.Json.JsonProperty("stopHandlingValue", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public Property StopHandlingValue As Long?

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' This only sets the flag; the disposing argument is never read.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
