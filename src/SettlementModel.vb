Imports Newtonsoft.Json

''' <summary>
''' Request body for a settlement run (POST settlements/settlement). CurrencyIds Nothing means every
''' currency; Date.MinValue and Date.MaxValue mark open bounds.
''' </summary>
Public Class SettlementModel
    Implements IDisposable

#Region "Properties"

    <JsonProperty("currencyIds")>
    Public Property CurrencyIds As List(Of Long)

    <JsonProperty("userIds")>
    Public Property UserIds As List(Of Long)

    <JsonProperty("fromDate")>
    Public Property FromDate As Date

    <JsonProperty("toDate")>
    Public Property ToDate As Date

    <JsonProperty("posType")>
    Public Property PosType As General.NewPosition_Enum

    <JsonProperty("settlementType")>
    Public Property SettlementType As General.SettlementType_Enum

    <JsonProperty("processType")>
    Public Property ProcessType As General.SettlementProcessTypeEnum

    <JsonProperty("withDemo")>
    Public Property WithDemo As Boolean

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
