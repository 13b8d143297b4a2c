''' <summary>
''' Contract for chart data. Dispose and UpdateToken have the same signatures as on the other
''' service interfaces. GetChartDataAsync selects candles by currencyId, type and period, starting
''' from offsetDate and capped at limit rows. includeCurrentCandle controls whether the candle still
''' in progress is included.
''' </summary>
Public Interface IChartService

#Region "  Variables  "

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Disposes the http client
    ''' </summary>
    Sub Dispose()

    ''' <summary>
    ''' Will update the access token to be send to server
    ''' </summary>
    ''' <param name="value"></param>
    Sub UpdateToken(value As String)

    ''' <summary>
    ''' To get the list of charts record.
    ''' </summary>
    ''' <param name="currencyId">Long</param>
    ''' <param name="type">String</param>
    ''' <param name="period">String</param>
    ''' <param name="offsetDate">Date</param>
    ''' <param name="limit">Long</param>
    ''' <returns>
    ''' If the SP runs successfully, the result will contain DATA with the requested chart information. Otherwise, the result will be a corresponding MESSAGE.
    ''' </returns>
    Function GetChartDataAsync(currencyId As Long, type As String, period As String, offsetDate As Date, limit As Long, includeCurrentCandle As Boolean) As Task(Of MultiRows(Of GetChartDataResult))


#End Region


End Interface
