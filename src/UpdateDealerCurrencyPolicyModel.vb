' Carries a dealer currency policy update as JSON: the target policy ids, an optional new name and
' a list of detail entries. The model owns its detail list, and disposing the model disposes that
' list.
Imports Newtonsoft.Json

Public Class UpdateDealerCurrencyPolicyModel
    Implements IDisposable

    Public Sub New()

    End Sub

#Region "<Properties>"
    ''' <summary>
    ''' This key has no NullValueHandling, so unless the serializer settings say otherwise, a
    ''' Nothing list is written as "policyIds": null.
    ''' </summary>
    <JsonProperty("policyIds")>
    Public Property PolicyIds As List(Of Long)

    <JsonProperty("policyName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property PolicyName As String

    <JsonProperty("updateDealerCurrencyPolicyDetailForm", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property UpdateDealerCurrencyPolicyDetailForm As DisposableList(Of DealerCurrenciesPolicyDetails)
#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The detail list is disposed only on the first call, only with disposing True, and only if
    ''' the list is set.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                If Me.UpdateDealerCurrencyPolicyDetailForm IsNot Nothing Then
                    Me.UpdateDealerCurrencyPolicyDetailForm.Dispose()
                End If
            End If
            Me._disposed = True
        End If
    End Sub
#End Region

End Class
