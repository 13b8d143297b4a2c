Imports Newtonsoft.Json

''' <summary>
''' Pending open and close positions returned together. Neither list is initialised, and
''' NullValueHandling.Ignore leaves a null or absent list as Nothing. A Nothing list is also left
''' out on serialization, so check both lists before iterating.
''' </summary>
Public Class GetPendingPositionsResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' A list of pending open positions.
    ''' </summary>
    ''' <value>List(Of PendingOpenPositionForm)</value>
    ''' <returns>List(Of PendingOpenPositionForm)</returns>
    ''' <remarks></remarks>
    <JsonProperty("pendingOpenPositions", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PendingOpenPositions() As List(Of PendingOpenPositionForm)
    ''' <summary>
    ''' A list of pending close positions.
    ''' </summary>
    ''' <value>List(Of PendingClosePositionForm)</value>
    ''' <returns>List(Of PendingClosePositionForm)</returns>
    ''' <remarks></remarks>
    <JsonProperty("pendingClosePositions", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PendingClosePositions() As List(Of PendingClosePositionForm)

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
