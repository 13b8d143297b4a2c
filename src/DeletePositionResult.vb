Imports Newtonsoft.Json

''' <summary>
''' Reply to a position deletion: the deleted ticket and a message. The ticket is mapped to
''' "ticketID", and serialization writes that exact casing.
''' </summary>
Public Class DeletePositionResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of deleted position.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("ticketID")>
    Public Property TicketId() As Long
    ''' <summary>
    ''' A message regarding deleted position.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <JsonProperty("message")>
    Public Property Message() As String

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    ''' <summary>
    ''' Only marks the instance. The object holds no resources, and repeated calls do nothing more.
    ''' </summary>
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
