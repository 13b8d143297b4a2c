' Describes a sale item as a JSON object for Newtonsoft.Json. Value-typed fields such as Id,
' CreatedBy, CurrencyId, the Decimal amounts and ItemIsEnabled are not nullable, so they are
' always written and default to 0 or False when unset. Only the strings and AvailableBranchesId
' can be Nothing and so omitted. Dispose only sets a flag.
Imports Newtonsoft.Json

Public Class SouqItemForm
    Implements IDisposable
    <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Id() As Long
    ''' <summary>
    ''' Held as a String, so the text is kept exactly as it arrives, with no date parsing or
    ''' formatting.
    ''' </summary>
    <JsonProperty("createdDate", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CreatedDate() As String
    <JsonProperty("createdBy", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CreatedBy() As Long

    <JsonProperty("itemName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemName() As String
    <JsonProperty("currencyId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property CurrencyId() As Long
    ''' <summary>
    ''' Decimal keeps the amount exact, with no binary rounding; the same holds for the other charge
    ''' and weight fields.
    ''' </summary>
    <JsonProperty("itemVAT", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemVat() As Decimal
    <JsonProperty("itemPremium", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemPremium() As Decimal
    <JsonProperty("itemDeliveryCharges", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemDeliveryCharges() As Decimal
    <JsonProperty("itemMakingCharges", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemMakingCharges() As Decimal
    <JsonProperty("itemIsEnabled", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemIsEnabled() As Boolean
    <JsonProperty("itemCode", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemCode() As String
    <JsonProperty("itemDescription", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemDescription() As String
    <JsonProperty("itemImageURL", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemImageUrl() As String
    <JsonProperty("itemWeight", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property ItemWeight() As Decimal
    ''' <summary>
    ''' Ignore only drops this list when it is Nothing; an empty list is still written as an empty
    ''' JSON array.
    ''' </summary>
    <JsonProperty("availableBranchesId", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property AvailableBranchesId() As List(Of Long)

#Region "IDisposable Support"
    ''' <summary>
    ''' Only marks the object disposed, since it holds nothing to release.
    ''' </summary>
    Private _disposed As Boolean

    ' Public implementation of Dispose pattern callable by consumers.
    Public Sub Dispose() _
     Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ' Protected implementation of Dispose pattern.
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If

        _disposed = True
    End Sub
#End Region
End Class
