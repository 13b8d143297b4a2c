Imports Newtonsoft.Json

''' <summary>
''' Reply to a credit loan request: the request identifier and the server's message. An absent
''' requestId reads as 0 and an absent message as Nothing.
''' </summary>
Public Class CreditLoanResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of request.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("requestId")>
    Public Property RequestId() As Long
    ''' <summary>
    ''' A message regarding request.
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
    ''' Only marks the instance as disposed. Nothing is released, and a second call changes nothing.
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
