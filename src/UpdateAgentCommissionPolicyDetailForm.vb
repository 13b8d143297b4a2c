' Holds one currency's agent commission settings for a policy update: open and closed commission
' type and value plus a broker flag. Only CurrencyId is always serialized; the other members are
' nullable with NullValueHandling.Ignore, so those left as Nothing are absent from the JSON.
Imports Newtonsoft.Json

Public Class UpdateAgentCommissionPolicyDetailForm
    Implements IDisposable

    Private _disposed As Boolean

    ''' <summary>
    ''' Type and value come in pairs for closing, matched by the open pair below; each is omitted on
    ''' its own when Nothing.
    ''' </summary>
    <JsonProperty("closedCommissionType", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property ClosedCommissionType As General.CommissionType_Enum?

    <JsonProperty("closedCommissionValue", NullValueHandling:=NullValueHandling.Ignore)> _
        Public Property ClosedCommissionValue As Decimal?

    <JsonProperty("currencyId")> _
    Public Property CurrencyId As Long

    <JsonProperty("isBrokerCommission", NullValueHandling:=NullValueHandling.Ignore)> _
    Public Property IsBrokerCommission As Boolean?

    <JsonProperty("openCommissionType", NullValueHandling:=NullValueHandling.Ignore)> _
        Public Property OpenCommissionType As General.CommissionType_Enum?

    <JsonProperty("openCommissionValue", NullValueHandling:=NullValueHandling.Ignore)> _
        Public Property OpenCommissionValue As Decimal?

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            ' If disposing equals true, dispose all managed
            ' and unmanaged resources.
            If (disposing) Then

            End If

            ' Note disposing has been done.
            _disposed = True
        End If
    End Sub


End Class
