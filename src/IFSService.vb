''' <summary>
''' Contract for financial standing data. Both calls take a List(Of Long) of user IDs, so one
''' request covers several users. The history report is further bounded by fromDate and toDate,
''' while GetMarginCallAsync takes no date range.
''' </summary>
Public Interface IFSService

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
    ''' To get financial standings history report.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <param name="fromDate">From Date</param>
    ''' <param name="toDate">To Date</param>
    ''' <returns></returns>
    Function GetFinancialStandingsHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date) As Task(Of MultiRows(Of FinancialStandingsHistoryReportItem))

    ''' <summary>
    ''' To get marginCall record.
    ''' </summary>
    ''' <param name="userId">List of User IDs</param>
    ''' <returns>If the SP runs successfully, the result will contain DATA with the requested marginCall information. Otherwise, the result will be a corresponding MESSAGE.</returns>
    Function GetMarginCallAsync(userId As List(Of Long)) As Task(Of MultiRows(Of MarginCall))


#End Region


End Interface
