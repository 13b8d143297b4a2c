' Carries a robo dealer policy update as JSON: the policy ids, an optional name and a detail list
' that the model owns. Disposing the model disposes the list once.
Imports Newtonsoft.Json

Public Class UpdateRoboDealerPolicyModel
    Implements IDisposable

    Public Sub New()

    End Sub

#Region "<Properties>"
    ''' <summary>
    ''' PolicyIds has no null handling, so Nothing is written as null instead of being omitted.
    ''' </summary>
    <JsonProperty("policyIds")>
    Public Property PolicyIds As List(Of Long)

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyName As String

    ''' <summary>
    ''' The property name differs from its JSON key "roboDealerPolicyDetailFormList"; the key is
    ''' what gets serialized.
    ''' </summary>
    <JsonProperty("roboDealerPolicyDetailFormList", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UpdateRoboDealerPolicyDetailFormList As DisposableList(Of UpdateRoboDealerPolicyDetailForm)
#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                ' Releases the detail list only when it was assigned; a Nothing list is skipped.
                If UpdateRoboDealerPolicyDetailFormList IsNot Nothing Then UpdateRoboDealerPolicyDetailFormList.Dispose()
            End If
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
