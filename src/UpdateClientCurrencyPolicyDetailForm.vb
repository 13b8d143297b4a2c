' Adds a commission type and value to each client currency detail form; both are left out of JSON
' when Nothing.
Imports Newtonsoft.Json

Partial Public Class UpdateClientCurrencyPolicyDetailForm
    Implements IDisposable

    <JsonProperty("commissionType", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CommissionType As General.CommissionType_Enum?

    <JsonProperty("commissionValue", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CommissionValue As Decimal?

End Class
