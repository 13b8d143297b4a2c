' Bundles a client currency policy update: the PolicyIds targeted, an optional new name and a list
' of per-currency detail forms, which Dispose(True) disposes once.
Imports Newtonsoft.Json

Public Class UpdateClientCurrenciesPolicyModel
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Although its singular name matches the element type, this property holds the whole list,
    ''' sent as clientCurrencyPolicyDetailFormList.
    ''' </summary>
    <JsonProperty("clientCurrencyPolicyDetailFormList", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property UpdateClientCurrencyPolicyDetailForm As DisposableList(Of UpdateClientCurrencyPolicyDetailForm)

    <JsonProperty("policyIds")> _
    Public Property PolicyIds As List(Of Long)

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PolicyName As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The _disposed check makes repeated calls no-ops.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then
                Me.UpdateClientCurrencyPolicyDetailForm?.Dispose()
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
