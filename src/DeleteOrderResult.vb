Imports Newtonsoft.Json

''' <summary>
''' Reply to an order deletion. The identifier is mapped to "orderID", while GetEntryOrdersResult
''' uses "orderId" for its order identifier. Serialization writes each casing exactly as given.
''' </summary>
Public Class DeleteOrderResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of deleted order.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("orderID")>
    Public Property OrderID() As Long
    ''' <summary>
    ''' A message regarding deleted order.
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
