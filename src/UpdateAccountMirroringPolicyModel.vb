' Groups a mirroring policy update: the target PolicyIds, an optional new name, and a list of
' per-currency detail forms. Disposing the model disposes that list, so the list's lifetime is
' tied to the model.
Imports Newtonsoft.Json

Public Class UpdateAccountMirroringPolicyModel
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' The wire key comes from the attribute and lacks the property's Update prefix.
    ''' </summary>
    <JsonProperty("accountMirroringPolicyDetailFormList", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property UpdateAccountMirroringPolicyDetailFormList As DisposableList(Of UpdateAccountMirroringPolicyDetailForm)

    ''' <summary>
    ''' No Ignore setting here, so Nothing is written as null.
    ''' </summary>
    <JsonProperty("policyIds")> _
    Public Property PolicyIds As List(Of Long)

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property PolicyName As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If disposing Then
                UpdateAccountMirroringPolicyDetailFormList?.Dispose()
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
