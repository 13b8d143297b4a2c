Imports Newtonsoft.Json

''' <summary>
''' An account's financial standing as the server reports it. Balance, profit/loss, credit, equity,
''' margins and commission totals are Decimal. The liquidation settings and policy identifiers are
''' Long. Nothing here recomputes a figure or checks one against another; each value is exactly what
''' the reply carried. Any absent field reads as 0 or False, so a margin level of 0 or an unset
''' liquidation flag cannot be told apart from a missing field. IgnoreLiquidation and
''' AutoLiquidation are separate fields, and nothing here keeps them consistent.
''' </summary>
Public Class GetFinancialStandingsResult
    Implements IDisposable

#Region "   Properties"

    ''' <summary>
    ''' An identifier of account.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("accountId")>
    Public Property AccountId() As Long
    ''' <summary>
    ''' An identifier of user.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("userId")>
    Public Property UserId() As Long
    ''' <summary>
    ''' A liquidation type.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("liquidationType")>
    Public Property LiquidationType() As Long
    ''' <summary>
    ''' A liquidation point.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("liquidationPoint")>
    Public Property LiquidationPoint() As Long
    ''' <summary>
    ''' An indicator for ignore liquidation.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <JsonProperty("ignoreLiquidation")>
    Public Property IgnoreLiquidation() As Boolean
    ''' <summary>
    ''' An indicator for auto liquidation.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    <JsonProperty("autoLiquidation")>
    Public Property AutoLiquidation() As Boolean
    ''' <summary>
    ''' A balance.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("balance")>
    Public Property Balance() As Decimal
    ''' <summary>
    ''' A current profit/loss.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("currentPL")>
    Public Property CurrentPl() As Decimal
    ''' <summary>
    ''' A credit.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("credit")>
    Public Property Credit() As Decimal
    ''' <summary>
    ''' An equity.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("equity")>
    Public Property Equity() As Decimal
    ''' <summary>
    ''' A used margin.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("usedMargin")>
    Public Property UsedMargin() As Decimal
    ''' <summary>
    ''' A free margin.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("freeMargin")>
    Public Property FreeMargin() As Decimal
    ''' <summary>
    ''' A margin level.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("marginLevel")>
    Public Property MarginLevel() As Decimal
    ''' <summary>
    ''' An identifier of client currency policy.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("clientCurrencyPolicyId")>
    Public Property ClientCurrencyPolicyId() As Long
    ''' <summary>
    ''' An identifier of client generic policy.
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    <JsonProperty("clientGenericPolicyId")>
    Public Property ClientGenericPolicyId() As Long
    ''' <summary>
    ''' A total open commission.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("totalOpenCommission")>
    Public Property TotalOpenCommission() As Decimal
    ''' <summary>
    ''' A total close commission.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("totalCloseCommission")>
    Public Property TotalCloseCommission() As Decimal
    ''' <summary>
    ''' A total close profit.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    <JsonProperty("totalCloseProfit")>
    Public Property TotalCloseProfit() As Decimal

#End Region

#Region "   Contructors"

#End Region

#Region "Destructor"

    Private _disposed As Boolean

    ''' <summary>
    ''' Dispose only marks the instance. The object holds no resources, and repeated calls change
    ''' nothing further.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            Me._disposed = True
        End If
    End Sub

#End Region

End Class
