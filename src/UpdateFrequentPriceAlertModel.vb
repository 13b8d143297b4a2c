' Wraps a list of frequent price alert forms for a JSON update. Disposing the model disposes the
' owned list once.
Imports Newtonsoft.Json

Public Class UpdateFrequentPriceAlertModel
    Implements IDisposable

    Public Sub New()

    End Sub

#Region "<Properties>"
    ''' <summary>
    ''' This key does not ignore nulls, so a Nothing list is written as null rather than left out.
    ''' </summary>
    <JsonProperty("frequentAlertUpdateForms")>
    Public Property FrequentAlertUpdateForms As DisposableList(Of FrequentPriceAlertForm)

#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The flag guards the list, so repeated Dispose calls dispose it only once.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                If Me.FrequentAlertUpdateForms IsNot Nothing Then
                    Me.FrequentAlertUpdateForms.Dispose()
                End If
            End If
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
