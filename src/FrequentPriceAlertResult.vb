' Carries an id and message pair read from the JSON keys id and message, with the same shape as
' PriceAlertResult.
Imports Newtonsoft.Json

Public Class FrequentPriceAlertResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of request.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("id")>
    Public Property Id() As Long
    ''' <summary>
    ''' A custom message.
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Sets _disposed on the first call and does nothing on later calls; no resources are held, so
    ''' both Dispose paths reduce to this flag.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
