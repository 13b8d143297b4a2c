Imports Newtonsoft.Json

''' <summary>
''' One chart candle: open, high, low and close prices, plus its time kept both as server-local time
''' and as UTC.
''' </summary>
Public Class GetChartDataResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An open price.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("openPrice")>
    Public Property OpenPrice() As Decimal
    ''' <summary>
    ''' A high price.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("highPrice")>
    Public Property HighPrice() As Decimal
    ''' <summary>
    ''' A low price.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("lowPrice")>
    Public Property LowPrice() As Decimal
    ''' <summary>
    ''' A close price.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("closePrice")>
    Public Property ClosePrice() As Decimal

    Private _LocalDateTime As Date

    ''' <summary>
    ''' A local date.
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    <JsonProperty("localDateTime")>
    Public Property LocalDateTime() As Date
        Set(value As Date)
            ' UTCDate is recomputed only when the local time actually changes, using
            ' serverGMTOffset as it is at that moment. Later offset changes leave UTCDate alone.
            ' With an offset of 3, a local 12:00 gives 09:00 UTC; with -5 it gives 17:00.
            If DateTime.Compare(value, _LocalDateTime) <> 0 Then
                _LocalDateTime = value
                ' AddHours throws ArgumentOutOfRangeException when the shift leaves the Date
                ' range, such as a local time within the first hours of year 1 with a positive
                ' offset.
                UTCDate = _LocalDateTime.AddHours(serverGMTOffset * -1)
            End If
        End Set
        Get
            Return _LocalDateTime
        End Get
    End Property

    ''' <summary>
    ''' Setting this directly does not change LocalDateTime. The next differing LocalDateTime
    ''' overwrites it.
    ''' </summary>
    Public Property UTCDate() As Date

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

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
