' Wraps a list of price alert forms for a JSON update. Disposing the model disposes that list
' once.
Imports Newtonsoft.Json

Public Class UpdatePriceAlertModel
    Implements IDisposable

    Public Sub New()

    End Sub

#Region "<Properties>"
    ''' <summary>
    ''' This key does not ignore nulls, so an unassigned list serializes as "priceAlertUpdateForms":
    ''' null.
    ''' </summary>
    <JsonProperty("priceAlertUpdateForms")>
    Public Property PriceAlertUpdateForms As DisposableList(Of PriceAlertForm)

#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Disposing with disposing True releases the forms list; the flag makes any later call a
    ''' no-op.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                If Me.PriceAlertUpdateForms IsNot Nothing Then
                    Me.PriceAlertUpdateForms.Dispose()
                End If
            End If
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
