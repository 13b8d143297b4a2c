''' <summary>
''' Holds buy and sell amounts, average prices and reference-script average prices for one netting
''' currency.
''' </summary>
Public Class OpenPositionsNettingTotals

    Property BuyAmounts() As Double
    Property SellAmounts() As Double
    Property BuyAvgPrices() As Double
    Property SellAvgPrices() As Double
    Property netCurrency() As Currency
    Property BuyAvgRefScriptPrices() As Double
    Property SellAvgRefScriptPrices() As Double
End Class
