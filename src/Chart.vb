''' <summary>
''' Maps JSON in which a "symbols" array holds objects whose "symbol" and "pipLocation" fill Name
''' and DecimalDigits.
''' </summary>
Public Class ChartScript
    <Newtonsoft.Json.JsonProperty("symbol")>
    Public Property Name As String
    <Newtonsoft.Json.JsonProperty("pipLocation")>
    Public Property DecimalDigits As Long
End Class
Public Class ChartScripts
    <Newtonsoft.Json.JsonProperty("symbols")>
    Public SymbolsList As List(Of ChartScript)
End Class
