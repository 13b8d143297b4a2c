Imports System.Threading.Tasks

''' <summary>
''' Wraps the financial standings endpoints. Every call logs its failure and returns Nothing instead
''' of throwing.
''' </summary>
Public Class FSService
    Inherits BaseService
    Implements IFSService, IDisposable

    Private _url As String
#Region "Dispose"

    ' Flag: Has Dispose already been called?
    Private _disposed As Boolean

    Public Overrides Sub Dispose() Implements IDisposable.Dispose, IFSService.Dispose
        Dispose(True)
        ' Use SuppressFinalize in case a subclass 
        ' of this type implements a finalizer.
        GC.SuppressFinalize(Me)
    End Sub


    ' This Dispose method has basically the same code as in the 
    ' default Dispose pattern, except that it also calls Dispose on 
    ' the base type. 
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag turns repeated Dispose calls into no-ops, so the base Dispose runs only once.
        If Not _disposed Then
            ' If disposing equals true, dispose all managed 
            ' and unmanaged resources.
            If (disposing) Then
                ' Dispose managed resources.
                _url = Nothing
            End If
            ' Call the appropriate methods to clean up 
            ' unmanaged resources here. 
            ' If disposing is false, 
            ' only the following code is executed.
            ' Note disposing has been done.
            _disposed = True

            ' Call base class implementation.
            MyBase.Dispose(disposing)
        End If
    End Sub
#End Region

    Public Sub New(baseUrl As String)
        MyBase.New(baseUrl)
        ' BaseUrl resolves to the baseUrl parameter because VB names are case-insensitive.
        _url = String.Concat(BaseUrl, "/financialStandings/api/v1")
    End Sub

    Public Sub UpdateToken(value As String) Implements IFSService.UpdateToken
        RestClient.UpdateToken(value)
    End Sub
#Region "Financial Standings History"
    Public Async Function GetFinancialStandingsHistoryReportAsync(userId As List(Of Long), fromDate As Date, toDate As Date) As Task(Of MultiRows(Of FinancialStandingsHistoryReportItem)) Implements IFSService.GetFinancialStandingsHistoryReportAsync

        Try
            ' Ids go into the path joined by commas, so {5, 9} gives "/report/fs/history/5,9". An
            ' empty list leaves the segment empty, and a Nothing list throws inside String.Join
            ' and is logged.
            Dim url As String = String.Concat(_url,
                                       String.Format("/report/fs/history/{0}", String.Join(",", userId)),
                                       BaseService.GetQueryParameters(
                                                   {"fromDate", mGeneral.FormatSystemDateTime(fromDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer),
                                                   "toDate", mGeneral.FormatSystemDateTime(toDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer)}))
            With (Await RestClient.Get(url, False, "GetFinancialStandingsHistoryReportAsync"))
                Return .Get(Of MultiRows(Of FinancialStandingsHistoryReportItem))
            End With
        Catch ex As Exception
            Call mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            Return Nothing
        End Try

    End Function

    Public Async Function GetMarginCallAsync(userId As List(Of Long)) As Task(Of MultiRows(Of MarginCall)) Implements IFSService.GetMarginCallAsync

        Try
            ' IIf evaluates both branches, which does no harm here because joining an empty list
            ' gives an empty string. An empty list sends Nothing as the userIds value. A Nothing
            ' list fails on Count and is caught below.
            Dim url As String = String.Concat(_url,
                                       "/report/finance/margin/call",
                                       BaseService.GetQueryParameters(
                                                   {"userIds", IIf(userId.Count = 0, Nothing, String.Join(",", userId))}))
            With (Await RestClient.Get(url, False, "GetMarginCallAsync"))
                Return .Get(Of MultiRows(Of MarginCall))
            End With
        Catch ex As Exception
            Call mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            ' Callers must check for Nothing, which every logged failure returns.
            Return Nothing
        End Try

    End Function

#End Region
End Class
