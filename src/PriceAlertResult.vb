' Carries an id and message pair deserialized by Newtonsoft.Json from the keys id and message,
' matching FrequentPriceAlertResult field for field.
Imports Newtonsoft.Json

Public Class PriceAlertResult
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

    ''' <summary>
    ''' Passes True to the protected overload, then calls GC.SuppressFinalize so the runtime skips
    ''' finalization for this instance.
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
