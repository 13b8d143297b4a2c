''' <summary>
''' Change set from DealerCurrenciesPolicyDetails.DiffProperties: the currency and its new
''' visibility. As in ClientCurrenciesPolicyDetailsConclusion, the member names are the JSON keys.
''' </summary>
Public Class DealerCurrenciesPolicyDetailsConclusion

    Public Property currencyId As Long
    Public Property visible As Boolean?

End Class
