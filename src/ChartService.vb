Imports System.Threading.Tasks

''' <summary>
''' Wraps the chart endpoints under the base address. Every call logs its failure and returns
''' Nothing instead of throwing.
''' </summary>
Public Class ChartService
    Inherits BaseService
    Implements IChartService, IDisposable

    Private _url As String
#Region "Dispose"

    ' Flag: Has Dispose already been called?
    Private _disposed As Boolean

    Public Overrides Sub Dispose() Implements IDisposable.Dispose, IChartService.Dispose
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
        _url = String.Concat(BaseUrl, "/chart/api/v1")
    End Sub

    Public Sub UpdateToken(value As String) Implements IChartService.UpdateToken
        RestClient.UpdateToken(value)
    End Sub
#Region "Chart Data"
    Public Async Function GetChartDataAsync(currencyId As Long, type As String, period As String, offsetDate As Date, limit As Long, includeCurrentCandle As Boolean) As Task(Of MultiRows(Of GetChartDataResult)) Implements IChartService.GetChartDataAsync

        Try
            ' The array alternates name and value, so its entries must stay in pairs. The offset
            ' date is formatted for the server.
            Dim url As String = String.Concat(_url,
                                       String.Format("/chart/chartData/{0}", currencyId),
                                       BaseService.GetQueryParameters(
                                                   {"type", type,
                                                   "period", period,
                                                   "offsetDate", mGeneral.FormatSystemDateTime(offsetDate, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.ToServer),
                                                   "limit", limit,
                                                   "includeCurrentCandle", includeCurrentCandle}))
            ' Awaiting inside the Try lets request and deserialization failures reach the Catch.
            With (Await RestClient.Get(url, False, "GetChartDataAsync"))
                Return .Get(Of MultiRows(Of GetChartDataResult))
            End With
        Catch ex As Exception
            Call mGeneral.AddLog(ex.Message, General.LogType_Enum._Error, ex)
            ' Callers must check for Nothing, which every logged failure returns, including one
            ' caused by bad input.
            Return Nothing
        End Try

    End Function

#End Region
End Class
