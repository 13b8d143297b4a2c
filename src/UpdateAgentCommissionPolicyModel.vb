' Bundles an agent commission policy update: the PolicyIds it applies to, an optional new name and
' per-currency detail forms. Dispose(Boolean) does its work once per instance and disposes the
' detail list when it is set.
Imports Newtonsoft.Json

Public Class UpdateAgentCommissionPolicyModel
    Implements IDisposable

    Private _disposed As Boolean

    <JsonProperty("policyIds")> _
    Public Property PolicyIds As List(Of Long)

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PolicyName As String

    <JsonProperty("updateAgentCommissionPolicyDetailFormList", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property UpdateAgentCommissionPolicyDetailFormList As DisposableList(Of UpdateAgentCommissionPolicyDetailForm)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then
                ' The null-conditional call skips disposal when the list was never assigned or was
                ' absent from the JSON.
                UpdateAgentCommissionPolicyDetailFormList?.Dispose()
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
