''' <summary>
''' Holds one chart candle as read from JSON: open, high, low and close prices plus the candle date.
''' All five are kept as strings exactly as received, so any numeric or date parsing happens in the
''' code that uses them.
''' </summary>
Public Class ChartDataItem

    Private _DateTime As Date
    Private _ClosePrice As String
    Private _OpenPrice As String
    Private _HighPrice As String
    Private _LowPrice As String
    Private _CandleDate As String

    ''' <summary>
    ''' Excluded from JSON in both directions, so it holds only the date that code assigns after
    ''' reading and is never written back out.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore()>
    Public Property DateTime As Date
        Get
            Return _DateTime
        End Get
        Set(value As Date)
            _DateTime = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("ClosePrice")>
    Public Property ClosePrice As String
        Get
            Return _ClosePrice
        End Get
        Set(value As String)
            _ClosePrice = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("OpenPrice")>
    Public Property OpenPrice As String
        Get
            Return _OpenPrice
        End Get
        Set(value As String)
            _OpenPrice = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("HighPrice")>
    Public Property HighPrice As String
        Get
            Return _HighPrice
        End Get
        Set(value As String)
            _HighPrice = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("LowPrice")>
    Public Property LowPrice As String
        Get
            Return _LowPrice
        End Get
        Set(value As String)
            _LowPrice = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("CandleDate")>
    Public Property CandleDate As String
        Get
            Return _CandleDate
        End Get
        Set(value As String)
            _CandleDate = value
        End Set
    End Property

End Class
